' Validates the one entry field named by argControl, picking the rule from the control's Id, and
' returns False to reject the value or True to accept it. Several cases also fill the form from
' stored data. A template choice loads default detail data. A product name pulls a product row. A
' postal code fills the address boxes. A customer key code or phone number pulls a row from
' customer data or the TelCodeUtility phone dictionary, sometimes through the Frm420107M11P01V01
' dialog. The shared flag m_IsCheckGroup makes many cases return before their lookups, dialogs and
' cursor moves, and LastTodoke_kokyaku_key_cd and LastGoirai_kokyaku_key_cd persist between calls
' to decide whether customer data is written again.
Imports jp.pelrora.LabelPrintClient.H02P01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Common
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Biz
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls

Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.M11P01V01

Namespace Global.jp.pelrora.LabelPrintClient.H02P01V01
    Partial Public Class Frm420107H02P01V01_1
        Inherits BaseEntryForm
        Implements IEntryForm

        ''' <summary>
        ''' 入力チェック
        ''' </summary>
        ''' <param name="argControl"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overrides Function CheckItem(ByVal argControl As Controls.IControlEx) As Boolean
            ' Each Case matches one control Id. A case that leaves the Select without returning
            ' reaches the final Return True, so any unlisted control, and any listed one whose
            ' checks all pass without an explicit return, is accepted.
            Select Case argControl.Id
                Case cmbTemplate.Id
                    ' With the group flag set, the template is accepted untested, so the
                    ' empty-name test, the stored-template lookup and the loading of default
                    ' detail data run only when this field is checked alone.
                    If m_IsCheckGroup Then
                        Return True
                    End If

                    ' The combo text is tested before any lookup, so a blank name is rejected with
                    ' the required-entry message E0742019030 and no database call is made.
                    If cmbTemplate.Text = String.Empty Then
                        MessageBox.Show(MessageManger.GetMessage(MLID.E0742019030, "テンプレート名称"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    'テンプレートのエラーチェック。
                    Dim row As DataRow = T070DTplpcPlnTrxHer.FindByPrimaryKey( _
                         SystemContext.ComMemberID, _
                         SystemContext.ComPcID, _
                         DBHelper.GetString(cmbTemplate.SelectedValue))

                    ' The lookup key is the current member Id, the PC Id and the combo's
                    ' SelectedValue. No row means no template with that value exists for this
                    ' member and PC, and the choice is rejected with E0742019004.
                    If row Is Nothing Then
                        MessageBox.Show(MessageManger.GetMessage(MLID.E0742019004, "テンプレート名称"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    'デフォルトデータを設定
                    SetDefaultDetailData()
                    ' Default detail data is loaded only after the template row is found. Focus
                    ' then moves to txtHaisoyoteidd_ymd, and the case falls through to the final
                    ' Return True.
                    Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.SetFocus()
                ' The amount case needs the whole form, not only this field, because the division
                ' code and the parcel counts used by the checks below come from GetFormData.
                Case Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Id

                    With Ucl420107H02P01V01_Value_031
                        ' A disabled amount box is accepted at once, so none of the three amount
                        ' rules applies while the box cannot be edited.
                        If Not .txtDaibiki_shinadai_kingaku.Enabled Then
                            Return True
                        End If

                        Dim tempDeliveryData As New T070DpcPlnTrxHer.T070DpcPlnTrxData
                        ' The instance built on the line above is replaced by the object
                        ' GetFormData returns, so only the returned data reaches
                        ' getDaibikiMatomeKbn and CheckShinadai.
                        tempDeliveryData = GetFormData()

                        Dim daibikiKbn As String = service.getDaibikiMatomeKbn(tempDeliveryData)

                        ' DBHelper.GetInt turns both box texts into Integers before they are
                        ' compared, so the rules below work on whole numbers.
                        Dim daibikiShinadaiKingaku As Integer = DBHelper.GetInt(.txtDaibiki_shinadai_kingaku.Text)
                        Dim daibikiShinashohizeiKingaku As Integer = DBHelper.GetInt(.txtDaibiki_shinashohizei_kingaku.Text)

                        ' The tax test runs before the zero test. With an amount of 300 and a tax
                        ' of 500, E0742019024 fires even though neither value is zero.
                        If daibikiShinashohizeiKingaku > daibikiShinadaiKingaku Then
                            ' 代引き品代金が消費税を含んだ金額より小さいエラー
                            MessageBox.Show(MessageManger.GetMessage(MLID.E0742019024), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If

                        ' With both values 0 the tax test passes, because 0 is not greater than 0,
                        ' and this test rejects with E0742019207. With an amount of 0 and a tax of
                        ' 100 the earlier test fires first.
                        If daibikiShinadaiKingaku = 0 Then
                            ' 代引き品代金が未入力エラー
                            MessageBox.Show(MessageManger.GetMessage(MLID.E0742019207, "代金引換金額"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If

                        Dim err As String = String.Empty
                        ' CheckShinadai receives the division code, a False flag, the head's
                        ' yuso_kosu and yuso_kosu_eda_no, whether rdoKakitome_security_sbt2 is
                        ' checked, and the amount. On failure it fills err, and err becomes the
                        ' message text itself.
                        If Not BizCommon.CheckShinadai(daibikiKbn, False, _
                                                        tempDeliveryData.Head.yuso_kosu, tempDeliveryData.Head.yuso_kosu_eda_no, _
                                                        Ucl420107H02P01V01_Value_021.rdoKakitome_security_sbt2.Checked, _
                                                       daibikiShinadaiKingaku, err) Then
                            MessageBox.Show(err, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                        ' Success here is an explicit return, so this case never relies on the
                        ' final Return True.
                        Return True
                    End With

                ' The tax box repeats only the tax-greater-than-amount rule. The zero rule and
                ' CheckShinadai belong to the amount box. When both texts are empty, this box is
                ' accepted at once.
                Case Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Id
                    With Ucl420107H02P01V01_Value_031
                        If .txtDaibiki_shinadai_kingaku.Text = String.Empty And .txtDaibiki_shinashohizei_kingaku.Text = String.Empty Then
                            Return True
                        End If

                        Dim daibikiShinadaiKingaku As Integer = DBHelper.GetInt(.txtDaibiki_shinadai_kingaku.Text)
                        Dim daibikiShinashohizeiKingaku As Integer = DBHelper.GetInt(.txtDaibiki_shinashohizei_kingaku.Text)

                        If daibikiShinashohizeiKingaku > daibikiShinadaiKingaku Then
                            ' 代引き品代金が消費税を含んだ金額より小さいエラー
                            MessageBox.Show(MessageManger.GetMessage(MLID.E0742019024), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End With
                ' In a group check, a name still equal to the stored shohin_nm is accepted without
                ' a new search, so a product already resolved is not looked up again.
                Case Ucl420107H02P01V01_Value_071.txtShohin_nm.Id
                    If m_IsCheckGroup Then
                        With Ucl420107H02P01V01_Value_071
                            If .shohin_nm = (CType(.txtShohin_nm, TextBox).Text) Then
                                Return True
                            End If
                        End With
                    End If
                    With Ucl420107H02P01V01_Value_071
                        '商品名が空の場合処理を飛ばす
                        If CType(.txtShohin_nm, TextBox).Text.Trim = "" Then
                            ' A blank name clears the product view and is accepted, so the form
                            ' holds no product.
                            .ClearView()
                            Return True
                        End If
                        ' The name search leads to one of three paths: no row, exactly one row, or
                        ' several rows, which need a choice in SubPdtMstForm.
                        Dim dtFromName As DataTable = T070PdtMst.GetShohinDataFromName(.txtShohin_nm.Text)


                        ' With no match, the values are cleared and the typed text is kept in
                        ' shohin_nm, so a free-text product name passes through to the final
                        ' Return True.
                        If dtFromName.Rows.Count <= 0 Then
                            .ClearValue()
                            .shohin_nm = .txtShohin_nm.Text
                        End If

                        If dtFromName.Rows.Count > 0 Then
                            Dim PdtMst As T070PdtMst.ProductRow = Nothing
                            If dtFromName.Rows.Count = 1 Then
                                ' A single match is taken without asking the user. GetPostRow
                                ' turns the table row into a ProductRow whose shohin_cd is used
                                ' for the next lookup.
                                PdtMst = T070PdtMst.GetPostRow(dtFromName.Rows(0))
                                Dim tempDr As DataRow = T070PdtMst.FindByPrimaryKeyNotSetShohin(PdtMst.shohin_cd, Nothing)
                                ' When FindByPrimaryKeyNotSetShohin finds nothing for that code,
                                ' only the name is copied and the field is accepted. SetValue, the
                                ' amount limit and InitShohinNm are all skipped.
                                If tempDr Is Nothing Then
                                    Ucl420107H02P01V01_Value_071.shohin_nm = PdtMst.shohin_nm
                                    Return True
                                End If
                                ' SetValue runs before the amount test, so on a rejection below
                                ' the product values stay on the form while the check fails.
                                .SetValue(PdtMst)
                                'ケタが異なっているため、本来の積である単価と数量をかけてInteger.MaxValueを超える場合エラー
                                Dim kingaku As Decimal = DBHelper.GetDecimal(PdtMst.shohin_tanka) * DBHelper.GetDecimal(PdtMst.shohin_suryo)
                                ' The product is formed in Decimal, so the multiplication cannot
                                ' overflow. A price of 100000 and a quantity of 30000 give
                                ' 3000000000, which is above Integer.MaxValue (2147483647) and is
                                ' rejected with E0742019217.
                                If DBHelper.GetDecimal(kingaku) > Integer.MaxValue Then
                                    MessageBox.Show(MessageManger.GetMessage(MLID.E0742019217), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Return False
                                End If
                                ' InitShohinNm is reached on this path only after the amount limit
                                ' has passed.
                                service.InitShohinNm(PdtMst)

                            Else
                                ' With several matches, a shohin_cd already held means a product
                                ' was picked earlier, so the name is accepted without opening the
                                ' selection dialog again.
                                If .shohin_cd <> String.Empty Then
                                    Return True
                                End If
                                ' SubPdtMstForm receives the typed name, and on OK the code below
                                ' applies PdtMst. Any other result skips SetValue and the amount
                                ' limit.
                                Dim dlg As New SubPdtMstForm
                                If dlg.showSubDialog(PdtMst, _
                                                     CType(.txtShohin_nm, TextBox).Text) = Windows.Forms.DialogResult.OK Then
                                    .SetValue(PdtMst)

                                    'ケタが異なっているため、本来の積である単価と数量をかけてInteger.MaxValueを超える場合エラー
                                    Dim kingaku As Decimal = DBHelper.GetDecimal(PdtMst.shohin_tanka) * DBHelper.GetDecimal(PdtMst.shohin_suryo)
                                    ' The same Integer.MaxValue limit as on the single-match path,
                                    ' applied to the product picked in the dialog.
                                    If DBHelper.GetDecimal(kingaku) > Integer.MaxValue Then
                                        MessageBox.Show(MessageManger.GetMessage(MLID.E0742019217), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        Return False
                                    End If
                                End If
                                ' InitShohinNm runs after the dialog whatever its result, and
                                ' receives PdtMst as it stands once showSubDialog returns.
                                service.InitShohinNm(PdtMst)

                            End If

                        End If
                    End With
                ' Every test in this case first strips "-" and "_" from the text, the mask's
                ' hyphen and the default MaskedTextBox prompt character, so a mask showing only
                ' prompts counts as empty.
                Case Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.Id
                    With Ucl420107H02P01V01_Value_041
                        'ミナ速区分が有りの場合郵便番号にはゼロエラーを出さない
                        If .txtTodoke_kokyaku_zip.Enabled = True And CType(.txtTodoke_kokyaku_zip, MaskedTextBox).Text.Trim.Replace("-", "").Replace("_", "") = String.Empty Then
                            ' The message is shown through BeginInvoke, so ShowZipCheckError runs
                            ' after this call has already returned False, not inside the
                            ' validation itself.
                            .txtTodoke_kokyaku_zip.BeginInvoke(New MethodInvoker(AddressOf ShowZipCheckError))
                            Return False
                        End If

                        ' A code shorter than three digits is rejected. For "12_-____" the
                        ' stripped text "12" has length 2. Empty text cannot reach this test,
                        ' because the one above returns first when the box is enabled.
                        If .txtTodoke_kokyaku_zip.Enabled = True And CType(.txtTodoke_kokyaku_zip, MaskedTextBox).Text.Trim.Replace("-", "").Replace("_", "").Length < 3 Then
                            .txtTodoke_kokyaku_zip.BeginInvoke(New MethodInvoker(AddressOf ShowZipDigitError))
                            Return False
                        End If
                        Dim zip As String = String.Empty
                        If .chkTodoke_kyokudome_kbn.Checked Then

                            zip = .todoke_kyokudome_zip
                        Else
                            zip = CType(.txtTodoke_kokyaku_zip, MaskedTextBox).Text.Trim
                        End If

                        ' updateShiwakeInformation runs before the postal list test and regardless
                        ' of the group flag, so a code rejected below has already updated this
                        ' information.
                        .updateShiwakeInformation(zip)

                        ' The postal list is searched only for a stripped Value of exactly seven
                        ' digits, or for any length in a group check. A code of three to six
                        ' digits passes without the search.
                        If m_IsCheckGroup OrElse .txtTodoke_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", "").Length = 7 Then
                            Dim dtFromPostal As DataTable = T021PostalCodeList.SelectDataFromPostalCode(.txtTodoke_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", ""))

                            ' A code with no row in the postal list is rejected only when the
                            ' stripped box text is non-empty.
                            If dtFromPostal.Rows.Count = 0 And CType(.txtTodoke_kokyaku_zip, MaskedTextBox).Text.Trim.Replace("-", "").Replace("_", "") <> String.Empty Then
                                MessageBox.Show(MessageManger.GetMessage(MLID.E0742019216, "郵便番号"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If
                        End If

                        ' checkSoutatsuDate receives this control and runs even in a group check,
                        ' because the group-flag return comes after it.
                        If Not checkSoutatsuDate(argControl) Then
                            Return False
                        End If

                        ' Everything after this point writes to the form or moves the cursor, so a
                        ' group check stops here.
                        If m_IsCheckGroup Then
                            Return True
                        End If

                        ' An empty stripped Value returns before conversion, leaving the address
                        ' and name boxes as they are.
                        Dim ZipCode As String = .txtTodoke_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", "")
                        Dim postalData As New T021PostalCodeList.PostalRow
                        '郵便番号が空の場合、住所・お届け先をセットしない
                        If ZipCode = String.Empty Then
                            Return True
                        End If
                        ' ConvertZipToJis returns a PostalRow. A non-empty PslNum replaces the box
                        ' text, and SetAddressData then writes the three address boxes and both
                        ' name boxes from the same row.
                        postalData = JISUtility.ConvertZipToJis(.txtTodoke_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", ""))
                        If postalData.PslNum <> String.Empty Then
                            CType(.txtTodoke_kokyaku_zip, MaskedTextBox).Text = postalData.PslNum
                        End If
                        ServiceBase.SetAddressData(postalData, .txtTodoke_kokyaku_adr1, .txtTodoke_kokyaku_adr2, .txtTodoke_kokyaku_adr3, .txtTodoke_kokyaku1_nm, .txtTodoke_kokyaku2_nm)

                        If m_IsCheckGroup Then
                            Return True
                        End If

                        ' When a system-control row exists, the cursor goes to the first filled
                        ' box in the order name 2, name 1, address 3, address 2, address 1, and
                        ' False is returned with no message. Without that row, the case falls
                        ' through to Return True.
                        Dim dr As DataRow = T070SysControl.FindByPrimaryKey()
                        If Not dr Is Nothing Then
                            If CType(.txtTodoke_kokyaku1_nm, TextBox).Text <> "" Or CType(.txtTodoke_kokyaku2_nm, TextBox).Text <> "" Then
                                If CType(.txtTodoke_kokyaku2_nm, TextBox).Text <> "" Then
                                    ServiceBase.SetCursor(.txtTodoke_kokyaku2_nm, 2)
                                Else
                                    ServiceBase.SetCursor(.txtTodoke_kokyaku1_nm, 2)
                                End If
                            ElseIf CType(.txtTodoke_kokyaku_adr3, TextBox).Text <> "" Then
                                ServiceBase.SetCursor(.txtTodoke_kokyaku_adr3, 2)
                            ElseIf CType(.txtTodoke_kokyaku_adr2, TextBox).Text <> "" Then
                                ServiceBase.SetCursor(.txtTodoke_kokyaku_adr2, 2)
                            Else
                                ServiceBase.SetCursor(.txtTodoke_kokyaku_adr1, 2)
                            End If
                            Return False
                        End If

                    End With


                ' The phone search runs only when a system-control row exists, its field6 is "1"
                ' and the current member's tel_dic_use_kbn is "1". Otherwise, and for a blank
                ' phone, the field is accepted unchanged.
                Case Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_tel.Id
                    With Ucl420107H02P01V01_Value_041
                        Dim drSysControl As DataRow = T070SysControl.FindByPrimaryKey()

                        'システムコントロールマスタより 項目名:電話番号から読込 
                        If Not drSysControl Is Nothing Then
                            Dim CurrentMember As DataRow = T070MemberDic.GetCurrentComMemberInfo()
                            Dim telDic_use_kbn = DBHelper.GetString(CurrentMember("tel_dic_use_kbn"))
                            If DBHelper.GetString(drSysControl("field6")) = "1" And telDic_use_kbn = "1" Then
                                If CType(.txtTodoke_kokyaku_tel, TextBox).Text.Trim <> "" Then
                                    ' A group check accepts a non-blank phone here, before any
                                    ' search, so group checks never change destination data from
                                    ' the phone.
                                    If m_IsCheckGroup Then
                                        Return True
                                    End If

                                    ' The phone is searched with "(", ")" and "-" removed, so
                                    ' "(12)345-678" is looked up as "12345678". The second
                                    ' argument "2" is the same one used for destination key codes.
                                    Dim dtKokyaku As DataTable = T070CliMst.GetKokyakuDataByTel(CType(.txtTodoke_kokyaku_tel, TextBox).Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "2", Nothing)

                                    If dtKokyaku.Rows.Count <= 0 Then
                                        ' 顧客マスタ、郵便番号検索マスタに存在しない
                                        '郵便番号辞書変換を行う場合、
                                        '顧客マスターは電話番号が登録されていない場合にのみ行うようにする。
                                        If CType(.txtTodoke_kokyaku_tel, TextBox).Text.Trim <> String.Empty AndAlso Not m_IsCheckGroup Then
                                            ' With no customer row, TELCDCALL is tried with an
                                            ' empty Tel_Eda. A return of 0 copies the postal code,
                                            ' one name and the first two address lines. Any other
                                            ' return accepts the field with nothing filled and no
                                            ' cursor move.
                                            Dim inTelCode As New TelCodeUtility.IN_REC_TYPE_AXS_STR
                                            Dim outTelcode As New TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                            inTelCode.Telno = CType(.txtTodoke_kokyaku_tel, TextBox).Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                            inTelCode.Tel_Eda = ""

                                            If TelCodeUtility.TELCDCALL(inTelCode, outTelcode) = 0 Then
                                                ' Only txtTodoke_kokyaku1_nm and the first two
                                                ' address lines are written. The second name, the
                                                ' third address line and the other destination boxes
                                                ' keep their current text.
                                                CType(.txtTodoke_kokyaku_zip, MaskedTextBox).Text = outTelcode.Post_No
                                                CType(.txtTodoke_kokyaku1_nm, TextBox).Text = outTelcode.Name_Kj
                                                CType(.txtTodoke_kokyaku_adr1, TextBox).Text = outTelcode.Adrs1_Kj
                                                CType(.txtTodoke_kokyaku_adr2, TextBox).Text = outTelcode.Adrs2_Kj
                                            Else
                                                Return True
                                            End If
                                        End If
                                    Else
                                        ' 顧客マスタ、郵便番号検索マスタに存在する
                                        Dim Kokyaku As New T070CliMst.ProductRow
                                        Dim table As DataTable = dtKokyaku
                                        ' Only the first customer row is used, and SetKokyakuData
                                        ' fills the destination fields from it.
                                        If table.Rows.Count > 0 Then
                                            Kokyaku = T070CliMst.ConvertDrToStructure(table.Rows(0))
                                            .SetKokyakuData(Kokyaku)
                                        End If
                                    End If

                                    ' field7 picks the next cursor position. Any value but "1"
                                    ' jumps to txtGoirai_kokyaku_key_cd in
                                    ' Ucl420107H02P01V01_Value_051 and returns False at once.
                                    If DBHelper.GetString(drSysControl("field7")) <> "1" Then
                                        ServiceBase.SetCursor(Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_key_cd, 1)
                                        Return False
                                    End If

                                    ' When field7 is "1", the cursor goes to the last filled
                                    ' destination box in the same order as the postal code case,
                                    ' and False is returned without a message.
                                    If CType(.txtTodoke_kokyaku1_nm, TextBox).Text <> "" Or _
                                       CType(.txtTodoke_kokyaku2_nm, TextBox).Text <> "" Then

                                        If CType(.txtTodoke_kokyaku2_nm, TextBox).Text <> "" Then
                                            ServiceBase.SetCursor(.txtTodoke_kokyaku2_nm, 2)
                                        Else
                                            ServiceBase.SetCursor(.txtTodoke_kokyaku1_nm, 2)
                                        End If

                                    ElseIf CType(.txtTodoke_kokyaku_adr3, TextBox).Text <> "" Then
                                        ServiceBase.SetCursor(.txtTodoke_kokyaku_adr3, 2)
                                    ElseIf CType(.txtTodoke_kokyaku_adr2, TextBox).Text <> "" Then
                                        ServiceBase.SetCursor(.txtTodoke_kokyaku_adr2, 2)
                                    Else
                                        ServiceBase.SetCursor(.txtTodoke_kokyaku_adr1, 2)
                                    End If
                                    Return False

                                End If
                            End If
                        End If
                    End With


                ' The address is rejected only when all three boxes are enabled and all three are
                ' blank after trimming. One disabled box, or one box with text, lets it pass.
                Case Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_adr1.Id
                    With Ucl420107H02P01V01_Value_041
                        If .txtTodoke_kokyaku_adr1.Enabled = True And CType(.txtTodoke_kokyaku_adr1, TextBox).Text.Trim = String.Empty And _
                            .txtTodoke_kokyaku_adr2.Enabled = True And CType(.txtTodoke_kokyaku_adr2, TextBox).Text.Trim = String.Empty And _
                            .txtTodoke_kokyaku_adr3.Enabled = True And CType(.txtTodoke_kokyaku_adr3, TextBox).Text.Trim = String.Empty Then
                            MessageBox.Show(MessageManger.GetMessage(MLID.E0742019030, "住所"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End With
                ' The required-entry error needs both name boxes enabled and blank, so one filled
                ' name is enough to pass.
                Case Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku1_nm.Id
                    With Ucl420107H02P01V01_Value_041
                        If .txtTodoke_kokyaku1_nm.Enabled = True And .txtTodoke_kokyaku2_nm.Enabled = True And _
                            CType(.txtTodoke_kokyaku1_nm, TextBox).Text.Trim = String.Empty And CType(.txtTodoke_kokyaku2_nm, TextBox).Text.Trim = String.Empty Then
                            MessageBox.Show(MessageManger.GetMessage(MLID.E0742019030, "お届け先"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End With

                Case Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_key_cd.Id
                    With Ucl420107H02P01V01_Value_041

                        ' A blank key code is accepted before any lookup or change to
                        ' LastTodoke_kokyaku_key_cd.
                        If CType(.txtTodoke_kokyaku_key_cd, TextBox).Text.Trim = String.Empty Then
                            Return True
                        End If

                        ' Sysupdate marks a code that differs, after trimming, from the last one
                        ' applied. The new code is recorded now, and only a marked code lets
                        ' SetKokyakuData overwrite the fields below, so leaving the box again with
                        ' the same code does not write the customer data again.
                        Dim Sysupdate = False
                        If CType(.txtTodoke_kokyaku_key_cd, TextBox).Text.Trim() <> LastTodoke_kokyaku_key_cd.Trim() Then
                            LastTodoke_kokyaku_key_cd = CType(.txtTodoke_kokyaku_key_cd, TextBox).Text

                            Sysupdate = True
                        End If

                        Dim drSysControl As DataRow = T070SysControl.FindByPrimaryKey()

                        ' The system-control row and the customer lookup by key code with "2" are
                        ' both fetched before branching. dtKokyaku may be replaced by a fresh
                        ' lookup after the dialog below.
                        Dim dtKokyaku As DataTable = T070CliMst.GetKokyakuData(CType(.txtTodoke_kokyaku_key_cd, TextBox).Text.Trim, "2")

                        'システムコントロールマスタより 項目名:お客様コードから読込 
                        If Not drSysControl Is Nothing Then
                            Dim CurrentMember As DataRow = T070MemberDic.GetCurrentComMemberInfo()
                            Dim telDic_use_kbn = DBHelper.GetString(CurrentMember("tel_dic_use_kbn"))
                            ' With field5 and tel_dic_use_kbn both "1", an unknown code is first
                            ' tried as a phone number, in customer data and then in TELCDCALL,
                            ' before the dialog is offered. Otherwise, an unknown code goes
                            ' straight to the prompt in the ElseIf branch.
                            If DBHelper.GetString(drSysControl("field5")) = "1" And telDic_use_kbn = "1" Then
                                If dtKokyaku.Rows.Count <= 0 Then
                                    ' 顧客マスタに存在しない()
                                    Dim tempDtKokyaku As DataTable = T070CliMst.GetKokyakuDataByTel(CType(.txtTodoke_kokyaku_key_cd, TextBox).Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "2", Nothing)
                                    ' The dialog path opens only when the code matches no customer
                                    ' phone, the group flag is clear, and TELCDCALL fails. A phone
                                    ' match or a TELCDCALL success does nothing in this branch;
                                    ' the lookups after the group-flag return handle those codes.
                                    If tempDtKokyaku.Rows.Count <= 0 AndAlso CType(.txtTodoke_kokyaku_key_cd, TextBox).Text.Trim <> String.Empty AndAlso Not m_IsCheckGroup Then
                                        Dim inTelCode As New TelCodeUtility.IN_REC_TYPE_AXS_STR
                                        Dim outTelcode As New TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                        inTelCode.Telno = CType(.txtTodoke_kokyaku_key_cd, TextBox).Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                        inTelCode.Tel_Eda = ""
                                        If TelCodeUtility.TELCDCALL(inTelCode, outTelcode) <> 0 Then
                                            ' With field13 not "1", the unknown code is accepted
                                            ' without offering the dialog. Cancel on the
                                            ' I0742010009 message also accepts it.
                                            If DBHelper.GetString(drSysControl("field13")) <> "1" Then
                                                Return True
                                            End If
                                            Dim result As System.Windows.Forms.DialogResult = MessageBox.Show(MessageManger.GetMessage(MLID.I0742010009, "お届け先"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                                            If result = Windows.Forms.DialogResult.Cancel Then
                                                'キャンセル
                                                Return True
                                            End If

                                            ' Frm420107M11P01V01 is built with 1 and
                                            ' Kokyaku_otodoke_sbt set. It is loaded with every
                                            ' destination box, key code, names, title, postal
                                            ' code, address lines, phone and mail, so it opens
                                            ' showing the current entry.
                                            Dim f As New Frm420107M11P01V01(1)
                                            f.Kokyaku_otodoke_sbt = True
                                            f.Kokyaku_key_cd = CType(.txtTodoke_kokyaku_key_cd, TextBox).Text
                                            f.Kokyaku1_nm = CType(.txtTodoke_kokyaku1_nm, TextBox).Text
                                            f.Kokyaku2_nm = CType(.txtTodoke_kokyaku2_nm, TextBox).Text
                                            f.Keisho_kbn = DBHelper.GetString(.cmbTodoke_keisho_kbn.SelectedValue)
                                            f.Kokyaku_zip = CType(.txtTodoke_kokyaku_zip, MaskedTextBox).Text
                                            f.Kokyaku_adr1 = CType(.txtTodoke_kokyaku_adr1, TextBox).Text
                                            f.Kokyaku_adr2 = CType(.txtTodoke_kokyaku_adr2, TextBox).Text
                                            f.Kokyaku_adr3 = CType(.txtTodoke_kokyaku_adr3, TextBox).Text
                                            f.Kokyaku_tel = CType(.txtTodoke_kokyaku_tel, TextBox).Text
                                            f.Mail1_adr = CType(.txtTodoke_mail1_adr, TextBox).Text
                                            f.Kokyaku_sbt_Enabled = False

                                            ' The three SearchJisBridge calls close the address
                                            ' search engine before the dialog opens, and
                                            ' ShrJIS_InitZip and ShrJIS_InitJis reopen it
                                            ' afterwards. A -1 from either reopening throws
                                            ' ApplicationException even after a cancelled dialog,
                                            ' because the cancel test comes later.
                                            Call SearchJisBridge.ShrJIS_FinZip()
                                            Call SearchJisBridge.ShrJIS_FinJis()
                                            Call SearchJisBridge.ShrJIS_EndZip()

                                            Dim KenshaudataTable As New DataTable
                                            ' showSubDialog fills KenshaudataTable, and only its
                                            ' first row is read, for Kokyaku_key_cd and, when that
                                            ' is blank, the whole customer entry.
                                            Dim dRet As DialogResult = f.showSubDialog(KenshaudataTable)

                                            If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                                                Throw New ApplicationException("住所検索エンジン起動エラー")
                                            End If
                                            If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                                                Throw New ApplicationException("住所検索エンジン起動エラー")
                                            End If
                                            ' Cancel accepts the field only after the engine has
                                            ' been reopened, so the engine is running again on
                                            ' every path that leaves this branch without an
                                            ' exception.
                                            If dRet = Windows.Forms.DialogResult.Cancel Then
                                                Return True
                                            End If


                                            ' Sysupdate is forced so that a code equal to
                                            ' LastTodoke_kokyaku_key_cd is still applied by
                                            ' SetKokyakuData further down.
                                            Sysupdate = True
                                            If KenshaudataTable.Rows.Count > 0 Then
                                                ' The returned key code replaces the box text. A
                                                ' blank one means the row itself is converted and
                                                ' applied at once. A non-blank one is looked up
                                                ' again with "2", so the shared code below applies
                                                ' it. An OK with no rows returns False.
                                                CType(.txtTodoke_kokyaku_key_cd, TextBox).Text = DBHelper.GetString(KenshaudataTable.Rows(0)("Kokyaku_key_cd"))
                                                If CType(.txtTodoke_kokyaku_key_cd, TextBox).Text = String.Empty Then
                                                    Dim Kokyaku As New T070CliMst.ProductRow
                                                    Kokyaku = T070CliMst.ConvertDrToStructure(KenshaudataTable.Rows(0))
                                                    .SetKokyakuData(Kokyaku)
                                                Else
                                                    dtKokyaku = T070CliMst.GetKokyakuData(CType(.txtTodoke_kokyaku_key_cd, TextBox).Text.Trim, "2")
                                                End If
                                            Else
                                                Return False
                                            End If

                                        End If
                                    End If

                                End If
                            ElseIf dtKokyaku.Rows.Count <= 0 Then
                                ' 顧客マスタに存在しない
                                If DBHelper.GetString(drSysControl("field13")) <> "1" Then
                                    ' Reached when the phone-dictionary settings are off and the
                                    ' code is not in customer data. The same field13 test, prompt,
                                    ' dialog and engine restart as above follow, without the
                                    ' group-flag test the other branch has.
                                    Return True
                                End If
                                Dim result As System.Windows.Forms.DialogResult = MessageBox.Show(MessageManger.GetMessage(MLID.I0742010009, "お届け先"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                                If result = Windows.Forms.DialogResult.Cancel Then
                                    'キャンセル
                                    Return True
                                End If

                                Dim f As New Frm420107M11P01V01(1)
                                f.Kokyaku_otodoke_sbt = True
                                f.Kokyaku_key_cd = CType(.txtTodoke_kokyaku_key_cd, TextBox).Text
                                f.Kokyaku1_nm = CType(.txtTodoke_kokyaku1_nm, TextBox).Text
                                f.Kokyaku2_nm = CType(.txtTodoke_kokyaku2_nm, TextBox).Text
                                f.Keisho_kbn = DBHelper.GetString(.cmbTodoke_keisho_kbn.SelectedValue)
                                f.Kokyaku_zip = CType(.txtTodoke_kokyaku_zip, MaskedTextBox).Text
                                f.Kokyaku_adr1 = CType(.txtTodoke_kokyaku_adr1, TextBox).Text
                                f.Kokyaku_adr2 = CType(.txtTodoke_kokyaku_adr2, TextBox).Text
                                f.Kokyaku_adr3 = CType(.txtTodoke_kokyaku_adr3, TextBox).Text
                                f.Kokyaku_tel = CType(.txtTodoke_kokyaku_tel, TextBox).Text
                                f.Mail1_adr = CType(.txtTodoke_mail1_adr, TextBox).Text
                                f.Kokyaku_sbt_Enabled = False
                                Call SearchJisBridge.ShrJIS_FinZip()
                                Call SearchJisBridge.ShrJIS_FinJis()
                                Call SearchJisBridge.ShrJIS_EndZip()
                                Dim KenshaudataTable As New DataTable
                                Dim dRet As DialogResult = f.showSubDialog(KenshaudataTable)

                                If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                                    Throw New ApplicationException("住所検索エンジン起動エラー")
                                End If
                                If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                                    Throw New ApplicationException("住所検索エンジン起動エラー")
                                End If
                                If dRet = Windows.Forms.DialogResult.Cancel Then
                                    Return True
                                End If
                                Sysupdate = True

                                If KenshaudataTable.Rows.Count > 0 Then
                                    CType(.txtTodoke_kokyaku_key_cd, TextBox).Text = DBHelper.GetString(KenshaudataTable.Rows(0)("Kokyaku_key_cd"))
                                    If CType(.txtTodoke_kokyaku_key_cd, TextBox).Text = String.Empty Then
                                        Dim Kokyaku As New T070CliMst.ProductRow
                                        Kokyaku = T070CliMst.ConvertDrToStructure(KenshaudataTable.Rows(0))
                                        .SetKokyakuData(Kokyaku)
                                    Else
                                        dtKokyaku = T070CliMst.GetKokyakuData(CType(.txtTodoke_kokyaku_key_cd, TextBox).Text.Trim, "2")
                                    End If
                                Else
                                    Return False
                                End If
                            End If
                            ' A group check returns here. Of the two branches above, only the
                            ' phone-dictionary one tests the flag before opening its dialog.
                            If m_IsCheckGroup Then
                                Return True
                            End If
                            ' 顧客マスタに存在する
                            If dtKokyaku.Rows.Count > 0 Then
                                Dim drKokyaku As New T070CliMst.ProductRow
                                Dim table As DataTable = dtKokyaku
                                drKokyaku = T070CliMst.ConvertDrToStructure(table.Rows(0))
                                If Sysupdate Then
                                    LastTodoke_kokyaku_key_cd = CType(.txtTodoke_kokyaku_key_cd, TextBox).Text
                                    .SetKokyakuData(drKokyaku)
                                End If
                            Else
                                ' An unknown code is retried as a phone number in customer data
                                ' and then through TELCDCALL. A TELCDCALL return of 0 copies the
                                ' postal code, one name and two address lines. A nonzero return
                                ' accepts the field without moving the cursor.
                                Dim dsTelcode As DataTable = T070CliMst.GetKokyakuDataByTel(CType(.txtTodoke_kokyaku_key_cd, TextBox).Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "2", Nothing)
                                If dsTelcode.Rows.Count <= 0 Then
                                    ' 顧客マスタ、電話番号検索マスタに存在しない
                                    '郵便番号辞書変換を行う場合、
                                    '顧客マスターは電話番号が登録されていない場合にのみ行うようにする。
                                    If CType(.txtTodoke_kokyaku_key_cd, TextBox).Text.Trim <> String.Empty AndAlso Not m_IsCheckGroup Then
                                        Dim inTelCode As New TelCodeUtility.IN_REC_TYPE_AXS_STR
                                        Dim outTelcode As New TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                        inTelCode.Telno = CType(.txtTodoke_kokyaku_key_cd, TextBox).Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                        inTelCode.Tel_Eda = ""

                                        If TelCodeUtility.TELCDCALL(inTelCode, outTelcode) = 0 Then
                                            CType(.txtTodoke_kokyaku_zip, MaskedTextBox).Text = outTelcode.Post_No
                                            CType(.txtTodoke_kokyaku1_nm, TextBox).Text = outTelcode.Name_Kj
                                            CType(.txtTodoke_kokyaku_adr1, TextBox).Text = outTelcode.Adrs1_Kj
                                            CType(.txtTodoke_kokyaku_adr2, TextBox).Text = outTelcode.Adrs2_Kj
                                        Else
                                            Return True
                                        End If
                                    End If
                                Else
                                    .SetKokyakuData(T070CliMst.ConvertDrToStructure(dsTelcode.Rows(0)))
                                End If
                            End If

                            ' Every path that gets this far ends by moving the cursor and
                            ' returning False: field7 not "1" sends it to
                            ' txtGoirai_kokyaku_key_cd, and "1" sends it to txtTodoke_kokyaku_tel.
                            If DBHelper.GetString(drSysControl("field7")) <> "1" Then
                                ServiceBase.SetCursor(Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_key_cd, 1)
                                Return False
                            End If
                            ServiceBase.SetCursor(.txtTodoke_kokyaku_tel, 2)
                            Return False
                        End If
                        ' Only reached without a system-control row, where dtKokyaku is fetched
                        ' but not applied, and the field is accepted.
                        If m_IsCheckGroup Then
                            Return True
                        End If

                    End With


                ' The kyokudome postal code is checked only while chkTodoke_kyokudome_kbn is
                ' checked. KyokudomeInputCheck receives the whole Ucl420107H02P01V01_Value_041
                ' control and the group flag, and only a False result ends the case early.
                Case Ucl420107H02P01V01_Value_041.txtTodoke_kyokudome_zip.Id
                    With Ucl420107H02P01V01_Value_041
                        If Not .chkTodoke_kyokudome_kbn.Checked Then
                            Return True
                        End If
                        Dim result As Boolean = True
                        result = ServiceBase.KyokudomeInputCheck(Ucl420107H02P01V01_Value_041, Me.m_IsCheckGroup)
                        If Not result Then
                            Return result
                        End If
                    End With
                Case Ucl420107H02P01V01_Value_041.txtTodoke_mail1_adr.Id
                    With Ucl420107H02P01V01_Value_041
                        If CType(.txtTodoke_mail1_adr, TextBox).Text.Trim = String.Empty Then
                            Dim cnt As Integer = 0
                            ' cnt is built by Or-ing 1 or 0 for each of the three kbn1 buttons
                            ' that is enabled and checked. With only rdoTodoke_haitatsumail_kbn1
                            ' checked, 0 Or 1 Or 0 gives 1, and the blank address is rejected.
                            cnt = cnt Or If(.rdoTodoke_kyokudomemail_kbn1.Enabled AndAlso _
                                       CType(.rdoTodoke_kyokudomemail_kbn1, System.Windows.Forms.RadioButton).Checked, 1, 0)
                            cnt = cnt Or If(.rdoTodoke_haitatsumail_kbn1.Enabled AndAlso _
                                       CType(.rdoTodoke_haitatsumail_kbn1, System.Windows.Forms.RadioButton).Checked, 1, 0)
                            cnt = cnt Or If(.rdoTodoke_saihaitatsumail_kbn1.Enabled AndAlso _
                                       CType(.rdoTodoke_saihaitatsumail_kbn1, System.Windows.Forms.RadioButton).Checked, 1, 0)

                            If cnt <> 0 Then
                                'E0742019001 = {0}に誤りがあります。
                                MessageBox.Show(MessageManger.GetMessage(MLID.E0742019001, "お届け先メールアドレス"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If
                        ElseIf Not CType(.txtTodoke_mail1_adr, TextBox).Text.Trim.Equals(service.RelpaceProhibitionChar(CType(.txtTodoke_mail1_adr, TextBox).Text.Trim)) Then
                            MessageBox.Show(MessageManger.GetMessage(MLID.E0742019070, "お届け先メールアドレス"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End With
                Case Ucl420107H02P01V01_Value_071.cmbSize_kbn.Id
                    ' Only the part of the print number before the first "#" is matched against
                    ' the CONSTANT01 column of service.m_YuMailMatomePrintNo. For "A1#2" the
                    ' filter is CONSTANT01 = 'A1', and a match sets yu_mail_matome, which lifts
                    ' the size restriction.
                    Dim yu_mail_matome_print_no As String = DBHelper.GetString(Ucl420107H02P01V01_Value_021.cmbPrint_no.SelectedValue).Trim
                    Dim yu_mail_matome As Boolean = False
                    If service.m_YuMailMatomePrintNo.Select("CONSTANT01 = '" & yu_mail_matome_print_no.Trim().Split("#"c)(0) & "'").Length > 0 Then
                        yu_mail_matome = True
                    End If
                    Dim dtMember As DataTable = T070MemberFarDic.SelectMemberFarDicData()
                    If dtMember.Rows.Count > 0 Then
                        ' The size list applies only when the first member row has opt_fix_dat_kbn
                        ' "1" and the print number had no match. With no member rows, any size
                        ' passes.
                        If Not yu_mail_matome AndAlso DBHelper.GetString(dtMember.Rows(0)("opt_fix_dat_kbn")) = "1" Then
                            Dim input_size As String = String.Empty
                            ' A missing selection leaves input_size empty, and an empty value
                            ' falls to Case Else and is rejected.
                            If Not (CType(Ucl420107H02P01V01_Value_071.cmbSize_kbn, ComboBox).SelectedValue Is Nothing) Then
                                input_size = CType(Ucl420107H02P01V01_Value_071.cmbSize_kbn, ComboBox).SelectedValue.ToString.Trim
                            End If
                            Select Case input_size
                                ' These seven values are accepted by the empty Case. Anything
                                ' else, including a value with different leading zeros such as
                                ' "60", fails.
                                Case "060", "080", "100", "120", "140", "160", "170"
                                Case Else
                                    MessageBox.Show(MessageManger.GetMessage(MLID.E0742019001, "サイズ"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Return False
                            End Select
                        End If
                    End If
                Case Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_key_cd.Id
                    With Ucl420107H02P01V01_Value_051

                        If CType(.txtGoirai_kokyaku_key_cd, TextBox).Text.Trim = String.Empty Then
                            Return True
                        End If

                        ' Mirrors the txtTodoke_kokyaku_key_cd case for the
                        ' Ucl420107H02P01V01_Value_051 boxes. It uses LastGoirai_kokyaku_key_cd
                        ' for Sysupdate, "1" as the lookup argument, field2 instead of field5,
                        ' field12 instead of field13, and Kokyaku_goirai_sbt on the dialog.
                        Dim Sysupdate = False
                        If CType(.txtGoirai_kokyaku_key_cd, TextBox).Text.Trim() <> LastGoirai_kokyaku_key_cd.Trim() Then
                            LastGoirai_kokyaku_key_cd = CType(.txtGoirai_kokyaku_key_cd, TextBox).Text

                            Sysupdate = True
                        End If


                        Dim drSysControl As DataRow = T070SysControl.FindByPrimaryKey()

                        Dim dtKokyaku As DataTable = T070CliMst.GetKokyakuData(CType(.txtGoirai_kokyaku_key_cd, TextBox).Text.Trim, "1")

                        'システムコントロールマスタより 項目名:お客様コードから読込 
                        If Not drSysControl Is Nothing Then
                            Dim CurrentMember As DataRow = T070MemberDic.GetCurrentComMemberInfo()
                            Dim telDic_use_kbn = DBHelper.GetString(CurrentMember("tel_dic_use_kbn"))
                            If DBHelper.GetString(drSysControl("field2")) = "1" And telDic_use_kbn = "1" Then
                                If dtKokyaku.Rows.Count <= 0 Then
                                    ' 顧客マスタに存在しない()
                                    Dim tempDtKokyaku As DataTable = T070CliMst.GetKokyakuDataByTel(CType(.txtGoirai_kokyaku_key_cd, TextBox).Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "1", Nothing)
                                    ' The dialog opens only when the code matches no customer
                                    ' phone, the group flag is clear, TELCDCALL fails, field12 is
                                    ' "1" and the user answers OK. A successful TELCDCALL leaves
                                    ' the copying to the lookups after the group-flag return.
                                    If tempDtKokyaku.Rows.Count <= 0 Then
                                        If CType(.txtGoirai_kokyaku_key_cd, TextBox).Text.Trim <> String.Empty AndAlso Not m_IsCheckGroup Then
                                            Dim inTelCode As New TelCodeUtility.IN_REC_TYPE_AXS_STR
                                            Dim outTelcode As New TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                            inTelCode.Telno = CType(.txtGoirai_kokyaku_key_cd, TextBox).Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                            inTelCode.Tel_Eda = ""
                                            If TelCodeUtility.TELCDCALL(inTelCode, outTelcode) <> 0 Then
                                                If DBHelper.GetString(drSysControl("field12")) <> "1" Then
                                                    Return True
                                                End If
                                                Dim result As System.Windows.Forms.DialogResult = MessageBox.Show(MessageManger.GetMessage(MLID.I0742010009, "ご依頼主"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                                                If result = Windows.Forms.DialogResult.Cancel Then
                                                    'キャンセル
                                                    Return True
                                                End If

                                                Dim f As New Frm420107M11P01V01(1)
                                                f.Kokyaku_goirai_sbt = True
                                                f.Kokyaku_key_cd = CType(.txtGoirai_kokyaku_key_cd, TextBox).Text
                                                f.Kokyaku1_nm = CType(.txtGoirai_kokyaku1_nm, TextBox).Text
                                                f.Kokyaku2_nm = CType(.txtGoirai_kokyaku2_nm, TextBox).Text
                                                f.Keisho_kbn = DBHelper.GetString(.cmbGoirai_keisho_kbn.SelectedValue)
                                                f.Kokyaku_zip = CType(.txtGoirai_kokyaku_zip, MaskedTextBox).Text
                                                f.Kokyaku_adr1 = CType(.txtGoirai_kokyaku_adr1, TextBox).Text
                                                f.Kokyaku_adr2 = CType(.txtGoirai_kokyaku_adr2, TextBox).Text
                                                f.Kokyaku_adr3 = CType(.txtGoirai_kokyaku_adr3, TextBox).Text
                                                f.Kokyaku_tel = CType(.txtGoirai_kokyaku_tel, TextBox).Text
                                                f.Mail1_adr = CType(.txtGoirai_mail1_adr, TextBox).Text
                                                f.Kokyaku_sbt_Enabled = False
                                                ' The engine is closed before and reopened after the
                                                ' dialog in the same order as on the destination
                                                ' side, and a failed reopening throws before the
                                                ' cancel test.
                                                Call SearchJisBridge.ShrJIS_FinZip()
                                                Call SearchJisBridge.ShrJIS_FinJis()
                                                Call SearchJisBridge.ShrJIS_EndZip()
                                                Dim KenshaudataTable As New DataTable
                                                Dim dRet As DialogResult = f.showSubDialog(KenshaudataTable)

                                                If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                                                    Throw New ApplicationException("住所検索エンジン起動エラー")
                                                End If
                                                If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                                                    Throw New ApplicationException("住所検索エンジン起動エラー")
                                                End If
                                                If dRet = Windows.Forms.DialogResult.Cancel Then
                                                    Return True
                                                End If
                                                ' Sysupdate is forced so that the customer entry
                                                ' chosen in the dialog is written even when its code
                                                ' matches LastGoirai_kokyaku_key_cd.
                                                Sysupdate = True
                                                If KenshaudataTable.Rows.Count > 0 Then
                                                    CType(.txtGoirai_kokyaku_key_cd, TextBox).Text = DBHelper.GetString(KenshaudataTable.Rows(0)("Kokyaku_key_cd"))
                                                    If CType(.txtGoirai_kokyaku_key_cd, TextBox).Text = String.Empty Then
                                                        Dim Kokyaku As New T070CliMst.ProductRow
                                                        Kokyaku = T070CliMst.ConvertDrToStructure(KenshaudataTable.Rows(0))
                                                        .SetKokyakuData(Kokyaku)
                                                    Else
                                                        dtKokyaku = T070CliMst.GetKokyakuData(CType(.txtGoirai_kokyaku_key_cd, TextBox).Text.Trim, "1")
                                                    End If
                                                Else
                                                    Return False
                                                End If

                                            End If

                                        End If
                                    End If
                                End If


                            ElseIf dtKokyaku.Rows.Count <= 0 Then
                                ' 顧客マスタに存在しない
                                If DBHelper.GetString(drSysControl("field12")) <> "1" Then
                                    Return True
                                End If
                                Dim result As System.Windows.Forms.DialogResult = MessageBox.Show(MessageManger.GetMessage(MLID.I0742010009, "ご依頼主"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                                If result = Windows.Forms.DialogResult.Cancel Then
                                    'キャンセル
                                    Return True
                                End If

                                Dim f As New Frm420107M11P01V01(1)
                                f.Kokyaku_goirai_sbt = True
                                f.Kokyaku_key_cd = CType(.txtGoirai_kokyaku_key_cd, TextBox).Text
                                f.Kokyaku1_nm = CType(.txtGoirai_kokyaku1_nm, TextBox).Text
                                f.Kokyaku2_nm = CType(.txtGoirai_kokyaku2_nm, TextBox).Text
                                f.Keisho_kbn = DBHelper.GetString(.cmbGoirai_keisho_kbn.SelectedValue)
                                f.Kokyaku_zip = CType(.txtGoirai_kokyaku_zip, MaskedTextBox).Text
                                f.Kokyaku_adr1 = CType(.txtGoirai_kokyaku_adr1, TextBox).Text
                                f.Kokyaku_adr2 = CType(.txtGoirai_kokyaku_adr2, TextBox).Text
                                f.Kokyaku_adr3 = CType(.txtGoirai_kokyaku_adr3, TextBox).Text
                                f.Kokyaku_tel = CType(.txtGoirai_kokyaku_tel, TextBox).Text
                                f.Mail1_adr = CType(.txtGoirai_mail1_adr, TextBox).Text
                                f.Kokyaku_sbt_Enabled = False
                                Call SearchJisBridge.ShrJIS_FinZip()
                                Call SearchJisBridge.ShrJIS_FinJis()
                                Call SearchJisBridge.ShrJIS_EndZip()
                                Dim KenshaudataTable As New DataTable
                                Dim dRet As DialogResult = f.showSubDialog(KenshaudataTable)

                                If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                                    Throw New ApplicationException("住所検索エンジン起動エラー")
                                End If
                                If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                                    Throw New ApplicationException("住所検索エンジン起動エラー")
                                End If
                                If dRet = Windows.Forms.DialogResult.Cancel Then
                                    Return True
                                End If
                                Sysupdate = True
                                If KenshaudataTable.Rows.Count > 0 Then
                                    CType(.txtGoirai_kokyaku_key_cd, TextBox).Text = DBHelper.GetString(KenshaudataTable.Rows(0)("Kokyaku_key_cd"))
                                    If CType(.txtGoirai_kokyaku_key_cd, TextBox).Text = String.Empty Then
                                        Dim Kokyaku As New T070CliMst.ProductRow
                                        Kokyaku = T070CliMst.ConvertDrToStructure(KenshaudataTable.Rows(0))
                                        .SetKokyakuData(Kokyaku)
                                    Else
                                        dtKokyaku = T070CliMst.GetKokyakuData(CType(.txtGoirai_kokyaku_key_cd, TextBox).Text.Trim, "1")
                                    End If
                                Else
                                    Return False
                                End If
                            End If
                            ' A group check returns here, before any customer data is written or
                            ' the cursor moves.
                            If m_IsCheckGroup Then
                                Return True
                            End If
                            ' 顧客マスタに存在する
                            If dtKokyaku.Rows.Count > 0 Then
                                Dim drKokyaku As New T070CliMst.ProductRow
                                Dim table As DataTable = dtKokyaku
                                drKokyaku = T070CliMst.ConvertDrToStructure(table.Rows(0))
                                ' The first customer row is written only when Sysupdate is set, so
                                ' leaving the box again with the same code leaves the current
                                ' requester fields untouched.
                                If Sysupdate Then
                                    LastGoirai_kokyaku_key_cd = CType(.txtGoirai_kokyaku_key_cd, TextBox).Text
                                    .SetKokyakuData(drKokyaku)
                                End If
                            Else
                                ' An unknown code is retried as a phone number with "1", then
                                ' through TELCDCALL. A return of 0 copies the postal code, one
                                ' name and the first two address lines.
                                Dim dsTelcode As DataTable = T070CliMst.GetKokyakuDataByTel(CType(.txtGoirai_kokyaku_key_cd, TextBox).Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "1", Nothing)
                                If dsTelcode.Rows.Count <= 0 Then
                                    ' 顧客マスタ、電話番号検索マスタに存在しない
                                    If CType(.txtGoirai_kokyaku_key_cd, TextBox).Text.Trim <> String.Empty AndAlso Not m_IsCheckGroup Then
                                        Dim inTelCode As New TelCodeUtility.IN_REC_TYPE_AXS_STR
                                        Dim outTelcode As New TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                        inTelCode.Telno = CType(.txtGoirai_kokyaku_key_cd, TextBox).Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                        inTelCode.Tel_Eda = ""
                                        If TelCodeUtility.TELCDCALL(inTelCode, outTelcode) = 0 Then
                                            CType(.txtGoirai_kokyaku_zip, MaskedTextBox).Text = outTelcode.Post_No
                                            CType(.txtGoirai_kokyaku1_nm, TextBox).Text = outTelcode.Name_Kj
                                            CType(.txtGoirai_kokyaku_adr1, TextBox).Text = outTelcode.Adrs1_Kj
                                            CType(.txtGoirai_kokyaku_adr2, TextBox).Text = outTelcode.Adrs2_Kj
                                        Else
                                            Return True
                                        End If

                                    End If
                                Else
                                    .SetKokyakuData(T070CliMst.ConvertDrToStructure(dsTelcode.Rows(0)))
                                End If
                            End If

                            ' field4 not "1" sends the cursor to txtKiji1_nm in
                            ' Ucl420107H02P01V01_Value_061, otherwise to txtGoirai_kokyaku_tel.
                            ' Both paths return False without a message.
                            If DBHelper.GetString(drSysControl("field4")) <> "1" Then
                                ServiceBase.SetCursor(Ucl420107H02P01V01_Value_061.txtKiji1_nm, 1)
                                Return False
                            End If
                            ServiceBase.SetCursor(.txtGoirai_kokyaku_tel, 2)
                            Return False
                        End If
                        ' Only reached without a system-control row, and the field is then
                        ' accepted.
                        If m_IsCheckGroup Then
                            Return True
                        End If

                    End With


                Case Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_zip.Id
                    With Ucl420107H02P01V01_Value_051
                        If .txtGoirai_kokyaku_zip.Enabled = True And CType(.txtGoirai_kokyaku_zip, MaskedTextBox).Text.Trim.Replace("-", "").Replace("_", "") = String.Empty Then
                            .txtGoirai_kokyaku_zip.BeginInvoke(New MethodInvoker(AddressOf ShowZipCheckError2))
                            Return False
                        End If

                        ' The short-code test here also requires non-blank text, and its error is
                        ' posted through the user control's BeginInvoke rather than the text
                        ' box's. As on the destination side, an enabled blank box never reaches
                        ' it.
                        If .txtGoirai_kokyaku_zip.Enabled = True And CType(.txtGoirai_kokyaku_zip, MaskedTextBox).Text.Trim.Replace("-", "").Replace("_", "").Length < 3 And Not CType(.txtGoirai_kokyaku_zip, MaskedTextBox).Text.Trim.Replace("-", "").Replace("_", "") = "" Then
                            Ucl420107H02P01V01_Value_051.BeginInvoke(New MethodInvoker(AddressOf ShowZipDigitError2))
                            Return False
                        End If

                        Dim ZipCode As String = .txtGoirai_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", "")

                        ' T021SortNo is looked up by the stripped code, and its JISCD, or an empty
                        ' string when there is no row, is stored through service.setGoiraiJisCd.
                        ' This runs before the postal validation, so a code rejected below has
                        ' already set it.
                        Dim JisCdDt As DataTable = T021SortNo.FindByPrimaryKey(ZipCode)
                        If JisCdDt.Rows.Count > 0 Then
                            service.setGoiraiJisCd(JisCdDt.Rows(0).Item("JISCD").ToString)
                        Else
                            service.setGoiraiJisCd(String.Empty)
                        End If

                        ' As for the destination code, the postal list is searched only for
                        ' exactly seven digits, or for any length in a group check.
                        If m_IsCheckGroup OrElse .txtGoirai_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", "").Length = 7 Then
                            Dim dtFromPostal As DataTable = T021PostalCodeList.SelectDataFromPostalCode(.txtGoirai_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", ""))

                            If dtFromPostal.Rows.Count = 0 And CType(.txtGoirai_kokyaku_zip, MaskedTextBox).Text.Trim.Replace("-", "").Replace("_", "") <> String.Empty Then
                                MessageBox.Show(MessageManger.GetMessage(MLID.E0742019216, "郵便番号"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If
                        End If

                        ' The group check stops before the address boxes are filled from the
                        ' postal row.
                        If m_IsCheckGroup Then
                            Return True
                        End If

                        Dim postalData As New T021PostalCodeList.PostalRow
                        If ZipCode = String.Empty Then
                            Return True
                        End If
                        ' A non-empty PslNum from ConvertZipToJis replaces the box text, and
                        ' SetAddressData writes the requester's three address boxes and two name
                        ' boxes.
                        postalData = JISUtility.ConvertZipToJis(.txtGoirai_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", ""))
                        If postalData.PslNum <> String.Empty Then
                            CType(.txtGoirai_kokyaku_zip, MaskedTextBox).Text = postalData.PslNum
                        End If
                        ServiceBase.SetAddressData(postalData, .txtGoirai_kokyaku_adr1, .txtGoirai_kokyaku_adr2, .txtGoirai_kokyaku_adr3, .txtGoirai_kokyaku1_nm, .txtGoirai_kokyaku2_nm)

                        ' With a system-control row, the cursor goes to the last filled requester
                        ' box in the order name 2, name 1, address 3, address 2, address 1, and
                        ' False is returned without a message. Without one, the field is accepted.
                        Dim dr As DataRow = T070SysControl.FindByPrimaryKey()
                        If Not dr Is Nothing Then
                            If CType(.txtGoirai_kokyaku1_nm, TextBox).Text <> "" Or CType(.txtGoirai_kokyaku2_nm, TextBox).Text <> "" Then
                                If CType(.txtGoirai_kokyaku2_nm, TextBox).Text <> "" Then

                                    ServiceBase.SetCursor(.txtGoirai_kokyaku2_nm, 2)
                                Else
                                    ServiceBase.SetCursor(.txtGoirai_kokyaku1_nm, 2)
                                End If
                            ElseIf CType(.txtGoirai_kokyaku_adr3, TextBox).Text <> "" Then

                                ServiceBase.SetCursor(.txtGoirai_kokyaku_adr3, 2)
                            ElseIf CType(.txtGoirai_kokyaku_adr2, TextBox).Text <> "" Then
                                ServiceBase.SetCursor(.txtGoirai_kokyaku_adr2, 2)
                            Else
                                ServiceBase.SetCursor(.txtGoirai_kokyaku_adr1, 2)
                            End If
                            Return False
                        End If

                    End With

                Case Ucl420107H02P01V01_Value_051.txtGoirai_mail1_adr.Id
                    With Ucl420107H02P01V01_Value_051
                        If CType(.txtGoirai_mail1_adr, TextBox).Text.Trim = String.Empty Then
                            ' A blank requester address is rejected only when
                            ' rdoGoirai_todokemail_kbn1 is enabled and checked. A non-blank one
                            ' goes through the same RelpaceProhibitionChar comparison as the
                            ' destination mail.
                            If .rdoGoirai_todokemail_kbn1.Enabled AndAlso _
                               CType(.rdoGoirai_todokemail_kbn1, System.Windows.Forms.RadioButton).Checked Then
                                'E0742019001 = {0}に誤りがあります。
                                MessageBox.Show(MessageManger.GetMessage(MLID.E0742019001, "ご依頼主メールアドレス"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If
                        ElseIf Not CType(.txtGoirai_mail1_adr, TextBox).Text.Trim.Equals(service.RelpaceProhibitionChar(CType(.txtGoirai_mail1_adr, TextBox).Text.Trim)) Then
                            MessageBox.Show(MessageManger.GetMessage(MLID.E0742019070, "ご依頼主メールアドレス"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End With

                Case Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku1_nm.Id
                    With Ucl420107H02P01V01_Value_051
                        ' Both requester name boxes must be enabled and blank for the
                        ' required-entry error.
                        If .txtGoirai_kokyaku1_nm.Enabled = True And .txtGoirai_kokyaku2_nm.Enabled = True And _
                            CType(.txtGoirai_kokyaku1_nm, TextBox).Text.Trim = String.Empty And CType(.txtGoirai_kokyaku2_nm, TextBox).Text.Trim = String.Empty Then
                            MessageBox.Show(MessageManger.GetMessage(MLID.E0742019030, "ご依頼主"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End With

                Case Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_adr1.Id
                    With Ucl420107H02P01V01_Value_051
                        ' The requester address fails only when all three boxes are enabled and
                        ' blank after trimming.
                        If .txtGoirai_kokyaku_adr1.Enabled = True And CType(.txtGoirai_kokyaku_adr1, TextBox).Text.Trim = String.Empty And _
                            .txtGoirai_kokyaku_adr2.Enabled = True And CType(.txtGoirai_kokyaku_adr2, TextBox).Text.Trim = String.Empty And _
                            .txtGoirai_kokyaku_adr3.Enabled = True And CType(.txtGoirai_kokyaku_adr3, TextBox).Text.Trim = String.Empty Then
                            MessageBox.Show(MessageManger.GetMessage(MLID.E0742019030, "住所"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End With
                Case Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_tel.Id
                    With Ucl420107H02P01V01_Value_051
                        ' Mirrors the destination phone case, with field3 as the switch, "1" as
                        ' the lookup argument and field4 choosing between txtKiji1_nm and the
                        ' requester boxes for the cursor.
                        Dim drSysControl As DataRow = T070SysControl.FindByPrimaryKey()

                        'システムコントロールマスタより 項目名:電話番号から読込 
                        If Not drSysControl Is Nothing Then
                            Dim CurrentMember As DataRow = T070MemberDic.GetCurrentComMemberInfo()
                            Dim telDic_use_kbn = DBHelper.GetString(CurrentMember("tel_dic_use_kbn"))
                            If DBHelper.GetString(drSysControl("field3")) = "1" And telDic_use_kbn = "1" Then
                                If CType(.txtGoirai_kokyaku_tel, TextBox).Text.Trim() <> "" Then
                                    If m_IsCheckGroup Then
                                        Return True
                                    End If

                                    Dim dtKokyaku As DataTable = T070CliMst.GetKokyakuDataByTel(CType(.txtGoirai_kokyaku_tel, TextBox).Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "1", Nothing)

                                    If dtKokyaku.Rows.Count <= 0 Then
                                        ' 顧客マスタ、郵便番号検索マスタに存在しない
                                        '郵便番号辞書変換を行う場合、
                                        '顧客マスターは電話番号が登録されていない場合にのみ行うようにする。
                                        If CType(.txtGoirai_kokyaku_tel, TextBox).Text.Trim <> String.Empty AndAlso Not m_IsCheckGroup Then
                                            Dim inTelCode As New TelCodeUtility.IN_REC_TYPE_AXS_STR
                                            Dim outTelcode As New TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                            inTelCode.Telno = CType(.txtGoirai_kokyaku_tel, TextBox).Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                            inTelCode.Tel_Eda = ""

                                            ' A return of 0 fills the requester postal code, first
                                            ' name and two address lines. Any other return accepts
                                            ' the field with no cursor move.
                                            If TelCodeUtility.TELCDCALL(inTelCode, outTelcode) = 0 Then
                                                CType(.txtGoirai_kokyaku_zip, MaskedTextBox).Text = outTelcode.Post_No
                                                CType(.txtGoirai_kokyaku1_nm, TextBox).Text = outTelcode.Name_Kj
                                                CType(.txtGoirai_kokyaku_adr1, TextBox).Text = outTelcode.Adrs1_Kj
                                                CType(.txtGoirai_kokyaku_adr2, TextBox).Text = outTelcode.Adrs2_Kj
                                            Else
                                                Return True
                                            End If
                                        End If
                                    Else
                                        ' 顧客マスタに存在する
                                        Dim Kokyaku As New T070CliMst.ProductRow
                                        Dim table As DataTable = dtKokyaku
                                        If table.Rows.Count > 0 Then
                                            Kokyaku = T070CliMst.ConvertDrToStructure(table.Rows(0))
                                            .SetKokyakuData(Kokyaku)
                                        End If
                                    End If

                                    ' field4 not "1" moves the cursor to txtKiji1_nm and returns
                                    ' False. Otherwise the cursor lands on the last filled
                                    ' requester box.
                                    If DBHelper.GetString(drSysControl("field4")) <> "1" Then
                                        ServiceBase.SetCursor(Ucl420107H02P01V01_Value_061.txtKiji1_nm, 1)
                                        Return False
                                    End If

                                    If CType(.txtGoirai_kokyaku1_nm, TextBox).Text <> "" Or CType(.txtGoirai_kokyaku2_nm, TextBox).Text <> "" Then

                                        If CType(.txtGoirai_kokyaku2_nm, TextBox).Text <> "" Then
                                            ServiceBase.SetCursor(.txtGoirai_kokyaku2_nm, 2)
                                        Else
                                            ServiceBase.SetCursor(.txtGoirai_kokyaku1_nm, 2)
                                        End If

                                    ElseIf CType(.txtGoirai_kokyaku_adr3, TextBox).Text <> "" Then
                                        ServiceBase.SetCursor(.txtGoirai_kokyaku_adr3, 2)
                                    ElseIf CType(.txtGoirai_kokyaku_adr2, TextBox).Text <> "" Then
                                        ServiceBase.SetCursor(.txtGoirai_kokyaku_adr2, 2)
                                    Else
                                        ServiceBase.SetCursor(.txtGoirai_kokyaku_adr1, 2)
                                    End If
                                    Return False
                                End If
                            End If
                        End If

                    End With


                ' The three date-related controls share this case. The allowed range is applied
                ' only to a non-blank txtHaisoyoteidd_ymd, while checkSoutatsuDate runs for all
                ' three unless the group flag skips the zone combo.
                Case Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.Id,
                     Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Id,
                     Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.Id

                    If argControl.Id = Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.Id _
                        And Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.Text.Trim <> "" Then
                        ' The range comes from the T070SigStgMst row with keys "59" and "1".
                        ' Without that row the range check is skipped and only checkSoutatsuDate
                        ' applies.
                        Dim pdr As DataRow = T070SigStgMst.FindByPrimaryKey("59", "1")
                        If Not pdr Is Nothing Then
                            Dim start_date As Integer = DBHelper.GetInt(pdr("CONSTANT01"))
                            Dim end_date As Integer = DBHelper.GetInt(pdr("CONSTANT02"))

                            Dim binMDTextBox As DateTime
                            If Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.Text.Trim <> String.Empty Then
                                With Ucl420107H02P01V01_Value_011
                                    ' Text with "/" is converted from Value as it is. Bare digits
                                    ' are first read as an Integer and formatted with
                                    ' "####/##/##", so yyyyMMdd becomes yyyy/MM/dd before
                                    ' conversion.
                                    If .txtHaisoyoteidd_ymd.Text.Contains("/") Then
                                        binMDTextBox = DBHelper.GetDateTime(.txtHaisoyoteidd_ymd.Value)
                                    Else
                                        binMDTextBox = DBHelper.GetDateTime(DBHelper.GetInt(.txtHaisoyoteidd_ymd.Value).ToString("####/##/##"))
                                    End If

                                End With

                            End If

                            ' The lower bound is today at midnight and the upper bound keeps the
                            ' current time of day, while a date parsed from eight digits carries
                            ' midnight. With CONSTANT01 = 3, the day exactly three days back is
                            ' accepted. With CONSTANT02 = 10, the day ten days ahead is still accepted.
                            If binMDTextBox < DateTime.Today.AddDays(-1 * start_date) Then
                                ' Both bounds report the same E0742019046 message, filled with
                                ' start_date and end_date, so the user sees the whole allowed
                                ' window whichever side was crossed.
                                MessageBox.Show(MessageManger.GetMessage(MLID.E0742019046, start_date.ToString, end_date.ToString), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If

                            If binMDTextBox > DateTime.Now.AddDays(end_date) Then
                                MessageBox.Show(MessageManger.GetMessage(MLID.E0742019046, start_date.ToString, end_date.ToString), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If
                        End If
                    End If

                    ' A group check accepts the zone combo here, while the two date boxes still go
                    ' through checkSoutatsuDate.
                    If m_IsCheckGroup AndAlso argControl.Id <> Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.Id _
                                            AndAlso argControl.Id <> Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Id _
                                            Then
                        Return True
                    End If

                    If Not checkSoutatsuDate(argControl) Then
                        Return False
                    End If


                ' The two txtKiji boxes have a case with no statements, so they reach the final
                ' Return True without any check.
                Case Ucl420107H02P01V01_Value_061.txtKiji1_nm.Id, _
                    Ucl420107H02P01V01_Value_061.txtKiji2_nm.Id


                Case Ucl420107H02P01V01_Value_021.txtSongaiyosyo_amn.Id
                    With Ucl420107H02P01V01_Value_021
                        '電子保証対応
                        If .rdoKakitome_security_sbt2.Checked Then
                            ' When rdoKakitome_security_sbt2 is checked, a blank or "0" amount is
                            ' rejected as a missing entry. The other branch allows blank and zero.
                            If .txtSongaiyosyo_amn.Text.Trim = "0" OrElse .txtSongaiyosyo_amn.Text.Trim = "" Then
                                MessageBox.Show(MessageManger.GetMessage(MLID.E0742019030, "損害要償額"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If
                            ' The limit is CONSTANT01 of the T070SigStgMst row ("56", "1").
                            ' Without that row the limit stays 0, so any positive amount is
                            ' rejected.
                            Dim pdr As DataRow = T070SigStgMst.FindByPrimaryKey("56", "1")
                            Dim usage_fee_amount_max As Decimal = 0
                            If Not pdr Is Nothing Then
                                usage_fee_amount_max = DBHelper.GetDecimal(pdr("CONSTANT01"))
                            End If
                            ' Decimal.Compare above 0 means strictly greater, so with a limit of
                            ' 500000 an entry of 500000 passes and 500001 fails with E0742019218.
                            If Decimal.Compare(DBHelper.GetDecimal(.txtSongaiyosyo_amn.Text), usage_fee_amount_max) > 0 Then
                                MessageBox.Show(MessageManger.GetMessage(MLID.E0742019218), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If
                        Else
                            ' Without rdoKakitome_security_sbt2 checked, the limit comes from the
                            ' row ("56", "11") instead, with the same strict comparison and the
                            ' same 0 limit when the row is absent.
                            Dim pdr As DataRow = T070SigStgMst.FindByPrimaryKey("56", "11")
                            Dim insurance_amount_max As Decimal = 0
                            If Not pdr Is Nothing Then
                                insurance_amount_max = DBHelper.GetDecimal(pdr("CONSTANT01"))
                            End If
                            If Decimal.Compare(DBHelper.GetDecimal(.txtSongaiyosyo_amn.Text), insurance_amount_max) > 0 Then
                                MessageBox.Show(MessageManger.GetMessage(MLID.E0742019218), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If
                        End If
                    End With
            End Select

            ' Every case that finishes without its own return, and every control Id not listed
            ' above, ends here and is accepted.
            Return True
        End Function

    End Class
End Namespace
