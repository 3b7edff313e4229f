' Validates one control of the entry form per call: CheckItem matches the control's Id against the
' fields it knows, runs that field's rule and returns False when the entry must not stand, usually
' after an error box built from a MessageManger code. Many rules also look up master tables, fill
' related fields, switch panels through SetView or SetControls, open search or registration
' dialogs, or move the cursor with ServiceBase.SetCursor. When m_IsCheckGroup is True, many rules
' skip dialogs, field-filling lookups and cursor moves. LastTodoke_kokyaku_key_cd and
' LastGoirai_kokyaku_key_cd persist across calls, so customer data reloads only when a code
' changes.
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.M11P01V01

Partial Public Class Frm420107H02P01V01_4
    Inherits BaseEntryForm

#Region "主機能"

    ''' <summary>
    ''' 項目整合性チェック 
    ''' </summary>
    ''' <param name="argControl"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function CheckItem(ByVal argControl As IControlEx) As Boolean

        ' Each Case compares against the Id of one specific control on one of the form's panels,
        ' so only the matching rule runs. An Id with no Case, and any Case that finishes without
        ' returning, reaches the final Return True. Several Cases return False right after a
        ' SetCursor call on an entry that was accepted, so False does not always mean the input
        ' was wrong.
        Select Case argControl.Id

            Case cmbTemplate.Id
                ' In group mode the template is not re-checked at all, so SetDefaultDetailData and
                ' the focus move below run only when this single control is checked.
                If m_IsCheckGroup Then
                    Return True
                End If
                ' The required check reads Text, while the existence check below reads
                ' SelectedValue through DBHelper.GetString. That value is keyed together with the
                ' current member and PC ids from SystemContext.
                If cmbTemplate.Text = String.Empty Then
                    MessageBox.Show(MessageManger.GetMessage("E0742019030", New String() {"テンプレート名称"}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
                Dim drTemplate As DataRow = T070DTplpcPlnTrxHer.FindByPrimaryKey(SystemContext.ComMemberID, SystemContext.ComPcID, DBHelper.GetString(cmbTemplate.SelectedValue))
                If drTemplate Is Nothing Then
                    MessageBox.Show(MessageManger.GetMessage("E0742019004", New String() {"テンプレート名称"}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
                ' Once the template record exists, the detail panels are refilled by
                ' SetDefaultDetailData and focus jumps straight to txtHaisoyoteidd_ymd, whatever
                ' the tab order would give next.
                SetDefaultDetailData()
                Ucl420107H02P01V01_Value_01_021.txtHaisoyoteidd_ymd.SetFocus()

            Case Ucl420107H02P01V01_Value_01_021.txtOkyakusama_kanri_no.Id
                ' Only normalisation happens here: surrounding spaces are removed from the box's
                ' text in place, and the Case always passes.
                Ucl420107H02P01V01_Value_01_021.txtOkyakusama_kanri_no.Text = Ucl420107H02P01V01_Value_01_021.txtOkyakusama_kanri_no.Text.Trim

            ' No rule applies to this box; it reaches the final Return True.
            Case Ucl420107H02P01V01_Value_01_021.txtUketsuke_ymd.Id

            Case Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Id
                ' Under IsEnterAction the group code is never looked up. An empty code clears the
                ' name label and calls SetControls(True) on the Value_041 panel, and a typed code
                ' is accepted as it stands.
                If IsEnterAction Then
                    If Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Text.Trim = String.Empty Then
                        Ucl420107H02P01V01_Value_141.lblTodoke_group_nm.Text = String.Empty
                        Ucl420107H02P01V01_Value_041.SetControls(True)
                        Return True
                    End If
                    Return True
                End If
                With Ucl420107H02P01V01_Value_141
                    ' A disabled group-code box is accepted without reading its text.
                    If Not .txtTodoke_group_cd.Enabled Then
                        Return True
                    End If
                    If .txtTodoke_group_cd.Text.Trim = String.Empty Then
                        .lblTodoke_group_nm.Text = String.Empty
                        Ucl420107H02P01V01_Value_041.SetControls(True)
                        Return True
                    End If
                    ' GetTodokeGroupNm gives an empty string for an unknown code, which the next
                    ' test turns into an error. After that test the name is fetched a second time
                    ' to fill the label.
                    Dim strTodokeGroupNm As String = T070GrpDlivryPlcMst.GetTodokeGroupNm(.txtTodoke_group_cd.Text)
                    If strTodokeGroupNm = String.Empty Then
                        .lblTodoke_group_nm.Text = String.Empty
                        MessageBox.Show(MessageManger.GetMessage("E0742019004", New String() {"お届け先グループコード"}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    .lblTodoke_group_nm.Text = T070GrpDlivryPlcMst.GetTodokeGroupNm(.txtTodoke_group_cd.Text)
                    ' A valid group code calls SetControls(False) on the Value_041 panel, the
                    ' reverse of the empty-code path. Outside group mode, a notice says freight
                    ' cannot be calculated while a group code is entered; that notice does not
                    ' fail the check.
                    Ucl420107H02P01V01_Value_041.SetControls(False)
                    If Not m_IsCheckGroup Then
                        MessageBox.Show("お届け先グループコード入力時は運賃計算できません。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End With

            Case Ucl420107H02P01V01_Value_151.txtSetshohin_cd.Id
                With Ucl420107H02P01V01_Value_151
                    ' The product panel Value_07_031 gets SetView(True) whenever the set code is
                    ' empty or unknown, and SetView(False) only once the code resolves to a name,
                    ' so that panel follows the set code's state.
                    If .txtSetshohin_cd.Text.Trim = String.Empty Then
                        .lblSetshohin_nm.Text = String.Empty
                        .SetView()
                        Ucl420107H02P01V01_Value_07_031.SetView(True)
                        Return True
                    End If
                    ' An empty name means no matching set product. The label is cleared before the
                    ' error, so a name from an earlier valid code does not stay on screen.
                    Dim strSetShohinNm As String = T070GrpPdtMst.GetSetShohinNm(.txtSetshohin_cd.Text)
                    If strSetShohinNm = String.Empty Then
                        .lblSetshohin_nm.Text = String.Empty
                        Ucl420107H02P01V01_Value_07_031.SetView(True)
                        MessageBox.Show(MessageManger.GetMessage("E0742019004", New String() {"セット商品コード"}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    .lblSetshohin_nm.Text = T070GrpPdtMst.GetSetShohinNm(.txtSetshohin_cd.Text)
                    .SetView()
                    Ucl420107H02P01V01_Value_07_031.SetView(False)
                End With

            Case Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Id
                With Ucl420107H02P01V01_Value_031
                    ' The amount limit applies only when rdoDaibiki_sbt1 is selected. With any
                    ' other choice the field goes straight to the comparison with the tax amount
                    ' below.
                    If Ucl420107H02P01V01_Value_02_031.rdoDaibiki_sbt1.Checked Then
                        Dim decMaxKingaku As Decimal = 0
                        ' Both a value of zero and a blank field count as missing and give
                        ' E0742019001.
                        If DBHelper.GetDecimal(.txtDaibiki_shinadai_kingaku.Text) = 0 OrElse .txtDaibiki_shinadai_kingaku.Text.Trim = String.Empty Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019001", New String() {"代引引換金額"}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                        ' The ceiling comes from T070SigStgMst CONSTANT01, with the second key
                        ' chosen by whether rdoKakitome_security_sbt2, sbt1 or neither is checked.
                        ' If the row is missing, decMaxKingaku stays 0, so any positive amount
                        ' then fails. Example: a stored ceiling of 300000 accepts 300000 and
                        ' rejects 300001, because the test is strictly greater-than.
                        If Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt2.Checked Then
                            Dim drSigStg As DataRow = T070SigStgMst.FindByPrimaryKey("56", "10")
                            If drSigStg IsNot Nothing Then
                                decMaxKingaku = DBHelper.GetDecimal(drSigStg("CONSTANT01"))
                            End If
                        ElseIf Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt1.Checked Then
                            Dim drSigStg As DataRow = T070SigStgMst.FindByPrimaryKey("56", "9")
                            If drSigStg IsNot Nothing Then
                                decMaxKingaku = DBHelper.GetDecimal(drSigStg("CONSTANT01"))
                            End If
                        Else
                            Dim drSigStg As DataRow = T070SigStgMst.FindByPrimaryKey("56", "8")
                            If drSigStg IsNot Nothing Then
                                decMaxKingaku = DBHelper.GetDecimal(drSigStg("CONSTANT01"))
                            End If
                        End If
                        If DBHelper.GetDecimal(.txtDaibiki_shinadai_kingaku.Text) > decMaxKingaku Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019054", New String() {"代引引換金額"}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If
                    ' When both amount boxes are blank there is nothing to compare, and the field
                    ' passes.
                    If .txtDaibiki_shinadai_kingaku.Text = String.Empty And .txtDaibiki_shinashohizei_kingaku.Text = String.Empty Then
                        Return True
                    End If
                    ' GetInt converts both texts so the tax amount can be compared with the goods
                    ' amount. Examples: goods 1000 with tax 80 passes. Goods 1000 with tax 1200
                    ' fails with E0742019024. Goods 0 with any tax returns True at the zero-goods
                    ' test, so this field never rejects tax entered against a zero goods amount.
                    Dim intShinadai As Integer = DBHelper.GetInt(.txtDaibiki_shinadai_kingaku.Text)
                    Dim intShohizei As Integer = DBHelper.GetInt(.txtDaibiki_shinashohizei_kingaku.Text)
                    If intShinadai = 0 And intShohizei = 0 Then
                        Return True
                    End If
                    If intShinadai = 0 Then
                        Return True
                    End If
                    If intShohizei > intShinadai Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019024", New String() {}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With

            ' The tax-field rule repeats the comparison but has no zero-goods exit, so goods 0
            ' with tax 500 is rejected here (500 > 0) while the same pair passes when checked from
            ' the goods field. No amount ceiling is tested from this field.
            Case Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Id
                With Ucl420107H02P01V01_Value_031
                    If .txtDaibiki_shinadai_kingaku.Text = String.Empty And .txtDaibiki_shinashohizei_kingaku.Text = String.Empty Then
                        Return True
                    End If
                    Dim intShinadai As Integer = DBHelper.GetInt(.txtDaibiki_shinadai_kingaku.Text)
                    Dim intShohizei As Integer = DBHelper.GetInt(.txtDaibiki_shinashohizei_kingaku.Text)
                    If intShinadai = 0 And intShohizei = 0 Then
                        Return True
                    End If
                    If intShohizei > intShinadai Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019024", New String() {}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With

            Case Ucl420107H02P01V01_Value_07_031.txtShohin_nm.Id
                ' In group mode, a name equal to the stored shohin_nm is taken as already
                ' resolved. This avoids repeating the product search and, for names with several
                ' matches, reopening the picker dialog. The comparison is exact and untrimmed.
                If m_IsCheckGroup Then
                    With Ucl420107H02P01V01_Value_07_031
                        If .shohin_nm = .txtShohin_nm.Text Then
                            Return True
                        End If
                    End With
                End If
                With Ucl420107H02P01V01_Value_07_031
                    ' A blank name clears the whole product panel through ClearView and passes.
                    If .txtShohin_nm.Text.Trim = String.Empty Then
                        .ClearView()
                        Return True
                    End If
                    ' GetShohinDataFromName leads to three outcomes. No rows keeps the typed text
                    ' as shohin_nm after ClearValue and passes. One row is applied directly.
                    ' Several rows need a choice from the user.
                    Dim dtShohin As DataTable = T070PdtMst.GetShohinDataFromName(.txtShohin_nm.Text)
                    If dtShohin.Rows.Count <= 0 Then
                        .ClearValue()
                        .shohin_nm = .txtShohin_nm.Text
                    End If
                    If dtShohin.Rows.Count > 0 Then
                        Dim shohinRow As T070PdtMst.ProductRow = Nothing
                        ' A single match is converted by GetPostRow and then checked with
                        ' FindByPrimaryKeyNotSetShohin. If that finds nothing, only the name is
                        ' stored in shohin_nm and the rest of the panel is left as it was.
                        If dtShohin.Rows.Count = 1 Then
                            shohinRow = T070PdtMst.GetPostRow(dtShohin.Rows(0))
                            Dim drShohin As DataRow = T070PdtMst.FindByPrimaryKeyNotSetShohin(shohinRow.shohin_cd, Nothing)
                            If drShohin Is Nothing Then
                                Ucl420107H02P01V01_Value_07_031.shohin_nm = shohinRow.shohin_nm
                                Return True
                            End If
                            .SetValue(shohinRow)
                            ' The line total is unit price times quantity as decimals, tested
                            ' against 2147483647, the largest Integer value. Example: 100000 ×
                            ' 30000 = 3,000,000,000 exceeds it and fails, after SetValue has
                            ' already filled the panel.
                            Dim decKingaku As Decimal = DBHelper.GetDecimal(shohinRow.shohin_tanka) * DBHelper.GetDecimal(shohinRow.shohin_suryo)
                            If DBHelper.GetDecimal(decKingaku) > 2147483647 Then
                                MessageBox.Show(MessageManger.GetMessage("E0742019217", New String() {}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If
                            ' InitShohinNm is not called when the total fails, only after it
                            ' passes.
                            service.InitShohinNm(shohinRow)
                        Else
                            ' With several matches, a non-empty shohin_cd already on the panel is
                            ' kept, and the picker is not shown.
                            If .shohin_cd <> String.Empty Then
                                Return True
                            End If
                            ' SubPdtMstForm is opened with the typed name. Only an OK result
                            ' applies shohinRow and repeats the same total check; any other result
                            ' leaves the panel as it is and passes.
                            Dim frmSubPdtMst As New SubPdtMstForm()
                            If frmSubPdtMst.showSubDialog(shohinRow, .txtShohin_nm.Text) = DialogResult.OK Then
                                .SetValue(shohinRow)
                                Dim decKingaku As Decimal = DBHelper.GetDecimal(shohinRow.shohin_tanka) * DBHelper.GetDecimal(shohinRow.shohin_suryo)
                                If DBHelper.GetDecimal(decKingaku) > 2147483647 Then
                                    MessageBox.Show(MessageManger.GetMessage("E0742019217", New String() {}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Return False
                                End If
                                service.InitShohinNm(shohinRow)
                            End If
                        End If
                    End If
                End With

            Case Ucl420107H02P01V01_Value_07_031.txtShohin_jyuryo_amn.Id
                ' The type string comes from whichever rdoYubin_sbt radio is checked, giving "1"
                ' to "9" with no "4" option. If none is checked, it stays an empty string and is
                ' still passed to IsAvailableJuryo.
                Dim strYubinSbt As String = String.Empty
                If Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt1.Checked Then
                    strYubinSbt = "1"
                ElseIf Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt2.Checked Then
                    strYubinSbt = "2"
                ElseIf Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt3.Checked Then
                    strYubinSbt = "3"
                ElseIf Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt5.Checked Then
                    strYubinSbt = "5"
                ElseIf Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt6.Checked Then
                    strYubinSbt = "6"
                ElseIf Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt7.Checked Then
                    strYubinSbt = "7"
                ElseIf Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt8.Checked Then
                    strYubinSbt = "8"
                ElseIf Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt9.Checked Then
                    strYubinSbt = "9"
                End If
                ' strTeikeigaiFlg is "1" when chkTeikeigaiKikakugai_Flg is checked and "0"
                ' otherwise.
                Dim strTeikeigaiFlg As String = "0"
                If Ucl420107H02P01V01_Value_07_031.chkTeikeigaiKikakugai_Flg.Checked Then
                    strTeikeigaiFlg = "1"
                End If
                ' Thousands separators are stripped before parsing, with 0L as the default value;
                ' for example "1,250" becomes 1250.
                Dim lngJyuryo As Long = Core.ReplaceNullValueAsLong(Ucl420107H02P01V01_Value_07_031.txtShohin_jyuryo_amn.Text.Replace(",", String.Empty), 0L)
                Dim lngMaxJyuryo As Long = 0L
                ' IsAvailableJuryo judges the weight against the type string and the flag
                ' together. A False result rejects the weight with E0742019054, naming the
                ' enterable weight.
                If Not ServiceBase.IsAvailableJuryo(strYubinSbt, lngJyuryo, lngMaxJyuryo, strTeikeigaiFlg) Then
                    Dim strMessage As String = MessageManger.GetMessage("E0742019054", New String() {"入力可能な重量"})
                    MessageBox.Show(strMessage, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    Return False
                End If
                ' The checkbox is set from the flag's value after the call, so this step can only
                ' check the box, never clear it.
                If strTeikeigaiFlg = "1" Then
                    Ucl420107H02P01V01_Value_07_031.chkTeikeigaiKikakugai_Flg.Checked = True
                End If

            Case Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.Id
                With Ucl420107H02P01V01_Value_041
                    ' Unlike the requester zip, the delivery zip may not be blank while it is
                    ' enabled. The text is trimmed, and the mask characters "-" and "_" are
                    ' removed before testing. Example: a box showing "___-____" reduces to an
                    ' empty string and is rejected.
                    If .txtTodoke_kokyaku_zip.Enabled And .txtTodoke_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "") = String.Empty Then
                        ' BeginInvoke queues ShowYubinBangoError on the UI thread to run
                        ' after the current event finishes, not inside this check.
                        .txtTodoke_kokyaku_zip.BeginInvoke(New MethodInvoker(AddressOf ShowYubinBangoError))
                        Return False
                    End If
                    ' After the same clean-up, one or two digits are too short. For instance
                    ' "12_-____" becomes "12" (length 2), and the digit-count error is queued
                    ' through BeginInvoke.
                    If .txtTodoke_kokyaku_zip.Enabled And .txtTodoke_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "").Length < 3 Then
                        .txtTodoke_kokyaku_zip.BeginInvoke(New MethodInvoker(AddressOf ShowYubinBangoKetaError))
                        Return False
                    End If
                    Dim strShiwakeZip As String = String.Empty
                    If .chkTodoke_kyokudome_kbn.Checked Then
                        strShiwakeZip = .todoke_kyokudome_zip
                    Else
                        strShiwakeZip = .txtTodoke_kokyaku_zip.Text.Trim
                    End If
                    .updateShiwakeInformation(strShiwakeZip)
                    ' The postal master is consulted only for a complete seven-digit cleaned
                    ' value, or always in group mode. A partly filled five-digit value skips the
                    ' lookup outside group mode and continues.
                    If m_IsCheckGroup OrElse .txtTodoke_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", "").Length = 7 Then
                        Dim dtPostal As DataTable = T021PostalCodeList.SelectDataFromPostalCode(.txtTodoke_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", ""))
                        ' An empty lookup result is an error only when the text itself is
                        ' non-blank. This matters in group mode, where a blank, disabled zip can
                        ' reach the lookup.
                        If dtPostal.Rows.Count = 0 And Not .txtTodoke_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "") = String.Empty Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019216", New String() {"郵便番号"}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If
                    ' checkSoutatsuDate is run both here and from the txtHaisoyoteidd_ymd rule. A
                    ' False result stops here, before any address is filled.
                    If Not checkSoutatsuDate() Then
                        Return False
                    End If
                    ' Group mode ends here, so ConvertZipToJis, address filling and cursor moves
                    ' happen only when a single control is checked.
                    If m_IsCheckGroup Then
                        Return True
                    End If
                    Dim strPostalCode As String = .txtTodoke_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", "")
                    Dim postalRow As T021PostalCodeList.PostalRow = Nothing
                    If strPostalCode = String.Empty Then
                        Return True
                    End If
                    ' ConvertZipToJis returns a PostalRow. A non-empty PslNum replaces the zip
                    ' text with that value, and SetAddressData then writes the address and name
                    ' boxes from the same row.
                    postalRow = JISUtility.ConvertZipToJis(.txtTodoke_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", ""))
                    If postalRow.PslNum <> String.Empty Then
                        .txtTodoke_kokyaku_zip.Text = postalRow.PslNum
                    End If
                    ServiceBase.SetAddressData(postalRow, .txtTodoke_kokyaku_adr1, .txtTodoke_kokyaku_adr2, .txtTodoke_kokyaku_adr3, .txtTodoke_kokyaku1_nm, .txtTodoke_kokyaku2_nm)
                    If m_IsCheckGroup Then
                        Return True
                    End If
                    ' With a T070SysControl row present, the cursor goes to the first filled box
                    ' in this order: name 2, name 1, address 3, address 2, otherwise address 1.
                    ' The rule then returns False although the zip was accepted. With no such row
                    ' the Case ends and passes.
                    Dim drSysControl As DataRow = T070SysControl.FindByPrimaryKey()
                    If drSysControl IsNot Nothing Then
                        If Not .txtTodoke_kokyaku1_nm.Text = "" Or Not .txtTodoke_kokyaku2_nm.Text = "" Then
                            If .txtTodoke_kokyaku2_nm.Text <> "" Then
                                ServiceBase.SetCursor(.txtTodoke_kokyaku2_nm, 2)
                            Else
                                ServiceBase.SetCursor(.txtTodoke_kokyaku1_nm, 2)
                            End If
                        ElseIf .txtTodoke_kokyaku_adr3.Text <> "" Then
                            ServiceBase.SetCursor(.txtTodoke_kokyaku_adr3, 2)
                        ElseIf .txtTodoke_kokyaku_adr2.Text <> "" Then
                            ServiceBase.SetCursor(.txtTodoke_kokyaku_adr2, 2)
                        Else
                            ServiceBase.SetCursor(.txtTodoke_kokyaku_adr1, 2)
                        End If
                        Return False
                    End If
                End With

            Case Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_tel.Id
                With Ucl420107H02P01V01_Value_041
                    ' The telephone dictionary path runs only when the system control row exists,
                    ' its field6 is "1", the member's tel_dic_use_kbn is "1" and a number is
                    ' entered; otherwise the field passes without a lookup. The member row is read
                    ' whenever the control row exists, before those tests.
                    Dim drSysControl As DataRow = T070SysControl.FindByPrimaryKey()
                    If drSysControl IsNot Nothing Then
                        Dim drMember As DataRow = T070MemberDic.GetCurrentComMemberInfo()
                        Dim strTelDicUseKbn As String = DBHelper.GetString(drMember("tel_dic_use_kbn"))
                        If DBHelper.GetString(drSysControl("field6")) = "1" And strTelDicUseKbn = "1" AndAlso .txtTodoke_kokyaku_tel.Text.Trim <> "" Then
                            If m_IsCheckGroup Then
                                Return True
                            End If
                            ' Parentheses and hyphens are removed before every lookup; for example
                            ' "(012)345-6789" becomes "0123456789". The customer master is
                            ' searched first, with the "2" argument that every delivery-side
                            ' lookup uses, against "1" on the requester side.
                            ' TelCodeUtility.TELCDCALL is tried only when the master has no row.
                            Dim dtKokyaku As DataTable = T070CliMst.GetKokyakuDataByTel(.txtTodoke_kokyaku_tel.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "2", Nothing)
                            If dtKokyaku.Rows.Count <= 0 Then
                                If .txtTodoke_kokyaku_tel.Text.Trim <> String.Empty AndAlso Not m_IsCheckGroup Then
                                    Dim inRec As TelCodeUtility.IN_REC_TYPE_AXS_STR = Nothing
                                    Dim outRec As TelCodeUtility.OUT_REC_TYPE_AXS_STR = Nothing
                                    inRec.Telno = .txtTodoke_kokyaku_tel.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                    inRec.Tel_Eda = ""
                                    If TelCodeUtility.TELCDCALL(inRec, outRec) = 0 Then
                                        .txtTodoke_kokyaku_zip.Text = outRec.Post_No
                                        .txtTodoke_kokyaku1_nm.Text = outRec.Name_Kj
                                        .txtTodoke_kokyaku_adr1.Text = outRec.Adrs1_Kj
                                        .txtTodoke_kokyaku_adr2.Text = outRec.Adrs2_Kj
                                    Else
                                        Return True
                                    End If
                                End If
                            Else
                                Dim kokyakuRow As T070CliMst.ProductRow = Nothing
                                If dtKokyaku.Rows.Count > 0 Then
                                    kokyakuRow = T070CliMst.ConvertDrToStructure(dtKokyaku.Rows(0))
                                    .SetKokyakuData(kokyakuRow)
                                End If
                            End If
                            ' field7 decides where the cursor goes after a hit. Anything but "1"
                            ' sends it to txtGoirai_kokyaku_key_cd on the other panel with mode 1,
                            ' while "1" uses the same name-then-address priority as the zip rule.
                            ' Both paths return False.
                            If DBHelper.GetString(drSysControl("field7")) <> "1" Then
                                ServiceBase.SetCursor(Ucl420107H02P01V01_Value_05_031.txtGoirai_kokyaku_key_cd, 1)
                                Return False
                            End If
                            If Not .txtTodoke_kokyaku1_nm.Text = "" Or Not .txtTodoke_kokyaku2_nm.Text = "" Then
                                If .txtTodoke_kokyaku2_nm.Text <> "" Then
                                    ServiceBase.SetCursor(.txtTodoke_kokyaku2_nm, 2)
                                Else
                                    ServiceBase.SetCursor(.txtTodoke_kokyaku1_nm, 2)
                                End If
                            ElseIf .txtTodoke_kokyaku_adr3.Text <> "" Then
                                ServiceBase.SetCursor(.txtTodoke_kokyaku_adr3, 2)
                            ElseIf .txtTodoke_kokyaku_adr2.Text <> "" Then
                                ServiceBase.SetCursor(.txtTodoke_kokyaku_adr2, 2)
                            Else
                                ServiceBase.SetCursor(.txtTodoke_kokyaku_adr1, 2)
                            End If
                            Return False
                        End If
                    End If
                End With

            Case Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_adr1.Id
                With Ucl420107H02P01V01_Value_041
                    ' The address counts as missing only when all three lines are enabled and
                    ' blank. If any line is disabled, the check passes even with every line empty.
                    If .txtTodoke_kokyaku_adr1.Enabled And .txtTodoke_kokyaku_adr1.Text.Trim = String.Empty And .txtTodoke_kokyaku_adr2.Enabled And .txtTodoke_kokyaku_adr2.Text.Trim = String.Empty And .txtTodoke_kokyaku_adr3.Enabled And .txtTodoke_kokyaku_adr3.Text.Trim = String.Empty Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019030", New String() {"住所"}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With

            Case Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku1_nm.Id
                With Ucl420107H02P01V01_Value_041
                    ' Likewise, both name lines must be enabled and blank for the required error
                    ' to appear.
                    If .txtTodoke_kokyaku1_nm.Enabled And .txtTodoke_kokyaku2_nm.Enabled And .txtTodoke_kokyaku1_nm.Text.Trim = String.Empty And .txtTodoke_kokyaku2_nm.Text.Trim = String.Empty Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019030", New String() {"お届け先"}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With

            Case Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_key_cd.Id
                With Ucl420107H02P01V01_Value_041
                    ' A blank code passes without any lookup and without updating
                    ' LastTodoke_kokyaku_key_cd.
                    If .txtTodoke_kokyaku_key_cd.Text.Trim = String.Empty Then
                        Return True
                    End If
                    Dim blnChanged As Boolean = False
                    ' LastTodoke_kokyaku_key_cd holds the last code seen. blnChanged, set when the
                    ' trimmed text differs from it, gates SetKokyakuData further down, so leaving
                    ' the box again with the same code does not reload the customer over the
                    ' current panel values. Example: stored "A01" and typed "A01 " count as
                    ' unchanged, because both sides are trimmed.
                    If .txtTodoke_kokyaku_key_cd.Text.Trim <> LastTodoke_kokyaku_key_cd.Trim Then
                        LastTodoke_kokyaku_key_cd = .txtTodoke_kokyaku_key_cd.Text
                        blnChanged = True
                    End If
                    Dim drSysControl As DataRow = T070SysControl.FindByPrimaryKey()
                    ' The code is first treated as a customer key. dtKokyaku may be replaced later
                    ' by a re-query after registration, and the final load reads whatever it holds
                    ' at that point.
                    Dim dtKokyaku As DataTable = T070CliMst.GetKokyakuData(.txtTodoke_kokyaku_key_cd.Text.Trim, "2")
                    If drSysControl IsNot Nothing Then
                        Dim drMember As DataRow = T070MemberDic.GetCurrentComMemberInfo()
                        Dim strTelDicUseKbn As String = DBHelper.GetString(drMember("tel_dic_use_kbn"))
                        ' When field5 and tel_dic_use_kbn are both "1", an unknown key is retried
                        ' as a phone number, first against the master and then through TELCDCALL.
                        ' Only a TELCDCALL failure leads to the registration offer. Without that
                        ' setting, an unknown key goes straight to the offer in the ElseIf branch.
                        If DBHelper.GetString(drSysControl("field5")) = "1" And strTelDicUseKbn = "1" Then
                            If dtKokyaku.Rows.Count <= 0 Then
                                Dim dtKokyakuTel As DataTable = T070CliMst.GetKokyakuDataByTel(.txtTodoke_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "2", Nothing)
                                If dtKokyakuTel.Rows.Count <= 0 Then
                                    If .txtTodoke_kokyaku_key_cd.Text.Trim <> String.Empty AndAlso Not m_IsCheckGroup Then
                                        Dim inRec As TelCodeUtility.IN_REC_TYPE_AXS_STR = Nothing
                                        Dim outRec As TelCodeUtility.OUT_REC_TYPE_AXS_STR = Nothing
                                        inRec.Telno = .txtTodoke_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                        inRec.Tel_Eda = ""
                                        If TelCodeUtility.TELCDCALL(inRec, outRec) <> 0 Then
                                            ' field13 must be "1" for the registration offer to
                                            ' appear. If it is not, or the user cancels the
                                            ' confirmation, the code is accepted as typed.
                                            If DBHelper.GetString(drSysControl("field13")) <> "1" Then
                                                Return True
                                            End If
                                            Dim dlgConfirm As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010009", New String() {"お届け先"}), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                                            If dlgConfirm = DialogResult.Cancel Then
                                                Return True
                                            End If
                                            ' Frm420107M11P01V01 is prefilled from every delivery
                                            ' box, so what was already typed carries into
                                            ' registration, and its Kokyaku_sbt_Enabled is set to
                                            ' False.
                                            Dim frmKokyaku As New Frm420107M11P01V01(1)
                                            frmKokyaku.Kokyaku_otodoke_sbt = True
                                            frmKokyaku.Kokyaku_key_cd = .txtTodoke_kokyaku_key_cd.Text
                                            frmKokyaku.Kokyaku1_nm = .txtTodoke_kokyaku1_nm.Text
                                            frmKokyaku.Kokyaku2_nm = .txtTodoke_kokyaku2_nm.Text
                                            frmKokyaku.Keisho_kbn = DBHelper.GetString(.cmbTodoke_keisho_kbn.SelectedValue)
                                            frmKokyaku.Kokyaku_zip = .txtTodoke_kokyaku_zip.Text
                                            frmKokyaku.Kokyaku_adr1 = .txtTodoke_kokyaku_adr1.Text
                                            frmKokyaku.Kokyaku_adr2 = .txtTodoke_kokyaku_adr2.Text
                                            frmKokyaku.Kokyaku_adr3 = .txtTodoke_kokyaku_adr3.Text
                                            frmKokyaku.Kokyaku_tel = .txtTodoke_kokyaku_tel.Text
                                            frmKokyaku.Mail1_adr = .txtTodoke_mail1_adr.Text
                                            frmKokyaku.Kokyaku_sbt_Enabled = False
                                            ' The address search engine is shut down before the
                                            ' modal registration dialog and reinitialised right
                                            ' after it, before the dialog result is examined. An
                                            ' Init call returning -1 throws ApplicationException,
                                            ' so even a cancelled dialog can end in that
                                            ' exception.
                                            SearchJisBridge.ShrJIS_FinZip()
                                            SearchJisBridge.ShrJIS_FinJis()
                                            SearchJisBridge.ShrJIS_EndZip()
                                            Dim dtResult As New DataTable()
                                            Dim dlgResult As DialogResult = frmKokyaku.showSubDialog(dtResult)
                                            If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                                                Throw New ApplicationException("住所検索エンジン起動エラー")
                                            End If
                                            If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                                                Throw New ApplicationException("住所検索エンジン起動エラー")
                                            End If
                                            ' Cancel accepts the code as typed. After OK,
                                            ' blnChanged is forced so the final load runs. The
                                            ' first result row either carries a key, which
                                            ' replaces the typed code and triggers a re-query of
                                            ' dtKokyaku, or has an empty key, in which case the
                                            ' row itself is applied through SetKokyakuData. An OK
                                            ' with no rows returns False.
                                            If dlgResult = DialogResult.Cancel Then
                                                Return True
                                            End If
                                            blnChanged = True
                                            If dtResult.Rows.Count > 0 Then
                                                .txtTodoke_kokyaku_key_cd.Text = DBHelper.GetString(dtResult.Rows(0)("Kokyaku_key_cd"))
                                                If .txtTodoke_kokyaku_key_cd.Text = String.Empty Then
                                                    Dim kokyakuRow As T070CliMst.ProductRow = Nothing
                                                    kokyakuRow = T070CliMst.ConvertDrToStructure(dtResult.Rows(0))
                                                    .SetKokyakuData(kokyakuRow)
                                                Else
                                                    dtKokyaku = T070CliMst.GetKokyakuData(.txtTodoke_kokyaku_key_cd.Text.Trim, "2")
                                                End If
                                            Else
                                                Return False
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        ElseIf dtKokyaku.Rows.Count <= 0 Then
                            ' This is the same registration flow as above, reached when the
                            ' telephone dictionary setting is off and the key is unknown. It is
                            ' not gated by m_IsCheckGroup.
                            If DBHelper.GetString(drSysControl("field13")) <> "1" Then
                                Return True
                            End If
                            Dim dlgConfirm As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010009", New String() {"お届け先"}), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                            If dlgConfirm = DialogResult.Cancel Then
                                Return True
                            End If
                            Dim frmKokyaku As New Frm420107M11P01V01(1)
                            frmKokyaku.Kokyaku_otodoke_sbt = True
                            frmKokyaku.Kokyaku_key_cd = .txtTodoke_kokyaku_key_cd.Text
                            frmKokyaku.Kokyaku1_nm = .txtTodoke_kokyaku1_nm.Text
                            frmKokyaku.Kokyaku2_nm = .txtTodoke_kokyaku2_nm.Text
                            frmKokyaku.Keisho_kbn = DBHelper.GetString(.cmbTodoke_keisho_kbn.SelectedValue)
                            frmKokyaku.Kokyaku_zip = .txtTodoke_kokyaku_zip.Text
                            frmKokyaku.Kokyaku_adr1 = .txtTodoke_kokyaku_adr1.Text
                            frmKokyaku.Kokyaku_adr2 = .txtTodoke_kokyaku_adr2.Text
                            frmKokyaku.Kokyaku_adr3 = .txtTodoke_kokyaku_adr3.Text
                            frmKokyaku.Kokyaku_tel = .txtTodoke_kokyaku_tel.Text
                            frmKokyaku.Mail1_adr = .txtTodoke_mail1_adr.Text
                            frmKokyaku.Kokyaku_sbt_Enabled = False
                            SearchJisBridge.ShrJIS_FinZip()
                            SearchJisBridge.ShrJIS_FinJis()
                            SearchJisBridge.ShrJIS_EndZip()
                            Dim dtResult As New DataTable()
                            Dim dlgResult As DialogResult = frmKokyaku.showSubDialog(dtResult)
                            If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                                Throw New ApplicationException("住所検索エンジン起動エラー")
                            End If
                            If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                                Throw New ApplicationException("住所検索エンジン起動エラー")
                            End If
                            If dlgResult = DialogResult.Cancel Then
                                Return True
                            End If
                            blnChanged = True
                            If dtResult.Rows.Count > 0 Then
                                .txtTodoke_kokyaku_key_cd.Text = DBHelper.GetString(dtResult.Rows(0)("Kokyaku_key_cd"))
                                If .txtTodoke_kokyaku_key_cd.Text = String.Empty Then
                                    Dim kokyakuRow As T070CliMst.ProductRow = Nothing
                                    kokyakuRow = T070CliMst.ConvertDrToStructure(dtResult.Rows(0))
                                    .SetKokyakuData(kokyakuRow)
                                Else
                                    dtKokyaku = T070CliMst.GetKokyakuData(.txtTodoke_kokyaku_key_cd.Text.Trim, "2")
                                End If
                            Else
                                Return False
                            End If
                        End If
                        ' Group mode stops here, before SetKokyakuData, the
                        ' LastTodoke_kokyaku_key_cd update and the cursor move.
                        If m_IsCheckGroup Then
                            Return True
                        End If
                        ' A found key loads the customer only when blnChanged is set. Otherwise
                        ' the key is retried as a phone number regardless of field5 or
                        ' tel_dic_use_kbn. A master hit is applied unconditionally, a miss falls
                        ' back to TELCDCALL, and a failed TELCDCALL ends with True.
                        If dtKokyaku.Rows.Count > 0 Then
                            Dim kokyakuRow As T070CliMst.ProductRow = Nothing
                            kokyakuRow = T070CliMst.ConvertDrToStructure(dtKokyaku.Rows(0))
                            If blnChanged Then
                                LastTodoke_kokyaku_key_cd = .txtTodoke_kokyaku_key_cd.Text
                                .SetKokyakuData(kokyakuRow)
                            End If
                        Else
                            Dim dtKokyakuTel As DataTable = T070CliMst.GetKokyakuDataByTel(.txtTodoke_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "2", Nothing)
                            If dtKokyakuTel.Rows.Count <= 0 Then
                                If .txtTodoke_kokyaku_key_cd.Text.Trim <> String.Empty AndAlso Not m_IsCheckGroup Then
                                    Dim inRec As TelCodeUtility.IN_REC_TYPE_AXS_STR = Nothing
                                    Dim outRec As TelCodeUtility.OUT_REC_TYPE_AXS_STR = Nothing
                                    inRec.Telno = .txtTodoke_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                    inRec.Tel_Eda = ""
                                    If TelCodeUtility.TELCDCALL(inRec, outRec) = 0 Then
                                        .txtTodoke_kokyaku_zip.Text = outRec.Post_No
                                        .txtTodoke_kokyaku1_nm.Text = outRec.Name_Kj
                                        .txtTodoke_kokyaku_adr1.Text = outRec.Adrs1_Kj
                                        .txtTodoke_kokyaku_adr2.Text = outRec.Adrs2_Kj
                                    Else
                                        Return True
                                    End If
                                End If
                            Else
                                .SetKokyakuData(T070CliMst.ConvertDrToStructure(dtKokyakuTel.Rows(0)))
                            End If
                        End If
                        ' field7 picks the cursor target as in the telephone rule: anything but
                        ' "1" jumps to the requester key box, and "1" moves to the delivery
                        ' telephone box. Both end with False.
                        If DBHelper.GetString(drSysControl("field7")) <> "1" Then
                            ServiceBase.SetCursor(Ucl420107H02P01V01_Value_05_031.txtGoirai_kokyaku_key_cd, 1)
                            Return False
                        End If
                        ServiceBase.SetCursor(.txtTodoke_kokyaku_tel, 2)
                        Return False
                    End If
                    ' When the control row is missing, none of the lookups run and the code passes
                    ' in either mode.
                    If m_IsCheckGroup Then
                        Return True
                    End If
                End With

            Case Ucl420107H02P01V01_Value_041.txtTodoke_kyokudome_zip.Id
                With Ucl420107H02P01V01_Value_041
                    ' Only a checked chkTodoke_kyokudome_kbn subjects this box to
                    ' KyokudomeInputCheck, which receives the whole panel and the group flag. A
                    ' False result is returned unchanged, and True falls through to the final
                    ' return.
                    If Not .chkTodoke_kyokudome_kbn.Checked Then
                        Return True
                    End If
                    Dim rtBln As Boolean
                    Dim bolKyokudome As Boolean = True
                    rtBln = ServiceBase.KyokudomeInputCheck(Ucl420107H02P01V01_Value_041, m_IsCheckGroup)
                    If rtBln = False Then
                        Return rtBln
                    End If
                End With

            Case Ucl420107H02P01V01_Value_05_031.txtGoirai_kokyaku_key_cd.Id
                With Ucl420107H02P01V01_Value_05_031
                    ' The requester key rule mirrors the delivery key rule, with these
                    ' substitutions: LastGoirai_kokyaku_key_cd, lookup type "1", field2 in place
                    ' of field5, field12 in place of field13, and Kokyaku_goirai_sbt set on the
                    ' registration form.
                    If .txtGoirai_kokyaku_key_cd.Text.Trim = String.Empty Then
                        Return True
                    End If
                    Dim blnChanged As Boolean = False
                    If .txtGoirai_kokyaku_key_cd.Text.Trim <> LastGoirai_kokyaku_key_cd.Trim Then
                        LastGoirai_kokyaku_key_cd = .txtGoirai_kokyaku_key_cd.Text
                        blnChanged = True
                    End If
                    Dim drSysControl As DataRow = T070SysControl.FindByPrimaryKey()
                    Dim dtKokyaku As DataTable = T070CliMst.GetKokyakuData(.txtGoirai_kokyaku_key_cd.Text.Trim, "1")
                    If drSysControl IsNot Nothing Then
                        Dim drMember As DataRow = T070MemberDic.GetCurrentComMemberInfo()
                        Dim strTelDicUseKbn As String = DBHelper.GetString(drMember("tel_dic_use_kbn"))
                        If DBHelper.GetString(drSysControl("field2")) = "1" And strTelDicUseKbn = "1" Then
                            If dtKokyaku.Rows.Count <= 0 Then
                                Dim dtKokyakuTel As DataTable = T070CliMst.GetKokyakuDataByTel(.txtGoirai_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "1", Nothing)
                                If dtKokyakuTel.Rows.Count <= 0 Then
                                    If .txtGoirai_kokyaku_key_cd.Text.Trim <> String.Empty AndAlso Not m_IsCheckGroup Then
                                        Dim inRec As TelCodeUtility.IN_REC_TYPE_AXS_STR = Nothing
                                        Dim outRec As TelCodeUtility.OUT_REC_TYPE_AXS_STR = Nothing
                                        inRec.Telno = .txtGoirai_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                        inRec.Tel_Eda = ""
                                        If TelCodeUtility.TELCDCALL(inRec, outRec) <> 0 Then
                                            ' field12 gates the registration offer for the
                                            ' requester, as field13 does for delivery.
                                            If DBHelper.GetString(drSysControl("field12")) <> "1" Then
                                                Return True
                                            End If
                                            Dim dlgConfirm As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010009", New String() {"ご依頼主"}), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                                            If dlgConfirm = DialogResult.Cancel Then
                                                Return True
                                            End If
                                            Dim frmKokyaku As New Frm420107M11P01V01(1)
                                            frmKokyaku.Kokyaku_goirai_sbt = True
                                            frmKokyaku.Kokyaku_key_cd = .txtGoirai_kokyaku_key_cd.Text
                                            frmKokyaku.Kokyaku1_nm = .txtGoirai_kokyaku1_nm.Text
                                            frmKokyaku.Kokyaku2_nm = .txtGoirai_kokyaku2_nm.Text
                                            frmKokyaku.Keisho_kbn = DBHelper.GetString(.cmbGoirai_keisho_kbn.SelectedValue)
                                            frmKokyaku.Kokyaku_zip = .txtGoirai_kokyaku_zip.Text
                                            frmKokyaku.Kokyaku_adr1 = .txtGoirai_kokyaku_adr1.Text
                                            frmKokyaku.Kokyaku_adr2 = .txtGoirai_kokyaku_adr2.Text
                                            frmKokyaku.Kokyaku_adr3 = .txtGoirai_kokyaku_adr3.Text
                                            frmKokyaku.Kokyaku_tel = .txtGoirai_kokyaku_tel.Text
                                            frmKokyaku.Mail1_adr = .txtGoirai_mail1_adr.Text
                                            frmKokyaku.Kokyaku_sbt_Enabled = False
                                            SearchJisBridge.ShrJIS_FinZip()
                                            SearchJisBridge.ShrJIS_FinJis()
                                            SearchJisBridge.ShrJIS_EndZip()
                                            Dim dtResult As New DataTable()
                                            Dim dlgResult As DialogResult = frmKokyaku.showSubDialog(dtResult)
                                            If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                                                Throw New ApplicationException("住所検索エンジン起動エラー")
                                            End If
                                            If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                                                Throw New ApplicationException("住所検索エンジン起動エラー")
                                            End If
                                            If dlgResult = DialogResult.Cancel Then
                                                Return True
                                            End If
                                            blnChanged = True
                                            If dtResult.Rows.Count > 0 Then
                                                .txtGoirai_kokyaku_key_cd.Text = DBHelper.GetString(dtResult.Rows(0)("Kokyaku_key_cd"))
                                                If .txtGoirai_kokyaku_key_cd.Text = String.Empty Then
                                                    Dim kokyakuRow As T070CliMst.ProductRow = Nothing
                                                    kokyakuRow = T070CliMst.ConvertDrToStructure(dtResult.Rows(0))
                                                    .SetKokyakuData(kokyakuRow)
                                                Else
                                                    dtKokyaku = T070CliMst.GetKokyakuData(.txtGoirai_kokyaku_key_cd.Text.Trim, "1")
                                                End If
                                            Else
                                                Return False
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        ElseIf dtKokyaku.Rows.Count <= 0 Then
                            If DBHelper.GetString(drSysControl("field12")) <> "1" Then
                                Return True
                            End If
                            Dim dlgConfirm As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010009", New String() {"ご依頼主"}), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                            If dlgConfirm = DialogResult.Cancel Then
                                Return True
                            End If
                            Dim frmKokyaku As New Frm420107M11P01V01(1)
                            frmKokyaku.Kokyaku_goirai_sbt = True
                            frmKokyaku.Kokyaku_key_cd = .txtGoirai_kokyaku_key_cd.Text
                            frmKokyaku.Kokyaku1_nm = .txtGoirai_kokyaku1_nm.Text
                            frmKokyaku.Kokyaku2_nm = .txtGoirai_kokyaku2_nm.Text
                            frmKokyaku.Keisho_kbn = DBHelper.GetString(.cmbGoirai_keisho_kbn.SelectedValue)
                            frmKokyaku.Kokyaku_zip = .txtGoirai_kokyaku_zip.Text
                            frmKokyaku.Kokyaku_adr1 = .txtGoirai_kokyaku_adr1.Text
                            frmKokyaku.Kokyaku_adr2 = .txtGoirai_kokyaku_adr2.Text
                            frmKokyaku.Kokyaku_adr3 = .txtGoirai_kokyaku_adr3.Text
                            frmKokyaku.Kokyaku_tel = .txtGoirai_kokyaku_tel.Text
                            frmKokyaku.Mail1_adr = .txtGoirai_mail1_adr.Text
                            frmKokyaku.Kokyaku_sbt_Enabled = False
                            SearchJisBridge.ShrJIS_FinZip()
                            SearchJisBridge.ShrJIS_FinJis()
                            SearchJisBridge.ShrJIS_EndZip()
                            Dim dtResult As New DataTable()
                            Dim dlgResult As DialogResult = frmKokyaku.showSubDialog(dtResult)
                            If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                                Throw New ApplicationException("住所検索エンジン起動エラー")
                            End If
                            If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                                Throw New ApplicationException("住所検索エンジン起動エラー")
                            End If
                            If dlgResult = DialogResult.Cancel Then
                                Return True
                            End If
                            blnChanged = True
                            If dtResult.Rows.Count > 0 Then
                                .txtGoirai_kokyaku_key_cd.Text = DBHelper.GetString(dtResult.Rows(0)("Kokyaku_key_cd"))
                                If .txtGoirai_kokyaku_key_cd.Text = String.Empty Then
                                    Dim kokyakuRow As T070CliMst.ProductRow = Nothing
                                    kokyakuRow = T070CliMst.ConvertDrToStructure(dtResult.Rows(0))
                                    .SetKokyakuData(kokyakuRow)
                                Else
                                    dtKokyaku = T070CliMst.GetKokyakuData(.txtGoirai_kokyaku_key_cd.Text.Trim, "1")
                                End If
                            Else
                                Return False
                            End If
                        End If
                        ' In group mode the rule passes here, after the key and telephone lookups
                        ' and any registration dialog.
                        If m_IsCheckGroup Then
                            Return True
                        End If
                        If dtKokyaku.Rows.Count > 0 Then
                            Dim kokyakuRow As T070CliMst.ProductRow = Nothing
                            kokyakuRow = T070CliMst.ConvertDrToStructure(dtKokyaku.Rows(0))
                            If blnChanged Then
                                LastGoirai_kokyaku_key_cd = .txtGoirai_kokyaku_key_cd.Text
                                .SetKokyakuData(kokyakuRow)
                            End If
                        Else
                            Dim dtKokyakuTel As DataTable = T070CliMst.GetKokyakuDataByTel(.txtGoirai_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "1", Nothing)
                            If dtKokyakuTel.Rows.Count <= 0 Then
                                If .txtGoirai_kokyaku_key_cd.Text.Trim <> String.Empty AndAlso Not m_IsCheckGroup Then
                                    Dim inRec As TelCodeUtility.IN_REC_TYPE_AXS_STR = Nothing
                                    Dim outRec As TelCodeUtility.OUT_REC_TYPE_AXS_STR = Nothing
                                    inRec.Telno = .txtGoirai_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                    inRec.Tel_Eda = ""
                                    If TelCodeUtility.TELCDCALL(inRec, outRec) = 0 Then
                                        .txtGoirai_kokyaku_zip.Text = outRec.Post_No
                                        .txtGoirai_kokyaku1_nm.Text = outRec.Name_Kj
                                        .txtGoirai_kokyaku_adr1.Text = outRec.Adrs1_Kj
                                        .txtGoirai_kokyaku_adr2.Text = outRec.Adrs2_Kj
                                    Else
                                        Return True
                                    End If
                                End If
                            Else
                                .SetKokyakuData(T070CliMst.ConvertDrToStructure(dtKokyakuTel.Rows(0)))
                            End If
                        End If
                        ' field4 plays the part of field7 for the requester. Anything but "1"
                        ' sends the cursor to txtKiji1_nm on the Value_061 panel with mode 1, and
                        ' "1" sends it to the requester telephone box.
                        If DBHelper.GetString(drSysControl("field4")) <> "1" Then
                            ServiceBase.SetCursor(Ucl420107H02P01V01_Value_061.txtKiji1_nm, 1)
                            Return False
                        End If
                        ServiceBase.SetCursor(.txtGoirai_kokyaku_tel, 2)
                        Return False
                    End If
                    If m_IsCheckGroup Then
                        Return True
                    End If
                End With

            Case Ucl420107H02P01V01_Value_05_031.txtGoirai_kokyaku_zip.Id
                ' The requester zip may be blank. Only a partial entry of one or two digits, after
                ' removing "-" and "_", queues ShowYubinBangoKetaError2.
                If Ucl420107H02P01V01_Value_05_031.txtGoirai_kokyaku_zip.Enabled And Ucl420107H02P01V01_Value_05_031.txtGoirai_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "").Length < 3 And Not Ucl420107H02P01V01_Value_05_031.txtGoirai_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "") = "" Then
                    Ucl420107H02P01V01_Value_05_031.txtGoirai_kokyaku_zip.BeginInvoke(New MethodInvoker(AddressOf ShowYubinBangoKetaError2))
                    Return False
                End If
                Dim strGoiraiZip As String = Ucl420107H02P01V01_Value_05_031.txtGoirai_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", "")
                ' The JIS code passed to service.setGoiraiJisCd is looked up in T021SortNo before
                ' the group-mode exit. It is therefore refreshed in both modes, and reset to an
                ' empty string when the zip has no entry.
                Dim dtSortNo As DataTable = T021SortNo.FindByPrimaryKey(strGoiraiZip)
                If dtSortNo.Rows.Count > 0 Then
                    service.setGoiraiJisCd(dtSortNo.Rows(0)("JISCD").ToString)
                Else
                    service.setGoiraiJisCd(String.Empty)
                End If
                With Ucl420107H02P01V01_Value_05_031
                    ' The postal existence check follows the same seven-digit-or-group-mode rule
                    ' as the delivery zip.
                    If m_IsCheckGroup OrElse .txtGoirai_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", "").Length = 7 Then
                        Dim dtPostal As DataTable = T021PostalCodeList.SelectDataFromPostalCode(.txtGoirai_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", ""))
                        If dtPostal.Rows.Count = 0 And Not .txtGoirai_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "") = String.Empty Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019216", New String() {"郵便番号"}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If
                End With
                If m_IsCheckGroup Then
                    Return True
                End If
                With Ucl420107H02P01V01_Value_05_031
                    Dim postalRow As T021PostalCodeList.PostalRow = Nothing
                    ' A blank cleaned zip stops here, before ConvertZipToJis. A filled one is
                    ' reformatted from PslNum and drives SetAddressData for the requester boxes.
                    ' When a control row exists, the cursor then moves as in the delivery zip
                    ' rule.
                    If strGoiraiZip = String.Empty Then
                        Return True
                    End If
                    postalRow = JISUtility.ConvertZipToJis(.txtGoirai_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", ""))
                    If postalRow.PslNum <> String.Empty Then
                        .txtGoirai_kokyaku_zip.Text = postalRow.PslNum
                    End If
                    ServiceBase.SetAddressData(postalRow, .txtGoirai_kokyaku_adr1, .txtGoirai_kokyaku_adr2, .txtGoirai_kokyaku_adr3, .txtGoirai_kokyaku1_nm, .txtGoirai_kokyaku2_nm)
                    Dim drSysControl As DataRow = T070SysControl.FindByPrimaryKey()
                    If drSysControl IsNot Nothing Then
                        If Not .txtGoirai_kokyaku1_nm.Text = "" Or Not .txtGoirai_kokyaku2_nm.Text = "" Then
                            If .txtGoirai_kokyaku2_nm.Text <> "" Then
                                ServiceBase.SetCursor(.txtGoirai_kokyaku2_nm, 2)
                            Else
                                ServiceBase.SetCursor(.txtGoirai_kokyaku1_nm, 2)
                            End If
                        ElseIf .txtGoirai_kokyaku_adr3.Text <> "" Then
                            ServiceBase.SetCursor(.txtGoirai_kokyaku_adr3, 2)
                        ElseIf .txtGoirai_kokyaku_adr2.Text <> "" Then
                            ServiceBase.SetCursor(.txtGoirai_kokyaku_adr2, 2)
                        Else
                            ServiceBase.SetCursor(.txtGoirai_kokyaku_adr1, 2)
                        End If
                        Return False
                    End If
                End With

            Case Ucl420107H02P01V01_Value_05_031.txtGoirai_kokyaku_tel.Id
                With Ucl420107H02P01V01_Value_05_031
                    ' This mirrors the delivery telephone rule for the requester: it is switched
                    ' on by field3, searches with type "1", and uses field4 for the cursor
                    ' decision.
                    Dim drSysControl As DataRow = T070SysControl.FindByPrimaryKey()
                    If drSysControl IsNot Nothing Then
                        Dim drMember As DataRow = T070MemberDic.GetCurrentComMemberInfo()
                        Dim strTelDicUseKbn As String = DBHelper.GetString(drMember("tel_dic_use_kbn"))
                        If DBHelper.GetString(drSysControl("field3")) = "1" And strTelDicUseKbn = "1" AndAlso .txtGoirai_kokyaku_tel.Text.Trim <> "" Then
                            If m_IsCheckGroup Then
                                Return True
                            End If
                            Dim dtKokyaku As DataTable = T070CliMst.GetKokyakuDataByTel(.txtGoirai_kokyaku_tel.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "1", Nothing)
                            If dtKokyaku.Rows.Count <= 0 Then
                                If .txtGoirai_kokyaku_tel.Text.Trim <> String.Empty AndAlso Not m_IsCheckGroup Then
                                    Dim inRec As TelCodeUtility.IN_REC_TYPE_AXS_STR = Nothing
                                    Dim outRec As TelCodeUtility.OUT_REC_TYPE_AXS_STR = Nothing
                                    inRec.Telno = .txtGoirai_kokyaku_tel.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                    inRec.Tel_Eda = ""
                                    If TelCodeUtility.TELCDCALL(inRec, outRec) = 0 Then
                                        .txtGoirai_kokyaku_zip.Text = outRec.Post_No
                                        .txtGoirai_kokyaku1_nm.Text = outRec.Name_Kj
                                        .txtGoirai_kokyaku_adr1.Text = outRec.Adrs1_Kj
                                        .txtGoirai_kokyaku_adr2.Text = outRec.Adrs2_Kj
                                    Else
                                        Return True
                                    End If
                                End If
                            Else
                                Dim kokyakuRow As T070CliMst.ProductRow = Nothing
                                If dtKokyaku.Rows.Count > 0 Then
                                    kokyakuRow = T070CliMst.ConvertDrToStructure(dtKokyaku.Rows(0))
                                    .SetKokyakuData(kokyakuRow)
                                End If
                            End If
                            If DBHelper.GetString(drSysControl("field4")) <> "1" Then
                                ServiceBase.SetCursor(Ucl420107H02P01V01_Value_061.txtKiji1_nm, 1)
                                Return False
                            End If
                            If Not .txtGoirai_kokyaku1_nm.Text = "" Or Not .txtGoirai_kokyaku2_nm.Text = "" Then
                                If .txtGoirai_kokyaku2_nm.Text <> "" Then
                                    ServiceBase.SetCursor(.txtGoirai_kokyaku2_nm, 2)
                                Else
                                    ServiceBase.SetCursor(.txtGoirai_kokyaku1_nm, 2)
                                End If
                            ElseIf .txtGoirai_kokyaku_adr3.Text <> "" Then
                                ServiceBase.SetCursor(.txtGoirai_kokyaku_adr3, 2)
                            ElseIf .txtGoirai_kokyaku_adr2.Text <> "" Then
                                ServiceBase.SetCursor(.txtGoirai_kokyaku_adr2, 2)
                            Else
                                ServiceBase.SetCursor(.txtGoirai_kokyaku_adr1, 2)
                            End If
                            Return False
                        End If
                    End If
                End With

            Case Ucl420107H02P01V01_Value_05_031.txtGoirai_mail1_adr.Id
                With Ucl420107H02P01V01_Value_05_031
                    ' A blank address is an error only when rdoGoirai_todokemail_kbn1 is both
                    ' enabled and checked.
                    If .txtGoirai_mail1_adr.Text.Trim = String.Empty Then
                        If .rdoGoirai_todokemail_kbn1.Enabled AndAlso .rdoGoirai_todokemail_kbn1.Checked Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019001", New String() {"ご依頼主メールアドレス"}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    ElseIf Not .txtGoirai_mail1_adr.Text.Trim.Equals(service.RelpaceProhibitionChar(.txtGoirai_mail1_adr.Text.Trim)) Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019070", New String() {"ご依頼主メールアドレス"}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With

            Case Ucl420107H02P01V01_Value_01_021.txtHaisoyoteidd_ymd.Id
                If m_IsCheckGroup And Not argControl.Id = Ucl420107H02P01V01_Value_01_021.txtHaisoyoteidd_ymd.Id Then
                    Return True
                End If
                If argControl.Id = Ucl420107H02P01V01_Value_01_021.txtHaisoyoteidd_ymd.Id And Not Ucl420107H02P01V01_Value_01_021.txtHaisoyoteidd_ymd.Text.Trim = "" Then
                    ' The allowed window around the entered date comes from T070SigStgMst:
                    ' CONSTANT01 days back and CONSTANT02 days ahead, and both numbers appear in
                    ' the error message. With no such row the window test is skipped.
                    Dim drSigStg As DataRow = T070SigStgMst.FindByPrimaryKey("59", "2")
                    If drSigStg IsNot Nothing Then
                        Dim dtHaisoyotei As DateTime = Nothing
                        ' Example: with CONSTANT01 = 3 and CONSTANT02 = 10, a date four days back
                        ' fails the first test, a date eleven days ahead fails the second, and
                        ' dates in between pass.
                        Dim intBeforeDays As Integer = DBHelper.GetInt(drSigStg("CONSTANT01"))
                        Dim intAfterDays As Integer = DBHelper.GetInt(drSigStg("CONSTANT02"))
                        If Ucl420107H02P01V01_Value_01_021.txtHaisoyoteidd_ymd.Text.Trim <> String.Empty Then
                            With Ucl420107H02P01V01_Value_01_021
                                ' The box may hold a slash-separated date or bare digits. Digits
                                ' are converted to an Integer and formatted with "####/##/##", so
                                ' an eight-digit yyyymmdd value becomes yyyy/mm/dd before
                                ' DBHelper.GetDateTime parses it.
                                If .txtHaisoyoteidd_ymd.Text.Contains("/") Then
                                    dtHaisoyotei = DBHelper.GetDateTime(.txtHaisoyoteidd_ymd.Value)
                                Else
                                    dtHaisoyotei = DBHelper.GetDateTime(DBHelper.GetInt(.txtHaisoyoteidd_ymd.Value).ToString("####/##/##"))
                                End If
                            End With
                        End If
                        ' The lower limit is today's date at midnight, so a date exactly
                        ' CONSTANT01 days back passes. The upper limit uses Now, which carries
                        ' the time of day, so a date exactly CONSTANT02 days ahead passes.
                        If dtHaisoyotei < DateTime.Today.AddDays(-intBeforeDays) Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019046", New String() {intBeforeDays.ToString, intAfterDays.ToString}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                        If dtHaisoyotei > DateTime.Now.AddDays(intAfterDays) Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019046", New String() {intBeforeDays.ToString, intAfterDays.ToString}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If
                End If
                ' checkSoutatsuDate runs even when the date box is blank or the window row is
                ' missing.
                If Not checkSoutatsuDate() Then
                    Return False
                End If

            ' The two Kiji boxes have no rule and pass through to the final Return True.
            Case Ucl420107H02P01V01_Value_061.txtKiji1_nm.Id

            Case Ucl420107H02P01V01_Value_061.txtKiji2_nm.Id

            Case Ucl420107H02P01V01_Value_02_031.txtSongaiyosyo_amn.Id
                With Ucl420107H02P01V01_Value_02_031
                    ' The ceiling for txtSongaiyosyo_amn is chosen by rdoKakitome_security_sbt2 or
                    ' sbt1; with neither checked, no limit applies. A missing row leaves the limit
                    ' at 0, so any positive amount fails, and an amount equal to the limit passes.
                    If .rdoKakitome_security_sbt2.Checked Then
                        Dim drSigStg As DataRow = T070SigStgMst.FindByPrimaryKey("56", "2")
                        Dim decMaxAmn As Decimal = 0
                        If drSigStg IsNot Nothing Then
                            decMaxAmn = DBHelper.GetDecimal(drSigStg("CONSTANT01"))
                        End If
                        If DBHelper.GetDecimal(.txtSongaiyosyo_amn.Text) > decMaxAmn Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019218", New String() {}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    ElseIf .rdoKakitome_security_sbt1.Checked Then
                        Dim drSigStg As DataRow = T070SigStgMst.FindByPrimaryKey("56", "12")
                        Dim decMaxAmn As Decimal = 0
                        If drSigStg IsNot Nothing Then
                            decMaxAmn = DBHelper.GetDecimal(drSigStg("CONSTANT01"))
                        End If
                        If DBHelper.GetDecimal(.txtSongaiyosyo_amn.Text) > decMaxAmn Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019218", New String() {}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If
                End With

            Case Ucl420107H02P01V01_Value_08_021.txtHaitatsushitei_ymd.Id
                With Ucl420107H02P01V01_Value_08_021
                    ' An enabled box must be filled. The date is then parsed with the same
                    ' slash-or-digits logic used for txtHaisoyoteidd_ymd.
                    If .txtHaitatsushitei_ymd.Enabled AndAlso .txtHaitatsushitei_ymd.Text = String.Empty Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019001", New String() {"配達指定日"}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    If .txtHaitatsushitei_ymd.Enabled Then
                        Dim dtHaitatsushitei As DateTime
                        Dim dtHaisoyotei As DateTime
                        If .txtHaitatsushitei_ymd.Text.Contains("/") Then
                            dtHaitatsushitei = DBHelper.GetDateTime(.txtHaitatsushitei_ymd.Value)
                        Else
                            dtHaitatsushitei = DBHelper.GetDateTime(DBHelper.GetInt(.txtHaitatsushitei_ymd.Value).ToString("####/##/##"))
                        End If
                        ' The base for the comparison is the entered txtHaisoyoteidd_ymd. When
                        ' that is blank, rdoYubin_sbt9 uses SqlHelper.GetNowDate, and any other
                        ' type accepts the date without comparison.
                        If Ucl420107H02P01V01_Value_01_021.txtHaisoyoteidd_ymd.Text.Trim <> String.Empty Then
                            With Ucl420107H02P01V01_Value_01_021
                                If .txtHaisoyoteidd_ymd.Text.Contains("/") Then
                                    dtHaisoyotei = DBHelper.GetDateTime(.txtHaisoyoteidd_ymd.Value)
                                Else
                                    dtHaisoyotei = DBHelper.GetDateTime(DBHelper.GetInt(.txtHaisoyoteidd_ymd.Value).ToString("####/##/##"))
                                End If
                            End With
                        ElseIf Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt9.Checked Then
                            dtHaisoyotei = SqlHelper.GetNowDate()
                        Else
                            Return True
                        End If
                        ' For rdoYubin_sbt9 the date must fall between two and eleven days after
                        ' the base. With both values at midnight and base day D, D+1 is rejected,
                        ' D+2 through D+11 pass, and D+12 is rejected. Other types only forbid a
                        ' date before the base; the same day passes.
                        If Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt9.Checked Then
                            If dtHaitatsushitei < dtHaisoyotei.AddDays(2) OrElse dtHaitatsushitei > dtHaisoyotei.AddDays(11) Then
                                MessageBox.Show(MessageManger.GetMessage("E0742019085", New String() {}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If
                        ElseIf dtHaitatsushitei < dtHaisoyotei Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019205", New String() {"配達指定日", "発送予定日"}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If
                End With

            Case Ucl420107H02P01V01_Value_08_021.cmbHaitatsushitei_zon_kbn.Id
                With Ucl420107H02P01V01_Value_08_021
                    ' A SelectedIndex of -1 means nothing is selected in the enabled combo box,
                    ' which gives the selection-required error.
                    If .cmbHaitatsushitei_zon_kbn.Enabled AndAlso .cmbHaitatsushitei_zon_kbn.SelectedIndex = -1 Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019009", New String() {"配達指定時間帯"}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With

            Case Ucl420107H02P01V01_Value_08_021.CmbAddService.Id
                With Ucl420107H02P01V01_Value_08_021
                    ' For CmbAddService, a blank SelectedValue after GetString and Trim counts as
                    ' no selection, but only while the box is enabled.
                    If .CmbAddService.Enabled AndAlso String.IsNullOrEmpty(DBHelper.GetString(.CmbAddService.SelectedValue).Trim) Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019009", New String() {"付加サービス"}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With

            Case Ucl420107H02P01V01_Value_07_031.cmbAtsusa_kbn.Id
                With Ucl420107H02P01V01_Value_07_031
                    ' The same blank-value test applies to cmbAtsusa_kbn, again only while it is
                    ' enabled.
                    If .cmbAtsusa_kbn.Enabled AndAlso String.IsNullOrEmpty(DBHelper.GetString(.cmbAtsusa_kbn.SelectedValue).Trim) Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019009", New String() {"厚さ区分"}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With

        End Select

        ' Every path that did not return earlier reaches here, including Ids with no Case.
        Return True

    End Function

#End Region

End Class
