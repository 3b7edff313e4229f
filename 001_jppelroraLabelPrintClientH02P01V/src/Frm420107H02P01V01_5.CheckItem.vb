' Validates one input control of the label entry form each time CheckItem is called. It picks a
' check by the control's Id in a single Select Case and returns True to accept or False to reject.
' Branches show error dialogs, fill fields from master lookups (templates, set products, delivery
' groups, customers, postal codes, and a phone dictionary through TELCDCALL) and move the cursor
' with ServiceBase.SetCursor. The form field m_IsCheckGroup changes many branches: while it is
' True they skip lookups, dialogs and cursor moves and return early. LastTodoke_kokyaku_key_cd and
' LastGoirai_kokyaku_key_cd keep the last loaded customer keys between calls. Around the customer
' sub-dialog the address search engine is shut down and started again, and a failed restart
' throws.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Constant
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.TelCodeUtility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.SearchJisBridge
Imports jp.pelrora.LabelPrintClient.M11P01V01
Imports System.Runtime.InteropServices
Imports jp.pelrora.LabelPrintClient.P01P01V02

Partial Public Class Frm420107H02P01V01_5
    Inherits BaseEntryForm
    Implements IEntryForm

#Region " Private processing methods "

    ''' <summary>
    ''' 入力チェックを処理します。
    ''' </summary>
    ''' <param name="argControl">The control need to check</param>
    ''' <returns>True is correct, False is not correct</returns>
    Protected Overrides Function CheckItem(ByVal argControl As Z01I01V01.Controls.IControlEx) As Boolean

        ' The Case expressions are read from the live panel controls on every call, and VB runs
        ' only the first Case whose value equals argControl.Id. A branch that ends without its own
        ' Return drops out of the Select to the final Return True, so a branch that says nothing
        ' accepts the field.
        Select Case argControl.Id
            Case Me.cmbTemplate.Id
                ' In a group check the template combo passes at once. The existence lookup,
                ' SetDefaultDetailData and the focus move to txtSyukka_kigen_ymd happen only when
                ' the field itself is checked.
                If m_IsCheckGroup Then
                    Return True
                End If
                ' Blank combo text counts as no template chosen. It gets message E0742019030 with
                ' the label "テンプレート名称", the same message used below for other entries that must
                ' not be empty.
                If Me.cmbTemplate.Text = String.Empty Then
                    '必要コントロールはNULLと入力チェック
                    MessageBox.Show(MessageManger.GetMessage("E0742019030", "テンプレート名称"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False

                End If
                '選択したテンプレートキーが存在しないと入力チェック
                Dim drTempl As DataRow = T070DTplpcPlnTrxHer.FindByPrimaryKey(SystemContext.ComMemberID, SystemContext.ComPcID, DBHelper.GetString(Me.cmbTemplate.SelectedValue))
                ' The lookup key is the selected value as a string together with
                ' SystemContext.ComMemberID and ComPcID, so a row stored under another member or
                ' PC Id is not found. A Nothing row is rejected with E0742019004. A found row
                ' refreshes the default detail data, moves focus to txtSyukka_kigen_ymd and then
                ' falls through to the final Return True.
                If (drTempl Is Nothing) Then
                    MessageBox.Show(MessageManger.GetMessage("E0742019004", "テンプレート名称"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False

                Else
                    '任意の日付を設定する Start
                    SetDefaultDetailData()
                    '任意の日付を設定する End
                    DirectCast(Me.Ucl420107H02P01V01_Value_01_011.txtSyukka_kigen_ymd, EditBase).SetFocus()
                End If
            ' txtOkyakusama_kanri_no never fails. Its text is trimmed and written back into the
            ' same box, so "  A12 " is left as "A12", and the method returns True at the end.
            Case DirectCast(Me.Ucl420107H02P01V01_Value_01_011.txtOkyakusama_kanri_no, EditBase).Id

                Dim strOkyakusama_kanri_no As String = CType(Me.Ucl420107H02P01V01_Value_01_011.txtOkyakusama_kanri_no, TextBox).Text
                CType(Me.Ucl420107H02P01V01_Value_01_011.txtOkyakusama_kanri_no, TextBox).Text = strOkyakusama_kanri_no.Trim

            ' txtUketsuke_ymd has its own empty branch. Matching it stops the Select here, so no
            ' check runs for this box and the result is True.
            Case Me.Ucl420107H02P01V01_Value_01_011.txtUketsuke_ymd.Id

            ' Both deadline boxes share one branch because the rule relates their two values.
            ' Leaving either box rechecks the pair, but only the box being left is parsed for
            ' validity.
            Case DirectCast(Me.Ucl420107H02P01V01_Value_01_011.txtSyukka_kigen_ymd, EditBase).Id, _
                DirectCast(Me.Ucl420107H02P01V01_Value_01_011.txtTochaku_kigen_ymd, EditBase).Id

                With Me.Ucl420107H02P01V01_Value_01_011
                    ' If either box is blank there is nothing to compare, so the field passes
                    ' without any parsing, even when the other box holds an impossible value.
                    If .txtSyukka_kigen_ymd.Text.Trim = "" Or .txtTochaku_kigen_ymd.Text.Trim = "" Then
                        Return True
                    Else
                        Try
                            ' Only the field being left gets this parse check.
                            ' The parsed value is discarded; the call serves only to throw on an
                            ' impossible value. Slashes are removed, the digits read as an integer
                            ' and re-formatted with "####/##/##", so 12345678 becomes
                            ' "1234/56/78", which Date.Parse rejects and the Catch reports.
                            If argControl.Id = DirectCast(Me.Ucl420107H02P01V01_Value_01_011.txtSyukka_kigen_ymd, EditBase).Id Then
                                Dim SyukkaKigen As Date = Date.Parse(DBHelper.GetInt(.txtSyukka_kigen_ymd.Text.Replace("/", "")).ToString("####/##/##"))
                            ElseIf argControl.Id = DirectCast(Me.Ucl420107H02P01V01_Value_01_011.txtTochaku_kigen_ymd, EditBase).Id Then
                                Dim TochakuKigen As Date = Date.Parse(DBHelper.GetInt(.txtTochaku_kigen_ymd.Text.Replace("/", "")).ToString("####/##/##"))
                            End If
                        Catch
                            ' Any exception from the conversion or the parse lands here. The
                            ' message is fixed text rather than a MessageManger entry, and the
                            ' field is rejected before the ordering test.
                            MessageBox.Show("正しい日付を入力して下さい。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End Try

                        ' The two dates are now rebuilt for comparison. Text containing "/" is
                        ' converted from .Value as is. Without a slash, the digits of .Value
                        ' become an integer formatted "####/##/##", so eight digits abcdefgh
                        ' become "abcd/ef/gh" before DBHelper.GetDateTime. The slash test reads
                        ' .Text while the conversion reads .Value.
                        Dim SyukkaKigenYmd As DateTime
                        Dim TochakuKigenYmd As DateTime
                        If .txtSyukka_kigen_ymd.Text.Contains("/") Then
                            SyukkaKigenYmd = DBHelper.GetDateTime(.txtSyukka_kigen_ymd.Value)
                        Else
                            SyukkaKigenYmd = DBHelper.GetDateTime(DBHelper.GetInt(.txtSyukka_kigen_ymd.Value).ToString("####/##/##"))
                        End If
                        If .txtTochaku_kigen_ymd.Text.Contains("/") Then
                            TochakuKigenYmd = DBHelper.GetDateTime(.txtTochaku_kigen_ymd.Value)
                        Else
                            TochakuKigenYmd = DBHelper.GetDateTime(DBHelper.GetInt(.txtTochaku_kigen_ymd.Value).ToString("####/##/##"))
                        End If

                        ' CompareTo is positive only when the shipping deadline falls after the
                        ' arrival deadline. Equal dates therefore pass, and a later shipping date
                        ' is rejected with E0742019206 naming "出荷期限日" and "到着期限日".
                        If SyukkaKigenYmd.CompareTo(TochakuKigenYmd) > 0 Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019206", "出荷期限日", "到着期限日"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If
                End With

                'ADD 20110413 START
            Case Me.Ucl420107H02P01V01_Value_11_011.cmbSaki_com_member_id.Id
                ' SelectedIndex is -1 when no item of cmbSaki_com_member_id is selected, and that
                ' case gets E0742019030 with "出荷先会員／ユーザー". Any selected item passes, and no lookup
                ' is made.
                With Me.Ucl420107H02P01V01_Value_11_011
                    If .cmbSaki_com_member_id.SelectedIndex < 0 Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019030", "出荷先会員／ユーザー"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With
                'ADD 20110413 End

            Case DirectCast(Me.Ucl420107H02P01V01_Value_141.txtTodoke_group_cd, EditBase).Id
                ' txtTodoke_group_cd behaves differently while IsEnterAction is True. In that case
                ' only an empty code does any work (clear lblTodoke_group_nm, SetControls(True) on
                ' Value_041, service.SetPrintNoCheck(True)). A non-empty code is accepted without
                ' being looked up.
                If IsEnterAction Then
                    ' ADD 20110329 S
                    If CType(Me.Ucl420107H02P01V01_Value_141.txtTodoke_group_cd, TextBox).Text.Trim = String.Empty Then
                        Me.Ucl420107H02P01V01_Value_141.lblTodoke_group_nm.Text = String.Empty
                        Me.Ucl420107H02P01V01_Value_041.SetControls(True)
                        Me.service.SetPrintNoCheck(True)
                        Return True
                    Else
                        Return True
                    End If
                    ' ADD 20110329 E
                Else
                    With Me.Ucl420107H02P01V01_Value_141
                        ' A disabled group-code box is accepted with no lookup and no side
                        ' effects.
                        If Not .txtTodoke_group_cd.Enabled Then
                            Return True
                        End If

                        ' An empty code resets exactly as the Enter path does: the label is
                        ' cleared, the Value_041 controls get SetControls(True) and the
                        ' print-number check is switched back on through SetPrintNoCheck(True).
                        If CType(.txtTodoke_group_cd, TextBox).Text.Trim = String.Empty Then
                            .lblTodoke_group_nm.Text = String.Empty
                            Me.Ucl420107H02P01V01_Value_041.SetControls(True)
                            Me.service.SetPrintNoCheck(True)
                            Return True
                        End If

                        ' GetTodokeGroupNm returning an empty string marks the code as unknown:
                        ' the label is cleared and E0742019004 names "お届け先グループコード". A known code
                        ' is looked up a second time to fill the label.
                        Dim todokeGroupNm As String = T070GrpDlivryPlcMst.GetTodokeGroupNm(CType(.txtTodoke_group_cd, TextBox).Text)
                        If todokeGroupNm = String.Empty Then
                            .lblTodoke_group_nm.Text = String.Empty
                            MessageBox.Show(MessageManger.GetMessage("E0742019004", "お届け先グループコード"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                        .lblTodoke_group_nm.Text = T070GrpDlivryPlcMst.GetTodokeGroupNm(CType(.txtTodoke_group_cd, TextBox).Text)
                        ' A valid group code calls SetControls(False) on Value_041, the opposite
                        ' of the empty case. Outside a group check the user is then told that fare
                        ' calculation cannot be done while a delivery group code is entered. The
                        ' field still passes.
                        Me.Ucl420107H02P01V01_Value_041.SetControls(False)
                        If m_IsCheckGroup = False Then
                            MessageBox.Show("お届け先グループコード入力時は運賃計算できません。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End With
                End If
            ' txtSetshohin_cd: an empty code clears lblSetshohin_nm, calls the panel's SetView()
            ' and Value_171.SetView(True), then passes. The steps below run only for a non-empty
            ' code.
            Case DirectCast(Me.Ucl420107H02P01V01_Value_151.txtSetshohin_cd, EditBase).Id
                With Me.Ucl420107H02P01V01_Value_151
                    If CType(.txtSetshohin_cd, TextBox).Text.Trim = String.Empty Then
                        .lblSetshohin_nm.Text = String.Empty
                        .SetView()
                        Me.Ucl420107H02P01V01_Value_171.SetView(True)
                        Return True
                    End If
                    ' An empty name from GetSetShohinNm means the code is unknown. The label is
                    ' cleared, Value_171.SetView(True) is called as for an empty code, and
                    ' E0742019004 names "セット商品コード".
                    Dim setShohinNm As String = T070GrpPdtMst.GetSetShohinNm( _
                                  CType(.txtSetshohin_cd, TextBox).Text)

                    If setShohinNm = String.Empty Then
                        .lblSetshohin_nm.Text = String.Empty
                        Me.Ucl420107H02P01V01_Value_171.SetView(True)
                        MessageBox.Show(MessageManger.GetMessage("E0742019004", "セット商品コード"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    Else
                        ' For a known code the name is fetched again into the label, the panel's
                        ' SetView() runs and Value_171.SetView(False) is called, the reverse of
                        ' the empty and unknown cases.
                        .lblSetshohin_nm.Text = T070GrpPdtMst.GetSetShohinNm( _
                                                        CType(.txtSetshohin_cd, TextBox).Text)
                        .SetView()
                        Me.Ucl420107H02P01V01_Value_171.SetView(False)

                        ' The set rows are fetched, and any row whose trimmed tax_rate_kbn is
                        ' blank gets the trimmed code_no from row 0 of the "消費税率区分" list from
                        ' GetCodeListSort. That list must have at least one row. The defaults are
                        ' written before the table is bound, so the grid shows them from the
                        ' start.
                        Dim dt As DataTable = T070GrpPdtMst.GetSetShohinData(CType(.txtSetshohin_cd, TextBox).Text)
                        Dim dr As DataRow
                        For Each dr In dt.Rows
                            If DBHelper.GetString(dr("tax_rate_kbn")).Trim = "" Then
                                dr("tax_rate_kbn") = DBHelper.GetString(T070CodMst.GetCodeListSort("消費税率区分").Rows(0).Item("code_no")).Trim
                            End If
                        Next

                        ' Binding through the C1FlexGridBase cast replaces whatever the Value_171
                        ' grid showed before with this set's rows.
                        CType(Me.Ucl420107H02P01V01_Value_171.frgGrid, C1.Win.C1FlexGrid.C1FlexGridBase).DataSource = dt

                    End If
                End With

            ' txtDaibiki_shinadai_kingaku: a disabled box passes. Otherwise the whole form is read
            ' through GetFormData, and service.getDaibikiMatomeKbn derives strDaibikiMatomeKbn
            ' from that snapshot. The snapshot's yuso_kosu and yuso_kosu_eda_no are also used
            ' below.
            Case DirectCast(Me.Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku, EditBase).Id
                With Me.Ucl420107H02P01V01_Value_031
                    If (CType(.txtDaibiki_shinadai_kingaku, TextBox)).Enabled = False Then


                        Return True
                    End If
                    Dim strDaibikiMatomeKbn As String
                    Dim outData As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
                    ' The instance created here is replaced by GetFormData's return on the next
                    ' line; only that return is read.
                    outData = New Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
                    outData = Me.GetFormData()
                    strDaibikiMatomeKbn = Me.service.getDaibikiMatomeKbn(outData)
                    ' DBHelper.GetInt converts both texts. When the tax amount exceeds the goods
                    ' amount, E0742019024 is shown: goods 1000 with tax 1100 fails, while tax 1000
                    ' passes.
                    Dim nDaibikiShinadaiKingaku As Integer = DBHelper.GetInt(.txtDaibiki_shinadai_kingaku.Text)
                    Dim nDaibikiShinashohizeiKingaku As Integer = DBHelper.GetInt(.txtDaibiki_shinashohizei_kingaku.Text)
                    If nDaibikiShinashohizeiKingaku > nDaibikiShinadaiKingaku Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019024"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    ' This is the one exemption for a zero amount: yuso_kosu_eda_no present and
                    ' not "1", plus chkHikikaekin_syuyaku_kbn ticked. With eda_no "2", the box
                    ' ticked and amount 0, the result is True. With eda_no "1" or the box clear,
                    ' the same 0 reaches the check below and fails.
                    If String.IsNullOrEmpty(outData.Head.yuso_kosu_eda_no) = False Then
                        If outData.Head.yuso_kosu_eda_no <> "1" Then
                            If CType(Me.Ucl420107H02P01V01_Value_07_021.chkHikikaekin_syuyaku_kbn, CheckBox).Checked = True Then
                                If nDaibikiShinadaiKingaku = 0 Then
                                    Return True
                                End If
                            End If
                        End If
                    End If
                    ' Otherwise a zero amount fails with E0742019207 naming "代金引換金額". A non-zero
                    ' amount is judged by BizCommon.CheckShinadai from the derived kbn, the
                    ' checkbox, yuso_kosu, yuso_kosu_eda_no, whether rdoKakitome_security_sbt2 is
                    ' checked, and the amount. A False result shows the text it left in strErrmsg.
                    If nDaibikiShinadaiKingaku = 0 Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019207", "代金引換金額"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    Else
                        Dim strErrmsg As String = String.Empty
                        Dim isCheck As Boolean = jp.pelrora.LabelPrintClient.Z01I01V01.Biz.BizCommon.CheckShinadai(strDaibikiMatomeKbn, CType(Me.Ucl420107H02P01V01_Value_07_021.chkHikikaekin_syuyaku_kbn, CheckBox).Checked, outData.Head.yuso_kosu, outData.Head.yuso_kosu_eda_no, CType(Me.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2, RadioButton).Checked, nDaibikiShinadaiKingaku, strErrmsg)
                        If Not isCheck Then
                            MessageBox.Show(strErrmsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        Else
                            Return True
                        End If
                    End If
                End With

            Case DirectCast(Me.Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku, EditBase).Id
                With Me.Ucl420107H02P01V01_Value_031
                    ' txtDaibiki_shinashohizei_kingaku: both texts empty passes. Unlike the goods
                    ' branch there is no Enabled test and no zero rule; this branch only enforces
                    ' that tax does not exceed goods.
                    If .txtDaibiki_shinadai_kingaku.Text = String.Empty And .txtDaibiki_shinashohizei_kingaku.Text = String.Empty Then
                        Return True
                    Else
                        ' Both values zero is treated as blank and passes. Otherwise the
                        ' tax-over-goods rule applies: goods 0 with tax 100 fails, and goods 500
                        ' with tax 0 passes.
                        Dim daibiki_shinadai_kingaku As Integer = DBHelper.GetInt(.txtDaibiki_shinadai_kingaku.Text)
                        Dim daibiki_shinashohizei_kingaku As Integer = DBHelper.GetInt(.txtDaibiki_shinashohizei_kingaku.Text)

                        '0は空白とみなす 
                        If daibiki_shinadai_kingaku = 0 And daibiki_shinashohizei_kingaku = 0 Then
                            Return True
                        End If
                        If daibiki_shinashohizei_kingaku > daibiki_shinadai_kingaku Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019024"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If
                End With

            ' The zip text is normalised by trimming and deleting "-" and "_", the MaskedTextBox
            ' default prompt character, so "123-____" becomes "123". An enabled box with nothing
            ' left queues focusTodoke_kokyaku_zip, and fewer than three digits queues
            ' focusTodoke_kokyaku_zip_check. BeginInvoke posts the call to the control's message
            ' queue, so it runs after CheckItem has returned False.
            Case Me.Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.Id
                With Me.Ucl420107H02P01V01_Value_041
                    If (CType(.txtTodoke_kokyaku_zip, MaskedTextBox)).Enabled And _
                    (CType(.txtTodoke_kokyaku_zip, MaskedTextBox)).Text.Trim.Replace("-", "").Replace("_", "") = String.Empty Then
                        .txtTodoke_kokyaku_zip.BeginInvoke(New MethodInvoker(AddressOf focusTodoke_kokyaku_zip))
                        Return False
                    ElseIf (CType(.txtTodoke_kokyaku_zip, MaskedTextBox)).Enabled And _
                    (CType(.txtTodoke_kokyaku_zip, MaskedTextBox)).Text.Trim.Replace("-", "").Replace("_", "").Length < 3 Then
                        .txtTodoke_kokyaku_zip.BeginInvoke(New MethodInvoker(AddressOf focusTodoke_kokyaku_zip_check))
                        Return False
                    Else

                        Dim strZip As String = String.Empty
                        If CType(.chkTodoke_kyokudome_kbn, CheckBox).Checked Then
                            strZip = .todoke_kyokudome_zip
                        Else
                            strZip = CType(.txtTodoke_kokyaku_zip, MaskedTextBox).Text.Trim()
                        End If
                        .updateShiwakeInformation(strZip)

                        ' The postal-code table is searched only when there are exactly seven
                        ' digits, or at any length during a group check. Outside a group check,
                        ' "12345" skips the search and goes straight to checkSoutatsuDate. Zero
                        ' rows for a non-blank zip give E0742019216 naming "郵便番号".
                        If m_IsCheckGroup OrElse .txtTodoke_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", "").Length = 7 Then
                            Dim dtPostalCode As DataTable = T021PostalCodeList.SelectDataFromPostalCode(.txtTodoke_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", ""))
                            If dtPostalCode.Rows.Count = 0 And (CType(.txtTodoke_kokyaku_zip, MaskedTextBox).Text.Trim.Replace("-", "").Replace("_", "") <> String.Empty) Then
                                MessageBox.Show(MessageManger.GetMessage("E0742019216", "郵便番号"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If
                        End If
                        ' checkSoutatsuDate receives argControl and decides the outcome here; its
                        ' False rejects the field before any address fill.
                        If Not Me.checkSoutatsuDate(argControl) Then Return False
                    End If
                    ' 2014.10.10 Update S 
                    If m_IsCheckGroup Then
                        Return True
                    End If
                    ' 2014.10.10 Update E
                    Dim strZip_CstNum As String
                    Dim drPostal As Entity.T021PostalCodeList.PostalRow = Nothing
                    strZip_CstNum = .txtTodoke_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", "")
                    ' Empty digits are possible only for a disabled box, since an enabled empty
                    ' box returned above. Such a zip is accepted without an address fill.
                    If (strZip_CstNum = String.Empty) Then Return True

                    ' 2014.10.10 Update S 
                    drPostal = JISUtility.ConvertZipToJis(.txtTodoke_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", ""))
                    ' 2014.10.10 Update E
                    If drPostal.PslNum <> String.Empty Then
                        CType(.txtTodoke_kokyaku_zip, MaskedTextBox).Text = drPostal.PslNum
                    End If
                    ServiceBase.SetAddressData( _
                                    drPostal, _
                                    .txtTodoke_kokyaku_adr1, _
                                        .txtTodoke_kokyaku_adr2, _
                                        .txtTodoke_kokyaku_adr3, _
                                        .txtTodoke_kokyaku1_nm, _
                                        .txtTodoke_kokyaku2_nm)
                    ' 2014.10.10 Update S 
                    If m_IsCheckGroup Then
                        Return True
                    End If
                    ' 2014.10.10 Update E
                    Dim drSysCtrl As DataRow = T070SysControl.FindByPrimaryKey()
                    If Not drSysCtrl Is Nothing Then
                        If CType(.txtTodoke_kokyaku1_nm, TextBox).Text <> "" Or _
                                CType(.txtTodoke_kokyaku2_nm, TextBox).Text <> "" Then
                            If (CType(.txtTodoke_kokyaku2_nm, TextBox).Text <> "") Then
                                ServiceBase.SetCursor(.txtTodoke_kokyaku2_nm, 2)
                            Else
                                ServiceBase.SetCursor(.txtTodoke_kokyaku1_nm, 2)
                            End If
                        Else
                            If (CType(.txtTodoke_kokyaku_adr3, TextBox).Text <> "") Then
                                ServiceBase.SetCursor(.txtTodoke_kokyaku_adr3, 2)
                            Else
                                If (CType(.txtTodoke_kokyaku_adr2, TextBox).Text <> "") Then
                                    ServiceBase.SetCursor(.txtTodoke_kokyaku_adr2, 2)
                                Else
                                    ServiceBase.SetCursor(.txtTodoke_kokyaku_adr1, 2)
                                End If
                            End If
                        End If
                        Return False
                    End If
                End With
            ' txtTodoke_kokyaku_tel looks anything up only when four conditions hold: the
            ' system-control row exists, its field6 is "1", the current member's tel_dic_use_kbn
            ' is "1", and the box is not blank. Every other case passes. A group check returns
            ' True before any lookup.
            Case DirectCast(Me.Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_tel, EditBase).Id
                With Me.Ucl420107H02P01V01_Value_041
                    Dim SysControldr As DataRow = T070SysControl.FindByPrimaryKey()
                    If Not SysControldr Is Nothing Then
                        Dim dr As DataRow = T070MemberDic.GetCurrentComMemberInfo()
                        Dim tel_dic_use_kbn As String = DBHelper.GetString(dr("tel_dic_use_kbn"))
                        If DBHelper.GetString(SysControldr("field6")) = "1" And _
                            tel_dic_use_kbn = "1" Then
                            If CType(.txtTodoke_kokyaku_tel, TextBox).Text.Trim() <> "" Then
                                ' 2014.10.10 Update S 
                                If m_IsCheckGroup Then
                                    Return True
                                End If
                                ' 2014.10.10 Update E
                                Dim CstKokDt As DataTable = T070CliMst.GetKokyakuDataByTel(CType(.txtTodoke_kokyaku_tel, TextBox).Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "2", Nothing)

                                ' The number is normalised by deleting "(", ")" and "-", so
                                ' "(01)2345-6789" is searched as "0123456789" with customer type
                                ' "2". With no master row, TELCDCALL is asked with that number and
                                ' an empty Tel_Eda. A 0 return fills zip, name 1, adr1 and adr2
                                ' from telRet; any other return accepts the field unchanged.
                                If CstKokDt.Rows.Count <= 0 Then
                                    If CType(.txtTodoke_kokyaku_tel, TextBox).Text.Trim <> String.Empty Then
                                        ' 2014.10.10 Update S 
                                        If Not m_IsCheckGroup Then
                                            Dim telData As New jp.pelrora.LabelPrintClient.Z01I01V01.TelCodeUtility.IN_REC_TYPE_AXS_STR
                                            Dim telRet As New jp.pelrora.LabelPrintClient.Z01I01V01.TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                            telData.Telno = CType(.txtTodoke_kokyaku_tel, TextBox).Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                            telData.Tel_Eda = ""
                                            If jp.pelrora.LabelPrintClient.Z01I01V01.TelCodeUtility.TELCDCALL(telData, telRet) = 0 Then
                                                CType(.txtTodoke_kokyaku_zip, MaskedTextBox).Text = telRet.Post_No
                                                CType(.txtTodoke_kokyaku1_nm, TextBox).Text = telRet.Name_Kj
                                                CType(.txtTodoke_kokyaku_adr1, TextBox).Text = telRet.Adrs1_Kj
                                                CType(.txtTodoke_kokyaku_adr2, TextBox).Text = telRet.Adrs2_Kj
                                            Else
                                                Return True
                                            End If
                                        End If
                                        ' 2014.10.10 Update E
                                    End If
                                Else
                                    Dim drakr5 As T070CliMst.ProductRow = Nothing
                                    If CstKokDt.Rows.Count > 0 Then
                                        ' Only the first matching row is applied, through
                                        ' ConvertDrToStructure and SetKokyakuData; any further
                                        ' rows are ignored.
                                        drakr5 = T070CliMst.ConvertDrToStructure(CstKokDt.Rows(0))
                                        .SetKokyakuData(drakr5)
                                    End If
                                End If
                                ' After the lookup, field7 picks the cursor target. If it is not
                                ' "1", the cursor goes to Value_051.txtGoirai_kokyaku_key_cd with
                                ' mode 1. Otherwise the same name-then-address rule as the zip
                                ' branch applies with mode 2. Every path that reaches this point
                                ' returns False without a message.
                                If DBHelper.GetString(SysControldr("field7")) <> "1" Then
                                    ServiceBase.SetCursor(Me.Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_key_cd, 1)
                                    Return False
                                End If
                                If CType(.txtTodoke_kokyaku1_nm, TextBox).Text <> "" Or _
                                       CType(.txtTodoke_kokyaku2_nm, TextBox).Text <> "" Then
                                    If (CType(.txtTodoke_kokyaku2_nm, TextBox).Text <> "") Then
                                        ServiceBase.SetCursor(.txtTodoke_kokyaku2_nm, 2)
                                    Else
                                        ServiceBase.SetCursor(.txtTodoke_kokyaku1_nm, 2)
                                    End If
                                Else
                                    If (CType(.txtTodoke_kokyaku_adr3, TextBox).Text <> "") Then
                                        ServiceBase.SetCursor(.txtTodoke_kokyaku_adr3, 2)
                                    Else
                                        If (CType(.txtTodoke_kokyaku_adr2, TextBox).Text <> "") Then
                                            ServiceBase.SetCursor(.txtTodoke_kokyaku_adr2, 2)
                                        Else
                                            ServiceBase.SetCursor(.txtTodoke_kokyaku_adr1, 2)
                                        End If
                                    End If
                                End If
                                Return False
                            End If
                        End If
                    End If
                End With
            ' The address fails only when all three boxes are enabled and blank; a disabled line
            ' counts as filled, so adr1 blank with adr2 disabled passes. Every part of the And
            ' expression is evaluated, with no short-circuit.
            Case DirectCast(Me.Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_adr1, EditBase).Id
                With Me.Ucl420107H02P01V01_Value_041
                    If (CType(.txtTodoke_kokyaku_adr1, TextBox).Enabled And CType(.txtTodoke_kokyaku_adr1, TextBox).Text.Trim() = String.Empty) And _
                      (CType(.txtTodoke_kokyaku_adr2, TextBox).Enabled And CType(.txtTodoke_kokyaku_adr2, TextBox).Text.Trim() = String.Empty) And _
                      (CType(.txtTodoke_kokyaku_adr3, TextBox).Enabled And CType(.txtTodoke_kokyaku_adr3, TextBox).Text.Trim() = String.Empty) Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019030", "住所"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With
            Case DirectCast(Me.Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku1_nm, EditBase).Id
                With Me.Ucl420107H02P01V01_Value_041
                    ' To fail with E0742019030 naming "お届け先", both name boxes must be enabled and
                    ' blank. One filled box, or either box disabled, passes.
                    If CType(.txtTodoke_kokyaku1_nm, TextBox).Enabled And CType(.txtTodoke_kokyaku2_nm, TextBox).Enabled And _
                    CType(.txtTodoke_kokyaku1_nm, TextBox).Text.Trim() = String.Empty And CType(.txtTodoke_kokyaku2_nm, TextBox).Text.Trim() = String.Empty Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019030", "お届け先"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With
            Case DirectCast(Me.Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_key_cd, EditBase).Id
                With Me.Ucl420107H02P01V01_Value_041
                    ' txtTodoke_kokyaku_key_cd: a blank code passes without any lookup.
                    If (CType(.txtTodoke_kokyaku_key_cd, TextBox).Text.Trim = String.Empty) Then
                        Return True
                    End If
                    ' KokFlg records whether the trimmed code differs from
                    ' LastTodoke_kokyaku_key_cd, which is updated at once. A later check of the
                    ' same code leaves KokFlg False, so the SetKokyakuData call for a key match
                    ' below is skipped.
                    Dim KokFlg As Boolean = False
                    If CType(.txtTodoke_kokyaku_key_cd, TextBox).Text.Trim <> Me.LastTodoke_kokyaku_key_cd.Trim Then
                        Me.LastTodoke_kokyaku_key_cd = CType(.txtTodoke_kokyaku_key_cd, TextBox).Text
                        KokFlg = True
                    End If

                    Dim dr As DataRow = T070SysControl.FindByPrimaryKey()
                    ' dr2 is the master search using the code as a customer key with type "2"; the
                    ' requester branch uses type "1". Every later step needs the system-control
                    ' row dr. Without it, the case reaches the closing group-check test and
                    ' returns True.
                    Dim dr2 As DataTable = T070CliMst.GetKokyakuData(CType(.txtTodoke_kokyaku_key_cd, TextBox).Text.Trim, "2")
                    If Not dr Is Nothing Then
                        Dim Memberdr As DataRow = T070MemberDic.GetCurrentComMemberInfo()
                        Dim Tel_Dic_Use_Kbn As String = DBHelper.GetString(Memberdr("tel_dic_use_kbn"))
                        ' When field5 and tel_dic_use_kbn are both "1", an unmatched key is tried
                        ' as a phone number: first the master by tel, then TELCDCALL outside a
                        ' group check. Only a non-zero TELCDCALL leads to the registration steps
                        ' here. A 0 return does nothing here; the fill is done after this If by a
                        ' second tel search and a second TELCDCALL.
                        If DBHelper.GetString(dr("field5")) = "1" And _
                            Tel_Dic_Use_Kbn = "1" Then
                            If dr2.Rows.Count <= 0 Then
                                Dim CstKokDt As DataTable = T070CliMst.GetKokyakuDataByTel(CType(.txtTodoke_kokyaku_key_cd, TextBox).Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "2", Nothing)
                                If CstKokDt.Rows.Count <= 0 Then
                                    If CType(.txtTodoke_kokyaku_key_cd, TextBox).Text.Trim <> String.Empty Then
                                        ' 2014.10.10 Update S 
                                        If Not m_IsCheckGroup Then
                                            Dim telData As New jp.pelrora.LabelPrintClient.Z01I01V01.TelCodeUtility.IN_REC_TYPE_AXS_STR
                                            Dim telRet As New jp.pelrora.LabelPrintClient.Z01I01V01.TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                            telData.Telno = CType(.txtTodoke_kokyaku_key_cd, TextBox).Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                            telData.Tel_Eda = ""
                                            If jp.pelrora.LabelPrintClient.Z01I01V01.TelCodeUtility.TELCDCALL(telData, telRet) <> 0 Then
                                                ' 20110511 S
                                                If DBHelper.GetString(dr("field13")) <> "1" Then
                                                    ' With field13 not "1", no registration is offered
                                                    ' and the unknown code is accepted as typed.
                                                    Return True
                                                End If
                                                ' The OK/Cancel prompt uses I0742010009 naming
                                                ' "お届け先"; Cancel accepts the field unchanged.
                                                Dim KokyakuMsg As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010009", "お届け先"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                                                If KokyakuMsg = DialogResult.Cancel Then
                                                    Return True
                                                End If
                                                ' Frm420107M11P01V01 is built with argument 1,
                                                ' flagged with Kokyaku_otodoke_sbt, and seeded with
                                                ' every current delivery field. This includes
                                                ' cmbTodoke_keisho_kbn's value through
                                                ' DBHelper.GetString. Kokyaku_sbt_Enabled is set
                                                ' False.
                                                Dim frmSubCompany = New Frm420107M11P01V01(1)
                                                frmSubCompany.Kokyaku_otodoke_sbt = True
                                                frmSubCompany.Kokyaku_key_cd = CType(.txtTodoke_kokyaku_key_cd, TextBox).Text
                                                frmSubCompany.Kokyaku1_nm = CType(.txtTodoke_kokyaku1_nm, TextBox).Text
                                                frmSubCompany.Kokyaku2_nm = CType(.txtTodoke_kokyaku2_nm, TextBox).Text
                                                frmSubCompany.Keisho_kbn = DBHelper.GetString(CType(.cmbTodoke_keisho_kbn, ComboBox).SelectedValue)
                                                frmSubCompany.Kokyaku_zip = CType(.txtTodoke_kokyaku_zip, MaskedTextBox).Text
                                                frmSubCompany.Kokyaku_adr1 = CType(.txtTodoke_kokyaku_adr1, TextBox).Text
                                                frmSubCompany.Kokyaku_adr2 = CType(.txtTodoke_kokyaku_adr2, TextBox).Text
                                                frmSubCompany.Kokyaku_adr3 = CType(.txtTodoke_kokyaku_adr3, TextBox).Text
                                                frmSubCompany.Kokyaku_tel = CType(.txtTodoke_kokyaku_tel, TextBox).Text
                                                frmSubCompany.Mail1_adr = CType(.txtTodoke_mail1_adr, TextBox).Text

                                                frmSubCompany.Kokyaku_sbt_Enabled = False
                                                ' 2014.10 住所诮
                                                ShrJIS_FinZip()
                                                ' The address search engine is shut down in the
                                                ' order FinZip, FinJis, EndZip before the dialog,
                                                ' and restarted with InitZip then InitJis after it,
                                                ' whatever the dialog returned. The restart comes
                                                ' before the Cancel test, so it also happens on
                                                ' Cancel. A -1 from either init throws
                                                ' ApplicationException "住所検索エンジン起動エラー" out of
                                                ' CheckItem.
                                                ShrJIS_FinJis()
                                                ShrJIS_EndZip()

                                                Dim jtxtdt As DataTable = New DataTable
                                                Dim jtxtdr As DialogResult = frmSubCompany.showSubDialog(jtxtdt)
                                                Dim nRet2 As Long = ShrJIS_InitZip()
                                                If nRet2 = -1 Then
                                                    'アプリ終了処理
                                                    Throw New ApplicationException("住所検索エンジン起動エラー")
                                                End If
                                                Dim nRet1 As Long = ShrJIS_InitJis()
                                                If nRet1 = -1 Then
                                                    'アプリケーション終了メソッド
                                                    Throw New ApplicationException("住所検索エンジン起動エラー")
                                                End If

                                                ' Cancel accepts the field. Otherwise KokFlg is
                                                ' forced True so the chosen data is applied even
                                                ' when the code text did not change.
                                                If jtxtdr = DialogResult.Cancel Then
                                                    Return True
                                                End If
                                                KokFlg = True
                                                ' A returned row replaces the key code with its
                                                ' Kokyaku_key_cd. An empty key applies the row
                                                ' straight to the panel with SetKokyakuData. A
                                                ' non-empty key re-runs the master search, so dr2 is
                                                ' applied below. An empty table rejects the field.
                                                If jtxtdt.Rows.Count > 0 Then
                                                    ' お届け先を選択した場合は当番号に変更する
                                                    CType(.txtTodoke_kokyaku_key_cd, TextBox).Text = DBHelper.GetString(jtxtdt.Rows(0)("Kokyaku_key_cd"))
                                                    If CType(.txtTodoke_kokyaku_key_cd, TextBox).Text = String.Empty Then
                                                        Dim frmData As T070CliMst.ProductRow = Nothing
                                                        frmData = T070CliMst.ConvertDrToStructure(jtxtdt.Rows(0))
                                                        .SetKokyakuData(frmData)
                                                    Else
                                                        dr2 = T070CliMst.GetKokyakuData(CType(.txtTodoke_kokyaku_key_cd, TextBox).Text.Trim, "2")
                                                    End If
                                                Else
                                                    Return False
                                                End If
                                                ' 20110511 E
                                            End If
                                        End If
                                        ' 2014.10.10 Update E
                                    End If
                                End If
                            End If
                        Else
                            ' Without the phone-dictionary flags, an unmatched key skips the tel
                            ' lookups and goes straight to the field13 test, the prompt and the
                            ' sub-dialog, in the same order as above.
                            If dr2.Rows.Count <= 0 Then
                                ' ADD 20110511 S
                                If DBHelper.GetString(dr("field13")) <> "1" Then
                                    Return True
                                End If
                                Dim KokyakuMsg As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010009", "お届け先"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                                If KokyakuMsg = DialogResult.Cancel Then
                                    Return True
                                End If
                                Dim frmSubCompany = New Frm420107M11P01V01(1)
                                frmSubCompany.Kokyaku_otodoke_sbt = True
                                frmSubCompany.Kokyaku_key_cd = CType(.txtTodoke_kokyaku_key_cd, TextBox).Text
                                frmSubCompany.Kokyaku1_nm = CType(.txtTodoke_kokyaku1_nm, TextBox).Text
                                frmSubCompany.Kokyaku2_nm = CType(.txtTodoke_kokyaku2_nm, TextBox).Text
                                frmSubCompany.Keisho_kbn = DBHelper.GetString(CType(.cmbTodoke_keisho_kbn, ComboBox).SelectedValue)
                                frmSubCompany.Kokyaku_zip = CType(.txtTodoke_kokyaku_zip, MaskedTextBox).Text
                                frmSubCompany.Kokyaku_adr1 = CType(.txtTodoke_kokyaku_adr1, TextBox).Text
                                frmSubCompany.Kokyaku_adr2 = CType(.txtTodoke_kokyaku_adr2, TextBox).Text
                                frmSubCompany.Kokyaku_adr3 = CType(.txtTodoke_kokyaku_adr3, TextBox).Text
                                frmSubCompany.Kokyaku_tel = CType(.txtTodoke_kokyaku_tel, TextBox).Text
                                frmSubCompany.Mail1_adr = CType(.txtTodoke_mail1_adr, TextBox).Text

                                frmSubCompany.Kokyaku_sbt_Enabled = False
                                ' 2014.10 住所诮
                                ShrJIS_FinZip()
                                ' This is the same engine shutdown and restart around the dialog,
                                ' with the same throw on a -1 from either init.
                                ShrJIS_FinJis()
                                ShrJIS_EndZip()

                                Dim jtxtdt As DataTable = New DataTable
                                Dim jtxtdr As DialogResult = frmSubCompany.showSubDialog(jtxtdt)
                                Dim nRet2 As Long = ShrJIS_InitZip()
                                If nRet2 = -1 Then
                                    'アプリ終了処理
                                    Throw New ApplicationException("住所検索エンジン起動エラー")
                                End If
                                Dim nRet1 As Long = ShrJIS_InitJis()
                                If nRet1 = -1 Then
                                    'アプリケーション終了メソッド
                                    Throw New ApplicationException("住所検索エンジン起動エラー")
                                End If

                                If jtxtdr = DialogResult.Cancel Then
                                    Return True
                                End If
                                KokFlg = True
                                ' As in the dialog path above, the returned row either becomes the
                                ' new key code or is applied directly, and an empty result rejects
                                ' the field.
                                If jtxtdt.Rows.Count > 0 Then
                                    ' お届け先を選択した場合は当番号に変更する
                                    CType(.txtTodoke_kokyaku_key_cd, TextBox).Text = DBHelper.GetString(jtxtdt.Rows(0)("Kokyaku_key_cd"))
                                    If CType(.txtTodoke_kokyaku_key_cd, TextBox).Text = String.Empty Then
                                        Dim frmData As T070CliMst.ProductRow = Nothing
                                        frmData = T070CliMst.ConvertDrToStructure(jtxtdt.Rows(0))
                                        .SetKokyakuData(frmData)
                                    Else
                                        dr2 = T070CliMst.GetKokyakuData(CType(.txtTodoke_kokyaku_key_cd, TextBox).Text.Trim, "2")
                                    End If
                                Else
                                    Return False
                                End If
                                ' ADD 20110511 E
                            End If
                        End If
                        ' ADD 20110511 S
                        If m_IsCheckGroup Then
                            ' From here on a group check passes. Loading data and moving the
                            ' cursor below are for single-field checks only.
                            Return True
                        End If
                        ' A key match applies its first row only when KokFlg is True. The code is
                        ' stored in LastTodoke_kokyaku_key_cd again because the dialog may have
                        ' replaced it. Re-leaving an unchanged key "K1" therefore skips
                        ' SetKokyakuData, and only the cursor moves.
                        If dr2.Rows.Count > 0 Then
                            Dim frmData As T070CliMst.ProductRow = Nothing
                            frmData = T070CliMst.ConvertDrToStructure(dr2.Rows(0))
                            If KokFlg Then
                                Me.LastTodoke_kokyaku_key_cd = CType(.txtTodoke_kokyaku_key_cd, TextBox).Text
                                .SetKokyakuData(frmData)
                            End If
                        Else
                            ' With no key match, the code is searched as a normalised phone
                            ' number. A hit is applied without consulting KokFlg. A miss goes to
                            ' TELCDCALL: a 0 return fills zip, name 1, adr1 and adr2, and any
                            ' other value accepts the field unchanged.
                            Dim GltDt1 As DataTable = T070CliMst.GetKokyakuDataByTel(CType(.txtTodoke_kokyaku_key_cd, TextBox).Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "2", Nothing)
                            If GltDt1.Rows.Count <= 0 Then
                                If CType(.txtTodoke_kokyaku_key_cd, TextBox).Text.Trim <> String.Empty Then
                                    ' 2014.10.10 Update S 
                                    If Not m_IsCheckGroup Then
                                        Dim telData As New jp.pelrora.LabelPrintClient.Z01I01V01.TelCodeUtility.IN_REC_TYPE_AXS_STR
                                        Dim telRet As New jp.pelrora.LabelPrintClient.Z01I01V01.TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                        telData.Telno = CType(.txtTodoke_kokyaku_key_cd, TextBox).Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                        telData.Tel_Eda = ""
                                        If jp.pelrora.LabelPrintClient.Z01I01V01.TelCodeUtility.TELCDCALL(telData, telRet) = 0 Then
                                            CType(.txtTodoke_kokyaku_zip, MaskedTextBox).Text = telRet.Post_No
                                            CType(.txtTodoke_kokyaku1_nm, TextBox).Text = telRet.Name_Kj
                                            CType(.txtTodoke_kokyaku_adr1, TextBox).Text = telRet.Adrs1_Kj
                                            CType(.txtTodoke_kokyaku_adr2, TextBox).Text = telRet.Adrs2_Kj
                                        Else
                                            Return True
                                        End If
                                    End If
                                    ' 2014.10.10 Update E
                                End If
                            Else
                                .SetKokyakuData(T070CliMst.ConvertDrToStructure(GltDt1.Rows(0)))
                            End If
                        End If
                        ' ADD 20110511 E
                        If DBHelper.GetString(dr("field7")) <> "1" Then
                            ' If field7 is not "1", the cursor moves to the requester key code
                            ' with mode 1; otherwise it goes to txtTodoke_kokyaku_tel with mode 2.
                            ' Both return False without a message.
                            ServiceBase.SetCursor(Me.Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_key_cd, 1)
                            Return False
                        End If
                        ServiceBase.SetCursor(.txtTodoke_kokyaku_tel, 2)
                        Return False
                    End If
                    ' ADD 20110126 S
                    If m_IsCheckGroup Then
                        ' Reached only when no system-control row exists; the method returns True
                        ' either way.
                        Return True
                    End If
                    ' ADD 20110126 E
                End With
            Case DirectCast(Me.Ucl420107H02P01V01_Value_041.txtTodoke_kyokudome_zip, EditBase).Id

                With Me.Ucl420107H02P01V01_Value_041
                    ' The post-office hold zip is checked only while chkTodoke_kyokudome_kbn is
                    ' ticked. The rules live in ServiceBase.KyokudomeInputCheck, which receives
                    ' the whole Value_041 panel and m_IsCheckGroup. A False result is returned as
                    ' is; True falls through to the final Return True.
                    If CType(.chkTodoke_kyokudome_kbn, CheckBox).Checked = False Then
                        Return True
                    Else
                        Dim ErrFlg As Boolean
                        ErrFlg = ServiceBase.KyokudomeInputCheck(Me.Ucl420107H02P01V01_Value_041, m_IsCheckGroup)
                        If Not ErrFlg Then
                            Return ErrFlg
                        End If
                    End If
                End With

            Case DirectCast(Me.Ucl420107H02P01V01_Value_041.txtTodoke_mail1_adr, EditBase).Id

                With Me.Ucl420107H02P01V01_Value_041
                    ' A blank mail address fails when any of three options is enabled and checked:
                    ' rdoTodoke_kyokudomemail_kbn1, rdoTodoke_haitatsumail_kbn1 or
                    ' rdoTodoke_saihaitatsumail_kbn1. Each becomes 0 or 1 through IIf, whose
                    ' Object result is converted to Integer, and the three are combined with
                    ' bitwise Or. With only the third checked, 0 Or 0 Or 1 = 1 and E0742019001 is
                    ' shown.
                    If CType(.txtTodoke_mail1_adr, TextBox).Text.Trim = "" Then
                        Dim value1 As Integer = IIf((CType(.rdoTodoke_kyokudomemail_kbn1, RadioButton).Enabled AndAlso CType(.rdoTodoke_kyokudomemail_kbn1, RadioButton).Checked), 1, 0)
                        Dim value2 As Integer = IIf((CType(.rdoTodoke_haitatsumail_kbn1, RadioButton).Enabled AndAlso CType(.rdoTodoke_haitatsumail_kbn1, RadioButton).Checked), 1, 0)
                        Dim value3 As Integer = IIf((CType(.rdoTodoke_saihaitatsumail_kbn1, RadioButton).Enabled AndAlso CType(.rdoTodoke_saihaitatsumail_kbn1, RadioButton).Checked), 1, 0)
                        Dim sum As Int32 = value1 Or value2

                        sum = sum Or value3

                        If sum <> 0 Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019001", "お届け先メールアドレス"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If

                    Else
                        ' [ID:0000444][Rcv-Bug-20130228] start
                        If Not CType(.txtTodoke_mail1_adr, TextBox).Text.Trim.Equals(Me.service.RelpaceProhibitionChar(CType(.txtTodoke_mail1_adr, TextBox).Text.Trim)) Then
                            ' A non-blank address is passed through service.RelpaceProhibitionChar
                            ' and compared with the trimmed text. Any difference means a character
                            ' was replaced, so E0742019070 is shown. The box keeps the text as
                            ' typed.
                            MessageBox.Show(MessageManger.GetMessage("E0742019070", "お届け先メールアドレス"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                        ' [ID:0000444][Rcv-Bug-20130228] end
                    End If
                End With

            Case Me.Ucl420107H02P01V01_Value_07_021.cmbSize_kbn.Id
                ' The cmbSize_kbn check depends on the print number selected in
                ' Value_02_021.cmbPrint_no, taken as a trimmed string.
                Dim print_no As String = DBHelper.GetString(CType(Me.Ucl420107H02P01V01_Value_02_021.cmbPrint_no, ComboBox).SelectedValue).Trim()
                Dim TandokuFlg As Boolean = False
                ' Only the part before the first "#" is matched against CONSTANT01 in
                ' m_YuMailMatomePrintNo through DataTable.Select. Single quotes are doubled so the
                ' value stays one string literal inside the filter; "AB#2" produces the filter
                ' CONSTANT01 = 'AB'. A match sets TandokuFlg, which skips the size rule.
                If Me.service.m_YuMailMatomePrintNo.Select("CONSTANT01 = '" & print_no.Trim().Split("#"c)(0).Replace("'", "''") & "'").Length > 0 Then
                    TandokuFlg = True
                End If
                ' The size rule applies only when all three hold: T070MemberFarDic has rows, the
                ' print number had no match, and the first row's opt_fix_dat_kbn is "1". Otherwise
                ' any size passes.
                Dim dtb As DataTable = T070MemberFarDic.SelectMemberFarDicData()
                If dtb.Rows.Count > 0 Then
                    If TandokuFlg = False Then
                        If DBHelper.GetString(dtb.Rows(0)("opt_fix_dat_kbn")) = "1" Then
                            Dim SizeKbn As String = String.Empty
                            ' A Nothing SelectedValue leaves SizeKbn empty, which fails below.
                            If CType(Me.Ucl420107H02P01V01_Value_07_021.cmbSize_kbn, ComboBox).SelectedValue IsNot Nothing Then
                                SizeKbn = CType(Me.Ucl420107H02P01V01_Value_07_021.cmbSize_kbn, ComboBox).SelectedValue.ToString.Trim
                            End If
                            ' VB does not fall through between Case blocks, so each of the seven
                            ' empty cases "060" to "170" accepts on its own. Any other value, such
                            ' as "150", "180" or an empty SizeKbn, gets E0742019001 naming "サイズ".
                            Select Case SizeKbn
                                Case "060"
                                Case "080"
                                Case "100"
                                Case "120"
                                Case "140"
                                Case "160"
                                Case "170"
                                    ' OK、続行
                                Case Else
                                    MessageBox.Show(MessageManger.GetMessage("E0742019001", "サイズ"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Return False
                            End Select
                        End If
                    End If
                End If


            ' txtGoirai_kokyaku_key_cd follows the delivery key code branch step for step, with
            ' requester counterparts. It uses customer type "1", LastGoirai_kokyaku_key_cd and
            ' KokFlg2, field2 in place of field5, field12 in place of field13, Kokyaku_goirai_sbt
            ' on the sub-dialog, and field4 to choose the final cursor target.
            Case DirectCast(Me.Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_key_cd, EditBase).Id
                With Me.Ucl420107H02P01V01_Value_051
                    If (CType(.txtGoirai_kokyaku_key_cd, TextBox).Text.Trim = String.Empty) Then
                        Return True
                    End If
                    ' As with KokFlg, the last-key field is updated as soon as the trimmed text
                    ' differs, so only a changed code sets KokFlg2.
                    Dim KokFlg2 As Boolean = False
                    If CType(.txtGoirai_kokyaku_key_cd, TextBox).Text.Trim <> Me.LastGoirai_kokyaku_key_cd.Trim Then
                        Me.LastGoirai_kokyaku_key_cd = CType(.txtGoirai_kokyaku_key_cd, TextBox).Text
                        KokFlg2 = True
                    End If

                    Dim dr As DataRow = T070SysControl.FindByPrimaryKey()
                    Dim dt1 As DataTable = T070CliMst.GetKokyakuData(CType(.txtGoirai_kokyaku_key_cd, TextBox).Text.Trim, "1")

                    If Not dr Is Nothing Then
                        Dim Memberdr As DataRow = T070MemberDic.GetCurrentComMemberInfo()
                        Dim Tel_Dic_Use_Kbn As String = DBHelper.GetString(Memberdr("tel_dic_use_kbn"))

                        ' The phone-number fallback for an unknown key is used only when field2
                        ' and the member's tel_dic_use_kbn are both "1". Otherwise an unknown key
                        ' goes directly to the registration prompt.
                        If DBHelper.GetString(dr("field2")) = "1" And _
                        Tel_Dic_Use_Kbn = "1" Then
                            If dt1.Rows.Count <= 0 Then
                                Dim CstKokDt As DataTable = T070CliMst.GetKokyakuDataByTel(CType(.txtGoirai_kokyaku_key_cd, TextBox).Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "1", Nothing)
                                If CstKokDt.Rows.Count <= 0 Then
                                    If CType(.txtGoirai_kokyaku_key_cd, TextBox).Text.Trim <> String.Empty Then
                                        ' 2014.10.10 Update S 
                                        If Not m_IsCheckGroup Then
                                            Dim telData As New jp.pelrora.LabelPrintClient.Z01I01V01.TelCodeUtility.IN_REC_TYPE_AXS_STR
                                            Dim telRet As New jp.pelrora.LabelPrintClient.Z01I01V01.TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                            telData.Telno = CType(.txtGoirai_kokyaku_key_cd, TextBox).Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                            telData.Tel_Eda = ""
                                            If jp.pelrora.LabelPrintClient.Z01I01V01.TelCodeUtility.TELCDCALL(telData, telRet) <> 0 Then
                                                ' 20110511 S
                                                If DBHelper.GetString(dr("field12")) <> "1" Then
                                                    ' With field12 not "1", the registration prompt is
                                                    ' off and the unknown code passes unchanged.
                                                    Return True
                                                End If
                                                ' The prompt uses I0742010009 naming "ご依頼主"; Cancel
                                                ' accepts the field unchanged.
                                                Dim GoraiMsg As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010009", "ご依頼主"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                                                If GoraiMsg = DialogResult.Cancel Then
                                                    Return True
                                                End If
                                                ' The sub-dialog is built with argument 1 and
                                                ' Kokyaku_goirai_sbt True, and seeded with all
                                                ' current requester fields.
                                                Dim frmSubCompany1 = New Frm420107M11P01V01(1)
                                                frmSubCompany1.Kokyaku_goirai_sbt = True
                                                frmSubCompany1.Kokyaku_key_cd = CType(.txtGoirai_kokyaku_key_cd, TextBox).Text
                                                frmSubCompany1.Kokyaku1_nm = CType(.txtGoirai_kokyaku1_nm, TextBox).Text
                                                frmSubCompany1.Kokyaku2_nm = CType(.txtGoirai_kokyaku2_nm, TextBox).Text
                                                frmSubCompany1.Keisho_kbn = DBHelper.GetString(CType(.cmbGoirai_keisho_kbn, ComboBox).SelectedValue)
                                                frmSubCompany1.Kokyaku_zip = CType(.txtGoirai_kokyaku_zip, MaskedTextBox).Text
                                                frmSubCompany1.Kokyaku_adr1 = CType(.txtGoirai_kokyaku_adr1, TextBox).Text
                                                frmSubCompany1.Kokyaku_adr2 = CType(.txtGoirai_kokyaku_adr2, TextBox).Text
                                                frmSubCompany1.Kokyaku_adr3 = CType(.txtGoirai_kokyaku_adr3, TextBox).Text
                                                frmSubCompany1.Kokyaku_tel = CType(.txtGoirai_kokyaku_tel, TextBox).Text
                                                frmSubCompany1.Mail1_adr = CType(.txtGoirai_mail1_adr, TextBox).Text

                                                frmSubCompany1.Kokyaku_sbt_Enabled = False
                                                ' 2014.10 住所诮
                                                ShrJIS_FinZip()
                                                ' The engine is shut down before the dialog and
                                                ' restarted after it, as in the delivery branch; a
                                                ' -1 from InitZip or InitJis throws.
                                                ShrJIS_FinJis()
                                                ShrJIS_EndZip()

                                                Dim jtxtdt1 As DataTable = New DataTable
                                                Dim jtxtdr1 As DialogResult = frmSubCompany1.showSubDialog(jtxtdt1)
                                                Dim nRet2 As Long = ShrJIS_InitZip()
                                                If nRet2 = -1 Then
                                                    'アプリ終了処理
                                                    Throw New ApplicationException("住所検索エンジン起動エラー")
                                                End If
                                                Dim nRet1 As Long = ShrJIS_InitJis()
                                                If nRet1 = -1 Then
                                                    'アプリケーション終了メソッド
                                                    Throw New ApplicationException("住所検索エンジン起動エラー")
                                                End If

                                                ' Cancel accepts. Otherwise KokFlg2 is forced True
                                                ' so the selection is applied even when the key text
                                                ' is unchanged.
                                                If jtxtdr1 = DialogResult.Cancel Then
                                                    Return True
                                                End If
                                                KokFlg2 = True
                                                ' A returned row becomes the new key code. An empty
                                                ' key means the row is applied at once; a non-empty
                                                ' key re-runs the type "1" search. An empty table
                                                ' rejects the field.
                                                If jtxtdt1.Rows.Count > 0 Then
                                                    ' ご依頼主を選択した場合は当番号に変更する
                                                    CType(.txtGoirai_kokyaku_key_cd, TextBox).Text = DBHelper.GetString(jtxtdt1.Rows(0)("Kokyaku_key_cd"))
                                                    If CType(.txtGoirai_kokyaku_key_cd, TextBox).Text = String.Empty Then
                                                        Dim frmData1 As T070CliMst.ProductRow = Nothing
                                                        frmData1 = T070CliMst.ConvertDrToStructure(jtxtdt1.Rows(0))
                                                        .SetKokyakuData(frmData1)
                                                    Else
                                                        dt1 = T070CliMst.GetKokyakuData(CType(.txtGoirai_kokyaku_key_cd, TextBox).Text.Trim, "1")
                                                    End If
                                                Else
                                                    Return False
                                                End If
                                                ' 20110511 E
                                            End If
                                        End If
                                        ' 2014.10.10 Update E
                                    End If
                                End If
                            End If
                        Else
                            ' Without the tel dictionary flags, the unknown key skips the phone
                            ' lookups and goes straight to the field12 test, the prompt and the
                            ' dialog.
                            If dt1.Rows.Count <= 0 Then
                                ' ADD 20110511 S
                                If DBHelper.GetString(dr("field12")) <> "1" Then
                                    Return True
                                End If
                                Dim GoraiMsg As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010009", "ご依頼主"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                                If GoraiMsg = DialogResult.Cancel Then
                                    Return True
                                End If
                                Dim frmSubCompany1 = New Frm420107M11P01V01(1)
                                frmSubCompany1.Kokyaku_goirai_sbt = True
                                frmSubCompany1.Kokyaku_key_cd = CType(.txtGoirai_kokyaku_key_cd, TextBox).Text
                                frmSubCompany1.Kokyaku1_nm = CType(.txtGoirai_kokyaku1_nm, TextBox).Text
                                frmSubCompany1.Kokyaku2_nm = CType(.txtGoirai_kokyaku2_nm, TextBox).Text
                                frmSubCompany1.Keisho_kbn = DBHelper.GetString(CType(.cmbGoirai_keisho_kbn, ComboBox).SelectedValue)
                                frmSubCompany1.Kokyaku_zip = CType(.txtGoirai_kokyaku_zip, MaskedTextBox).Text
                                frmSubCompany1.Kokyaku_adr1 = CType(.txtGoirai_kokyaku_adr1, TextBox).Text
                                frmSubCompany1.Kokyaku_adr2 = CType(.txtGoirai_kokyaku_adr2, TextBox).Text
                                frmSubCompany1.Kokyaku_adr3 = CType(.txtGoirai_kokyaku_adr3, TextBox).Text
                                frmSubCompany1.Kokyaku_tel = CType(.txtGoirai_kokyaku_tel, TextBox).Text
                                frmSubCompany1.Mail1_adr = CType(.txtGoirai_mail1_adr, TextBox).Text

                                frmSubCompany1.Kokyaku_sbt_Enabled = False
                                ' This is the same engine shutdown and restart around the dialog,
                                ' in the same order.
                                ShrJIS_FinZip()
                                ShrJIS_FinJis()
                                ShrJIS_EndZip()
                                Dim jtxtdt1 As DataTable = New DataTable
                                Dim jtxtdr1 As DialogResult = frmSubCompany1.showSubDialog(jtxtdt1)
                                Dim nRet2 As Long = ShrJIS_InitZip()
                                If nRet2 = -1 Then
                                    'アプリ終了処理
                                    Throw New ApplicationException("住所検索エンジン起動エラー")
                                End If
                                Dim nRet1 As Long = ShrJIS_InitJis()
                                If nRet1 = -1 Then
                                    'アプリケーション終了メソッド
                                    Throw New ApplicationException("住所検索エンジン起動エラー")
                                End If

                                ' Cancel accepts; otherwise the result is handled as in the block
                                ' above.
                                If jtxtdr1 = DialogResult.Cancel Then
                                    Return True
                                End If
                                KokFlg2 = True
                                If jtxtdt1.Rows.Count > 0 Then
                                    ' ご依頼主を選択した場合は当番号に変更する
                                    CType(.txtGoirai_kokyaku_key_cd, TextBox).Text = DBHelper.GetString(jtxtdt1.Rows(0)("Kokyaku_key_cd"))
                                    If CType(.txtGoirai_kokyaku_key_cd, TextBox).Text = String.Empty Then
                                        Dim frmData1 As T070CliMst.ProductRow = Nothing
                                        frmData1 = T070CliMst.ConvertDrToStructure(jtxtdt1.Rows(0))
                                        .SetKokyakuData(frmData1)
                                    Else
                                        dt1 = T070CliMst.GetKokyakuData(CType(.txtGoirai_kokyaku_key_cd, TextBox).Text.Trim, "1")
                                    End If
                                Else
                                    Return False
                                End If
                                ' ADD 20110511 E
                            End If
                        End If
                        ' ADD 20110511 S
                        If m_IsCheckGroup Then
                            ' A group check ends here with True.
                            Return True
                        End If
                        ' A key match applies its first row only when KokFlg2 is True.
                        ' LastGoirai_kokyaku_key_cd is set again because the dialog may have
                        ' changed the code.
                        If dt1.Rows.Count > 0 Then
                            Dim frmData1 As T070CliMst.ProductRow = Nothing
                            frmData1 = T070CliMst.ConvertDrToStructure(dt1.Rows(0))
                            If KokFlg2 Then
                                Me.LastGoirai_kokyaku_key_cd = CType(.txtGoirai_kokyaku_key_cd, TextBox).Text
                                .SetKokyakuData(frmData1)
                            End If
                        Else
                            ' With no key match, the code is searched as a phone number with type
                            ' "1". A hit is applied unconditionally. A miss goes to TELCDCALL,
                            ' which fills zip, name 1, adr1 and adr2 on a 0 return and accepts the
                            ' field on any other value.
                            Dim GltDt2 As DataTable = T070CliMst.GetKokyakuDataByTel(CType(.txtGoirai_kokyaku_key_cd, TextBox).Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "1", Nothing)
                            If GltDt2.Rows.Count <= 0 Then
                                If CType(.txtGoirai_kokyaku_key_cd, TextBox).Text.Trim <> String.Empty Then
                                    ' 2014.10.10 Update S 
                                    If Not m_IsCheckGroup Then
                                        Dim telData As New jp.pelrora.LabelPrintClient.Z01I01V01.TelCodeUtility.IN_REC_TYPE_AXS_STR
                                        Dim telRet As New jp.pelrora.LabelPrintClient.Z01I01V01.TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                        telData.Telno = CType(.txtGoirai_kokyaku_key_cd, TextBox).Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                        telData.Tel_Eda = ""
                                        If jp.pelrora.LabelPrintClient.Z01I01V01.TelCodeUtility.TELCDCALL(telData, telRet) = 0 Then
                                            CType(.txtGoirai_kokyaku_zip, MaskedTextBox).Text = telRet.Post_No
                                            CType(.txtGoirai_kokyaku1_nm, TextBox).Text = telRet.Name_Kj
                                            CType(.txtGoirai_kokyaku_adr1, TextBox).Text = telRet.Adrs1_Kj
                                            CType(.txtGoirai_kokyaku_adr2, TextBox).Text = telRet.Adrs2_Kj
                                        Else
                                            Return True
                                        End If
                                    End If
                                    ' 2014.10.10 Update E
                                End If
                            Else
                                .SetKokyakuData(T070CliMst.ConvertDrToStructure(GltDt2.Rows(0)))
                            End If
                        End If
                        ' ADD 20110511 E
                        If DBHelper.GetString(dr("field4")) <> "1" Then
                            ' If field4 is not "1", the cursor moves to Value_061.txtKiji1_nm with
                            ' mode 1; otherwise it goes to txtGoirai_kokyaku_tel with mode 2. Both
                            ' return False with no message.
                            ServiceBase.SetCursor(Me.Ucl420107H02P01V01_Value_061.txtKiji1_nm, 1)
                            Return False
                        End If
                        ServiceBase.SetCursor(.txtGoirai_kokyaku_tel, 2)
                        Return False
                    End If
                    ' ADD 20110126 S
                    If m_IsCheckGroup Then
                        ' Reached only without a system-control row; the method returns True
                        ' either way.
                        Return True
                    End If
                    ' ADD 20110126 E
                End With
            Case Me.Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_zip.Id
                '郵便番号の入力がない場合は、処理終了
                If (CType(Me.Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_zip, MaskedTextBox)).Enabled And _
                    (CType(Me.Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_zip, MaskedTextBox)).Text.Trim.Replace("-", "").Replace("_", "") = String.Empty Then
                    ' The zip is normalised as for the delivery zip. An enabled box with no digits
                    ' queues focusGoirai_kokyaku_zip, and one or two digits queue
                    ' focusGoirai_kokyaku_zip_check. Both go through BeginInvoke, so they run
                    ' after this call returns False.
                    Me.Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_zip.BeginInvoke(New MethodInvoker(AddressOf focusGoirai_kokyaku_zip))
                    Return False
                ElseIf (CType(Me.Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_zip, MaskedTextBox)).Enabled And _
                    (CType(Me.Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_zip, MaskedTextBox)).Text.Trim.Replace("-", "").Replace("_", "").Length < 3 And _
                    (CType(Me.Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_zip, MaskedTextBox)).Text.Trim.Replace("-", "").Replace("_", "") <> "" Then
                    Me.Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_zip.BeginInvoke(New MethodInvoker(AddressOf focusGoirai_kokyaku_zip_check))
                    Return False
                End If
                'add 20110726    ご依頼主郵便番号からJIS宛所局コードの取得 start
                Dim strTempStr As String = Me.Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", "")
                ' 2014.10.20 Update S 
                Dim dtGoiJis As Data.DataTable = T021SortNo.FindByPrimaryKey(strTempStr)
                ' The requester JIS code is set from the first T021SortNo row for the digits, or
                ' cleared to an empty string when no row is found. This happens before the
                ' existence test and also in group checks, so even a zip rejected just below
                ' updates service.setGoiraiJisCd.
                If dtGoiJis.Rows.Count > 0 Then
                    Me.service.setGoiraiJisCd(dtGoiJis.Rows(0)("JISCD").ToString)
                Else
                    Me.service.setGoiraiJisCd(String.Empty)
                End If
                ' 2014.10.20 Update E
                'add 20110726    ご依頼主郵便番号からJIS宛所局コードの取得 end
                With Me.Ucl420107H02P01V01_Value_051
                    '' 郵便番号、住所チェック 
                    ' 2014.10.10 Update S 
                    If m_IsCheckGroup OrElse .txtGoirai_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", "").Length = 7 Then
                        ' 2014.10.10 Update E
                        ' ** 2010.05.10 start 
                        Dim dt As DataTable = T021PostalCodeList.SelectDataFromPostalCode(.txtGoirai_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", ""))
                        ' The same seven-digit-or-group rule as the delivery zip applies; zero
                        ' rows for a non-blank zip give E0742019216.
                        If dt.Rows.Count = 0 And (CType(.txtGoirai_kokyaku_zip, MaskedTextBox).Text.Trim.Replace("-", "").Replace("_", "") <> String.Empty) Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019216", "郵便番号"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                        ' ** 2010.05.10 end 
                    End If
                End With

                ' A group check stops here. The address fill, the delivery-date check and the
                ' cursor placement are for single-field checks.
                If m_IsCheckGroup Then
                    Return True
                End If

                With Me.Ucl420107H02P01V01_Value_051
                    Dim drGoiPostal As Entity.T021PostalCodeList.PostalRow = Nothing
                    ' An empty zip, which is possible only for a disabled box, runs the delivery
                    ' date check and, if it passes, accepts the field without filling the address.
                    If strTempStr = String.Empty Then
                        If Not Me.checkSoutatsuDate(argControl) Then Return False
                        Return True
                    End If

                    ' ConvertZipToJis and SetAddressData fill the requester address and names as
                    ' in the delivery branch. Here, though, checkSoutatsuDate runs after the fill,
                    ' whereas the delivery zip runs it before.
                    drGoiPostal = JISUtility.ConvertZipToJis(.txtGoirai_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", ""))
                    If drGoiPostal.PslNum <> String.Empty Then
                        CType(.txtGoirai_kokyaku_zip, MaskedTextBox).Text = drGoiPostal.PslNum
                    End If

                    ServiceBase.SetAddressData( _
                            drGoiPostal, _
                            .txtGoirai_kokyaku_adr1, _
                                .txtGoirai_kokyaku_adr2, _
                                .txtGoirai_kokyaku_adr3, _
                                .txtGoirai_kokyaku1_nm, _
                                .txtGoirai_kokyaku2_nm)
                    ' A failed checkSoutatsuDate rejects the field with the address already filled
                    ' in.
                    If Not Me.checkSoutatsuDate(argControl) Then Return False


                End With
                ' The system-control row is read after the With block. With a row, the cursor goes
                ' to the first filled box in the order name 2, name 1, adr3, adr2, falling back to
                ' adr1, and False is returned without a message. Without the row the field passes.
                Dim drSysCtrl2 As DataRow = T070SysControl.FindByPrimaryKey()

                'ADD 2011/03/26 START
                With Me.Ucl420107H02P01V01_Value_051
                    If Not drSysCtrl2 Is Nothing Then
                        If CType(.txtGoirai_kokyaku1_nm, TextBox).Text <> "" Or CType(.txtGoirai_kokyaku2_nm, TextBox).Text <> "" Then
                            If CType(.txtGoirai_kokyaku2_nm, TextBox).Text <> "" Then
                                ServiceBase.SetCursor(.txtGoirai_kokyaku2_nm, 2)
                            Else
                                ServiceBase.SetCursor(.txtGoirai_kokyaku1_nm, 2)
                            End If
                        Else
                            If CType(.txtGoirai_kokyaku_adr3, TextBox).Text <> "" Then
                                ServiceBase.SetCursor(.txtGoirai_kokyaku_adr3, 2)
                            Else
                                If CType(.txtGoirai_kokyaku_adr2, TextBox).Text <> "" Then
                                    ServiceBase.SetCursor(.txtGoirai_kokyaku_adr2, 2)
                                Else
                                    ServiceBase.SetCursor(.txtGoirai_kokyaku_adr1, 2)
                                End If
                            End If
                        End If
                        'ADD 2011/03/26 END 
                        Return False
                    End If
                End With
            Case DirectCast(Me.Ucl420107H02P01V01_Value_051.txtGoirai_mail1_adr, EditBase).Id
                With Me.Ucl420107H02P01V01_Value_051
                    ' A blank requester mail fails only when rdoGoirai_todokemail_kbn1 is enabled
                    ' and checked, with E0742019001 naming "ご依頼主メールアドレス".
                    If CType(.txtGoirai_mail1_adr, TextBox).Text.Trim = "" Then
                        If (CType(.rdoGoirai_todokemail_kbn1, RadioButton).Enabled AndAlso CType(.rdoGoirai_todokemail_kbn1, RadioButton).Checked) Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019001", "ご依頼主メールアドレス"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False

                        End If
                    Else
                        ' [ID:0000445][Rcv-Bug-20130228] start
                        If Not CType(.txtGoirai_mail1_adr, TextBox).Text.Trim.Equals(Me.service.RelpaceProhibitionChar(CType(.txtGoirai_mail1_adr, TextBox).Text.Trim)) Then
                            ' This is the same prohibited-character comparison as the delivery
                            ' mail: text changed by RelpaceProhibitionChar is rejected with
                            ' E0742019070, and the box is left as typed.
                            MessageBox.Show(MessageManger.GetMessage("E0742019070", "ご依頼主メールアドレス"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                        ' [ID:0000445][Rcv-Bug-20130228] end
                    End If


                End With
            Case DirectCast(Me.Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku1_nm, EditBase).Id
                With Me.Ucl420107H02P01V01_Value_051
                    ' To fail with E0742019030 naming "ご依頼主", both requester name boxes must be
                    ' enabled and blank.
                    If CType(.txtGoirai_kokyaku1_nm, TextBox).Enabled And CType(.txtGoirai_kokyaku2_nm, TextBox).Enabled And _
                        CType(.txtGoirai_kokyaku1_nm, TextBox).Text.Trim() = String.Empty And _
                        CType(.txtGoirai_kokyaku2_nm, TextBox).Text.Trim() = String.Empty Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019030", "ご依頼主"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With
            Case DirectCast(Me.Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_adr1, EditBase).Id
                With Me.Ucl420107H02P01V01_Value_051
                    ' To fail, all three requester address lines must be enabled and blank; a
                    ' disabled line counts as filled.
                    If CType(.txtGoirai_kokyaku_adr1, TextBox).Enabled And CType(.txtGoirai_kokyaku_adr1, TextBox).Text.Trim() = String.Empty And _
                      CType(.txtGoirai_kokyaku_adr2, TextBox).Enabled And CType(.txtGoirai_kokyaku_adr2, TextBox).Text.Trim() = String.Empty And _
                      CType(.txtGoirai_kokyaku_adr3, TextBox).Enabled And CType(.txtGoirai_kokyaku_adr3, TextBox).Text.Trim() = String.Empty Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019030", "住所"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With
            Case DirectCast(Me.Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_tel, EditBase).Id
                With Me.Ucl420107H02P01V01_Value_051
                    ' The requester tel branch mirrors the delivery tel branch. It uses field3 as
                    ' the switch, customer type "1", and field4 to choose between
                    ' Value_061.txtKiji1_nm and the name/address cursor rule.
                    Dim SysControldr As DataRow = T070SysControl.FindByPrimaryKey()
                    If Not SysControldr Is Nothing Then
                        Dim dr As DataRow = T070MemberDic.GetCurrentComMemberInfo()
                        Dim tel_dic_use_kbn As String = DBHelper.GetString(dr("tel_dic_use_kbn"))
                        If DBHelper.GetString(SysControldr("field3")) = "1" And _
                            tel_dic_use_kbn = "1" Then
                            If CType(.txtGoirai_kokyaku_tel, TextBox).Text.Trim() <> "" Then
                                ' 2014.10.10 Update S 
                                If m_IsCheckGroup Then
                                    Return True
                                End If
                                ' 2014.10.10 Update E

                                Dim GotDt As DataTable = T070CliMst.GetKokyakuDataByTel(CType(.txtGoirai_kokyaku_tel, TextBox).Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "1", Nothing)
                                ' For an unmatched number, TELCDCALL fills zip, name 1, adr1 and
                                ' adr2 on a 0 return; any other return accepts the field
                                ' unchanged.
                                If GotDt.Rows.Count <= 0 Then
                                    If CType(.txtGoirai_kokyaku_tel, TextBox).Text.Trim <> String.Empty Then
                                        ' 2014.10.10 Update S 
                                        If Not m_IsCheckGroup Then
                                            Dim telData As New jp.pelrora.LabelPrintClient.Z01I01V01.TelCodeUtility.IN_REC_TYPE_AXS_STR
                                            Dim telRet As New jp.pelrora.LabelPrintClient.Z01I01V01.TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                            telData.Telno = CType(.txtGoirai_kokyaku_tel, TextBox).Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                            telData.Tel_Eda = ""
                                            If jp.pelrora.LabelPrintClient.Z01I01V01.TelCodeUtility.TELCDCALL(telData, telRet) = 0 Then
                                                CType(.txtGoirai_kokyaku_zip, MaskedTextBox).Text = telRet.Post_No
                                                CType(.txtGoirai_kokyaku1_nm, TextBox).Text = telRet.Name_Kj
                                                CType(.txtGoirai_kokyaku_adr1, TextBox).Text = telRet.Adrs1_Kj
                                                CType(.txtGoirai_kokyaku_adr2, TextBox).Text = telRet.Adrs2_Kj
                                            Else
                                                Return True
                                            End If
                                        End If
                                        ' 2014.10.10 Update E
                                    End If
                                Else
                                    ' Only the first row of the tel search is applied to the
                                    ' requester panel.
                                    Dim drakr2 As T070CliMst.ProductRow = Nothing
                                    If GotDt.Rows.Count > 0 Then
                                        drakr2 = T070CliMst.ConvertDrToStructure(GotDt.Rows(0))
                                        .SetKokyakuData(drakr2)
                                    End If
                                End If
                                If DBHelper.GetString(SysControldr("field4")) <> "1" Then
                                    ServiceBase.SetCursor(Me.Ucl420107H02P01V01_Value_061.txtKiji1_nm, 1)
                                    Return False
                                End If
                                If CType(.txtGoirai_kokyaku1_nm, TextBox).Text <> "" Or _
                                        CType(.txtGoirai_kokyaku2_nm, TextBox).Text <> "" Then
                                    If (CType(.txtGoirai_kokyaku2_nm, TextBox).Text <> "") Then
                                        ServiceBase.SetCursor(.txtGoirai_kokyaku2_nm, 2)
                                    Else
                                        ServiceBase.SetCursor(.txtGoirai_kokyaku1_nm, 2)
                                    End If
                                Else
                                    If (CType(.txtGoirai_kokyaku_adr3, TextBox).Text <> "") Then
                                        ServiceBase.SetCursor(.txtGoirai_kokyaku_adr3, 2)
                                    Else
                                        If (CType(.txtGoirai_kokyaku_adr2, TextBox).Text <> "") Then
                                            ServiceBase.SetCursor(.txtGoirai_kokyaku_adr2, 2)
                                        Else
                                            ServiceBase.SetCursor(.txtGoirai_kokyaku_adr1, 2)
                                        End If
                                    End If
                                End If
                                ' Every path that reaches this point returns False after moving
                                ' the cursor itself.
                                Return False
                            End If
                        End If
                    End If
                End With
            ' Five controls share this branch: txtHaisoyoteidd_ymd, txtHaitatsushitei_ymd,
            ' cmbHaitatsushitei_zon_kbn, txtPlay_ymd and cmbPlay_hh. The play-date and range
            ' checks below apply only to their own box; the final delivery-date check is shared.
            Case DirectCast(Me.Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd, EditBase).Id, _
                DirectCast(Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd, EditBase).Id, _
                Me.Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.Id, _
                DirectCast(Me.Ucl420107H02P01V01_Value_131.txtPlay_ymd, EditBase).Id, _
                Me.Ucl420107H02P01V01_Value_131.cmbPlay_hh.Id

                If argControl.Id = DirectCast(Me.Ucl420107H02P01V01_Value_131.txtPlay_ymd, EditBase).Id Then
                    With Me.Ucl420107H02P01V01_Value_131
                        ' A blank play date matters only when cmbLeisure_kbn has a SelectedValue.
                        ' It then fails when rdoKukoriyo_kbn1 is enabled and checked, or when the
                        ' leisure combo is enabled with value "1" or "2"; both give E0742019001
                        ' naming "プレー・搭乗日". A value of "3" with the radio clear passes.
                        If CType(.txtPlay_ymd, TextBox).Text.Trim = String.Empty AndAlso CType(.cmbLeisure_kbn, ComboBox).SelectedValue IsNot Nothing Then

                            If (CType(.rdoKukoriyo_kbn1, RadioButton).Enabled AndAlso CType(.rdoKukoriyo_kbn1, RadioButton).Checked) Then
                                MessageBox.Show(MessageManger.GetMessage("E0742019001", "プレー・搭乗日"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False

                            ElseIf (CType(.cmbLeisure_kbn, ComboBox).Enabled AndAlso (CType(.cmbLeisure_kbn, ComboBox).SelectedValue.ToString.Trim.Equals("1") Or CType(.cmbLeisure_kbn, ComboBox).SelectedValue.ToString.Trim.Equals("2"))) Then
                                MessageBox.Show(MessageManger.GetMessage("E0742019001", "プレー・搭乗日"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If
                        End If
                    End With
                End If

                ' [ID:0000218][Rcv-UT-Bug-20130311]発送予定日の入力値がアラームの範囲内である場合はエラー状態で警告を表示する start
                If argControl.Id = DirectCast(Me.Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd, EditBase).Id And Not CType(Me.Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd, TextBox).Text.Trim = "" Then
                    ' 配送予定日 must lie within CONSTANT01 days before today and CONSTANT02 days after
                    ' the current moment, read from T070SigStgMst key ("59", "1"); without that row
                    ' there is no range check. The lower bound is a date without time of day, so
                    ' at 15:00 with CONSTANT01 = 3, a date exactly 3 days back is accepted. With
                    ' CONSTANT02 = 10, a date exactly 10 days ahead
                    ' is accepted.
                    Dim sigsrtg_51 As DataRow = T070SigStgMst.FindByPrimaryKey("59", "1")
                    If sigsrtg_51 IsNot Nothing Then
                        Dim param1 = DBHelper.GetInt(sigsrtg_51("CONSTANT01"))
                        Dim param2 = DBHelper.GetInt(sigsrtg_51("CONSTANT02"))
                        Dim tmpHaisoyoteiYmd As Date
                        If Not CType(Me.Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd, TextBox).Text.Trim = String.Empty Then
                            With Me.Ucl420107H02P01V01_Value_01_011
                                If .txtHaisoyoteidd_ymd.Text.Contains("/") Then
                                    tmpHaisoyoteiYmd = DBHelper.GetDateTime(.txtHaisoyoteidd_ymd.Value)
                                Else
                                    tmpHaisoyoteiYmd = DBHelper.GetDateTime(DBHelper.GetInt(.txtHaisoyoteidd_ymd.Value).ToString("####/##/##"))
                                End If
                            End With

                        End If
                        ' Both bounds show the same E0742019046 message with param1 and param2
                        ' inserted, so the whole allowed range is shown whichever bound was
                        ' crossed.
                        If (tmpHaisoyoteiYmd < Date.Today.AddDays(-param1)) Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019046", param1.ToString, param2.ToString), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                        If (tmpHaisoyoteiYmd > Date.Now.AddDays(param2)) Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019046", param1.ToString, param2.ToString), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If
                End If
                ' [ID:0000218][Rcv-UT-Bug-20130311]発送予定日の入力値がアラームの範囲内である場合はエラー状態で警告を表示する end

                If m_IsCheckGroup AndAlso argControl.Id <> DirectCast(Me.Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd, EditBase).Id _
                    AndAlso argControl.Id <> DirectCast(Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd, EditBase).Id _
                    AndAlso argControl.Id <> DirectCast(Me.Ucl420107H02P01V01_Value_131.txtPlay_ymd, EditBase).Id Then
                    ' In a group check only the three date boxes go on to checkSoutatsuDate;
                    ' cmbHaitatsushitei_zon_kbn and cmbPlay_hh pass here.
                    Return True
                End If

                ' In a single-field check all five controls end with checkSoutatsuDate, which
                ' receives argControl; its False rejects the field.
                If Not Me.checkSoutatsuDate(argControl) Then
                    Return False

                End If

            ' Matching here keeps txtKiji1_nm and txtKiji2_nm out of every other branch, so they
            ' always pass.
            Case DirectCast(Me.Ucl420107H02P01V01_Value_061.txtKiji1_nm, EditBase).Id, _
                DirectCast(Me.Ucl420107H02P01V01_Value_061.txtKiji2_nm, EditBase).Id
                '何もしない
            Case DirectCast(Me.Ucl420107H02P01V01_Value_07_021.txtYuso_kosu, EditBase).Id
                'ADD 20100505
                With Me.Ucl420107H02P01V01_Value_07_021
                    ' The text of txtYuso_kosu is trimmed, converted by DBHelper.GetInt and passed
                    ' with 1 to fnc.SetLoginButton. The field always passes.
                    fnc.SetLoginButton(DBHelper.GetInt(.txtYuso_kosu.Text.Trim), 1)
                End With
                'ADD 20100505
            Case Me.Ucl420107H02P01V01_Value_131.cmbKuko_delvrydaynumutlmapIds.Id
                With Me.Ucl420107H02P01V01_Value_131
                    If CType(.cmbKuko_delvrydaynumutlmapIds, ComboBox).Enabled = True Then
                        ' While the airport combo is enabled, SelectedIndex 0 fails as well as -1,
                        ' so the first list entry is never accepted. The message is I0742010211
                        ' naming "空港・カウンター名", shown in an error box.
                        If CType(.cmbKuko_delvrydaynumutlmapIds, ComboBox).SelectedIndex <= 0 Then
                            MessageBox.Show(MessageManger.GetMessage("I0742010211", "空港・カウンター名"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If
                End With
            Case DirectCast(Me.Ucl420107H02P01V01_Value_131.txtFukurosyuka_ymd, EditBase).Id
                ' 郵便物送か自動繰上げの日付が変更されたときの処理
                If m_IsCheckGroup Then
                    ' txtFukurosyuka_ymd does nothing in a group check. Otherwise it sets
                    ' printNoSourceChangeFlg and rebuilds cmbPrint_no from
                    ' service.GetDataForPrintNo through SetPrintNoControl. The field always
                    ' passes.
                    Return True
                End If
                With Me.Ucl420107H02P01V01_Value_131
                    printNoSourceChangeFlg = True

                    Dim outData1 As T070DpcPlnTrxHer.T070DpcPlnTrxData
                    outData1 = Me.service.GetDataForPrintNo()
                    Me.service.SetPrintNoControl(outData1, Me.Ucl420107H02P01V01_Value_02_021.cmbPrint_no)
                End With
            Case DirectCast(Me.Ucl420107H02P01V01_Value_02_021.txtSongaiyosyo_amn, EditBase).Id

                With Me.Ucl420107H02P01V01_Value_02_021
                    ' With rdoKakitome_security_sbt2 checked, the amount is required: a trimmed
                    ' "0" or a blank fails with E0742019030 naming "損害要償額". Text such as "00" is
                    ' not "0", so it goes on to the limit test.
                    If (CType(.rdoKakitome_security_sbt2, RadioButton)).Checked Then
                        If CType(.txtSongaiyosyo_amn, TextBox).Text.Trim = "0" OrElse CType(.txtSongaiyosyo_amn, TextBox).Text.Trim = "" Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019030", "損害要償額"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        Else
                            ' The limit is CONSTANT01 of T070SigStgMst key ("56", "1") for this
                            ' option. A missing row leaves the limit at 0, so any positive amount
                            ' then fails. The test is strictly greater than: with a limit of
                            ' 500000, 500000 passes and 500001 gives E0742019218.
                            Dim sigsrtg_51 As DataRow = T070SigStgMst.FindByPrimaryKey("56", "1")
                            Dim prm_51 As Decimal = 0
                            If sigsrtg_51 IsNot Nothing Then
                                prm_51 = DBHelper.GetDecimal(sigsrtg_51("CONSTANT01"))
                            End If
                            If (DBHelper.GetDecimal(.txtSongaiyosyo_amn.Text) > prm_51) Then
                                ' [ID:0000538][2013/03/06]Start

                                MessageBox.Show(MessageManger.GetMessage("E0742019218"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                ' [ID:0000538][2013/03/06]End

                                Return False
                            End If
                        End If
                    Else
                        ' Without that option there is no required test, only the limit from key
                        ' ("56", "11"), again 0 when the row is missing.
                        Dim sigsrtg_51 As DataRow = T070SigStgMst.FindByPrimaryKey("56", "11")
                        Dim prm_51 As Decimal = 0
                        If sigsrtg_51 IsNot Nothing Then
                            prm_51 = DBHelper.GetDecimal(sigsrtg_51("CONSTANT01"))
                        End If
                        If (DBHelper.GetDecimal(.txtSongaiyosyo_amn.Text) > prm_51) Then
                            ' [ID:0000538][2013/03/06]Start

                            MessageBox.Show(MessageManger.GetMessage("E0742019218"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            ' [ID:0000538][2013/03/06]End

                            Return False
                        End If
                    End If

                End With


        End Select
        ' Every control not matched above, and every branch that completes without its own Return,
        ' ends here and is accepted.
        Return True

    End Function

#End Region

End Class
