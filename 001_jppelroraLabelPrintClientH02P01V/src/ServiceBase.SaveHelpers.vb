' Expands one shipment record into the per-label records to be printed, and records the print
' order of those records in a work table keyed by the program ID. It also drives the page and
' label-count header labels on the entry form, saves or deletes the default template setting, and
' works out the collect-on-delivery grouping class for a record. Both expansion methods copy
' argData once per label, run InitModel on each copy, stamp a label count and a serial number onto
' it, and append it to the caller's lstModel. The two work-table methods then read the order from
' the lstModel field. SetHeadData and ClearHeadData both read or reset the shared tempData field,
' and getDaibikiMatomeKbn caches the print-setting table in m_PrtLblCnfMstData across calls.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.CustomControl
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Biz
Imports System.Data.Common
Imports Byd
Imports Byd.Connection
Imports Byd.Function
Imports Byd.Connection.DBHelper
Imports Byd.Variable
Imports C1.Win.C1FlexGrid
Imports System.Math
Imports System.Text
Imports CenterInterface
Imports jp.pelrora.LabelPrintClient.H02P01V01.H02P01V01_FormClass


''' <summary>
''' 送り状ラベル（Cレシートタイプ）発行
''' </summary>
''' <remarks></remarks>
Partial Public Class ServiceBase
#Region "メンバー変数"


    ''' <summary>
    ''' 送り状枚数分のレコードを抽出する
    ''' </summary>
    ''' <param name="dAccess">コネクションオブジェクト</param>
    ''' <param name="lstModel">1レコードのリスト</param>
    ''' <param name="yuso_kosu">送り状枚数</param>
    ''' <remarks></remarks>
    Private Sub SetListForTodokeGroupAndYusoKosu(ByVal dAccess As DataAccess, _
                                               ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData, _
                                               ByRef lstModel As List(Of T070DpcPlnTrxHer.T070DpcPlnTrxData), _
                                               ByVal yuso_kosu As Integer, _
                                               ByVal flg As Integer)

        Dim dt As DataTable = EntT070GrpDlivryPlcMst.GetKokyakuGroupDetailData(dAccess, argData.Head.todoke_group_cd)

        ' The group batch number is drawn once per call and written onto argData's head before any
        ' copy takes that head, so every record produced by this call carries the same batch
        ' number.
        Dim todoke_group_bat_no As String = GetString(T070Numbering.GetNo("009"))
        argData.Head.todoke_group_bat_no = todoke_group_bat_no

        ' The label count and the serial number restart for each group row. With two rows and
        ' yuso_kosu = 3, six records are added, counted 1,2,3,1,2,3, using two distinct serial
        ' numbers.
        For Each dr As DataRow In dt.Rows
            ' This is the per-label count passed as text to InitInsertModelForYusoKosu. It runs
            ' from 1 to yuso_kosu within the current group row.
            Dim employeenumber As Integer = 1                                        '枚数カウント
            Dim accessedLoginPCNo As String
            ' For input_kbn "5" the serial number is the member ID, then the PC ID padded to 8,
            ' then the sequence value zero-padded to 8. For member "M1", PC "P1" and sequence 123,
            ' this gives "M1" & "P1      " & "00000123".
            If True = argData.Head.input_kbn.Equals("5") Then                        '遠隔出荷

                '送り状整理番号
                accessedLoginPCNo _
                              = SystemContext.ComMemberID & _
                                SystemContext.ComPcID.PadRight(8, " "c) & _
                                GetString(T070Numbering.GetNo("008")).PadLeft(8, "0"c)
            Else
                ' For every other input_kbn the member ID is padded to 16 and followed by the
                ' 8-digit sequence, so a member ID of 16 characters or fewer always gives a
                ' 24-character value.
                accessedLoginPCNo _
                        = SystemContext.ComMemberID.PadRight(16, " "c) & _
                          GetString(T070Numbering.GetNo("008")).PadLeft(8, "0"c)
            End If

            ' If yuso_kosu is 0 or negative, the loop body never runs and the row adds no records.
            For i As Integer = 1 To yuso_kosu
                Dim tempModel As New T070DpcPlnTrxHer.T070DpcPlnTrxData

                tempModel.Head = argData.Head
                tempModel.Detail = New ArrayList
                For Each detailrec As T070DpcPlnTrxBDw In argData.Detail
                    Dim tempDetail As New T070DpcPlnTrxBDw
                    ' Each detail is copied through CopyModel into a new wrapper, so every label
                    ' record gets its own detail list rather than sharing argData's ArrayList.
                    tempDetail.m_Detail = detailrec.CopyModel(detailrec.m_Detail)
                    tempModel.Detail.Add(tempDetail)
                Next

                ' InitModel runs before the two overwrite steps, so the group-row values and the
                ' label count are not replaced by whatever InitModel sets.
                InitModel(dAccess, tempModel, flg)

                'コピー元レコード情報にコピー先レコード情報を上書きする
                ' 届け先グループ明細情報
                InitInsertModelForTodokeGroup(tempModel, dr)

                'コピー元レコード情報にコピー先レコード情報を上書きする
                '送り状枚数
                InitInsertModelForYusoKosu(tempModel, employeenumber.ToString, accessedLoginPCNo)


                '１レコードリストへ追加
                lstModel.Add(tempModel)
                ' The count rises only inside the inner loop and is reset by the next group row.
                employeenumber = employeenumber + 1
            Next

        Next dr


    End Sub

    ''' <summary>
    ''' 送り状枚数分のレコードを抽出する
    ''' </summary>
    ''' <param name="dAccess">コネクションオブジェクト</param>
    ''' <param name="lstModel">1レコードのリスト</param>
    ''' <param name="yuso_kosu">送り状枚数</param>
    ''' <remarks></remarks>
    Private Sub SetListForYusoKosu(ByVal dAccess As DataAccess, _
                                               ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData, _
                                               ByRef lstModel As List(Of T070DpcPlnTrxHer.T070DpcPlnTrxData), _
                                               ByVal yuso_kosu As Integer, _
                                               ByVal flg As Integer)

        Dim employeenumber As Integer
        ' The serial number is drawn once for the whole call, so all yuso_kosu records share it
        ' and differ only in their label count.
        Dim accessedLoginPCNo As String
        '枚数カウント
        If True = argData.Head.input_kbn.Equals("5") Then
            '遠隔出荷

            '送り状整理番号
            accessedLoginPCNo _
                          = SystemContext.ComMemberID & _
                            SystemContext.ComPcID.PadRight(8, " "c) & _
                            GetString(T070Numbering.GetNo("008")).PadLeft(8, "0"c)

        Else
            ' The format is the same as in the group version: a 16-padded member ID followed by an
            ' 8-digit zero-padded sequence.
            accessedLoginPCNo _
                    = SystemContext.ComMemberID.PadRight(16, " "c) & _
                      GetString(T070Numbering.GetNo("008")).PadLeft(8, "0"c)

        End If
        employeenumber = 1

        ' This version has no group-row loop and skips InitInsertModelForTodokeGroup, so yuso_kosu
        ' = 3 produces exactly three records counted 1 to 3.
        For i As Integer = 1 To yuso_kosu

            Dim tempModel As New T070DpcPlnTrxHer.T070DpcPlnTrxData

            tempModel.Head = argData.Head
            tempModel.Detail = New ArrayList
            For Each detailrec As T070DpcPlnTrxBDw In argData.Detail
                Dim tempDetail As New T070DpcPlnTrxBDw
                tempDetail.m_Detail = detailrec.CopyModel(detailrec.m_Detail)
                tempModel.Detail.Add(tempDetail)
            Next

            ' InitModel must run before InitInsertModelForYusoKosu, for the same reason as in the
            ' group version.
            InitModel(dAccess, tempModel, flg)


            'コピー元レコード情報にコピー先レコード情報を上書きする
            InitInsertModelForYusoKosu(tempModel, employeenumber.ToString, accessedLoginPCNo)

            '１レコードリストへ追加
            lstModel.Add(tempModel)
            employeenumber = employeenumber + 1
        Next

    End Sub

#End Region


    ''' <summary>
    ''' ヘッダーエリアのデータを設定する
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub SetHeadData(ByVal m_form As BaseEntryForm, _
                              ByVal argAllCnt As Integer, _
                              ByVal argNowPage As Integer)

        ' These values are read from the shared tempData field, not from the form, so tempData
        ' must hold the record being shown when this is called.
        Dim yuso_kosu As Integer = GetInt(tempData.Head.yuso_kosu)
        Dim yuso_kosu_eda_no As String = GetString(tempData.Head.yuso_kosu_eda_no)
        Dim yuso_kosu_syuyaku_no As String = GetString(tempData.Head.yuso_kosu_syuyaku_no)

        m_form.lblPage.Visible = True
        m_form.lblNowPage.Visible = True
        ' argNowPage is zero-based and argAllCnt is the total. Page index 0 of 5 displays "1/5".
        m_form.lblNowPage.Text = ((argNowPage + 1).ToString + "/" + argAllCnt.ToString)

        'ヘッダーエリアのデータを設定する-----------------------------------------
        '送り状枚数・送り枝番号
        If (yuso_kosu <= 1 And yuso_kosu_eda_no = "") Then
            ' The label-count area is hidden only when there is at most one label and no branch
            ' number.
            m_form.lblYuso_kosu.Visible = False
            m_form.lblYuso_kosu_no.Visible = False
            m_form.lblYuso_kosu_no.Text = ""
        Else
            '送り状枚数開始~終了が設定されている場合のみ表示
            m_form.lblYuso_kosu.Visible = True
            m_form.lblYuso_kosu_no.Visible = True
            ' The display is branch number over label count. Branch "2" with yuso_kosu 3 shows
            ' "2/3"; with an empty branch and a count of 3 it shows "/3".
            m_form.lblYuso_kosu_no.Text = (yuso_kosu_eda_no + "/" + yuso_kosu.ToString)
        End If

    End Sub

    ''' <summary>
    ''' ヘッダーエリアをクリアする
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearHeadData(ByVal m_form As BaseEntryForm)

        '送り状枚数
        m_form.lblYuso_kosu.Visible = False
        ' This undoes every label change SetHeadData makes, including the page labels, so both
        ' areas are hidden until SetHeadData is called again.
        m_form.lblYuso_kosu_no.Visible = False
        m_form.lblYuso_kosu_no.Text = ""
        m_form.lblPage.Visible = False
        m_form.lblNowPage.Visible = False
        m_form.lblNowPage.Text = ""

        '送り状枚数・送り枝番号
        tempData.Head.yuso_kosu = String.Empty
        ' The label-count values in tempData are blanked as well as the labels, so a later
        ' SetHeadData without fresh data hides the count area.
        tempData.Head.yuso_kosu_eda_no = String.Empty
        tempData.Head.yuso_kosu_syuyaku_no = String.Empty

    End Sub

    ''' <summary>
    ''' WrkTblFwdDat更新処理を行う（通常）
    ''' </summary>
    ''' <remarks></remarks>
    Public Function UpdateT070WrkTblFwdDat() As Boolean

        ' The result stays False when lstModel is empty, because the update is then skipped.
        UpdateT070WrkTblFwdDat = False
        Dim sourceTable As New DataTable
        Dim sort_index As Integer = 0

        ' Both columns are added without a type. sort_seq carries the position in lstModel and
        ' value01 carries kanri_no, which is the shape UpdateT070WrkTblFwdDatForMerge later reads
        ' back from the same work table.
        sourceTable.Columns.Add("sort_seq")
        sourceTable.Columns.Add("value01")
        For Each tempModel As T070DpcPlnTrxHer.T070DpcPlnTrxData In lstModel
            ' sort_seq runs 0, 1, 2 and so on in lstModel order. Three records give rows (0, k1),
            ' (1, k2), (2, k3).
            sourceTable.Rows.Add(sort_index, tempModel.Head.kanri_no)
            sort_index = sort_index + 1
        Next


        ' An empty lstModel leaves the work table untouched and returns False.
        If sourceTable.Rows.Count > 0 Then
            '更新処理
            UpdateT070WrkTblFwdDat = T070WrkTblFwdDat.UpdateT070WrkTblFwdDat(sourceTable, MAIN_PG_ID)
        End If

    End Function

    ''' <summary>
    ''' WrkTblFwdDat更新処理を行う(結合用)
    ''' </summary>
    ''' <remarks></remarks>
    Public Function UpdateT070WrkTblFwdDatForMerge(ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData) As Boolean

        Dim drScr() As DataRow = Nothing
        Dim dtToko As DataTable
        Dim wk_dt_srcclone As DataTable
        Dim wk_dt As DataTable

        UpdateT070WrkTblFwdDatForMerge = False
        wk_dt = New DataTable
        dtToko = New DataTable
        wk_dt_srcclone = New DataTable

        ' 999 acts as a start value above any expected sort_seq. If no existing row matches, it is
        ' never lowered, and the new records are added after the existing rows with sort_seq 999,
        ' 1000 and so on.
        Dim sort_index As Integer = 999

        ' wk_dt holds the current print order for this program. The clone has the same columns but
        ' no rows, and is used to park the rows that must follow the inserted ones.
        wk_dt = T070WrkTblFwdDat.FindByPrimaryKey(MAIN_PG_ID)
        wk_dt_srcclone = wk_dt.Clone()

        ' The related records already in the order are looked up by group batch number, by
        ' collection number, or by management number. When both the group code and the collection
        ' number are set, the collection-number search wins.
        If DBHelper.GetString(argData.Head.todoke_group_cd) <> "" And DBHelper.GetString(argData.Head.yuso_kosu_syuyaku_no) = "" Then
            '届け先グループコードで検索
            dtToko = EntTemplate.SelectHeadDataFromTodokeGroupBatNo(argData.Head.todoke_group_bat_no, False)
        ElseIf DBHelper.GetString(argData.Head.yuso_kosu_syuyaku_no) <> "" And DBHelper.GetString(argData.Head.todoke_group_cd) = "" Then
            '遠隔出荷
            dtToko = EntTemplate.SelectHeadDataFromYusoKosuSyuyakuNo(argData.Head.yuso_kosu_syuyaku_no, False)
        ElseIf DBHelper.GetString(argData.Head.yuso_kosu_syuyaku_no) <> "" And DBHelper.GetString(argData.Head.todoke_group_cd) <> "" Then
            dtToko = EntTemplate.SelectHeadDataFromYusoKosuSyuyakuNo(argData.Head.yuso_kosu_syuyaku_no, False)
        Else
            dtToko = EntTemplate.SelectHeadDataFromKanriNo(argData.Head.kanri_no, False)
        End If

        ' Each existing row for a related record is removed, and sort_index drops to the smallest
        ' sort_seq among them. This is where the new records will be placed.
        For Each dr As DataRow In dtToko.Rows
            drScr = wk_dt.Select("value01 = '" + DBHelper.GetString(dr("kanri_no")) + "'")

            If drScr.Length > 0 Then
                ' 引数値を抽出する
                Dim intPkKanriNoForIndex As Integer = DBHelper.GetInt(drScr(0)("sort_seq"))
                ' Example: the order holds A0, B1, C2, D3 and the related record is B. B is
                ' removed and sort_index becomes 1.
                If sort_index > intPkKanriNoForIndex Then
                    '新規の管理Noよりも以前の管理Noが存在する場合
                    sort_index = intPkKanriNoForIndex
                End If
                ' 該当する管理No．を削除する
                wk_dt.Rows.Remove(drScr(0))
            End If
        Next

        '引数値の配列からsort_index以降の配列を抽出する(更新後後ろにバックアップする為)
        drScr = wk_dt.Select("sort_seq > " & sort_index.ToString)

        ' Rows whose sort_seq is above sort_index are moved aside. In the example, C and D are
        ' parked, leaving only A in wk_dt.
        For Each dr As DataRow In drScr
            wk_dt_srcclone.ImportRow(dr)
            wk_dt.Rows.Remove(dr)
        Next

        ' The records in lstModel are inserted from position sort_index with consecutive sort_seq
        ' values. In the example, X and Y take 1 and 2.
        For Each dtModel As T070DpcPlnTrxHer.T070DpcPlnTrxData In lstModel
            Dim dr As DataRow = wk_dt.NewRow()
            dr("sort_seq") = sort_index
            dr("value01") = dtModel.Head.kanri_no
            ' DataRowCollection.InsertAt appends the row when the position is past the end, which
            ' is what happens when sort_index is still 999.
            wk_dt.Rows.InsertAt(dr, sort_index)

            sort_index = sort_index + 1

        Next

        ' This commits the removals and insertions, so every row in wk_dt is in the Unchanged
        ' state before the parked rows are added back.
        wk_dt.AcceptChanges()

        'SortIndex+に排除データを戻す
        For Each dr As DataRow In wk_dt_srcclone.Rows

            ' The parked rows return after the new records and are renumbered. In the example the
            ' final order is A0, X1, Y2, C3, D4.
            Dim dtdr As DataRow = wk_dt.NewRow()
            dtdr("sort_seq") = sort_index
            dtdr("value01") = dr("value01")
            wk_dt.Rows.InsertAt(dtdr, sort_index)

            sort_index = sort_index + 1

        Next

        ' The whole rebuilt table, not just the changed rows, is passed to the update, together
        ' with the program ID.
        wk_dt.AcceptChanges()

        '更新処理
        UpdateT070WrkTblFwdDatForMerge = T070WrkTblFwdDat.UpdateT070WrkTblFwdDat(wk_dt, MAIN_PG_ID)

    End Function

    ''' <summary>
    '''<br>機能説明 : 切替Defaultチェック誤り時、既定値を登録</br>
    '''<br>作　成　日 : 2011/08/18 </br>
    ''' </summary>
    Public Function SetDefaultData(ByVal argEntry_type As String, ByVal argTemplate_no As String, ByVal argTemplate_nm As String) As Boolean

        ' The insert uses the current session's member, PC, group and user IDs, and the template
        ' name is stored in yobi01.
        SetDefaultData = False

        '登録
        Dim dAccess As DataAccess = DataAccess.GetInstance()
        ' This local tempData hides the class field of the same name, so the shared header data is
        ' not touched here.
        Dim tempData As New T070DTplCnf.TplCnf
        Dim EntTplCnf As New T070DTplCnf

        tempData.com_member_id = SystemContext.ComMemberID
        tempData.com_pc_id = SystemContext.ComPcID
        tempData.login_group_id = SystemContext.LoginGroupID
        tempData.login_user_id = SystemContext.LoginUserID
        tempData.koshin_login_group_id = SystemContext.LoginGroupID
        tempData.kosin_login_user_id = SystemContext.LoginUserID

        tempData.entry_type = argEntry_type
        tempData.template_no = argTemplate_no
        tempData.yobi01 = argTemplate_nm

        '登録処理
        Try
            '開始
            dAccess.BeginTransaction()

            '登録処理
            EntTplCnf.InsertData(dAccess, tempData)

            'コミット
            dAccess.Commit()

            ' True only once the commit has returned. Any exception rolls back and gives False
            ' without being rethrown.
            SetDefaultData = True

        Catch ex As Exception
            'ロールバック
            dAccess.Rollback()
            SetDefaultData = False
        End Try
    End Function

    ''' <summary>
    '''<br>機能説明 : 切替Defaultチェック誤り時、既定値を削除</br>
    '''<br>作　成　日 : 2011/08/18 </br>
    ''' </summary>
    Public Function ClearDefaultData(ByVal argEntry_type As String, ByVal argTemplate_no As String, ByVal argTemplate_nm As String) As Boolean

        ' This takes the same parameters and fills the same fields as SetDefaultData, so the
        ' delete is given the same key values that the insert used.
        ClearDefaultData = False

        '削除
        Dim dAccess As DataAccess = DataAccess.GetInstance()
        Dim tempData As New T070DTplCnf.TplCnf
        Dim EntTemplateT070 As New T070DTplCnf

        tempData.com_member_id = SystemContext.ComMemberID
        tempData.com_pc_id = SystemContext.ComPcID
        tempData.login_group_id = SystemContext.LoginGroupID
        tempData.login_user_id = SystemContext.LoginUserID
        tempData.koshin_login_group_id = SystemContext.LoginGroupID
        tempData.kosin_login_user_id = SystemContext.LoginUserID

        tempData.entry_type = argEntry_type
        tempData.template_no = argTemplate_no
        tempData.yobi01 = argTemplate_nm

        '削除処理
        Try
            '開始
            dAccess.BeginTransaction()

            'T070DTplCnfを削除する
            EntTemplateT070.DeleteData(dAccess, tempData)

            'コミット
            dAccess.Commit()

            ClearDefaultData = True

        Catch ex As Exception
            'ロールバック
            dAccess.Rollback()
            ' On failure the delete is rolled back and the caller sees only False, not the
            ' exception.
            ClearDefaultData = False
        End Try
    End Function

    ''' <summary>
    ''' CHK_FLG2=Trueの時、デフォルトのテンプレートデータを 更新する(レイアウト変更ボタン)
    ''' </summary>
    ''' <param name="argEntry_type">入力種別</param>
    ''' <param name="argTemplate_no">テンプレート№</param>
    ''' <param name="argTemplate_nm">テンプレート名</param>
    ''' <returns>True/False</returns>
    ''' <remarks></remarks>
    Protected Function UpdateDefaultData(ByVal argEntry_type As String, _
                                        ByVal argTemplate_no As String, _
                                        ByVal argTemplate_nm As String) As Boolean

        ' The delete and the insert run in one transaction, so the default row is either fully
        ' replaced or left as it was.
        UpdateDefaultData = False

        '削除と登録

        Dim dAccess As DataAccess = DataAccess.GetInstance()
        Dim tempData As New T070DTplCnf.TplCnf
        Dim EntTemplateT070 As New T070DTplCnf

        tempData.com_member_id = SystemContext.ComMemberID
        tempData.com_pc_id = SystemContext.ComPcID
        tempData.login_group_id = SystemContext.LoginGroupID
        tempData.login_user_id = SystemContext.LoginUserID
        tempData.koshin_login_group_id = SystemContext.LoginGroupID
        tempData.kosin_login_user_id = SystemContext.LoginUserID

        tempData.entry_type = argEntry_type
        tempData.template_no = argTemplate_no
        tempData.yobi01 = argTemplate_nm

        Try

            '開始
            dAccess.BeginTransaction()

            '削除
            EntTemplateT070.DeleteData(dAccess, tempData)
            '登録
            EntTemplateT070.InsertData(dAccess, tempData)

            'コミット
            dAccess.Commit()

            ' Success requires both steps and the commit to finish. An exception in either step
            ' rolls back both.
            UpdateDefaultData = True

        Catch ex As Exception
            'ロールバック
            dAccess.Rollback()
            UpdateDefaultData = False
        End Try

    End Function

    ''' <summary>
    ''' 代表取りまとめ区分を取得
    ''' </summary>
    ''' <param name="argT070DpcPlnTrxHerData"></param>
    ''' <remarks></remarks>
    Public Function getDaibikiMatomeKbn(ByVal argT070DpcPlnTrxHerData As T070DpcPlnTrxHer.T070DpcPlnTrxData) As String

        ' When daibiki_sbt is "0", the method returns "0" at once, before any head field is
        ' changed or any lookup is made.
        If argT070DpcPlnTrxHerData.Head.daibiki_sbt = "0" Then
            Return "0"
        End If

        'データセット
        If (Utility.Core.ReplaceNullValueAsString(argT070DpcPlnTrxHerData.Head.com_member_id, "").Trim = "") Then
            ' Blank member, PC and user IDs on the caller's head are filled in from the session.
            ' The head is changed in place, and the business lookups below receive it with these
            ' values.
            argT070DpcPlnTrxHerData.Head.com_member_id = SystemContext.ComMemberID
        End If
        If (Utility.Core.ReplaceNullValueAsString(argT070DpcPlnTrxHerData.Head.com_pc_id, "").Trim = "") Then
            argT070DpcPlnTrxHerData.Head.com_pc_id = SystemContext.ComPcID
        End If
        If (Utility.Core.ReplaceNullValueAsString(argT070DpcPlnTrxHerData.Head.login_user_id, "").Trim = "") Then
            argT070DpcPlnTrxHerData.Head.login_user_id = SystemContext.LoginUserID
        End If

        Dim dtMemberLinDic As New DataTable

        ' 備考表印字既定値取得
        Dim drMemberLinDic As DataRow = Nothing                                       ' 既定値取得
        Dim dtBikouData As New DataTable                                              ' 選択した備考データ
        Dim strDaibiki_matome_kbn As String = String.Empty                            ' 代表取りまとめ区分
        Dim dt_Selected_Rec As New DataTable
        Dim dt_tableBind As New DataTable
        ' The business lookup is chosen by input_kbn. Input kinds 1 to 4 use the standard lookup,
        ' 5 and 6 the shipment lookup, and 7 depends on the branch link setting. Any other value
        ' gives "1".
        Select Case argT070DpcPlnTrxHerData.Head.input_kbn
            '入力種別が"1(新規登録入力)","3(伝票番号入力)",を場合
            Case "1", "3", "2", "4"
                '代表取りまとめ区所を取得
                If Not BizCommon.GetDaibikiKbnStandard(argT070DpcPlnTrxHerData, _
                                                       drMemberLinDic, _
                                                       dtBikouData, _
                                                       strDaibiki_matome_kbn) Then
                    ' Whenever a business lookup returns False, the result is "1".
                    Return "1"
                Else
                    ' A result of "2" is kept unless the record has a print number whose
                    ' print-setting row has yobi9_kbn equal to "1" after trimming. In that case it
                    ' becomes "1". For example, yobi9_kbn " 1 " turns "2" into "1".
                    If strDaibiki_matome_kbn.Equals("2") Then
                        If Not argT070DpcPlnTrxHerData.Head.print_no.Equals(String.Empty) Then
                            ' The print-setting table is loaded only on the first call that needs
                            ' it and is then kept in the field, so later calls reuse the table
                            ' fetched for the earlier record.
                            If m_PrtLblCnfMstData Is Nothing Then
                                m_PrtLblCnfMstData = T070PrtLblCnfMst.GetPrintNoData(argT070DpcPlnTrxHerData, String.Empty)
                            End If
                            ' If no print-setting row matches the print number, the value "2" is
                            ' returned unchanged.
                            Dim m_PrtLblCnfMstDr() As DataRow = m_PrtLblCnfMstData.Select("comprint_no = '" & argT070DpcPlnTrxHerData.Head.print_no & "'")
                            If m_PrtLblCnfMstDr.Length > 0 Then
                                If Utility.Core.ReplaceNullValueAsString(m_PrtLblCnfMstDr(0).Item("yobi9_kbn"), String.Empty).Trim.Equals("1") Then
                                    strDaibiki_matome_kbn = "1"
                                End If
                            End If
                        End If
                    End If
                    Return strDaibiki_matome_kbn
                End If
            ' This branch applies the same "2" to "1" print-setting rule, after the shipment
            ' lookup.
            Case "5", "6"  '遠隔出荷
                ' 代表取りまとめ区分を取得
                If Not BizCommon.GetDaibikiKbnSyukka(argT070DpcPlnTrxHerData, _
                                                     drMemberLinDic, _
                                                     dtBikouData, _
                                                     strDaibiki_matome_kbn) Then
                    Return "1"
                Else
                    If strDaibiki_matome_kbn.Equals("2") Then
                        If Not argT070DpcPlnTrxHerData.Head.print_no.Equals(String.Empty) Then
                            If m_PrtLblCnfMstData Is Nothing Then
                                m_PrtLblCnfMstData = T070PrtLblCnfMst.GetPrintNoData(argT070DpcPlnTrxHerData, String.Empty)
                            End If
                            Dim m_PrtLblCnfMstDr() As DataRow = m_PrtLblCnfMstData.Select("comprint_no = '" & argT070DpcPlnTrxHerData.Head.print_no & "'")
                            If m_PrtLblCnfMstDr.Length > 0 Then
                                If Utility.Core.ReplaceNullValueAsString(m_PrtLblCnfMstDr(0).Item("yobi9_kbn"), String.Empty).Trim.Equals("1") Then
                                    strDaibiki_matome_kbn = "1"
                                End If
                            End If
                        End If
                    End If
                    Return strDaibiki_matome_kbn
                End If

            ' For input kind 7, the member link row for the head's member, PC and user IDs decides
            ' the lookup. A value of "1" uses the branch lookup, "2" uses the nationwide lookup,
            ' and any other value shows an error message.
            Case "7" ' 支店直接入力
                'データセットを取得()
                Dim drSitenRenKahi As DataRow = T070MemberLinDic.GetMemberLinDic(argT070DpcPlnTrxHerData.Head.com_member_id, _
                                                                                 argT070DpcPlnTrxHerData.Head.com_pc_id, _
                                                                                 argT070DpcPlnTrxHerData.Head.login_user_id)

                ' Both the branch and nationwide paths apply the same print-setting rule that can
                ' turn "2" into "1".
                If Not drSitenRenKahi Is Nothing Then
                    '取得したデータ行がNothingでない場合
                    '支店連携可否区分による取得制御
                    Select Case drSitenRenKahi("siten_ren_kahi_kbn").ToString()
                        '支店連携可否区分が"1"の場合
                        Case "1" '支店連携
                            '代表取りまとめ区所を取得
                            If Not BizCommon.GetDaibikiKbnShitenCyokusetsu(argT070DpcPlnTrxHerData, _
                                                                           drMemberLinDic, _
                                                                           dtBikouData, _
                                                                           dt_Selected_Rec, _
                                                                           strDaibiki_matome_kbn) Then

                                Return "1"
                            Else
                                If strDaibiki_matome_kbn.Equals("2") Then
                                    If Not argT070DpcPlnTrxHerData.Head.print_no.Equals(String.Empty) Then
                                        If m_PrtLblCnfMstData Is Nothing Then
                                            m_PrtLblCnfMstData = T070PrtLblCnfMst.GetPrintNoData(argT070DpcPlnTrxHerData, String.Empty)
                                        End If
                                        Dim m_PrtLblCnfMstDr() As DataRow = m_PrtLblCnfMstData.Select("comprint_no = '" & argT070DpcPlnTrxHerData.Head.print_no & "'")
                                        If m_PrtLblCnfMstDr.Length > 0 Then
                                            If Utility.Core.ReplaceNullValueAsString(m_PrtLblCnfMstDr(0).Item("yobi9_kbn"), String.Empty).Trim.Equals("1") Then
                                                strDaibiki_matome_kbn = "1"
                                            End If
                                        End If
                                    End If
                                End If
                                Return strDaibiki_matome_kbn
                            End If

                        '支店連携可否区分が"2"の場合
                        Case "2" '全国ネット
                            '代表取りまとめ区所を取得
                            If Not BizCommon.GetDaibikiKbnZenkoku(argT070DpcPlnTrxHerData, _
                                                                  drMemberLinDic, _
                                                                  dtBikouData, _
                                                                  dt_Selected_Rec, _
                                                                  dt_tableBind, _
                                                                  strDaibiki_matome_kbn) Then

                                Return "1"
                            Else
                                If strDaibiki_matome_kbn.Equals("2") Then
                                    If Not argT070DpcPlnTrxHerData.Head.print_no.Equals(String.Empty) Then
                                        If m_PrtLblCnfMstData Is Nothing Then
                                            m_PrtLblCnfMstData = T070PrtLblCnfMst.GetPrintNoData(argT070DpcPlnTrxHerData, String.Empty)
                                        End If
                                        Dim m_PrtLblCnfMstDr() As DataRow = m_PrtLblCnfMstData.Select("comprint_no = '" & argT070DpcPlnTrxHerData.Head.print_no & "'")
                                        If m_PrtLblCnfMstDr.Length > 0 Then
                                            If Utility.Core.ReplaceNullValueAsString(m_PrtLblCnfMstDr(0).Item("yobi9_kbn"), String.Empty).Trim.Equals("1") Then
                                                strDaibiki_matome_kbn = "1"
                                            End If
                                        End If
                                    End If
                                End If
                                Return strDaibiki_matome_kbn
                            End If

                        '支店連携可否区分が上記以外の場合
                        Case Else 'エラー
                            'エラーメッセージ
                            Windows.Forms.MessageBox.Show(MessageManger.GetMessage("E0742019048"), _
                                                           "エラー", _
                                                           Windows.Forms.MessageBoxButtons.OK, _
                                                           Windows.Forms.MessageBoxIcon.Error)
                    End Select
                Else
                    ' When no member link row is found, only a trace log is written, with no
                    ' message box, and the result is "1".
                    WriteTraceLog.Write("論理矛盾", "支店連携可否区分が取得できませんでした。")
                    Return "1"
                End If

            ' Unknown input kinds are logged and give "1".
            Case Else
                WriteTraceLog.Write("論理矛盾", "argData.Head.input_kbn（画面の種別）が存在しません。")
                Return "1"
        End Select

        ' This is reached only after the error message for an unknown branch link value, so that
        ' case also returns "1".
        Return "1"
    End Function

End Class
