' Runs the detail-entry part of a label entry form: keystroke handling for the delivery group code
' box, default setup of the detail area, validation of product grid cells, paging, clearing,
' switching to individual input, an Alt+A select-all toggle and a print-number refresh. Nearly all
' the work is handed to the shared service and fnc objects, while the form keeps NowPage, NowGroup
' and ProcessMode, which those calls read or update. The Next and Previous handlers ask
' service.SetPageData for the neighbouring page and move NowPage only when that call reports
' success. CheckGridItem checks one cell at a time, chosen by column name, and may fill a whole
' product row from the master table or from a selection dialog.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01

Partial Public Class Frm420107H02P01V01_3
    Inherits BaseEntryForm
    Implements IEntryForm
#Region " メンバー変数 "
#End Region

    ''' <summary>
    ''' コントロールイベント用のキーダウン処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub Control_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        ' IsEnterAction is True only while the base key handler runs for the delivery group code
        ' box, and it is set back to False on every key regardless of sender.
        If sender Is Ucl420107H02P01V01_Value_141.txtTodoke_group_cd Then
            IsEnterAction = True
        End If
        MyBase.Control_KeyDown(sender, e)
        IsEnterAction = False
    End Sub
    ''' <summary>
    ''' 届け先項目1にEnterキーフォーカスを制御する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Ucl420107H02P01V01_Value_14_txtTodoke_group_cd_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' BeginInvoke posts the check to the control's message queue, so CheckTodokeGroupCd runs
        ' after the Leave event has finished rather than inside it.
        Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.BeginInvoke(New MethodInvoker(Sub()
                                                                                           CheckTodokeGroupCd()
                                                                                       End Sub))

    End Sub
    ''' <summary>
    ''' 内容のデフォルトデータを設定します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetDefaultDetailData()
        ' Both remembered key codes are emptied so nothing from a previous entry carries into the
        ' new defaults.
        Me.LastTodoke_kokyaku_key_cd = String.Empty
        Me.LastGoirai_kokyaku_key_cd = String.Empty
        service.InitLeisure(Ucl420107H02P01V01_Value_041, Ucl420107H02P01V01_Value_131)

        'テンプレート値設定
        service.SetTemplatePageData(fnc, Me.ProcessMode)
        ' Defaults always start at group 2, but the group status is pushed to fnc only when
        ' ProcessMode is not 2.
        Me.NowGroup = 2
        If Me.ProcessMode <> 2 Then
            fnc.SetGroupStatus(Me.NowGroup)
        End If

        'テンプレートデータを元に画面を設定

        'コントロールの使用不可と表示・非表示設定処理①（使用不可対象の定型処理を使用不可にする）
        '基本設定集モジュールの直接呼出し可能
        service.MotochakuCheck()

        ' In ProcessMode 1 the tracking number boxes are blanked; the same mode also enables
        ' CanCustomilze and sets today's date below.
        If Me.ProcessMode = 1 Then
            CType(Ucl420107H02P01V01_Value_01_011.txtTsuiseki_no, TextBox).Text = ""
            CType(Ucl420107H02P01V01_Value_01_011.txtDaihyo_tsuiseki_no, TextBox).Text = ""
        End If

        ' These steps run after the template data and the MotochakuCheck call, so each one works
        ' on controls already set from the template.
        Ucl420107H02P01V01_Value_151.SetView()

        service.SetSetShohin()

        service.SecurityCheck()
        service.SetPrintNoCheck(True)
        service.SetMailEnable()

        '宛名コピーフラグの設定
        If ProcessMode = 1 Then
            'ラベルエリア発行の場合
            Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.CanCustomilze = True
        Else
            Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.CanCustomilze = False
        End If

        service.SetTodokeGroup()
        Ucl420107H02P01V01_Value_041.CheckKyokudome()
        service.ShiteibasyoCheck()
        service.ClearTempData()

        ' Called directly with Nothing for both arguments, so that handler's logic runs outside
        ' any event.
        SetHikikaekin_syuyaku_kbn(Nothing, Nothing)

        If ProcessMode = 1 Then
            Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Value = DateTime.Now
        End If

        ' Label enabled states are applied last, after every control above has its final value and
        ' enabled state.
        service.SetLabelEnabled(Me.Controls)

    End Sub

    ''' <summary>
    ''' グリッドアイテムのチェックを行う
    ''' </summary>
    ''' <param name="argGrid"></param>
    ''' <param name="argRow"></param>
    ''' <param name="argCol"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function CheckGridItem(ByVal argGrid As Object, ByVal argRow As Integer, ByVal argCol As Integer) As Boolean
        ' Row 0 is never validated, which matches the duplicate scan below starting at row 1.
        If argRow < 1 Then
            Return True
        End If

        With Me.Ucl420107H02P01V01_Value_171
            ' Only the columns listed below are checked; a cell in any other column falls through
            ' to Return True.
            Select Case .frgGrid.Cols(argCol).Name
                Case "shohin_cd"
                    Dim dupList As New List(Of String)
                    Dim value As String = Core.ReplaceNullValueAsString(.frgGrid(argRow, argCol), "").Trim()

                    ' A row whose trimmed code and whose name are both empty is treated as blank
                    ' and accepted without further checks.
                    If value = "" And Byd.Connection.DBHelper.GetString(.frgGrid.Rows(argRow).Item("shohin_nm")) = "" Then
                        Return True
                    End If

                    ' The code is trimmed before its length is measured, so a 21-character code is
                    ' rejected while 20 characters pass.
                    If value.Length > 20 Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019016"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    ' With m_IsCheckGroup set, only the length check applies; the master lookup
                    ' and the duplicate scan are skipped.
                    If m_IsCheckGroup = True Then Return True

                    ' A hit in the product master overwrites name, quantity, weight, unit price
                    ' and tax class in the grid row.
                    Dim dr As DataRow = T070PdtMst.FindByPrimaryKeyNotSetShohin(value, Nothing)

                    If dr IsNot Nothing Then
                        .frgGrid.Rows(argRow).Item("shohin_nm") = dr.Item("shohin_nm")
                        .frgGrid.Rows(argRow).Item("shohin_suryo") = dr.Item("shohin_suryo")
                        .frgGrid.Rows(argRow).Item("shohin_jyuryo") = dr.Item("shohin_jyuryo")
                        .frgGrid.Rows(argRow).Item("shohin_tanka") = dr.Item("shohin_tanka")
                        ' A blank tax class in the master row is replaced by the code_no of the
                        ' first row of the 消費税率区分 code list.
                        If Byd.Connection.DBHelper.GetString(dr.Item("tax_rate_kbn")).Trim() = "" Then
                            .frgGrid.Rows(argRow).Item("tax_rate_kbn") = Byd.Connection.DBHelper.GetString(T070CodMst.GetCodeListSort("消費税率区分").Rows(0).Item("code_no")).Trim()
                        Else
                            .frgGrid.Rows(argRow).Item("tax_rate_kbn") = Byd.Connection.DBHelper.GetString(dr.Item("tax_rate_kbn")).Trim()
                        End If

                    Else
                        ' When the code is not in the master, the prompt and dialog appear only if
                        ' field16 of the system control row is "1"; otherwise the entered code is
                        ' kept and only the duplicate check follows.
                        Dim dv As DataRow = T070SysControl.FindByPrimaryKey()
                        If dv IsNot Nothing Then
                            If Byd.Connection.DBHelper.GetString(dv.Item("field16")) = "1" Then
                                'メッセージ「商品番号マスタに登録されていません。」を表示する
                                Dim ret As DialogResult = MessageBox.Show(Utility.MessageManger.GetMessage("I0742010009", "商品番号"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                                ' Cancel rejects the cell; OK opens the product selection dialog,
                                ' filled in with the row's current values.
                                If ret = Windows.Forms.DialogResult.Cancel Then
                                    Return False
                                End If

                                'メッセージ「該当データがない」の場合、商品情報選択（M08P01V01）を起動し。
                                Dim frm420107M08 As New M08P01V01.Frm420107M08P01V01(1)
                                '画面値を設定
                                frm420107M08.shohin_cd = Byd.Connection.DBHelper.GetString(.frgGrid.Rows(argRow).Item("shohin_cd"))
                                frm420107M08.shohin_nm = Byd.Connection.DBHelper.GetString(.frgGrid.Rows(argRow).Item("shohin_nm"))
                                frm420107M08.shohin_suryo = Byd.Connection.DBHelper.GetString(.frgGrid.Rows(argRow).Item("shohin_suryo"))
                                frm420107M08.shohin_jyuryo = Byd.Connection.DBHelper.GetString(.frgGrid.Rows(argRow).Item("shohin_jyuryo"))
                                frm420107M08.shohin_tanka = Byd.Connection.DBHelper.GetString(.frgGrid.Rows(argRow).Item("shohin_tanka"))
                                frm420107M08.tax_rate_kbn = Byd.Connection.DBHelper.GetString(.frgGrid.Rows(argRow).Item("tax_rate_kbn")).Trim()
                                frm420107M08.setShohin = False
                                Dim dt As New DataTable
                                frm420107M08.showSubDialog(dt)

                                ' An empty result table leaves the row as it was, and validation
                                ' still goes on to the duplicate scan.
                                If dt.Rows.Count > 0 Then
                                    'Gridへの設定
                                    .frgGrid.Rows(argRow).Item("shohin_cd") = dt.Rows(0).Item("shohin_cd")
                                    .frgGrid.Rows(argRow).Item("shohin_nm") = dt.Rows(0).Item("shohin_nm")
                                    .frgGrid.Rows(argRow).Item("shohin_suryo") = dt.Rows(0).Item("shohin_suryo")
                                    .frgGrid.Rows(argRow).Item("shohin_jyuryo") = dt.Rows(0).Item("shohin_jyuryo")
                                    .frgGrid.Rows(argRow).Item("shohin_tanka") = dt.Rows(0).Item("shohin_tanka")
                                    .frgGrid.Rows(argRow).Item("tax_rate_kbn") = Byd.Connection.DBHelper.GetString(dt.Rows(0).Item("tax_rate_kbn")).Trim()
                                End If

                            End If
                        End If
                    End If

                    '6-2.商品情報明細重複チェックを行う
                    For i As Integer = 1 To .frgGrid.Rows.Count - 1
                        ' Values here are not trimmed, unlike the code checked above; e.g. codes
                        ' A, B, A in rows 1 to 3 raise the duplicate error when row 3 is reached.
                        Dim checkValue As String = Core.ReplaceNullValueAsString(.frgGrid(i, argCol), "")
                        If checkValue = "" Then
                            Continue For
                        Else

                            If dupList.Contains(checkValue) Then
                                MessageBox.Show(MessageManger.GetMessage("E0742019006"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            Else
                                dupList.Add(checkValue)
                            End If
                        End If
                    Next

                Case "shohin_nm"
                    ' Unlike the other columns, the name limit of 50 is measured with
                    ' Core.LpcLengthB rather than String.Length.
                    Dim value As String = Core.ReplaceNullValueAsString(.frgGrid.Rows(argRow).Item("shohin_nm"), "")
                    '  nullでなく、かつ、2バイト数が2行分を超える場合
                    If Core.LpcLengthB(value) > 50 Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019016"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                Case "shohin_suryo"
                    Dim value As String = Core.ReplaceNullValueAsString(.frgGrid.Rows(argRow).Item("shohin_suryo"), "")

                    ' Quantity and weight allow at most 5 characters of their string form, so
                    ' "12345" passes and "123456" is rejected.
                    If value.Length > 5 Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019016"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                Case "shohin_jyuryo"
                    Dim value As String = Core.ReplaceNullValueAsString(.frgGrid.Rows(argRow).Item("shohin_jyuryo"), "")

                    If value.Length > 5 Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019016"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                Case "shohin_tanka"
                    Dim value As String = Core.ReplaceNullValueAsString(.frgGrid.Rows(argRow).Item("shohin_tanka"), "")

                    ' Unit price and amount allow 7 characters, tax class 2, and all of them show
                    ' the same error message.
                    If value.Length > 7 Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019016"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                Case "shohin_kingaku"
                    Dim value As String = Core.ReplaceNullValueAsString(.frgGrid.Rows(argRow).Item("shohin_kingaku"), "")

                    If value.Length > 7 Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019016"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                Case "tax_rate_kbn"
                    Dim value As String = Core.ReplaceNullValueAsString(.frgGrid.Rows(argRow).Item("tax_rate_kbn"), "")

                    If value.Length > 2 Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019016"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
            End Select
        End With
        ' Reached by every cell that passed its column's checks or belongs to a column with none.
        Return True
    End Function
    ''' <summary>
    ''' 明細Next
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click

        Dim IsClose As Boolean
        Dim fromReturnKey As Boolean
        ' A Nothing sender marks a call made from code for the Return key rather than a button
        ' click, and that is passed on as fromReturnKey.
        If sender Is Nothing Then
            fromReturnKey = True
        Else
            fromReturnKey = False
        End If
        ' NowPage moves forward only when SetPageData returns True; IsClose is read afterwards
        ' and, if True, closes the form with OK.
        If service.SetPageData(fnc, NowPage + 1, "2", IsClose, fromReturnKey) Then
            NowPage = NowPage + 1
        End If
        If IsClose Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Close()
        End If
    End Sub
    ''' <summary>
    ''' 明細Previous
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnPrevious_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrevious.Click

        Dim IsClose As Boolean
        Dim fromReturnKey As Boolean
        If sender Is Nothing Then
            fromReturnKey = True
        Else
            fromReturnKey = False
        End If

        ' Mirrors the Next handler with NowPage - 1; NowPage is left unchanged when SetPageData
        ' reports failure.
        If service.SetPageData(fnc, NowPage - 1, "2", IsClose, fromReturnKey) Then
            NowPage = NowPage - 1
        End If

        If IsClose Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Close()
        End If

    End Sub
    ''' <summary>
    ''' 明細クリア
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ' The selected template is saved first because giving the combo a new DataSource resets
        ' its selection.
        Dim tmp As Object = cmbTemplate.SelectedValue
        ' InitFlg is True only while ClearControlsValue runs and is reset before ClearView.
        service.InitFlg = True
        ClearControlsValue()
        service.InitFlg = False
        service.ClearView()
        ' Clearing goes back to group 1, whereas SetDefaultDetailData starts at group 2.
        NowGroup = 1

        fnc.SetGroupStatus(NowGroup)
        Dim dtb As DataTable = T070DTplpcPlnTrxHer.GetTemplateList("2", "03")
        cmbTemplate.DataSource = dtb
        ' The saved selection is restored only when the reloaded template list has at least one
        ' row.
        If dtb.Rows.Count > 0 Then
            cmbTemplate.SelectedValue = tmp
        End If
    End Sub
    ''' <summary>
    ''' 個別入力ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnModeChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnModeChange.Click

        ' The Hashtable returned through RetVal tells the caller to switch to entry type "01" and
        ' which page was showing.
        Dim ht As New Hashtable
        ht.Item("EntryType") = "01"
        ht.Item("NowPage") = NowPage
        Me.RetVal = ht
        ' The closed form is saved as type "01" before DialogResult is set and the form closes.
        service.SaveClosedForm("01")
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Frm420107H02P01V01_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        '3-4.全選択Altキー押下でチェックON/OFF
        '３）チェック・ボックスのON/OFF処理を行う
        Dim bln As Boolean = False
        With Ucl420107H02P01V01_Value_171
            ' Masking KeyData with Keys.Alt makes A count only while Alt is held, even if other
            ' modifiers are also down.
            If e.KeyCode = Keys.A AndAlso (e.KeyData And Keys.Alt) = Keys.Alt Then
                ' A disabled select-all box is left alone; otherwise its state is flipped and
                ' focus moves to it.
                If CType(.chkSelectAll, CheckBox).Enabled = True Then
                    bln = Not CType(.chkSelectAll, CheckBox).Checked
                    CType(.chkSelectAll, CheckBox).Checked = bln
                    CType(.chkSelectAll, CheckBox).Focus()
                End If
            End If

        End With
    End Sub

    ''' <summary>
    ''' 「封緘有無区分」と「有償区分」の値が変わった時に、ココム内部処理をする。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ChangeFukuroYmd()

        With Me.Ucl420107H02P01V01_Value_131
            ' printNoSourceChangeFlg is raised before the print-number data is fetched and is not
            ' reset in this method.
            Me.printNoSourceChangeFlg = True

            '成功の場合、データセットに印刷番号の一覧を取得する。  
            '封緘フラグ、週を取っ替えた場合を対応
            Dim dr As T070DpcPlnTrxHer.T070DpcPlnTrxData = Nothing
            ' dr receives whatever GetDataForPrintNo returns, and SetPrintNoControl fills the
            ' print number combo from it.
            dr = service.GetDataForPrintNo()

            'コントロールのようち項目を設定する
            service.SetPrintNoControl(dr, Ucl420107H02P01V01_Value_02_021.cmbPrint_no)

        End With
    End Sub
End Class
