' Provides shared behaviour for entry forms built on BaseSubForm. AutoPrint selects the
' transaction rows that this machine and process registered in the work table, and numbers them.
' In production it first asks the center for version info and checks error marker files in the
' application folder. When all rows share one print number, it shows the print form (mode 0),
' updates tracking numbers (mode 1) or goes straight on, and a result of "IF" then runs
' ExecuteCenterLinkageAction. That function rewrites the work table and calls the center service
' with flags picked by mode. The remaining helpers load the tracking-number import flag and check
' that address prefectures match their postcodes, showing an error box on a mismatch.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z02I01V01
Imports Byd.Connection

Imports System.Text
Imports System.IO

Public Class BaseEntryForm
    Inherits Z01I01V01.Forms.BaseSubForm

    '''<summary>ボタンの位置</summary>
    Public Enum ButtonParameter
        Login = 1
        Continuous = 2
        LoginAndClose = 3
        ContinuousAndNext = 4
    End Enum

    '印字_差出人同一フラグ変更フラグ
    Protected printNoSourceChangeFlg As Boolean = False

    '処理モード変数
    Protected ProcessMode As Integer = 0
    Protected ProcessModeDefault As Integer = 0
    '処理モードの値（1:登録 2:更新）
    Public Const MODE_ADD As Integer = 1
    ''' <summary>
    ''' ProcessMode is meant to hold MODE_ADD or MODE_EDIT; its initial value 0 matches neither.
    ''' </summary>
    Public Const MODE_EDIT As Integer = 2
    '現在ページング保持用
    Protected NowGroup As Integer = 0
    Protected NowPage As Integer = 0


    '送り状スキャンフォームへ渡されるデータ
    Protected tmpData As Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData

    '追跡番号取込対応
    '変数名：tsuiseki_no_torikomi_flg
    Protected tsuiseki_no_torikomi_flg As String = "0"

    Protected Overrides Sub Control_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Down
                'テンプレートの一覧表示操作なら、KeyDownイベントを無効にする　
                If CType(sender, Control).Name = "cmbTemplate" Then
                    Exit Sub
                End If
        End Select
        MyBase.Control_KeyDown(sender, e)
    End Sub


#Region " 自動的に印刷を実行します "

    ''' <summary>
    ''' [機能]  自動的に印刷を実行します
    ''' </summary>
    ''' <param name="processID">処理ID</param>
    ''' <remarks></remarks>
    Public Sub AutoPrint(ByVal processID As String, ByVal mode As Z02I01V01.StartMode)

        ' Both filter strings go to SelectTransactionData: the where clause keeps rows with
        ' del_kbn '0', and the EXISTS clause built below limits header rows to kanri_no values
        ' stored in value01 for this machine and processID.
        Dim where As String = "T070DpcPlnTrxHer_3.del_kbn = '0'"
        Dim resultPrint As String = String.Empty
        Dim dt As DataTable = Nothing

        ' 共通部の印刷用データを登録する

        Dim sbSQLFrom As New Text.StringBuilder
        sbSQLFrom.Append("exists (")
        sbSQLFrom.Append("select 1 from T070WrkTblFwdDat as wrk")
        sbSQLFrom.Append(" where ")
        ' Machine and process IDs pass through GetSqlCharForString before being joined into the
        ' SQL text, so quoting depends on that helper.
        sbSQLFrom.Append(" wrk.machine_id = " & Z01I01V01.Utility.SqlHelper.GetSqlCharForString(Z01I01V01.Configuration.SystemContext.MachineId))
        sbSQLFrom.Append(" and wrk.process_id = " & Z01I01V01.Utility.SqlHelper.GetSqlCharForString(processID))
        sbSQLFrom.Append(" and T070DpcPlnTrxHer_1.kanri_no = wrk.value01")
        sbSQLFrom.Append(")")

        ' If the select fails, dt stays Nothing and resultPrint stays empty, so the method ends
        ' without printing or linking.
        If P01P01V02.EntT070DpcPlnTrxHer.SelectTransactionData(dt, sbSQLFrom.ToString, where) = True Then
            Dim ifError As Boolean = False
            Dim ifErrorMessage As String = String.Empty

            '取得件数がひとつの場合のみ、Frm420107P01P01V02の起動
            '件数が一件以上ある場合、呼び出し元のフォームにファイル書き出しを行わせる
            dt.Columns.Add("seq_no", GetType(Integer))
            dt.AcceptChanges()
            ' seq_no numbers the rows in the order returned; with three rows they get 1, 2 and 3.
            For i As Integer = 0 To dt.Rows.Count - 1
                dt.Rows(i)("seq_no") = i + 1
            Next
            dt.AcceptChanges()

            '複数連番対応
            '同一連番のデータは複数印刷した後、同一連番のデータは一括で送信を一件実行する

            '印刷処理の場合
            '該当連番のデータを印刷する

            '送信処理の場合
            '該当連番のデータを纏めて一件実行する

            'タイムアウト、エラー対応
            '送信処理においてタイムアウト、エラーが発生してさいた場合は、
            '印刷フォームを表示時において、エラーファイルをチェックする　場合　エラーの再処理フラグを設定して　投入処理を開始する


            'ソート実行
            Dim query = From row In dt
                        Let printno = row("print_no").ToString().Trim().ToLower()
                        Where Not String.IsNullOrEmpty(printno)
                        Order By printno
                        Select printno

            'エラーフラグ、エラーメッセージを再チェックする
            ifError = False     'エラーフラグ
            ifErrorMessage = String.Empty   'エラーメッセージ

            'エラーファイルの存在をチェックする
            Dim env_kbn As String = String.Empty

            ' env_kbn "0" marks production; a missing member row leaves it empty, which skips the
            ' version check entirely.
            Dim rowUserData As DataRow = T070MemberDic.GetCurrentComMemberInfo()
            If rowUserData IsNot Nothing Then
                env_kbn = Z01I01V01.Utility.Core.ReplaceNullValueAsString(rowUserData("env_kbn"), String.Empty)
            End If

            If env_kbn.Equals("0") Then '本番環境

                'バージョン情報の取得をセンター連携共通にて実行する

                'バージョン整合チェックの実行の為、データテーブルが必要
                Dim addData As New Hashtable
                Dim status As Boolean = False

                'センター連携機能クラスのインスタンス生成
                Dim rq As New LabelPrintClient.CenterInterface.VersionInfoNewReq
                'バージョン通信実行
                Dim dt_date As New DataTable
                Dim resultstatus As String = String.Empty
                ' Request fills addData; only its ReturnCD and ErrorInfo entries are read here.
                status = rq.Request(dt_date, Nothing, resultstatus, addData)

                ' Any return code other than "0000" shows the center's error text, then uses
                ' marker files to decide whether to go on with an error flag or stop.
                If addData("ReturnCD") <> "0000" Then

                    Dim ErrorInfo As String = String.Empty
                    '送信エラーが発生した場合（設計書　107-108 参照）
                    ErrorInfo = addData("ErrorInfo").ToString

                    MessageBox.Show(ErrorInfo, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    'ディレクトリの取得(Info.DirectoryPathはmsi出力ディレクトリ)
                    Dim diTarget As New System.IO.DirectoryInfo(My.Application.Info.DirectoryPath)

                    Dim resultvalue As String = String.Empty

                    'タイムアウトエラー、エラー１、エラー3を再チェックする
                    For Each fiTarget As FileInfo In diTarget.GetFiles("IF_TIMEOUT_*.dat")
                        'ファイルが一つでも見つかったら処理終了
                        Dim ifile As New StreamReader(fiTarget.FullName)
                        resultvalue = ifile.ReadLine
                        ifile.Close()
                        ifile.Dispose()
                        Exit For
                    Next
                    For Each fiTarget As FileInfo In diTarget.GetFiles("IF_ERROR_03_*.dat")
                        'ファイルが一つでも見つかったら処理終了
                        Dim ifile As New StreamReader(fiTarget.FullName)
                        resultvalue = ifile.ReadLine
                        ifile.Close()
                        ifile.Dispose()
                        Exit For
                    Next
                    ' ReadLine gives Nothing for an empty file; setting an empty string keeps the
                    ' Trim call below from throwing.
                    If resultvalue Is Nothing Then
                        resultvalue = String.Empty
                    End If

                    '連番のエラーの確認を行う
                    If diTarget.GetFiles("IF_ERROR_01_*.dat").Length > 0 Then
                        '処理アプリ異常（トランザクション取消）
                        ifError = True
                        ifErrorMessage = MessageManger.GetMessage("E0742019075")
                    ElseIf diTarget.GetFiles("IF_TIMEOUT_*.dat").Length > 0 AndAlso resultvalue.Trim.ToUpper = "TIMEOUT" Then
                        'タイムアウト異常（再送を促す)
                        ifError = True
                        ifErrorMessage = MessageManger.GetMessage("E0742019073")
                    ElseIf diTarget.GetFiles("IF_ERROR_03_*.dat").Length > 0 Then
                        'センター異常（トランザクション取消、システム管理者に相談）

                        '処理アプリ異常（トランザクション取消）
                        ifError = True
                        ifErrorMessage = MessageManger.GetMessage("E0742019075")
                    Else
                        ' With a bad return code but no matching marker file, the method returns
                        ' without printing or linking.
                        Return
                    End If

                End If

            End If

            ' query is a deferred LINQ expression, so each use re-reads dt. Distinct.Count = 1
            ' holds when every non-blank print_no, trimmed and lowercased, is equal; for example
            ' "A01 " and "a01" count as one. If no row has a print_no, or two differ, nothing
            ' below runs and resultPrint stays empty.
            If query.Distinct.Count = 1 Then

                '取得件数が単一の連番に統一されている場合

                If mode = 0 Then
                    '印刷処理の場合　呼び出し元にてデータを印刷する

                    Dim defData As DataTable = Z01I01V01.Entity.T070DefLdgShtMst.FindByPrimaryKey(query(0))
                    Dim frm As New P01P01V02.Frm420107P01P01V02

                    '印刷帳票№を設定する
                    frm.ComPrintNo = query(0).Trim()
                    '印刷帳票名を検索し、印刷データを渡す
                    frm.ReportName = defData.Rows(0).Item("report_type_nm").ToString.Trim
                    frm.PrintData = dt
                    frm.IfError = ifError
                    ' In print mode, linkage runs only if the dialog leaves retResult as "IF".
                    frm.ShowDialog()
                    resultPrint = frm.retResult
                    frm.Dispose()
                    frm = Nothing

                ElseIf mode = 1 Then
                    '追跡番号の回収処理を行う

                    'Frm420107P01P01V02の呼び出し
                    '該当印刷帳票№に該当する差出しへのデータで追跡番号を更新する

                    Dim frm As New P01P01V02.Frm420107P01P01V02

                    '印刷帳票№を設定する
                    frm.ComPrintNo = query(0).Trim()

                    '印刷データを渡す
                    frm.PrintData = dt
                    frm.IfError = ifError

                    '追跡データを更新する
                    If frm.UpdateTsuisekiNo() = False Then
                        '追跡番号更新失敗したため、センター連係を中断する
                        frm = Nothing
                        Return
                    End If

                    ' In mode 1 both Me.retResult and resultPrint are set, so the linkage
                    ' block below runs.
                    frm = Nothing

                    Me.retResult = "IF"
                    resultPrint = "IF"
                Else
                    ' Modes other than 0 and 1 skip the form and go straight to linkage.
                    resultPrint = "IF"
                End If

                ' An error flag clears this form's retResult but leaves resultPrint alone, so
                ' linkage below still runs when it is "IF".
                If ifError Then
                    Me.retResult = String.Empty
                End If

            End If
        End If

        If resultPrint = "IF" Then
            'センター連携処理成功時のみ
            Dim errorNo As String
            Dim msg As String = String.Empty

            If Me.ExecuteCenterLinkageAction(processID, mode, dt, msg) Then

                ' The success message names the operation: 印刷処理 for mode 0, 送信処理 for every other
                ' mode.
                If mode = 0 Then
                    errorNo = Z01I01V01.Utility.MessageManger.GetMessage("I0742010205", "印刷処理")
                    MessageBox.Show(errorNo, "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    errorNo = Z01I01V01.Utility.MessageManger.GetMessage("I0742010205", "送信処理")
                    MessageBox.Show(errorNo, "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Else
                ' On failure, msg holds the linkage's own text and is followed by a generic
                ' warning; msg can be empty when an exception was logged instead.
                MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                errorNo = Z01I01V01.Utility.MessageManger.GetMessage("E0742019033", "センター連携処理")
                MessageBox.Show(errorNo, "警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End If

    End Sub

    '複数連番対応
    ''' <summary>
    ''' [機能]  センター連携処理を実行します
    ''' </summary>
    ''' <param name="processID">処理ID</param>
    ''' <param name="mode">制御モード</param>
    ''' <param name="data">取得したデータ(印刷用データ)</param>
    ''' <param name="msg">エラーメッセージ</param>
    ''' <returns>センター連携処理結果</returns>
    ''' <remarks></remarks>
    Private Function ExecuteCenterLinkageAction( _
        ByVal processID As String, _
        ByVal mode As Z02I01V01.StartMode, _
        ByVal data As DataTable, _
        ByRef msg As String _
        ) As Boolean
        ' result starts False, so an exception caught below yields False with msg unchanged.
        Dim result As Boolean = False
        Dim errorNo As String = String.Empty

        Try
            '本番、開発環境チェック　
            Dim rowUserData As DataRow = T070MemberDic.GetCurrentComMemberInfo()
            ' Outside production the center is never contacted and the call counts as a success.
            If rowUserData IsNot Nothing AndAlso (Z01I01V01.Utility.Core.ReplaceNullValueAsString(rowUserData("env_kbn"), String.Empty).Equals("0")) Then '本番環境

                'センター連携共通クラスを呼び出し　ゆうパック切手予約を行う
                Dim dtTorokuData As New DataTable
                dtTorokuData.Columns.Add("machine_id", GetType(String))
                dtTorokuData.Columns.Add("process_id", GetType(String))
                dtTorokuData.Columns.Add("sort_seq", GetType(Integer))
                dtTorokuData.Columns.Add("value01", GetType(String))

                ' One row per data row, with sort_seq running from 1 to n and value01 taken from
                ' kanri_no in dt order; this matches the machine_id, process_id and value01
                ' columns that AutoPrint's EXISTS clause reads.
                For i As Integer = 1 To data.Rows.Count
                    dtTorokuData.Rows.Add(Z01I01V01.Configuration.SystemContext.MachineId, processID, i, data.Rows(i - 1).Item("kanri_no"))
                Next

                dtTorokuData.AcceptChanges()

                '換え配送予約データの登録
                If Not (T070WrkTblFwdDat.UpdateT070WrkTblFwdDat(dtTorokuData, processID)) Then
                    '失敗の場合
                    msg = "データの登録に失敗しました。"

                    Return result
                End If

                Dim fg As New Z02I01V01.CenterServiceAction.ExecuteFlg

                ' Mode 0 sets the two reservation flags and the mail flag, mode 1 the shipper send
                ' and receive flags, and mode 2 the branch flag; any other mode leaves fg at its
                ' defaults.
                Select Case mode
                    Case 0
                        fg.YUPAC_YOYAKU = True
                        fg.YUBIN_YOYAKU = True
                        fg.MAIL_RENKEI = True

                    Case 1
                        fg.SYUKKASAKI_RENKEI_MOTO_SEND = True
                        fg.SYUKKASAKI_RENKEI_RECV = True

                    Case 2
                        fg.SHITEN_RENKEI = True
                End Select

                'ユーザID、処理IDを渡す
                '連携処理失敗時は、呼び出し元で、エラーメッセージ表示
                result = Z02I01V01.CenterServiceAction.ExecuteCenterLinkageAction( _
                       fg, _
                       Z01I01V01.Configuration.SystemContext.LoginUserID, _
                       processID, msg)

                Return result

            Else
                '開発環境の場合は実行しない
                Return True
            End If
        Catch ex As Exception
            Z01I01V01.Utility.WriteErrLog.Write(ex, False)
        End Try

        Return result
    End Function

#End Region

    ''' <summary>
    ''' ユーザリンクマスタを取得する
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub GetTsuisekiNoTorikomiFlg()
        'ユーザリンクマスタを取得する
        Dim rowUserLinkData As DataRow = Z01I01V01.Entity.T070UsrLinMst.FindByPrimaryKey()

        ' If no user link row exists, tsuiseki_no_torikomi_flg keeps its current value, which
        ' starts as "0".
        If rowUserLinkData IsNot Nothing Then
            '追跡番号取込フラグ：
            tsuiseki_no_torikomi_flg = DBHelper.GetString(rowUserLinkData("tsuiseki_no_torikomi_flg"))
        End If
    End Sub

    Protected Shared Function IsAvailableTodokeAddress(ByVal data As Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData) As Boolean
        Dim result As Boolean = True
        If (data.Head.todoke_group_cd = String.Empty) Then
            '届け先住所の都道府県（文字列）と届け先郵便番号の都道府県（郵便×所）が一致するかのチェック
            result = ServiceBase.IsAvailableAddress(data.Head.todoke_kokyaku_zip, _
                                                    data.Head.todoke_kokyaku_tel, _
                                                    data.Head.todoke_kokyaku_adr1, _
                                                    data.Head.todoke_kokyaku_adr2, _
                                                    data.Head.todoke_kokyaku_adr3)
        End If

        ' The error box is shown here, so callers only need to act on the Boolean.
        If result = False Then
            'メッセージテーブル取得
            Dim msgtxt As String = MessageManger.GetMessage("E0742019064", "郵便番号の都道府県", "住所の都道府県")
            MessageBox.Show(msgtxt, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End If

        Return result
    End Function

    Protected Shared Function IsAvailableSyukaAddress(ByVal data As Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData) As Boolean
        Dim result As Boolean = True
        '差出先住所の都道府県（文字列）と差出先郵便番号の都道府県（郵便×所）が一致するかのチェック
        result = ServiceBase.IsAvailableAddress(data.Head.syuka_kokyaku_zip, _
                                                data.Head.syuka_kokyaku_tel, _
                                                data.Head.syuka_kokyaku_adr1, _
                                                data.Head.syuka_kokyaku_adr2, _
                                                data.Head.syuka_kokyaku_adr3)

        If result = False Then
            'メッセージテーブル取得
            Dim msgtxt As String = MessageManger.GetMessage("E0742019064", "郵便番号の都道府県", "住所の都道府県")
            MessageBox.Show(msgtxt, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End If

        Return result
    End Function

End Class
