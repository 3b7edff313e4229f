' Drives a label-entry form's detail page: it validates product rows typed into the grid, pages
' through entry data, clears the screen, and sets defaults when the detail is first shown. Most
' work goes through the shared `service` and `fnc` objects. The form keeps state in `NowPage`,
' `NowGroup` and `ProcessMode`. `NowPage` moves only when `service.SetPageData` reports success,
' and when paging reports the end the form closes with OK. After defaults are set and after every
' page move, the `cmbMoto_commember_id` combo is forced back to a simple, disabled box.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports C1.Win.C1FlexGrid
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Classes
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.M08P01V01
Imports jp.pelrora.LabelPrintClient.CenterInterface

Partial Public Class Frm420107H02P01V01_5
    Inherits BaseEntryForm
    Implements IEntryForm

#Region " 定義 "
#End Region

#Region " 共有変数 "
#End Region

#Region " コントロール "
#End Region

#Region " dataGridView exBase "

    ''' <summary>
    ''' `IsEnterAction` is raised only while the base key handler runs for the delivery-group code
    ''' textbox, and is lowered right after, so the flag covers that one control's key handling and
    ''' no other.
    ''' </summary>
    Protected Overrides Sub Control_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If sender Is Ucl420107H02P01V01_Value_141.txtTodoke_group_cd Then IsEnterAction = True

        MyBase.Control_KeyDown(sender, e)
        IsEnterAction = False
    End Sub
#End Region

#Region " frgGrid "
    ''' <summary>
    ''' `BeginInvoke` posts the check to the message queue instead of running it inside `Leave`, so
    ''' the focus change finishes before `CheckItem` runs and can show its messages.
    ''' </summary>
    Private Sub Ucl420107H02P01V01_Value_14_txtTodoke_group_cd_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ''バグＮｏ：＃７１０対応追加始（すでに本番にもリリース済みの為、修正しない）
        ''バグＮｏ：＃７０４対応_汎用実装_20111027 Add start
        Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.BeginInvoke(New MethodInvoker(AddressOf Ucl420107H02P01V01_Value_14_txtTodoke_group_cd_Leave_sub))
        ''バグＮｏ：＃７０４対応_汎用実装_20111027 Add end
        ''バグＮｏ：＃７１０対応追加終（すでに本番にもリリース済みの為、修正しない）
    End Sub

    ''' <summary>
    ''' Leave の後に届け先グループコードを戻り値なしでチェックする（画面3・4・7の CheckTodokeGroupCd と同じ）。
    ''' </summary>
    Private Sub Ucl420107H02P01V01_Value_14_txtTodoke_group_cd_Leave_sub()
        ' The result of `CheckItem` is ignored here, so a failed check does not pull focus back
        ' through this path.
        CheckItem(Ucl420107H02P01V01_Value_141.txtTodoke_group_cd)
    End Sub
#End Region

#Region " init "

    ''' <summary>
    ''' Clearing the last customer key codes makes the next customer lookup count as a change rather
    ''' than as a repeat of the previous value.
    ''' </summary>
    Public Sub SetDefaultDetailData()
        LastTodoke_kokyaku_key_cd = String.Empty
        LastGoirai_kokyaku_key_cd = String.Empty
        ''ファイル分割時入れる始
        service.InitLeisure(Ucl420107H02P01V01_Value_041, Ucl420107H02P01V01_Value_131)
        ''テンプレート
        service.SetTemplatePageData(fnc, ProcessMode)
        ''ファイル分割時入れる終

        NowGroup = 2
        ' Process mode 2 leaves the group status as it was; every other mode switches the screen
        ' to group 2.
        If ProcessMode <> 2 Then
            fnc.SetGroupStatus(NowGroup)
        End If

        '元着サインがある場合
        service.MotochakuCheck()

        ' Only process mode 1 starts with blank tracking numbers; other modes keep the numbers
        ' that were loaded.
        If ProcessMode = 1 Then
            Ucl420107H02P01V01_Value_01_011.txtTsuiseki_no.Text = ""
            Ucl420107H02P01V01_Value_01_011.txtDaihyo_tsuiseki_no.Text = ""
        End If

        'セットハンドラー
        Ucl420107H02P01V01_Value_151.SetView()

        service.SetSetShohin()

        '権限がない場合は、コントロールを使用不可にする
        service.SecurityCheck()

        '帳票発行のしるし管理
        service.SetPrintNoCheck(True)
        '届け先用メールがあればグループメール用を有効にする
        service.SetMailEnable()

        ' The transport-count box can be customized only in process mode 1.
        If ProcessMode = 1 Then
            Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.CanCustomilze = True
        Else
            Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.CanCustomilze = False
        End If

        service.SetTodokeGroup()

        Ucl420107H02P01V01_Value_041.CheckKyokudome()

        service.ShiteibasyoCheck()

        service.ClearTempData()

        ''ファイル分割時入れる始
        SetHikikaekin_syuyaku_kbn(Nothing, Nothing)
        ''ファイル分割時入れる終

        If ProcessMode = 1 Then
            ' In process mode 1 the scheduled delivery date defaults to the current local date and
            ' time.
            Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Value = DateTime.Now
        End If

        service.SyukaSakiReset()

        ' -ベースフォームからコピーする
        service.SetLabelEnabled(Me.Controls)

        ' The same lock is applied again after each page move in `btnNext_Click` and
        ' `btnPrevious_Click`, so the combo stays read-only whatever page data is loaded.
        Ucl420107H02P01V01_Value_101.cmbMoto_commember_id.DropDownStyle = ComboBoxStyle.Simple
        Ucl420107H02P01V01_Value_101.cmbMoto_commember_id.Enabled = False
    End Sub

#End Region

#Region " グリッド入力チェック処理 "
    ''' <summary>
    ''' グリッド入力チェック処理
    ''' </summary>
    ''' <param name="argGrid">チェック対象のグリッド</param>
    ''' <param name="argRow">チェック対象のグリッド行</param>
    ''' <param name="argCol">チェック対象のグリッド列</param>
    ''' <returns>True：正常、False：エラー</returns>
    ''' <remarks>任意のグリッドの入力チェック処理を行います。</remarks>
    Protected Overrides Function CheckGridItem(ByVal argGrid As Object, ByVal argRow As Integer, ByVal argCol As Integer) As Boolean

        ' ヘッダーの場合、処理しない
        If argRow < 1 Then
            ' Row 0 is the fixed header row, so any row number below 1 is accepted without checks.
            Return True
        End If

        ' グリッドの列名によってチェック処理を切り替える

        Select Case Ucl420107H02P01V01_Value_171.frgGrid.Cols(argCol).Name
            ' Product code is the only column that does a master lookup and a duplicate check; the
            ' other columns below check only the length of the cell text.
            Case "shohin_cd"
                '列に入力された値をリストに格納し、重複のチェックを行う。
                Dim tmpList As New List(Of String)
                Dim tmpID As String = Core.ReplaceNullValueAsString(Ucl420107H02P01V01_Value_171.frgGrid.Rows(argRow).Item(argCol), "").Trim

                ' A row whose code and name are both empty counts as an unused row and passes. If
                ' a name is present, an empty code still goes on to the lookup.
                If tmpID = "" And DBHelper.GetString(Ucl420107H02P01V01_Value_171.frgGrid.Rows(argRow).Item("shohin_nm")) = "" Then
                    Return True
                ElseIf tmpID.Length > 20 Then
                    MessageBox.Show(MessageManger.GetMessage("E0742019016"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                ' When `m_IsCheckGroup` is set, a code that fits the length limit passes without
                ' the master lookup or the duplicate scan.
                If m_IsCheckGroup Then Return True

                ' When the code is found in the master, its name, quantity, weight and unit price
                ' overwrite whatever the user typed in that row.
                Dim targetDr As DataRow = Entity.T070PdtMst.FindByPrimaryKeyNotSetShohin(tmpID, Nothing)
                If targetDr IsNot Nothing Then
                    Ucl420107H02P01V01_Value_171.frgGrid.Rows(argRow).Item("shohin_nm") = targetDr("shohin_nm")
                    Ucl420107H02P01V01_Value_171.frgGrid.Rows(argRow).Item("shohin_suryo") = targetDr("shohin_suryo")
                    Ucl420107H02P01V01_Value_171.frgGrid.Rows(argRow).Item("shohin_jyuryo") = targetDr("shohin_jyuryo")
                    Ucl420107H02P01V01_Value_171.frgGrid.Rows(argRow).Item("shohin_tanka") = targetDr("shohin_tanka")
                    ' A blank tax-rate class in the master falls back to the first row of the
                    ' sorted "消費税率区分" code list.
                    If DBHelper.GetString(targetDr("tax_rate_kbn")).Trim = "" Then
                        Ucl420107H02P01V01_Value_171.frgGrid.Rows(argRow).Item("tax_rate_kbn") = DBHelper.GetString(T070CodMst.GetCodeListSort("消費税率区分").Rows(0)("code_no")).Trim
                    Else
                        Ucl420107H02P01V01_Value_171.frgGrid.Rows(argRow).Item("tax_rate_kbn") = DBHelper.GetString(targetDr("tax_rate_kbn")).Trim
                    End If
                Else
                    ' For an unknown code, the registration prompt appears only when system
                    ' control `field16` is "1". Otherwise the row is kept as typed and only the
                    ' duplicate scan follows.
                    Dim sysControlDr As DataRow = Entity.T070SysControl.FindByPrimaryKey()
                    If sysControlDr IsNot Nothing AndAlso DBHelper.GetString(sysControlDr("field16")) = "1" Then
                        ' Cancel returns False, so the cell fails validation and the user stays on
                        ' it.
                        If MessageBox.Show(MessageManger.GetMessage("I0742010009", "商品番号"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
                            Return False
                        Else
                            ' The dialog is prefilled from the current row. If it returns no rows,
                            ' the grid is left unchanged and checking goes on to the duplicate
                            ' scan.
                            dim dialog As New Frm420107M08P01V01(1)
                            dialog.shohin_cd = DBHelper.GetString(Ucl420107H02P01V01_Value_171.frgGrid.Rows(argRow).Item("shohin_cd"))
                            dialog.shohin_nm = DBHelper.GetString(Ucl420107H02P01V01_Value_171.frgGrid.Rows(argRow).Item("shohin_nm"))
                            dialog.shohin_suryo = DBHelper.GetString(Ucl420107H02P01V01_Value_171.frgGrid.Rows(argRow).Item("shohin_suryo"))
                            dialog.shohin_jyuryo = DBHelper.GetString(Ucl420107H02P01V01_Value_171.frgGrid.Rows(argRow).Item("shohin_jyuryo"))
                            dialog.shohin_tanka = DBHelper.GetString(Ucl420107H02P01V01_Value_171.frgGrid.Rows(argRow).Item("shohin_tanka"))
                            dialog.tax_rate_kbn = DBHelper.GetString(Ucl420107H02P01V01_Value_171.frgGrid.Rows(argRow).Item("tax_rate_kbn")).Trim
                            dialog.setShohin = False
                            Dim shohinDt As New DataTable
                            dialog.showSubDialog(shohinDt)
                            If shohinDt.Rows.Count > 0 Then
                                Ucl420107H02P01V01_Value_171.frgGrid.Rows(argRow).Item("shohin_cd") = shohinDt.Rows(0).Item("shohin_cd")
                                Ucl420107H02P01V01_Value_171.frgGrid.Rows(argRow).Item("shohin_nm") = shohinDt.Rows(0).Item("shohin_nm")
                                Ucl420107H02P01V01_Value_171.frgGrid.Rows(argRow).Item("shohin_suryo") = shohinDt.Rows(0).Item("shohin_suryo")
                                Ucl420107H02P01V01_Value_171.frgGrid.Rows(argRow).Item("shohin_jyuryo") = shohinDt.Rows(0).Item("shohin_jyuryo")
                                Ucl420107H02P01V01_Value_171.frgGrid.Rows(argRow).Item("shohin_tanka") = shohinDt.Rows(0).Item("shohin_tanka")
                                Ucl420107H02P01V01_Value_171.frgGrid.Rows(argRow).Item("tax_rate_kbn") = DBHelper.GetString(shohinDt.Rows(0).Item("tax_rate_kbn")).Trim
                            End If
                        End If
                    End If
                End If
                ' The scan starts at row 1 to skip the header and compares cell values untrimmed
                ' and exactly. Example: codes "A01", "", "A01" fail on the third row, while "A01"
                ' and "A01 " count as different.
                For i As Integer = 1 To Ucl420107H02P01V01_Value_171.frgGrid.Rows.Count - 1
                    tmpID = Core.ReplaceNullValueAsString(Ucl420107H02P01V01_Value_171.frgGrid.Rows(i).Item(argCol), "")
                    If tmpID = "" Then Continue For

                    If tmpList.Contains(tmpID) Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019006"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        '重複不許可の場合
                        Return False
                    Else
                        tmpList.Add(tmpID)
                    End If
                Next i
            Case "shohin_nm"
                '商品名チェック処理
                Dim tmpID As String = Core.ReplaceNullValueAsString(Ucl420107H02P01V01_Value_171.frgGrid.Rows(argRow).Item("shohin_nm"), "")
                ' The name is measured with `Core.LpcLengthB`, by byte length as the existing
                ' comment states, rather than by character count as in the columns below.
                If Core.LpcLengthB(tmpID) > 50 Then
                    '文字数（バイト数）が50バイトを超過した場合
                    MessageBox.Show(MessageManger.GetMessage("E0742019016"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            Case "shohin_suryo"
                Dim tmpID As String = Core.ReplaceNullValueAsString(Ucl420107H02P01V01_Value_171.frgGrid.Rows(argRow).Item("shohin_suryo"), "")
                ' This limits the number of characters, not the size of the number: "12345" passes
                ' and "123456" fails. Any separator characters in the cell text count too.
                If tmpID.Length > 5 Then
                    '文字数が5文字を超過した場合
                    MessageBox.Show(MessageManger.GetMessage("E0742019016"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            Case "shohin_jyuryo"
                Dim tmpID As String = Core.ReplaceNullValueAsString(Ucl420107H02P01V01_Value_171.frgGrid.Rows(argRow).Item("shohin_jyuryo"), "")
                If tmpID.Length > 5 Then
                    '文字数が5文字を超過した場合
                    MessageBox.Show(MessageManger.GetMessage("E0742019016"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            Case "shohin_tanka"
                Dim tmpID As String = Core.ReplaceNullValueAsString(Ucl420107H02P01V01_Value_171.frgGrid.Rows(argRow).Item("shohin_tanka"), "")
                ' Unit price allows up to 7 characters: "1234567" passes and "12345678" fails.
                If tmpID.Length > 7 Then
                    '文字数が7文字を超過した場合
                    MessageBox.Show(MessageManger.GetMessage("E0742019016"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            Case "shohin_kingaku"
                Dim tmpID As String = Core.ReplaceNullValueAsString(Ucl420107H02P01V01_Value_171.frgGrid.Rows(argRow).Item("shohin_kingaku"), "")
                ' The amount column has the same 7-character limit as unit price.
                If tmpID.Length > 7 Then
                    '文字数が7文字を超過した場合
                    MessageBox.Show(MessageManger.GetMessage("E0742019016"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            Case "tax_rate_kbn"
                Dim tmpID As String = Core.ReplaceNullValueAsString(Ucl420107H02P01V01_Value_171.frgGrid.Rows(argRow).Item("tax_rate_kbn"), "")
                ' The tax-rate class is limited to a 2-character code.
                If tmpID.Length > 2 Then
                    '文字数が2文字を超過した場合
                    MessageBox.Show(MessageManger.GetMessage("E0742019016"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
        End Select
        ' Columns not named above are accepted without checks.
        Return True
    End Function

#End Region

#Region " コントロールイベント "

    ''' <summary>
    ''' 「次ページへ」ボタンクリックイベント。
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Dim isEnd As Boolean
        ' `ue` is True only when the handler is called from code with a Nothing sender rather than
        ' by a real click.
        Dim ue As Boolean = CBool(IIf(sender Is Nothing, True, False))
        ' `NowPage` advances only on success. Example: on page 3 this asks for page 4; if
        ' `SetPageData` returns False, `NowPage` stays 3.
        If service.SetPageData(fnc, NowPage + 1, "2", isEnd, ue) Then
            NowPage = NowPage + 1
        End If
        Ucl420107H02P01V01_Value_101.cmbMoto_commember_id.DropDownStyle = ComboBoxStyle.Simple
        Ucl420107H02P01V01_Value_101.cmbMoto_commember_id.Enabled = False
        ' `isEnd` is handed to `SetPageData`; when it comes back True the form closes with OK.
        If isEnd Then
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        Dim isEnd As Boolean
        Dim ue As Boolean = CBool(IIf(sender Is Nothing, True, False))
        ' This mirrors `btnNext_Click`. Example: on page 2 this asks for page 1, and `NowPage`
        ' drops only if `SetPageData` returns True.
        If service.SetPageData(fnc, NowPage - 1, "2", isEnd, ue) Then
            NowPage = NowPage - 1
        End If
        Ucl420107H02P01V01_Value_101.cmbMoto_commember_id.DropDownStyle = ComboBoxStyle.Simple
        Ucl420107H02P01V01_Value_101.cmbMoto_commember_id.Enabled = False
        ' As in `btnNext_Click`, reaching the end closes the form with OK.
        If isEnd Then
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ' The current template is saved first because clearing the controls and rebinding the
        ' template list both replace the combo's selection.
        Dim tmpTemplateNo As Object = cmbTemplate.SelectedValue
        ' `InitFlg` is True only for the duration of the base clear, so the service can tell those
        ' value changes apart from user edits.
        service.InitFlg = True
        MyBase.ClearControlsValue()
        service.InitFlg = False
        service.ClearView()
        ' Clearing returns to group 1, whereas `SetDefaultDetailData` sets group 2.
        NowGroup = 1
        fnc.SetGroupStatus(NowGroup)
        'テンプレート一覧の再検索
        Dim templatedata As DataTable = T070DTplpcPlnTrxHer.GetTemplateList("2", "05")
        cmbTemplate.DataSource = templatedata
        ' The saved template is reselected only when the new list has rows.
        If templatedata.Rows.Count > 0 Then
            cmbTemplate.SelectedValue = tmpTemplateNo
        End If
    End Sub

    Private Sub BtnModeChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnModeChange.Click
    End Sub

#End Region

#Region " フォーム内全てのキー入力イベント "

    Private Sub Frm420107H02P01V01_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Alt+A toggles select-all only while its checkbox is enabled. The check tests for the Alt
        ' bit alone, so Alt+A with other modifier keys held also triggers it.
        If e.KeyCode = Keys.A AndAlso (e.KeyData And Keys.Alt) = Keys.Alt AndAlso Ucl420107H02P01V01_Value_171.chkSelectAll.Enabled = True Then
            Ucl420107H02P01V01_Value_171.chkSelectAll.Checked = Not Ucl420107H02P01V01_Value_171.chkSelectAll.Checked
            ' Focus moves to the checkbox so the user can see which control changed.
            Ucl420107H02P01V01_Value_171.chkSelectAll.Focus()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' 着不日の制御
    ''' </summary>
    Public Sub ChangeFukuroYmd()
        With Ucl420107H02P01V01_Value_131
            ' The flag is raised before the print-number data is fetched and applied.
            printNoSourceChangeFlg = True
            Dim tmp As New Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData

            ' The data from `GetDataForPrintNo` is passed straight to `SetPrintNoControl`, which
            ' applies it to the `cmbPrint_no` combo.
            tmp = service.GetDataForPrintNo

            ' 得られた結果を元に、出力平台車数制御を行う
            service.SetPrintNoControl(tmp, Ucl420107H02P01V01_Value_02_021.cmbPrint_no)
        End With
    End Sub

End Class
