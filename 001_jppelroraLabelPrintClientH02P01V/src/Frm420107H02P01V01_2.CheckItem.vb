' Validates the form's entry controls one at a time. CheckItem receives a control, matches its Id
' against the form's fields, and returns True to accept the value or False to reject it, usually
' after an error box. Several branches go beyond plain checks: they look values up in master
' tables, fill nearby fields from a product, a customer record, a postal code or a phone lookup,
' and may open a dialog to pick a product or register a customer. The m_IsCheckGroup flag makes
' many branches return True early, skipping lookups, dialogs and auto-fill. The customer-key
' branches remember the last key they processed, so a found record is written into the view again
' only when the key changes.
Imports Byd.Connection
Imports C1.Win.C1FlexGrid
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility.KobetuSearchCriteria
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Common
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Const
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Interface
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.M11P01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity


Partial Public Class Frm420107H02P01V01_2
    Inherits BaseEntryForm

#Region "入力項目チェック"

    ''' <summary>
    ''' 入力項目チェック
    ''' </summary>
    ''' <param name="argControl"></param>
    ''' <returns>True:エラー無し False:エラーあり</returns>
    ''' <remarks>引数情報：渡されたコントロールオブジェクト</remarks>
    Protected Overrides Function CheckItem( _
           ByVal argControl As Z01I01V01.Controls.IControlEx) As Boolean

        ' Dispatches on the Id of the control being checked, one Case per field. A control whose
        ' Id matches no Case reaches the final Return True. Inside a Case the first failing rule
        ' returns, so later rules in that Case do not run. Several branches return False right
        ' after ServiceBase.SetCursor without showing any message; there the False goes with a
        ' cursor move, not with an error box.
        Select Case argControl.Id
            Case cmbTemplate.Id
                ' When m_IsCheckGroup is set the template is accepted with no check at all, so
                ' neither the lookup nor SetDefaultDetailData runs on that pass.
                If m_IsCheckGroup Then Return True
                ' An empty Text is rejected before the lookup, so the table is not searched for a
                ' blank template name.
                If cmbTemplate.Text = String.Empty Then
                    MessageBox.Show(Utility.MessageManger.GetMessage( _
                            "E0742019030", "テンプレート名称"), _
                           "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                ' The template must exist for the current member and PC. The key combines
                ' ComMemberID, ComPcID and the combo's SelectedValue read as a string, so text
                ' that matches no list item finds no row and is rejected just below.
                Dim dr As DataRow = T070DTplpcPlnTrxHer.FindByPrimaryKey(Configuration.SystemContext.ComMemberID, _
                                                                         Configuration.SystemContext.ComPcID, _
                                                                         DBHelper.GetString(cmbTemplate.SelectedValue))

                If dr Is Nothing Then
                    MessageBox.Show(Utility.MessageManger.GetMessage( _
                           "E0742019004", "テンプレート名称"), _
                          "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
                ' Default detail values are applied only after the template is confirmed, and
                ' focus then moves to the ship date box, so a rejected template leaves the detail
                ' fields as they were.
                SetDefaultDetailData()
                Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.SetFocus()
            Case Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Id
                With Ucl420107H02P01V01_Value_031
                    ' The required check and the limit check on the amount apply only while
                    ' rdoDaibiki_sbt1 is checked. Otherwise control goes straight to the
                    ' comparison of the amount with the tax amount further down.
                    If Ucl420107H02P01V01_Value_02_011.rdoDaibiki_sbt1.Checked() Then
                        Dim limit As Decimal = 0
                        ' A value of zero and a blank box are both rejected. The Trim test also
                        ' catches text made only of spaces.
                        If DBHelper.GetDecimal(.txtDaibiki_shinadai_kingaku.Text) = 0 OrElse .txtDaibiki_shinadai_kingaku.Text.Trim = String.Empty Then
                            MessageBox.Show(Utility.MessageManger.GetMessage( _
                                "E0742019001", "代引引換金額"), _
                                "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                        ' The ceiling comes from the settings table, with the key chosen by the
                        ' security radios: rdoKakitome_security_sbt2 first, then
                        ' rdoKakitome_security_sbt1, and a third key when neither is checked. If
                        ' the chosen row is missing, limit stays 0, so every nonzero amount fails
                        ' the comparison below.
                        If Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt2.Checked() Then
                            'セキュリティ：２
                            Dim tempRow As DataRow = T070SigStgMst.FindByPrimaryKey("56", "10")
                            If tempRow IsNot Nothing Then
                                limit = DBHelper.GetDecimal(tempRow("CONSTANT01"))
                            End If
                        ElseIf Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt1.Checked() Then
                            'セキュリティ：１
                            Dim tempRow As DataRow = T070SigStgMst.FindByPrimaryKey("56", "9")
                            If tempRow IsNot Nothing Then
                                limit = DBHelper.GetDecimal(tempRow("CONSTANT01"))
                            End If
                        Else
                            'セキュリティ：0
                            Dim tempRow As DataRow = T070SigStgMst.FindByPrimaryKey("56", "8")
                            If tempRow IsNot Nothing Then
                                limit = DBHelper.GetDecimal(tempRow("CONSTANT01"))
                            End If
                        End If
                        ' Only a strictly greater amount fails. Example: with CONSTANT01 read as
                        ' 300000, an amount of 300000 passes and 300001 is rejected.
                        If DBHelper.GetDecimal(.txtDaibiki_shinadai_kingaku.Text) > limit Then
                            MessageBox.Show(Utility.MessageManger.GetMessage( _
                            "E0742019054", "代引引換金額"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If

                    ' With both boxes blank there is nothing to compare and the field is accepted.
                    ' The And here does not short-circuit, so both Text properties are read in
                    ' every case.
                    If .txtDaibiki_shinadai_kingaku.Text = String.Empty And .txtDaibiki_shinashohizei_kingaku.Text = String.Empty Then
                        Return True
                    End If
                    ' The amount is read as Decimal for the limit check above but as Integer for
                    ' this comparison with the tax amount.
                    Dim kinngaku As Integer = DBHelper.GetInt(.txtDaibiki_shinadai_kingaku.Text)
                    Dim shohizeikinngaku As Integer = DBHelper.GetInt(.txtDaibiki_shinashohizei_kingaku.Text)
                    If kinngaku = 0 And shohizeikinngaku = 0 Then
                        Return True
                    End If
                    ' A zero amount skips the tax comparison in this branch. Example: amount 0
                    ' with tax 100 returns True here, while the tax box's own branch below
                    ' compares 100 > 0 and rejects the same pair.
                    If kinngaku = 0 Then
                        Return True
                    End If
                    ' Example: amount 1000 with tax 80 passes, amount 1000 with tax 1200 is
                    ' rejected, and equal values pass.
                    If shohizeikinngaku > kinngaku Then
                        MessageBox.Show(Utility.MessageManger.GetMessage( _
                            "E0742019024"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With
            ' Repeats the tail of the amount branch for the tax box, but without the zero-amount
            ' exit, so a tax amount with no goods amount is rejected here. This branch does not
            ' consult the cash-on-delivery radio or the limit.
            Case Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Id
                With Ucl420107H02P01V01_Value_031
                    If .txtDaibiki_shinadai_kingaku.Text = String.Empty And .txtDaibiki_shinashohizei_kingaku.Text = String.Empty Then
                        Return True
                    End If
                    Dim kinngaku As Integer = DBHelper.GetInt(.txtDaibiki_shinadai_kingaku.Text)
                    Dim shohizeikinngaku As Integer = DBHelper.GetInt(.txtDaibiki_shinashohizei_kingaku.Text)
                    If kinngaku = 0 And shohizeikinngaku = 0 Then
                        Return True
                    End If
                    If shohizeikinngaku > kinngaku Then
                        MessageBox.Show(Utility.MessageManger.GetMessage( _
                            "E0742019024"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With
            Case Ucl420107H02P01V01_Value_07_011.txtShohin_nm.Id
                ' 品名ファンカーション反転戻るのためのチェック
                Dim ucl07_01 As ucl420107H02P01V01_Value_07_01 = Ucl420107H02P01V01_Value_07_011
                ' During a group check, a name that still equals the stored shohin_nm was already
                ' resolved by an earlier pass, so the lookup and any dialog are skipped. The
                ' lookups below write shohin_nm.
                If m_IsCheckGroup Then
                    If ucl07_01.shohin_nm = ucl07_01.txtShohin_nm.Text Then
                        Return True
                    End If
                End If

                With Ucl420107H02P01V01_Value_07_011
                    ' Clearing the name clears the whole product view and accepts the field.
                    If .txtShohin_nm.Text.Trim = String.Empty Then
                        .ClearView()
                        Return True
                    End If

                    Dim dtShohinNmData As DataTable
                    ' GetShohinDataFromName returns the products found for the typed name, and the
                    ' row count picks one of three paths: none, exactly one, or several.
                    dtShohinNmData = Entity.T070PdtMst.GetShohinDataFromName(.txtShohin_nm.Text)
                    ' No product found: the product fields are cleared but the typed text is kept
                    ' in shohin_nm, so a later group check on the same text skips the lookup. The
                    ' field is accepted as free text.
                    If dtShohinNmData.Rows.Count <= 0 Then
                        .ClearValue()
                        .shohin_nm = .txtShohin_nm.Text
                    End If
                    If dtShohinNmData.Rows.Count > 0 Then
                        ' 商品マスタ詳細に存在するか
                        Dim structProduct As Entity.T070PdtMst.ProductRow
                        Dim drow As DataRow
                        '定型外サイズが設定されているかをチェック
                        If dtShohinNmData.Rows.Count = 1 Then
                            structProduct = Entity.T070PdtMst.GetPostRow(dtShohinNmData.Rows(0))
                            Ucl420107H02P01V01_Value_07_011.shohin_nm = structProduct.shohin_nm
                            ' A match with no row from FindByPrimaryKeyNotSetShohin is accepted
                            ' with only its name stored. SetValue is not called, so the other
                            ' product fields keep their current values.
                            drow = T070PdtMst.FindByPrimaryKeyNotSetShohin(structProduct.shohin_cd, Nothing)

                            If drow Is Nothing Then
                                Ucl420107H02P01V01_Value_07_011.shohin_nm = structProduct.shohin_nm
                                Return True
                            End If
                            ' SetValue fills the product fields before the price check, so a price
                            ' that is then rejected leaves them filled.
                            .SetValue(structProduct)

                            ' Unit price times quantity must fit in an Integer, whose maximum is
                            ' 2147483647. Example: price 3000000 with quantity 1000 gives
                            ' 3000000000, which is over the limit and rejected.
                            Dim price As Decimal = DBHelper.GetDecimal(structProduct.shohin_tanka) * DBHelper.GetDecimal(structProduct.shohin_suryo)
                            '商品単価×商品数量の桁チェック
                            If DBHelper.GetDecimal(price) > 2147483647D Then
                                MessageBox.Show(Utility.MessageManger.GetMessage("E0742019217"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If

                            ' InitShohinNm runs only after the product is applied and the price
                            ' check passes.
                            service.InitShohinNm(structProduct)
                        Else
                            ' With several matches, the selection dialog opens only when no
                            ' product code is set yet. If shohin_cd already holds a code, the
                            ' field is accepted unchanged. If the dialog is not closed with OK,
                            ' nothing is applied and the field is accepted.
                            If .shohin_cd = String.Empty Then
                                Dim ucl420104H05P10V01 As New SubPdtMstForm()
                                If ucl420104H05P10V01.showSubDialog(structProduct, .txtShohin_nm.Text) = Windows.Forms.DialogResult.OK Then
                                    .SetValue(structProduct)

                                    ' Same Integer-range check as the single-match path, applied
                                    ' to the product returned through the dialog.
                                    Dim price As Decimal = DBHelper.GetDecimal(structProduct.shohin_tanka) * DBHelper.GetDecimal(structProduct.shohin_suryo)
                                    '商品単価×商品数量の桁チェック
                                    If DBHelper.GetDecimal(price) > 2147483647D Then
                                        MessageBox.Show(Utility.MessageManger.GetMessage("E0742019217"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        Return False
                                    End If

                                    service.InitShohinNm(structProduct)
                                End If
                            End If
                        End If
                    End If
                End With
            Case Ucl420107H02P01V01_Value_07_011.txtShohin_jyuryo_amn.Id
                ' The mail kind code comes from the first checked radio, tested in the order 1, 2,
                ' 3, 5, 6, 7, 8, 9. No radio is tested for 4. With none checked, Kbn stays empty
                ' and is passed to IsAvailableJuryo as it is.
                Dim Kbn As String = String.Empty
                If Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt1.Checked Then
                    Kbn = "1"
                ElseIf Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt2.Checked Then
                    Kbn = "2"
                ElseIf Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt3.Checked Then
                    Kbn = "3"
                ElseIf Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt5.Checked Then
                    Kbn = "5"
                ElseIf Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt6.Checked Then
                    Kbn = "6"
                ElseIf Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt7.Checked Then
                    Kbn = "7"
                ElseIf Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt8.Checked Then
                    Kbn = "8"
                ElseIf Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt9.Checked Then
                    Kbn = "9"
                End If


                ' Sort is "1" when chkTeikeigaiKikakugai_Flg is checked and "0" otherwise. It goes
                ' to IsAvailableJuryo together with the kind code and the weight.
                Dim Sort As String = "0"
                If Ucl420107H02P01V01_Value_07_011.chkTeikeigaiKikakugai_Flg.Checked Then
                    Sort = "1"
                End If

                ' Commas are removed before conversion, so "1,250" is read as 1250. A value the
                ' helper treats as null becomes 0 through its default argument.
                Dim jyuryoAmn As Long = Utility.Core.ReplaceNullValueAsLong(Ucl420107H02P01V01_Value_07_011.txtShohin_jyuryo_amn.Text.Replace(",", String.Empty), 0)
                Dim nxjyuryoAmn As Long = 0
                ' nxjyuryoAmn starts at 0 and is passed along with the weight; nothing here reads
                ' it after the call. A False result rejects the weight with message E0742019054,
                ' which names the allowed weight.
                If ServiceBase.IsAvailableJuryo(Kbn, jyuryoAmn, nxjyuryoAmn, Sort) = False Then

                    Dim msg As String = Utility.MessageManger.GetMessage("E0742019054", "入力可能な重量")

                    MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, _
                                    MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

                    Return False
                End If
                ' Sort is tested again after IsAvailableJuryo, and the checkbox is set whenever
                ' Sort is "1" at this point.
                If Sort = "1" Then
                    Ucl420107H02P01V01_Value_07_011.chkTeikeigaiKikakugai_Flg.Checked = True
                End If
            Case Ucl420107H02P01V01_Value_04_011.txtTodoke_kokyaku_zip.Id
                With Ucl420107H02P01V01_Value_04_011
                    'お届け先顧客ビューの郵便番号
                    If .txtTodoke_kokyaku_zip.Enabled And .txtTodoke_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "") = String.Empty Then
                        .txtTodoke_kokyaku_zip.BeginInvoke( _
                        New MethodInvoker(AddressOf _
                                          ShowPostalCodeRequiredMessage))
                        Return False
                    End If
                    ' Example: "12_-____" strips to "12", whose length of 2 is below 3, so it is
                    ' rejected. A disabled box skips both this check and the required check above.
                    If .txtTodoke_kokyaku_zip.Enabled And (.txtTodoke_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "").Length < 3) Then
                        .txtTodoke_kokyaku_zip.BeginInvoke( _
                        New MethodInvoker(AddressOf _
                                          ShowPostalCodeLengthMessage))
                        Return False
                    End If
                    Dim todokeZip As String = String.Empty
                    If .chkTodoke_kyokudome_kbn.Checked Then
                        todokeZip = .todoke_kyokudome_zip
                    Else
                        todokeZip = .txtTodoke_kokyaku_zip.Text.Trim()
                    End If

                    ' updateShiwakeInformation runs before the master check and the date check, so
                    ' it also receives a code that is then rejected.
                    .updateShiwakeInformation(todokeZip)

                    '[郵便番号]がマスタチェック
                    If m_IsCheckGroup OrElse .txtTodoke_kokyaku_zip.Value.ToString().Replace("-", "").Replace("_", "").Length = 7 Then
                        Dim dt As DataTable = Z01I01V01.Entity.T021PostalCodeList.SelectDataFromPostalCode(.txtTodoke_kokyaku_zip.Value.ToString().Replace("-", "").Replace("_", ""))
                        If (dt.Rows.Count = 0) And (.txtTodoke_kokyaku_zip.Text.Trim().Replace("-", "").Replace("_", "") <> String.Empty) Then
                            Dim errMsg As String = MessageManger.GetMessage("E0742019216", "郵便番号")
                            MessageBox.Show(errMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If


                    ' checkSoutatsuDate runs once the postal code has passed the master check and
                    ' before auto-fill. If it returns False, the postal code field is rejected.
                    If checkSoutatsuDate() = False Then
                        Return False
                    End If

                    '[自動補完]
                    If m_IsCheckGroup Then Return True
                    Dim postNum As String = .txtTodoke_kokyaku_zip.Value.ToString().Replace("-", "").Replace("_", "")
                    Dim oPostal As Entity.T021PostalCodeList.PostalRow = Nothing
                    ' An empty code can reach this point, because a disabled box skips the
                    ' required and length checks above. It is accepted without auto-fill.
                    If postNum = String.Empty Then
                        Return True
                    End If
                    ' ConvertZipToJis resolves the code into a postal row. Its PslNum replaces the
                    ' typed text only when it is not empty, and the row then fills the three
                    ' address boxes and both name boxes through SetAddressData.
                    oPostal = JISUtility.ConvertZipToJis(.txtTodoke_kokyaku_zip.Value.ToString().Replace("-", "").Replace("_", ""))
                    '顧客郵便番号：
                    If oPostal.PslNum <> String.Empty Then
                        .txtTodoke_kokyaku_zip.Text = oPostal.PslNum
                    End If

                    ' 住所（市区町村･町域）※ふりがな付き
                    ' 住所（番地）※ふりがな付き
                    ' 社名（1行目）※ふりがな付き
                    ' 社名（2行目）※ふりがな付き
                    ServiceBase.SetAddressData(oPostal, .txtTodoke_kokyaku_adr1, .txtTodoke_kokyaku_adr2, .txtTodoke_kokyaku_adr3, _
                                               .txtTodoke_kokyaku1_nm, .txtTodoke_kokyaku2_nm)
                    If m_IsCheckGroup Then Return True

                    'システムコントロールマスタの内容を取得します。
                    Dim drData As DataRow = Entity.T070SysControl.FindByPrimaryKey()
                    '官製システムコントロールマスタが設定されていないか
                    '非設定の場合、移動処理を次項目へ移行する
                    If Not drData Is Nothing Then
                        ' With a system control row present, the cursor goes to the first filled
                        ' box in this order: txtTodoke_kokyaku2_nm, txtTodoke_kokyaku1_nm, adr3,
                        ' adr2, and adr1 as the fallback. The field then returns False. Without a
                        ' system control row the cursor is not moved and the field is accepted at
                        ' the end of the method.
                        If Not (.txtTodoke_kokyaku1_nm.Text = "") Or Not (.txtTodoke_kokyaku2_nm.Text = "") Then
                            '「[社名、決別）（１または２行目）」が未入力でない場合で、[社名（２行目）]が未入力でない
                            If .txtTodoke_kokyaku2_nm.Text <> "" Then
                                '[社名（２行目）][あて先]
                                ServiceBase.SetCursor(.txtTodoke_kokyaku2_nm, 2)
                            Else
                                '[社名（１行目）][あて先]
                                ServiceBase.SetCursor(.txtTodoke_kokyaku1_nm, 2)
                            End If
                        ElseIf .txtTodoke_kokyaku_adr3.Text <> "" Then
                            '「[社名（１行目）]、[社名（２行目）]両方とも入力なしの場合で、[住所（番地）]」が未入力でない場合
                            '[住所（番地）][あて先合]
                            ServiceBase.SetCursor(.txtTodoke_kokyaku_adr3, 2)
                        ElseIf .txtTodoke_kokyaku_adr2.Text <> "" Then
                            '「[住所（番地）]」が未入力の場合「[住所（町域））」が未入力でない場合
                            '[住所（町域）][あて先合]
                            ServiceBase.SetCursor(.txtTodoke_kokyaku_adr2, 2)
                        Else
                            '[住所（市区町村））][あて先合]
                            ServiceBase.SetCursor(.txtTodoke_kokyaku_adr1, 2)
                        End If

                        Return False
                    End If

                End With
            Case Ucl420107H02P01V01_Value_04_011.txtTodoke_kokyaku_tel.Id
                With Ucl420107H02P01V01_Value_04_011
                    ' The phone lookup runs only when a system control row exists, its field6 is
                    ' "1", and the current member's tel_dic_use_kbn is "1". In every other case
                    ' the phone field is accepted with no lookup.
                    Dim drData As DataRow = Entity.T070SysControl.FindByPrimaryKey()
                    If Not drData Is Nothing Then
                        If DBHelper.GetString(drData("field6")) = "1" Then
                            Dim drMemberInfo As DataRow = Entity.T070MemberDic.GetCurrentComMemberInfo()
                            Dim telKbn As String = DBHelper.GetString(drMemberInfo("tel_dic_use_kbn"))

                            If DBHelper.GetString(drData("field6")) = "1" And telKbn = "1" Then

                                ' A group check accepts the phone field before any lookup or
                                ' auto-fill.
                                If m_IsCheckGroup Then Return True
                                Dim dtTodokeKokyakuData As DataTable
                                ' Parentheses and dashes are removed first, so "(12)345-678" is
                                ' searched as "12345678". The "2" passed here is the customer kind
                                ' used throughout the お届け先 branches; the ご依頼主 branches pass "1".
                                dtTodokeKokyakuData = Entity.T070CliMst.GetKokyakuDataByTel(.txtTodoke_kokyaku_tel.Text.Trim().Replace("(", "").Replace(")", "").Replace("-", ""), "2", Nothing)

                                If dtTodokeKokyakuData.Rows.Count <= 0 Then
                                    ' 顧客郵便辞書に存在するか
                                    If .txtTodoke_kokyaku_tel.Text.Trim() <> String.Empty Then
                                        If (m_IsCheckGroup = False) Then


                                            ' Only Telno carries the number; Tel_Eda is sent
                                            ' empty.
                                            Dim inRecTypeAxsStr As New TelCodeUtility.IN_REC_TYPE_AXS_STR
                                            Dim outRecTypeAxsStr As New TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                            inRecTypeAxsStr.Telno = .txtTodoke_kokyaku_tel.Text.Trim().Replace("(", "").Replace(")", "").Replace("-", "")
                                            inRecTypeAxsStr.Tel_Eda = ""

                                            Dim intRetCd As Integer = TelCodeUtility.TELCDCALL(inRecTypeAxsStr, outRecTypeAxsStr)

                                            If intRetCd = 0 Then
                                                .txtTodoke_kokyaku_zip.Text = outRecTypeAxsStr.Post_No
                                                .txtTodoke_kokyaku1_nm.Text = outRecTypeAxsStr.Name_Kj
                                                .txtTodoke_kokyaku_adr1.Text = outRecTypeAxsStr.Adrs1_Kj
                                                .txtTodoke_kokyaku_adr2.Text = outRecTypeAxsStr.Adrs2_Kj
                                            Else
                                                Return True
                                            End If
                                        End If
                                    End If
                                Else
                                    ' When several customers share the number, only the first row
                                    ' is applied.
                                    Dim tempRow As Entity.T070CliMst.ProductRow = Nothing
                                    If dtTodokeKokyakuData.Rows.Count > 0 Then
                                        tempRow = Entity.T070CliMst.ConvertDrToStructure(dtTodokeKokyakuData.Rows(0))
                                        .SetKokyakuData(tempRow)
                                    End If
                                End If
                                ' field7 picks where the cursor goes next. Any value but "1" sends
                                ' it to txtGoirai_kokyaku_key_cd with mode 1. "1" places it on the
                                ' first filled recipient box, in the same order as the postal-code
                                ' branch. Both paths return False.
                                If DBHelper.GetString(drData("field7")) <> "1" Then

                                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_05_011.txtGoirai_kokyaku_key_cd, 1)
                                    Return False
                                Else

                                    If Not (.txtTodoke_kokyaku1_nm.Text = "") Or Not (.txtTodoke_kokyaku2_nm.Text = "") Then
                                        '「[社名、決別）（１または２行目）」が未入力でない場合で、[社名（２行目）]が未入力でない
                                        If .txtTodoke_kokyaku2_nm.Text <> "" Then
                                            '[社名（２行目）][あて先]
                                            ServiceBase.SetCursor(.txtTodoke_kokyaku2_nm, 2)
                                        Else
                                            '[社名（１行目）][あて先]
                                            ServiceBase.SetCursor(.txtTodoke_kokyaku1_nm, 2)
                                        End If
                                    ElseIf .txtTodoke_kokyaku_adr3.Text <> "" Then
                                        '「[社名（１行目）]、[社名（２行目）]両方とも入力なしの場合で、[住所（番地）]」が未入力でない場合
                                        '[住所（番地）][あて先合]
                                        ServiceBase.SetCursor(.txtTodoke_kokyaku_adr3, 2)
                                    ElseIf .txtTodoke_kokyaku_adr2.Text <> "" Then
                                        '「[住所（番地）]」が未入力の場合「[住所（町域））」が未入力でない場合
                                        '[住所（町域）][あて先合]
                                        ServiceBase.SetCursor(.txtTodoke_kokyaku_adr2, 2)
                                    Else
                                        '[住所（市区町村））][あて先合]
                                        ServiceBase.SetCursor(.txtTodoke_kokyaku_adr1, 2)
                                    End If
                                    Return False
                                End If
                            End If
                        End If
                    End If
                End With
            Case Ucl420107H02P01V01_Value_04_011.txtTodoke_kokyaku_adr1.Id
                With Ucl420107H02P01V01_Value_04_011
                    ' The error is raised only if all three address boxes are enabled and all are
                    ' blank after trimming. One disabled box or one filled box lets the field
                    ' pass.
                    If .txtTodoke_kokyaku_adr1.Enabled And .txtTodoke_kokyaku_adr1.Text.Trim() = String.Empty _
                        And .txtTodoke_kokyaku_adr2.Enabled And .txtTodoke_kokyaku_adr2.Text.Trim() = String.Empty _
                        And .txtTodoke_kokyaku_adr3.Enabled And .txtTodoke_kokyaku_adr3.Text.Trim() = String.Empty Then
                        MessageBox.Show(Utility.MessageManger.GetMessage( _
                            "E0742019030", "住所"), _
                           "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With
            Case Ucl420107H02P01V01_Value_04_011.txtTodoke_kokyaku1_nm.Id
                With Ucl420107H02P01V01_Value_04_011
                    ' Both name lines must be enabled and blank for the error. Text in either
                    ' line, or a disabled line, lets the field pass.
                    If .txtTodoke_kokyaku1_nm.Enabled And .txtTodoke_kokyaku2_nm.Enabled And .txtTodoke_kokyaku1_nm.Text.Trim() = String.Empty _
                        And .txtTodoke_kokyaku2_nm.Text.Trim() = String.Empty Then
                        MessageBox.Show(Utility.MessageManger.GetMessage( _
                            "E0742019030", "お届け先"), _
                           "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With
            Case Ucl420107H02P01V01_Value_04_011.txtTodoke_kokyaku_key_cd.Id
                With Ucl420107H02P01V01_Value_04_011
                    ' A blank customer key is accepted with no lookups, and
                    ' LastTodoke_kokyaku_key_cd keeps its previous value.
                    If .txtTodoke_kokyaku_key_cd.Text.Trim = String.Empty Then
                        Return True
                    End If

                    ' isEqualTodoke_kokyaku_key_cd becomes True when the trimmed key differs from
                    ' the last processed key, and the new key is stored at once. A found master
                    ' record is written into the view below only when this flag is True, so
                    ' checking an unchanged key again does not overwrite edits made after the
                    ' first fill.
                    Dim isEqualTodoke_kokyaku_key_cd As Boolean = False
                    If .txtTodoke_kokyaku_key_cd.Text.Trim <> LastTodoke_kokyaku_key_cd.Trim Then
                        LastTodoke_kokyaku_key_cd = .txtTodoke_kokyaku_key_cd.Text
                        isEqualTodoke_kokyaku_key_cd = True
                    End If

                    Dim drSysControl As DataRow = Entity.T070SysControl.FindByPrimaryKey()
                    Dim dtTodokeKokyakuData As DataTable
                    ' The customer master is searched by key for kind "2" before the mode is
                    ' known. Both modes below share this result, and it may be refreshed after a
                    ' registration dialog.
                    dtTodokeKokyakuData = Entity.T070CliMst.GetKokyakuData(.txtTodoke_kokyaku_key_cd.Text.Trim, "2")
                    '官製システムコントロールマスタが設定されていないか
                    '非設定の場合、移動処理を次項目へ移行する
                    If Not drSysControl Is Nothing Then
                        Dim drMemberInfo As DataRow = Entity.T070MemberDic.GetCurrentComMemberInfo()
                        Dim telKbn As String = DBHelper.GetString(drMemberInfo("tel_dic_use_kbn"))

                        ' Two modes follow. With field5 = "1" and the member's tel_dic_use_kbn =
                        ' "1", a key missing from the master is also tried as a phone number,
                        ' first in the customer master and then through TELCDCALL, before
                        ' registration is offered. Otherwise a missing key goes straight to the
                        ' registration offer.
                        If DBHelper.GetString(drSysControl("field5")) = "1" And telKbn = "1" Then

                            If dtTodokeKokyakuData.Rows.Count <= 0 Then

                                ' 顧客郵便辞書
                                Dim dtKokyakuData As DataTable
                                ' 顧客マスタ（顧客郵便辞書）　存在 
                                ' 顧客マスタに存在するか
                                dtKokyakuData = Entity.T070CliMst.GetKokyakuDataByTel(.txtTodoke_kokyaku_key_cd.Text.Trim().Replace("(", "").Replace(")", "").Replace("-", ""), "2", Nothing)

                                If dtKokyakuData.Rows.Count <= 0 Then
                                    If .txtTodoke_kokyaku_key_cd.Text.Trim() <> String.Empty Then
                                        If (m_IsCheckGroup = False) Then
                                            ' The key is sent to TELCDCALL with the same stripping
                                            ' of parentheses and dashes as the master search
                                            ' above.
                                            Dim inRecTypeAxsStr As New TelCodeUtility.IN_REC_TYPE_AXS_STR
                                            Dim outRecTypeAxsStr As New TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                            inRecTypeAxsStr.Telno = .txtTodoke_kokyaku_key_cd.Text.Trim().Replace("(", "").Replace(")", "").Replace("-", "")
                                            inRecTypeAxsStr.Tel_Eda = ""
                                            Dim intRetCd As Integer = TelCodeUtility.TELCDCALL(inRecTypeAxsStr, outRecTypeAxsStr)
                                            ' Registration is offered only when TELCDCALL fails.
                                            ' When it succeeds here its output is not applied;
                                            ' control passes the mode blocks to the lookup chain
                                            ' further down, which searches by phone again and
                                            ' calls TELCDCALL again to fill the fields.
                                            If intRetCd <> 0 Then
                                                ' field13 = "1" enables the registration prompt. Any
                                                ' other value accepts the unknown key as it is, and
                                                ' so does Cancel on the prompt.
                                                If DBHelper.GetString(drSysControl("field13")) = "1" Then
                                                    ' メッセージを表示
                                                    Dim msg As String
                                                    msg = Z01I01V01.Utility.MessageManger.GetMessage("I0742010009", _
                                                                                                     "お届け先")
                                                    '登録してもよろしいですか？
                                                    Dim result As DialogResult
                                                    result = MessageBox.Show(msg, "情報", MessageBoxButtons.OKCancel, _
                                                                             MessageBoxIcon.Information)
                                                    If result = DialogResult.Cancel Then
                                                        Return True
                                                    End If

                                                    ' お届け先(顧客在リ)の設定
                                                    Dim form As New Frm420107M11P01V01(1)

                                                    ' The registration form is prefilled from the
                                                    ' current recipient boxes, with Kokyaku_otodoke_sbt
                                                    ' set and Kokyaku_sbt_Enabled turned off.
                                                    form.Kokyaku_otodoke_sbt = True
                                                    form.Kokyaku_key_cd = .txtTodoke_kokyaku_key_cd.Text
                                                    form.Kokyaku1_nm = .txtTodoke_kokyaku1_nm.Text
                                                    form.Kokyaku2_nm = .txtTodoke_kokyaku2_nm.Text
                                                    form.Keisho_kbn = DBHelper.GetString(.cmbTodoke_keisho_kbn.SelectedValue)
                                                    form.Kokyaku_zip = .txtTodoke_kokyaku_zip.Text
                                                    form.Kokyaku_adr1 = .txtTodoke_kokyaku_adr1.Text
                                                    form.Kokyaku_adr2 = .txtTodoke_kokyaku_adr2.Text
                                                    form.Kokyaku_adr3 = .txtTodoke_kokyaku_adr3.Text
                                                    form.Kokyaku_tel = .txtTodoke_kokyaku_tel.Text
                                                    form.Mail1_adr = .txtTodoke_mail1_adr.Text
                                                    form.Kokyaku_sbt_Enabled = False


                                                    'メール辞書 元に戻すの為に、解放処理
                                                    SearchJisBridge.ShrJIS_FinZip()
                                                    ' The address search engine is shut down before the
                                                    ' registration dialog opens and restarted after it
                                                    ' closes. The restart comes before the Cancel test,
                                                    ' so it runs however the dialog ends. A restart that
                                                    ' returns -1 throws ApplicationException instead of
                                                    ' returning False.
                                                    SearchJisBridge.ShrJIS_FinJis()
                                                    SearchJisBridge.ShrJIS_EndZip()
                                                    Dim dataTable As New DataTable
                                                    Dim dialog As System.Windows.Forms.DialogResult = form.showSubDialog(dataTable)
                                                    'メール辞書 元に戻す
                                                    If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                                                        Throw New ApplicationException("住所検索エンジン起動エラー")
                                                    End If

                                                    If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                                                        Throw New ApplicationException("住所検索エンジン起動エラー")
                                                    End If
                                                    If dialog = DialogResult.Cancel Then
                                                        Return True
                                                    End If

                                                    ' After a confirmed dialog the key counts as
                                                    ' changed, so a record found below is applied even
                                                    ' when the key text matches
                                                    ' LastTodoke_kokyaku_key_cd.
                                                    isEqualTodoke_kokyaku_key_cd = True
                                                    ' The dialog reports its result through dataTable.
                                                    ' If the first row's Kokyaku_key_cd is empty, that
                                                    ' row is written into the view directly. Otherwise
                                                    ' its key replaces the typed key and the master is
                                                    ' searched again, so the later block applies the
                                                    ' record. An empty table rejects the field.
                                                    If dataTable.Rows.Count > 0 Then

                                                        .txtTodoke_kokyaku_key_cd.Text = DBHelper.GetString(dataTable.Rows(0)("Kokyaku_key_cd"))

                                                        If .txtTodoke_kokyaku_key_cd.Text = String.Empty Then    '新規で保存場合
                                                            Dim tempRow As Entity.T070CliMst.ProductRow = Nothing
                                                            tempRow = Entity.T070CliMst.ConvertDrToStructure(dataTable.Rows(0))
                                                            .SetKokyakuData(tempRow)
                                                        Else
                                                            dtTodokeKokyakuData = Entity.T070CliMst.GetKokyakuData(.txtTodoke_kokyaku_key_cd.Text.Trim, "2")
                                                        End If
                                                    Else
                                                        Return False
                                                    End If
                                                Else
                                                    Return True
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            ' Without the phone-dictionary mode, a key missing from the master
                            ' goes straight to the same prompt and registration dialog as above,
                            ' with the same engine shutdown and restart around it.
                            If dtTodokeKokyakuData.Rows.Count <= 0 Then
                                If DBHelper.GetString(drSysControl("field13")) = "1" Then
                                    ' メッセージを表示
                                    Dim msg As String
                                    msg = Z01I01V01.Utility.MessageManger.GetMessage("I0742010009", _
                                                                                     "お届け先")
                                    '登録してもよろしいですか？
                                    Dim result As DialogResult
                                    result = MessageBox.Show(msg, "情報", MessageBoxButtons.OKCancel, _
                                                             MessageBoxIcon.Information)
                                    If result = DialogResult.Cancel Then
                                        Return True
                                    End If

                                    ' お届け先(顧客在リ)の設定
                                    Dim form As New Frm420107M11P01V01(1)

                                    form.Kokyaku_otodoke_sbt = True
                                    form.Kokyaku_key_cd = .txtTodoke_kokyaku_key_cd.Text
                                    form.Kokyaku1_nm = .txtTodoke_kokyaku1_nm.Text
                                    form.Kokyaku2_nm = .txtTodoke_kokyaku2_nm.Text
                                    form.Keisho_kbn = DBHelper.GetString(.cmbTodoke_keisho_kbn.SelectedValue)
                                    form.Kokyaku_zip = .txtTodoke_kokyaku_zip.Text
                                    form.Kokyaku_adr1 = .txtTodoke_kokyaku_adr1.Text
                                    form.Kokyaku_adr2 = .txtTodoke_kokyaku_adr2.Text
                                    form.Kokyaku_adr3 = .txtTodoke_kokyaku_adr3.Text
                                    form.Kokyaku_tel = .txtTodoke_kokyaku_tel.Text
                                    form.Mail1_adr = .txtTodoke_mail1_adr.Text
                                    form.Kokyaku_sbt_Enabled = False
                                    'メール辞書 元に戻すの為に、解放処理
                                    SearchJisBridge.ShrJIS_FinZip()
                                    SearchJisBridge.ShrJIS_FinJis()
                                    SearchJisBridge.ShrJIS_EndZip()
                                    Dim dataTable As New DataTable
                                    Dim dialog As System.Windows.Forms.DialogResult = form.showSubDialog(dataTable)
                                    'メール辞書 元に戻す
                                    If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                                        Throw New ApplicationException("住所検索エンジン起動エラー")
                                    End If
                                    If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                                        Throw New ApplicationException("住所検索エンジン起動エラー")
                                    End If
                                    If dialog = DialogResult.Cancel Then
                                        Return True
                                    End If

                                    isEqualTodoke_kokyaku_key_cd = True
                                    If dataTable.Rows.Count > 0 Then

                                        .txtTodoke_kokyaku_key_cd.Text = DBHelper.GetString(dataTable.Rows(0)("Kokyaku_key_cd"))

                                        If .txtTodoke_kokyaku_key_cd.Text = String.Empty Then    '新規で保存場合
                                            Dim tempRow As Entity.T070CliMst.ProductRow = Nothing
                                            tempRow = Entity.T070CliMst.ConvertDrToStructure(dataTable.Rows(0))
                                            .SetKokyakuData(tempRow)
                                        Else
                                            dtTodokeKokyakuData = Entity.T070CliMst.GetKokyakuData(.txtTodoke_kokyaku_key_cd.Text.Trim, "2")
                                        End If
                                    Else
                                        Return False
                                    End If
                                Else
                                    Return True
                                End If
                            End If
                        End If

                        ' A group check stops here, after any registration dialog but before
                        ' master data is written into the view.
                        If m_IsCheckGroup Then Return True

                        ' 顧客マスタ（お届け先）に存在 
                        If dtTodokeKokyakuData.Rows.Count > 0 Then    '「お届け先（顧客在マ検索件数」が1件の場合
                            Dim structKokyakuData As Entity.T070CliMst.ProductRow = Nothing
                            structKokyakuData = Entity.T070CliMst.ConvertDrToStructure(dtTodokeKokyakuData.Rows(0))
                            If isEqualTodoke_kokyaku_key_cd Then
                                LastTodoke_kokyaku_key_cd = .txtTodoke_kokyaku_key_cd.Text
                                .SetKokyakuData(structKokyakuData)
                            End If
                        Else
                            ' 顧客郵便辞書
                            Dim dtKokyakuData As DataTable

                            ' No master hit: the key is tried as a phone number in the customer
                            ' master, then through TELCDCALL. A TELCDCALL failure accepts the
                            ' field without moving the cursor.
                            dtKokyakuData = Entity.T070CliMst.GetKokyakuDataByTel(.txtTodoke_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "2", Nothing)

                            If dtKokyakuData.Rows.Count <= 0 Then
                                ' 顧客マスタ（顧客郵便辞書）　存在 
                                ' 顧客マスタに存在するか
                                If .txtTodoke_kokyaku_key_cd.Text.Trim() <> String.Empty Then
                                    If (m_IsCheckGroup = False) Then
                                        Dim inRecTypeAxsStr As New TelCodeUtility.IN_REC_TYPE_AXS_STR
                                        Dim outRecTypeAxsStr As New TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                        inRecTypeAxsStr.Telno = .txtTodoke_kokyaku_key_cd.Text.Trim().Replace("(", "").Replace(")", "").Replace("-", "")
                                        inRecTypeAxsStr.Tel_Eda = ""
                                        Dim intRetCd As Integer = TelCodeUtility.TELCDCALL(inRecTypeAxsStr, outRecTypeAxsStr)
                                        If intRetCd = 0 Then
                                            .txtTodoke_kokyaku_zip.Text = outRecTypeAxsStr.Post_No
                                            .txtTodoke_kokyaku1_nm.Text = outRecTypeAxsStr.Name_Kj
                                            .txtTodoke_kokyaku_adr1.Text = outRecTypeAxsStr.Adrs1_Kj
                                            .txtTodoke_kokyaku_adr2.Text = outRecTypeAxsStr.Adrs2_Kj
                                        Else
                                            Return True
                                        End If
                                    End If
                                End If
                            Else
                                '検索ヒットした最初のデータをセットします。
                                Dim structKokyakuData As Entity.T070CliMst.ProductRow = Nothing
                                structKokyakuData = Entity.T070CliMst.ConvertDrToStructure(dtKokyakuData.Rows(0))
                                .SetKokyakuData(structKokyakuData)
                            End If
                        End If

                        ' field7 decides where the cursor goes next, as in the phone branch: a
                        ' value other than "1" jumps to txtGoirai_kokyaku_key_cd, and "1" goes to
                        ' the recipient phone box. Both paths return False.
                        If DBHelper.GetString(drSysControl("field7")) <> "1" Then

                            ServiceBase.SetCursor(Ucl420107H02P01V01_Value_05_011.txtGoirai_kokyaku_key_cd, 1)
                            Return False
                        Else
                            ServiceBase.SetCursor(.txtTodoke_kokyaku_tel, 2)
                            Return False
                        End If
                    End If
                    ' Reached only when no system control row exists. The key lookup has run, but
                    ' nothing was written to the view and the cursor was not moved.
                    If m_IsCheckGroup Then Return True
                End With
            Case Ucl420107H02P01V01_Value_04_011.txtTodoke_kyokudome_zip.Id
                '対象のパラメタ「局留めフラグ」の値をチェック
                With Ucl420107H02P01V01_Value_04_011
                    ' Applies only when chkTodoke_kyokudome_kbn is checked. The detailed rules
                    ' live in ServiceBase.KyokudomeInputCheck, which receives the whole view and
                    ' m_IsCheckGroup. Only a False result is returned here; True falls through to
                    ' the final Return True.
                    If .chkTodoke_kyokudome_kbn.Checked = False Then
                        Return True
                    End If
                    Dim retCheck As Boolean
                    Dim kyokudomeCheckFlag As Boolean
                    kyokudomeCheckFlag = True
                    retCheck = ServiceBase.KyokudomeInputCheck(Ucl420107H02P01V01_Value_04_011, m_IsCheckGroup)

                    If retCheck = False Then
                        Return retCheck
                    End If
                End With

            ' Same flow as the recipient key branch, with customer kind "1", field2 selecting the
            ' phone-dictionary mode, field12 enabling the registration prompt, field4 choosing the
            ' next stop, and LastGoirai_kokyaku_key_cd tracking key changes.
            Case Ucl420107H02P01V01_Value_05_011.txtGoirai_kokyaku_key_cd.Id
                With Ucl420107H02P01V01_Value_05_011
                    If .txtGoirai_kokyaku_key_cd.Text.Trim = String.Empty Then
                        Return True
                    End If
                    ' As with the recipient key, the flag becomes True when the trimmed key
                    ' differs from LastGoirai_kokyaku_key_cd, and the new key is stored
                    ' immediately.
                    Dim isEqualGoirai_kokyaku_key_cd As Boolean = False
                    If .txtGoirai_kokyaku_key_cd.Text.Trim <> LastGoirai_kokyaku_key_cd.Trim Then
                        LastGoirai_kokyaku_key_cd = .txtGoirai_kokyaku_key_cd.Text
                        isEqualGoirai_kokyaku_key_cd = True
                    End If

                    Dim drsysControl As DataRow = Entity.T070SysControl.FindByPrimaryKey()
                    Dim dtGoiraiKokyakuData As DataTable
                    dtGoiraiKokyakuData = Entity.T070CliMst.GetKokyakuData(.txtGoirai_kokyaku_key_cd.Text.Trim, "1")
                    '官製システムコントロールマスタが設定されていないか
                    '非設定の場合、移動処理を次項目へ移行する
                    If Not drsysControl Is Nothing Then
                        Dim drMemberInfo As DataRow = Entity.T070MemberDic.GetCurrentComMemberInfo()
                        Dim telKbn As String = DBHelper.GetString(drMemberInfo("tel_dic_use_kbn"))

                        If DBHelper.GetString(drsysControl("field2")) = "1" And telKbn = "1" Then

                            If dtGoiraiKokyakuData.Rows.Count <= 0 Then
                                ' 顧客郵便辞書
                                Dim dtKokyakuData As DataTable

                                ' 顧客マスタ（顧客郵便辞書）　存在 
                                ' 顧客マスタに存在するか
                                dtKokyakuData = Entity.T070CliMst.GetKokyakuDataByTel(.txtGoirai_kokyaku_key_cd.Text.Trim().Replace("(", "").Replace(")", "").Replace("-", ""), "1", Nothing)

                                If dtKokyakuData.Rows.Count <= 0 Then
                                    If .txtGoirai_kokyaku_key_cd.Text.Trim() <> String.Empty Then
                                        If (m_IsCheckGroup = False) Then
                                            Dim inRecTypeAxsStr As New TelCodeUtility.IN_REC_TYPE_AXS_STR
                                            Dim outRecTypeAxsStr As New TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                            inRecTypeAxsStr.Telno = .txtGoirai_kokyaku_key_cd.Text.Trim().Replace("(", "").Replace(")", "").Replace("-", "")
                                            inRecTypeAxsStr.Tel_Eda = ""
                                            Dim intRetCd As Integer = TelCodeUtility.TELCDCALL(inRecTypeAxsStr, outRecTypeAxsStr)
                                            ' Registration is offered only after both the master
                                            ' phone search and TELCDCALL fail. A TELCDCALL success
                                            ' is not applied here; the lookup chain after the mode
                                            ' blocks repeats it and fills the sender fields.
                                            If intRetCd <> 0 Then
                                                If DBHelper.GetString(drsysControl("field12")) = "1" Then
                                                    ' メッセージを表示
                                                    Dim msg As String
                                                    msg = Z01I01V01.Utility.MessageManger.GetMessage("I0742010009", _
                                                                                                     "ご依頼主")
                                                    '登録してもよろしいですか？
                                                    Dim result As DialogResult
                                                    result = MessageBox.Show(msg, "情報", MessageBoxButtons.OKCancel, _
                                                                             MessageBoxIcon.Information)
                                                    If result = DialogResult.Cancel Then
                                                        Return True
                                                    End If

                                                    ' お届け先(顧客在リ)の設定
                                                    Dim form As New Frm420107M11P01V01(1)

                                                    form.Kokyaku_goirai_sbt = True
                                                    form.Kokyaku_key_cd = .txtGoirai_kokyaku_key_cd.Text
                                                    form.Kokyaku1_nm = .txtGoirai_kokyaku1_nm.Text
                                                    form.Kokyaku2_nm = .txtGoirai_kokyaku2_nm.Text
                                                    form.Keisho_kbn = DBHelper.GetString(.cmbGoirai_keisho_kbn.SelectedValue)
                                                    form.Kokyaku_zip = .txtGoirai_kokyaku_zip.Text
                                                    form.Kokyaku_adr1 = .txtGoirai_kokyaku_adr1.Text
                                                    form.Kokyaku_adr2 = .txtGoirai_kokyaku_adr2.Text
                                                    form.Kokyaku_adr3 = .txtGoirai_kokyaku_adr3.Text
                                                    form.Kokyaku_tel = .txtGoirai_kokyaku_tel.Text
                                                    form.Mail1_adr = .txtGoirai_mail1_adr.Text
                                                    form.Kokyaku_sbt_Enabled = False
                                                    'メール辞書 元に戻すの為に、解放処理
                                                    SearchJisBridge.ShrJIS_FinZip()
                                                    ' Same engine shutdown and restart around the dialog
                                                    ' as on the recipient side. The restart runs before
                                                    ' the Cancel test, and a failed restart throws.
                                                    SearchJisBridge.ShrJIS_FinJis()
                                                    SearchJisBridge.ShrJIS_EndZip()
                                                    Dim dataTable As New DataTable
                                                    Dim dialog As System.Windows.Forms.DialogResult = form.showSubDialog(dataTable)
                                                    'メール辞書 元に戻す
                                                    If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                                                        Throw New ApplicationException("住所検索エンジン起動エラー")
                                                    End If

                                                    If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                                                        Throw New ApplicationException("住所検索エンジン起動エラー")
                                                    End If
                                                    If dialog = DialogResult.Cancel Then
                                                        Return True
                                                    End If

                                                    isEqualGoirai_kokyaku_key_cd = True
                                                    ' The returned row either fills the sender view
                                                    ' directly when its Kokyaku_key_cd is empty, or
                                                    ' replaces the key and triggers a new master search.
                                                    ' An empty table rejects the field.
                                                    If dataTable.Rows.Count > 0 Then

                                                        .txtGoirai_kokyaku_key_cd.Text = DBHelper.GetString(dataTable.Rows(0)("Kokyaku_key_cd"))

                                                        If .txtGoirai_kokyaku_key_cd.Text = String.Empty Then    '新規で保存場合
                                                            Dim tempRow As Entity.T070CliMst.ProductRow = Nothing
                                                            tempRow = Entity.T070CliMst.ConvertDrToStructure(dataTable.Rows(0))
                                                            .SetKokyakuData(tempRow)
                                                        Else
                                                            dtGoiraiKokyakuData = Entity.T070CliMst.GetKokyakuData(.txtGoirai_kokyaku_key_cd.Text.Trim, "1")
                                                        End If
                                                    Else
                                                        Return False
                                                    End If
                                                Else
                                                    Return True
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            ' Without the phone-dictionary mode, a key missing from the master
                            ' goes straight to the field12 prompt and the registration dialog.
                            If dtGoiraiKokyakuData.Rows.Count <= 0 Then
                                If DBHelper.GetString(drsysControl("field12")) = "1" Then
                                    ' メッセージを表示
                                    Dim msg As String
                                    msg = Z01I01V01.Utility.MessageManger.GetMessage("I0742010009", _
                                                                                     "ご依頼主")
                                    '登録してもよろしいですか？
                                    Dim result As DialogResult
                                    result = MessageBox.Show(msg, "情報", MessageBoxButtons.OKCancel, _
                                                             MessageBoxIcon.Information)
                                    If result = DialogResult.Cancel Then
                                        Return True
                                    End If

                                    ' お届け先(顧客在リ)の設定
                                    Dim form As New Frm420107M11P01V01(1)

                                    form.Kokyaku_goirai_sbt = True
                                    form.Kokyaku_key_cd = .txtGoirai_kokyaku_key_cd.Text
                                    form.Kokyaku1_nm = .txtGoirai_kokyaku1_nm.Text
                                    form.Kokyaku2_nm = .txtGoirai_kokyaku2_nm.Text
                                    form.Keisho_kbn = DBHelper.GetString(.cmbGoirai_keisho_kbn.SelectedValue)
                                    form.Kokyaku_zip = .txtGoirai_kokyaku_zip.Text
                                    form.Kokyaku_adr1 = .txtGoirai_kokyaku_adr1.Text
                                    form.Kokyaku_adr2 = .txtGoirai_kokyaku_adr2.Text
                                    form.Kokyaku_adr3 = .txtGoirai_kokyaku_adr3.Text
                                    form.Kokyaku_tel = .txtGoirai_kokyaku_tel.Text
                                    form.Mail1_adr = .txtGoirai_mail1_adr.Text
                                    form.Kokyaku_sbt_Enabled = False
                                    'メール辞書 元に戻すの為に、解放処理
                                    SearchJisBridge.ShrJIS_FinZip()
                                    SearchJisBridge.ShrJIS_FinJis()
                                    SearchJisBridge.ShrJIS_EndZip()
                                    Dim dataTable As New DataTable
                                    Dim dialog As System.Windows.Forms.DialogResult = form.showSubDialog(dataTable)
                                    'メール辞書 元に戻す
                                    If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                                        Throw New ApplicationException("住所検索エンジン起動エラー")
                                    End If

                                    If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                                        Throw New ApplicationException("住所検索エンジン起動エラー")
                                    End If
                                    If dialog = DialogResult.Cancel Then
                                        Return True
                                    End If

                                    isEqualGoirai_kokyaku_key_cd = True
                                    If dataTable.Rows.Count > 0 Then

                                        .txtGoirai_kokyaku_key_cd.Text = DBHelper.GetString(dataTable.Rows(0)("Kokyaku_key_cd"))

                                        If .txtGoirai_kokyaku_key_cd.Text = String.Empty Then    '新規で保存場合
                                            Dim tempRow As Entity.T070CliMst.ProductRow = Nothing
                                            tempRow = Entity.T070CliMst.ConvertDrToStructure(dataTable.Rows(0))
                                            .SetKokyakuData(tempRow)
                                        Else
                                            dtGoiraiKokyakuData = Entity.T070CliMst.GetKokyakuData(.txtGoirai_kokyaku_key_cd.Text.Trim, "1")
                                        End If
                                    Else
                                        Return False
                                    End If
                                Else
                                    Return True
                                End If
                            End If
                        End If

                        If m_IsCheckGroup Then Return True

                        ' 顧客マスタ（ご依頼主）に存在 
                        If dtGoiraiKokyakuData.Rows.Count > 0 Then
                            Dim structKokyakuData As Entity.T070CliMst.ProductRow = Nothing
                            structKokyakuData = Entity.T070CliMst.ConvertDrToStructure(dtGoiraiKokyakuData.Rows(0))
                            ' A found sender record overwrites the view only when the key changed
                            ' or a registration dialog was confirmed.
                            If isEqualGoirai_kokyaku_key_cd Then
                                LastGoirai_kokyaku_key_cd = .txtGoirai_kokyaku_key_cd.Text
                                .SetKokyakuData(structKokyakuData)
                            End If
                        Else
                            ' 顧客郵便辞書

                            Dim dtKokyakuData As DataTable
                            dtKokyakuData = Entity.T070CliMst.GetKokyakuDataByTel(.txtGoirai_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "1", Nothing)

                            If dtKokyakuData.Rows.Count <= 0 Then
                                ' 顧客マスタ（顧客郵便辞書）　存在 
                                ' 顧客マスタに存在するか
                                If .txtGoirai_kokyaku_key_cd.Text.Trim() <> String.Empty Then
                                    If (m_IsCheckGroup = False) Then
                                        Dim inRecTypeAxsStr As New TelCodeUtility.IN_REC_TYPE_AXS_STR
                                        Dim outRecTypeAxsStr As New TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                        inRecTypeAxsStr.Telno = .txtGoirai_kokyaku_key_cd.Text.Trim().Replace("(", "").Replace(")", "").Replace("-", "")
                                        inRecTypeAxsStr.Tel_Eda = ""
                                        Dim intRetCd As Integer = TelCodeUtility.TELCDCALL(inRecTypeAxsStr, outRecTypeAxsStr)
                                        If intRetCd = 0 Then
                                            .txtGoirai_kokyaku_zip.Text = outRecTypeAxsStr.Post_No
                                            .txtGoirai_kokyaku1_nm.Text = outRecTypeAxsStr.Name_Kj
                                            .txtGoirai_kokyaku_adr1.Text = outRecTypeAxsStr.Adrs1_Kj
                                            .txtGoirai_kokyaku_adr2.Text = outRecTypeAxsStr.Adrs2_Kj
                                        Else
                                            Return True
                                        End If
                                    End If
                                End If
                            Else
                                '検索ヒットした最初のデータをセットします。
                                Dim structKokyakuData As Entity.T070CliMst.ProductRow = Nothing
                                structKokyakuData = Entity.T070CliMst.ConvertDrToStructure(dtKokyakuData.Rows(0))
                                .SetKokyakuData(structKokyakuData)
                            End If

                        End If

                        ' field4 picks the next stop: a value other than "1" jumps to the product
                        ' name with mode 1, and "1" goes to the sender phone box with mode 2. Both
                        ' paths return False.
                        If DBHelper.GetString(drsysControl("field4")) <> "1" Then
                            ServiceBase.SetCursor(Ucl420107H02P01V01_Value_07_011.txtShohin_nm, 1)
                            Return False
                        Else
                            ServiceBase.SetCursor(.txtGoirai_kokyaku_tel, 2)
                            Return False
                        End If
                    End If
                    If m_IsCheckGroup Then Return True

                End With
            Case Ucl420107H02P01V01_Value_05_011.txtGoirai_kokyaku_zip.Id
                With Ucl420107H02P01V01_Value_05_011
                    ' Unlike the recipient code, an empty sender code is allowed. Only a non-empty
                    ' code shorter than 3 characters after stripping is rejected, and its message
                    ' is posted through BeginInvoke.
                    If .txtGoirai_kokyaku_zip.Enabled And _
                                .txtGoirai_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "").Length < 3 _
                            And .txtGoirai_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "") <> "" Then

                        .txtGoirai_kokyaku_zip.BeginInvoke( _
                         New MethodInvoker(AddressOf _
                         ShowPostalCodeLengthMessage2))
                        Return False
                    End If
                End With
                ' The sort-number table is searched with the stripped code on every pass, empty or
                ' not. The JISCD of its first row, or an empty string when nothing is found, goes
                ' to service.setGoiraiJisCd before the master check.
                Dim postNum As String = Ucl420107H02P01V01_Value_05_011.txtGoirai_kokyaku_zip.Value.ToString().Replace("-", "").Replace("_", "")
                Dim dtSortNo As DataTable = T021SortNo.FindByPrimaryKey(postNum)
                If dtSortNo.Rows.Count > 0 Then
                    service.setGoiraiJisCd(dtSortNo.Rows(0)("JISCD").ToString())
                Else
                    service.setGoiraiJisCd(String.Empty)
                End If

                '[郵便番号]がマスタチェック
                With Ucl420107H02P01V01_Value_05_011
                    ' Same master rule as the recipient code: searched at 7 digits or during a
                    ' group check, and rejected when no row matches a non-empty code. No
                    ' checkSoutatsuDate call follows for the sender side.
                    If m_IsCheckGroup OrElse .txtGoirai_kokyaku_zip.Value.ToString().Replace("-", "").Replace("_", "").Length = 7 Then
                        Dim dt As DataTable = Z01I01V01.Entity.T021PostalCodeList.SelectDataFromPostalCode(.txtGoirai_kokyaku_zip.Value.ToString().Replace("-", "").Replace("_", ""))
                        If (dt.Rows.Count = 0) And (.txtGoirai_kokyaku_zip.Text.Trim().Replace("-", "").Replace("_", "") <> String.Empty) Then
                            Dim errMsg As String = MessageManger.GetMessage("E0742019216", "郵便番号")
                            MessageBox.Show(errMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If
                End With

                '[自動補完]
                If m_IsCheckGroup Then Return True
                ' Auto-fill uses postNum, computed before the master check. An empty code ends
                ' here with True.
                Dim oPostal As Entity.T021PostalCodeList.PostalRow = Nothing
                With Ucl420107H02P01V01_Value_05_011
                    If postNum = String.Empty Then
                        Return True
                    End If
                    oPostal = JISUtility.ConvertZipToJis(.txtGoirai_kokyaku_zip.Value.ToString().Replace("-", "").Replace("_", ""))
                    ' ご依頼主郵便番号：
                    If oPostal.PslNum <> String.Empty Then
                        .txtGoirai_kokyaku_zip.Text = oPostal.PslNum
                    End If

                    ' ご依頼主（都道府県・市区町村）※ふりがな付き
                    ' ご依頼主（町域）※ふりがな付き
                    ' ご依頼主（番地）※ふりがな付き
                    ' ご依頼主（1行目）※ふりがな付き
                    ' ご依頼主（2行目）※ふりがな付き
                    ServiceBase.SetAddressData(oPostal, .txtGoirai_kokyaku_adr1, .txtGoirai_kokyaku_adr2, .txtGoirai_kokyaku_adr3, _
                                               .txtGoirai_kokyaku1_nm, .txtGoirai_kokyaku2_nm)

                    'システムコントロールマスタの内容を取得します。
                    Dim drsysControl As DataRow = Entity.T070SysControl.FindByPrimaryKey()
                    '官製システムコントロールマスタが設定されていないか
                    '非設定の場合、移動処理を次項目へ移行する
                    If Not drsysControl Is Nothing Then
                        If Not (.txtGoirai_kokyaku1_nm.Text = "") Or Not (.txtGoirai_kokyaku2_nm.Text = "") Then
                            '「[社名、決別）（１または２行目）」が未入力でない場合で、[社名（２行目）]が未入力でない
                            If .txtGoirai_kokyaku2_nm.Text <> "" Then
                                '[社名（２行目）][あて先]
                                ServiceBase.SetCursor(.txtGoirai_kokyaku2_nm, 2)
                            Else
                                '[社名（１行目）][あて先]
                                ServiceBase.SetCursor(.txtGoirai_kokyaku1_nm, 2)
                            End If
                        ElseIf .txtGoirai_kokyaku_adr3.Text <> "" Then
                            '「[社名（１行目）]、[社名（２行目）]両方とも入力なしの場合で、[住所（番地）]」が未入力でない場合
                            '[住所（番地）][あて先合]
                            ServiceBase.SetCursor(.txtGoirai_kokyaku_adr3, 2)
                        ElseIf .txtGoirai_kokyaku_adr2.Text <> "" Then
                            '「[住所（番地）]」が未入力の場合「[住所（町域））」が未入力でない場合
                            '[住所（町域）][あて先合]
                            ServiceBase.SetCursor(.txtGoirai_kokyaku_adr2, 2)
                        Else
                            '[住所（市区町村））][あて先合]
                            ServiceBase.SetCursor(.txtGoirai_kokyaku_adr1, 2)
                        End If

                        Return False
                    End If
                End With

            Case Ucl420107H02P01V01_Value_05_011.txtGoirai_kokyaku_tel.Id
                With Ucl420107H02P01V01_Value_05_011
                    '「システムコントロールテーブル」より「項目03」の情報を取得します。
                    Dim drsysControl As DataRow = Entity.T070SysControl.FindByPrimaryKey()
                    If Not drsysControl Is Nothing Then

                        '項目3＝「1」かつ、　社員マスタの「電話番号辞書利用区分」　＝　「1」の場合、お届け先顧客在リ検索
                        Dim drMemberInfo As DataRow = Entity.T070MemberDic.GetCurrentComMemberInfo()
                        Dim telKbn As String = DBHelper.GetString(drMemberInfo("tel_dic_use_kbn"))
                        ' The phone lookup needs field3 = "1", tel_dic_use_kbn = "1" and a
                        ' non-blank phone. Failing any of these accepts the field unchanged. The
                        ' member row is read whenever a system control row exists.
                        If DBHelper.GetString(drsysControl("field3")) = "1" And telKbn = "1" AndAlso Ucl420107H02P01V01_Value_05_011.txtGoirai_kokyaku_tel.Text.Trim() <> "" Then

                            If m_IsCheckGroup Then Return True
                            ' 顧客マスタ（お届け先）に存在するか
                            Dim dtGoiraiKokyakuData As DataTable
                            dtGoiraiKokyakuData = Entity.T070CliMst.GetKokyakuDataByTel(.txtGoirai_kokyaku_tel.Text.Trim().Replace("(", "").Replace(")", "").Replace("-", ""), "1", Nothing)

                            If dtGoiraiKokyakuData.Rows.Count <= 0 Then
                                ' 顧客郵便辞書
                                ' 電話番号から検索

                                If .txtGoirai_kokyaku_tel.Text.Trim() <> String.Empty Then
                                    If (m_IsCheckGroup = False) Then

                                        Dim inRecTypeAxsStr As New TelCodeUtility.IN_REC_TYPE_AXS_STR
                                        Dim outRecTypeAxsStr As New TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                        inRecTypeAxsStr.Telno = .txtGoirai_kokyaku_tel.Text.Trim().Replace("(", "").Replace(")", "").Replace("-", "")
                                        inRecTypeAxsStr.Tel_Eda = ""

                                        Dim intRetCd As Integer = TelCodeUtility.TELCDCALL(inRecTypeAxsStr, outRecTypeAxsStr)

                                        If intRetCd = 0 Then
                                            .txtGoirai_kokyaku_zip.Text = outRecTypeAxsStr.Post_No
                                            .txtGoirai_kokyaku1_nm.Text = outRecTypeAxsStr.Name_Kj
                                            .txtGoirai_kokyaku_adr1.Text = outRecTypeAxsStr.Adrs1_Kj
                                            .txtGoirai_kokyaku_adr2.Text = outRecTypeAxsStr.Adrs2_Kj
                                        Else
                                            Return True
                                        End If
                                    End If
                                End If
                            Else
                                '検索ヒットした最初のデータをセットします。
                                Dim tempRow As Entity.T070CliMst.ProductRow = Nothing
                                If dtGoiraiKokyakuData.Rows.Count > 0 Then
                                    tempRow = Entity.T070CliMst.ConvertDrToStructure(dtGoiraiKokyakuData.Rows(0))
                                    .SetKokyakuData(tempRow)
                                End If
                            End If

                            If DBHelper.GetString(drsysControl("field4")) <> "1" Then

                                ServiceBase.SetCursor(Ucl420107H02P01V01_Value_07_011.txtShohin_nm, 1)
                                Return False
                            Else
                                If Not (.txtGoirai_kokyaku1_nm.Text = "") Or Not (.txtGoirai_kokyaku2_nm.Text = "") Then
                                    '「[社名、決別）（１または２行目）」が未入力でない場合で、[社名（２行目）]が未入力でない
                                    If .txtGoirai_kokyaku2_nm.Text <> "" Then
                                        '[社名（２行目）][あて先]
                                        ServiceBase.SetCursor(.txtGoirai_kokyaku2_nm, 2)
                                    Else
                                        '[社名（１行目）][あて先]
                                        ServiceBase.SetCursor(.txtGoirai_kokyaku1_nm, 2)
                                    End If


                                ElseIf .txtGoirai_kokyaku_adr3.Text <> "" Then
                                    '「[社名（１行目）]、[社名（２行目）]両方とも入力なしの場合で、[住所（番地）]」が未入力でない場合
                                    '[住所（番地）][あて先合]
                                    ServiceBase.SetCursor(.txtGoirai_kokyaku_adr3, 2)
                                ElseIf .txtGoirai_kokyaku_adr2.Text <> "" Then
                                    '「[住所（番地）]」が未入力の場合「[住所（町域））」が未入力でない場合
                                    '[住所（町域）][あて先合]
                                    ServiceBase.SetCursor(.txtGoirai_kokyaku_adr2, 2)
                                Else
                                    '[住所（市区町村））][あて先合]
                                    ServiceBase.SetCursor(.txtGoirai_kokyaku_adr1, 2)
                                End If
                                Return False
                            End If
                        End If
                    End If
                End With
            Case Ucl420107H02P01V01_Value_05_011.txtGoirai_mail1_adr.Id
                With Ucl420107H02P01V01_Value_05_011
                    ' An empty address is an error only while rdoGoirai_todokemail_kbn1 is both
                    ' enabled and checked.
                    If .txtGoirai_mail1_adr.Text.Trim() = String.Empty Then
                        If .rdoGoirai_todokemail_kbn1.Enabled AndAlso .rdoGoirai_todokemail_kbn1.Checked Then
                            MessageBox.Show(Utility.MessageManger.GetMessage( _
                            "E0742019001", "ご依頼主メールアドレス"), _
                           "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    Else
                        ' The address is rejected when service.RelpaceProhibitionChar changes it
                        ' in any way. Any character that function replaces makes the trimmed text
                        ' differ from its result, so no list of characters is needed here.
                        If Not .txtGoirai_mail1_adr.Text.Trim.Equals(service.RelpaceProhibitionChar(.txtGoirai_mail1_adr.Text.Trim)) Then
                            MessageBox.Show(Utility.MessageManger.GetMessage( _
                            "E0742019070", "ご依頼主メールアドレス"), _
                           "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If
                End With
            ' Ship date: checked against a window read from the settings table, then passed to
            ' checkSoutatsuDate.
            Case Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.Id
                '発送予定日
                '前日まで
                '11日後まで

                If argControl.Id = Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.Id Then
                    ' An empty ship date skips the window check but still reaches
                    ' checkSoutatsuDate below.
                    If Not (Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.Text.Trim = "") Then
                        Dim tempRow2 As DataRow = T070SigStgMst.FindByPrimaryKey("59", "2")
                        ' The allowed window comes from settings row "59","2". CONSTANT01 gives
                        ' the days back, counted from today's date, and CONSTANT02 the days ahead,
                        ' counted from Date.Now including its time of day, while the entered date
                        ' carries no time.
                        ' Example: with CONSTANT02 = 11, a date 11 days ahead falls at midnight,
                        ' below the upper bound, and is accepted. A date 12 days ahead is
                        ' rejected.
                        If Not tempRow2 Is Nothing Then
                            Dim Maxdate1 As Integer = DBHelper.GetInt(tempRow2("CONSTANT02")) '発送予定日が今現在を基準に、11日後まで（11日後まで含む）入力可能
                            Dim Mindate1 As Integer = DBHelper.GetInt(tempRow2("CONSTANT01")) '発送予定日が今現在を基準に、1日前まで入力可能

                            Dim shafke2 As DateTime
                            If Not Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.Text.Trim = String.Empty Then
                                With Ucl420107H02P01V01_Value_011
                                    ' A value containing "/" is read as a date directly. Otherwise
                                    ' Value is taken as an integer and formatted with
                                    ' "####/##/##", which puts slashes after the fourth and sixth
                                    ' digits of an eight-digit number.
                                    If (.txtHaisoyoteidd_ymd.Text.Contains("/")) Then
                                        shafke2 = DBHelper.GetDateTime(.txtHaisoyoteidd_ymd.Value)
                                    Else
                                        shafke2 = DBHelper.GetDateTime(DBHelper.GetInt(.txtHaisoyoteidd_ymd.Value).ToString("####/##/##"))
                                    End If
                                End With
                            End If
                            ' Example: with CONSTANT01 = 1, yesterday passes and two days ago
                            ' fails, because the bound is midnight of the earliest allowed day.
                            ' Both bounds share one message that carries both day counts.
                            If shafke2 < Date.Today.AddDays(-Mindate1) Then
                                Dim msg As String = MessageManger.GetMessage("E0742019046", Mindate1.ToString(), Maxdate1.ToString())
                                MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If
                            If shafke2 > Date.Now.AddDays(Maxdate1) Then
                                Dim msg As String
                                msg = MessageManger.GetMessage("E0742019046", Mindate1.ToString(), Maxdate1.ToString())

                                MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If
                        End If
                    End If
                End If

                If m_IsCheckGroup And (argControl.Id <> Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.Id) Then
                    Return True
                End If

                ' Reached once the window check passes, and also when the ship date is empty. A
                ' False result from checkSoutatsuDate rejects the ship date.
                If checkSoutatsuDate() = False Then
                    Return False
                End If

            Case Ucl420107H02P01V01_Value_02_011.txtSongaiyosyo_amn.Id
                With Ucl420107H02P01V01_Value_02_011
                    ' The ceiling for txtSongaiyosyo_amn depends on the security radios:
                    ' rdoKakitome_security_sbt2 and rdoKakitome_security_sbt1 read different
                    ' settings rows, and with neither checked the amount is not checked. limit is
                    ' declared as Nothing, which is 0 for a Decimal, so a missing row rejects any
                    ' positive amount.
                    If .rdoKakitome_security_sbt2.Checked() Then
                        'セキュリティ2
                        Dim tempRow As DataRow = T070SigStgMst.FindByPrimaryKey("56", "2")
                        Dim limit As Decimal = Nothing

                        If Not tempRow Is Nothing Then
                            limit = DBHelper.GetDecimal(tempRow("CONSTANT01"))
                        End If

                        ' Only a strictly greater amount fails; an amount equal to the limit
                        ' passes.
                        If DBHelper.GetDecimal(.txtSongaiyosyo_amn.Text) > limit Then
                            MessageBox.Show(Utility.MessageManger.GetMessage( _
                            "E0742019218"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If

                    ElseIf .rdoKakitome_security_sbt1.Checked() Then
                        'セキュリティ1
                        Dim tempRow As DataRow = T070SigStgMst.FindByPrimaryKey("56", "12")
                        Dim limit As Decimal = Nothing

                        If Not tempRow Is Nothing Then
                            limit = DBHelper.GetDecimal(tempRow("CONSTANT01"))
                        End If

                        If DBHelper.GetDecimal(.txtSongaiyosyo_amn.Text) > limit Then
                            MessageBox.Show(Utility.MessageManger.GetMessage( _
                            "E0742019218"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If
                End With
            Case Ucl420107H02P01V01_Value_08_011.txtHaitatsushitei_ymd.Id
                With Ucl420107H02P01V01_Value_08_011
                    ' A disabled delivery date box skips every check in this branch. An enabled
                    ' but empty box is rejected as required.
                    If .txtHaitatsushitei_ymd.Enabled AndAlso (.txtHaitatsushitei_ymd.Text = String.Empty) Then
                        MessageBox.Show(Utility.MessageManger.GetMessage( _
                            "E0742019001", "配達指定日"), _
                           "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    If .txtHaitatsushitei_ymd.Enabled Then
                        Dim shafke2 As DateTime
                        ' The delivery date and the ship date are parsed the same way as in the
                        ' ship date branch: text with "/" directly, otherwise an eight-digit
                        ' integer given slashes.
                        If (.txtHaitatsushitei_ymd.Text.Contains("/")) Then
                            shafke2 = DBHelper.GetDateTime(.txtHaitatsushitei_ymd.Value)
                        Else
                            shafke2 = DBHelper.GetDateTime(DBHelper.GetInt(.txtHaitatsushitei_ymd.Value).ToString("####/##/##"))
                        End If

                        Dim shafke1 As DateTime
                        ' The reference date is the ship date when one is entered. With no ship
                        ' date, rdoYubin_sbt9 uses SqlHelper.GetNowDate instead, and any other
                        ' mail kind accepts the delivery date unchecked.
                        If Not Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.Text.Trim = String.Empty Then
                            With Ucl420107H02P01V01_Value_011
                                If (.txtHaisoyoteidd_ymd.Text.Contains("/")) Then
                                    shafke1 = DBHelper.GetDateTime(.txtHaisoyoteidd_ymd.Value)
                                Else
                                    shafke1 = DBHelper.GetDateTime(DBHelper.GetInt(.txtHaisoyoteidd_ymd.Value).ToString("####/##/##"))
                                End If
                            End With
                        Else
                            If Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt9.Checked Then
                                shafke1 = SqlHelper.GetNowDate
                            Else
                                Return True
                            End If
                        End If

                        '郵便種別：９の日付
                        If Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt9.Checked Then
                            '発送予定日 + 2日 ～ 発送予定日 + 11日
                            If shafke2 < shafke1.AddDays(2) OrElse shafke2 > shafke1.AddDays(11) Then
                                ' Both ends are inclusive. With reference day D and both values at
                                ' midnight, D+1 and D+12 are rejected while D+2 through D+11 pass.
                                MessageBox.Show(Utility.MessageManger.GetMessage("E0742019085"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If
                        Else
                            '配達指定日が発送予定日の前に設定しない（当日可能）
                            If shafke2 < shafke1 Then
                                ' For mail kinds other than rdoYubin_sbt9, the delivery date may
                                ' equal the ship date but may not come before it.
                                Dim msg As String = MessageManger.GetMessage("E0742019205", "配達指定日", "発送予定日")
                                MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If
                        End If
                    End If
                End With
            Case Ucl420107H02P01V01_Value_08_011.cmbHaitatsushitei_zon_kbn.Id
                With Ucl420107H02P01V01_Value_08_011
                    ' SelectedIndex -1 means no entry is selected. A disabled combo is never
                    ' checked.
                    If .cmbHaitatsushitei_zon_kbn.Enabled AndAlso (.cmbHaitatsushitei_zon_kbn.SelectedIndex = -1) Then
                        MessageBox.Show(Utility.MessageManger.GetMessage( _
                            "E0742019009", "配達指定時間帯"), _
                           "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With
            Case Ucl420107H02P01V01_Value_08_011.CmbAddService.Id
                With Ucl420107H02P01V01_Value_08_011
                    ' The selected value, converted to a string and trimmed, must not be empty, so
                    ' an item whose value is blank or whitespace counts as no selection. A
                    ' disabled combo is skipped.
                    If .CmbAddService.Enabled AndAlso _
                            (String.IsNullOrEmpty(DBHelper.GetString(.CmbAddService.SelectedValue).Trim())) Then
                        MessageBox.Show(Utility.MessageManger.GetMessage( _
                            "E0742019009", "付加サービス"), _
                           "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With
            Case Ucl420107H02P01V01_Value_07_011.cmbAtsusa_kbn.Id
                With Ucl420107H02P01V01_Value_07_011
                    ' Same rule as CmbAddService, applied to cmbAtsusa_kbn: an enabled combo must
                    ' have a non-blank selected value.
                    If .cmbAtsusa_kbn.Enabled AndAlso (String.IsNullOrEmpty(DBHelper.GetString(.cmbAtsusa_kbn.SelectedValue).Trim())) Then
                        MessageBox.Show(Utility.MessageManger.GetMessage( _
                            "E0742019009", "厚さ区分"), _
                           "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With
        End Select
        ' Reached by controls with no matching Case and by every branch that leaves its Case
        ' without returning.
        Return True
    End Function

#End Region

End Class
