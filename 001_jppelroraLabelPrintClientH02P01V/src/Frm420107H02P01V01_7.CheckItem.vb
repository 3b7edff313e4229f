Imports System.Data.Common
Imports System.Data.SqlClient
Imports Byd.Connection
Imports C1.Win.C1FlexGrid
Imports jp.pelrora.labelPrintClient
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Dialog
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Logic
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Biz

Partial Public Class Frm420107H02P01V01_7
    Inherits BaseEntryForm

    ''' <summary>
    ''' Validates the control being left, selected by its Id. Returns False to keep the user on the
    ''' field, either after an error message or after the cursor has been placed elsewhere. Ids not
    ''' listed, and cases that fall through, return True. Many cases also fill other fields as a
    ''' side effect, so the order of steps within a case matters.
    ''' </summary>
    Protected Overrides Function CheckItem(ByVal argControl As IControlEx) As Boolean
        ' The Select Case compares argControl.Id against the Ids of controls on several panels,
        ' and VB runs only the first Case whose list holds the value. A control that shares an Id
        ' with a control listed earlier would therefore never reach its own branch. Many branches
        ' also read m_IsCheckGroup, a member flag. When it is set, most branches return before
        ' dialogs, dictionary lookups, field fills and cursor moves. The date-order, amount and
        ' required-field checks still run.
        Select Case argControl.Id
            ' Both branches of the If below end the check for this field. Blank input is rejected,
            ' and filled input falls out of the Select to the closing Return True at the end of
            ' the method.
            Case Ucl420107H02P01V01_Value_01_011.txtOkyakusama_kanri_no.Id
                ' The management number is required. It is stored back trimmed, so later reads see
                ' it without surrounding blanks.
                If Ucl420107H02P01V01_Value_01_011.txtOkyakusama_kanri_no.Text.Trim = String.Empty Then
                    ' MessageManger.GetMessage builds the text from a message code and a field
                    ' label, here お客様側管理番号. Most errors in this method are shown this way, with
                    ' the title エラー and the error icon, before False is returned.
                    MessageBox.Show(MessageManger.GetMessage("E0742019207", "お客様側管理番号"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                Else
                    ' For example, an entry of "  A01 " passes the emptiness test and is written
                    ' back as "A01". An entry of only blanks trims to empty, fails above and never
                    ' reaches this write.
                    Dim tmp As String = Ucl420107H02P01V01_Value_01_011.txtOkyakusama_kanri_no.Text
                    Ucl420107H02P01V01_Value_01_011.txtOkyakusama_kanri_no.Text = tmp.Trim
                End If
            ' The template branch is the only one that resets other parts of the form. Leaving the
            ' template combo with a valid selection replaces the detail fields with defaults, so
            ' the order of the template check and any later field checks decides what the user
            ' sees.
            Case cmbTemplate.Id
                ' With m_IsCheckGroup set, the template is not re-validated. This keeps a group
                ' check from running SetDefaultDetailData, which would reset the detail fields.
                If m_IsCheckGroup Then
                    Return True
                End If

                ' An empty display text is rejected before any database access, so a blank combo
                ' never triggers FindByPrimaryKey. This uses message code E0742019030 with the
                ' label テンプレート名称.
                If cmbTemplate.Text = String.Empty Then
                    MessageBox.Show(MessageManger.GetMessage("E0742019030", "テンプレート名称"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
                ' The template is looked up by member id, PC id and the selected value; the
                ' displayed text is only tested for emptiness.
                Dim templateRow As DataRow = _
                         T070DTplpcPlnTrxHer.FindByPrimaryKey( _
                                   SystemContext.ComMemberID, _
                                   SystemContext.ComPcID, _
                                   DBHelper.GetString(cmbTemplate.SelectedValue))
                ' A missing row means no template exists for this member, PC and selected value.
                ' The field fails with message E0742019004, and no detail data is reset in that
                ' case, so earlier entries stay on screen.
                If templateRow Is Nothing Then
                    MessageBox.Show(MessageManger.GetMessage("E0742019004", "テンプレート名称"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                Else
                    ' A valid template resets the detail data to its defaults, then moves focus to
                    ' the shipping deadline and passes.
                    SetDefaultDetailData()

                    '指定があれば初期拠点連携区分を設定する。
                    fnc.SetShitenRennkeiDisp()

                    ' SetDefaultDetailData runs before SetShitenRennkeiDisp, so whatever that call
                    ' sets is not overwritten by the reset. The focus is moved here explicitly,
                    ' and True is returned at once, so nothing later in the method runs for the
                    ' template.
                    Ucl420107H02P01V01_Value_01_011.txtSyukka_kigen_ymd.SetFocus()
                    Return True
                End If
                'New Start 20120528 連番制御の再設計対応
            Case Ucl420107H02P01V01_Value_01_011.txtUketsuke_ymd.Id
                ' The reception date is never rejected by this method.
                If m_IsCheckGroup Then
                    Return True
                End If
                Return True
                'New End 20120528
            Case Ucl420107H02P01V01_Value_01_011.txtSyukka_kigen_ymd.Id, _
                 Ucl420107H02P01V01_Value_01_011.txtTochaku_kigen_ymd.Id
                ' The two deadline fields share one branch, so leaving either field runs the same
                ' comparison against its partner. Whichever field was being left keeps the focus
                ' when the check fails.
                With Ucl420107H02P01V01_Value_01_011
                    ' If either deadline is empty, the pair is not compared and the field passes.
                    If .txtSyukka_kigen_ymd.Text.Trim = "" Or .txtTochaku_kigen_ymd.Text.Trim = "" Then
                        ' Or evaluates both operands, which does no harm here because each operand
                        ' only reads Text. If the partner is empty, the order cannot be compared
                        ' yet. The comparison runs again when the partner is filled and left,
                        ' because it shares this branch.
                        Return True
                    End If
                    ' The Try surrounds only the test parse of the field being left. The partner
                    ' field is converted below, outside the Try, with DBHelper.GetDateTime.
                    Try
                        ' An entry typed with slashes loses them, is read as an eight-digit
                        ' integer and is put back into four, two and two digits by the mask.
                        ' Date.Parse follows the current culture, so the accepted order of year,
                        ' month and day depends on that setting.
                        If argControl.Id = Ucl420107H02P01V01_Value_01_011.txtSyukka_kigen_ymd.Id Then
                            ' Whichever deadline is being left is test-parsed. The digits are run
                            ' through the mask "####/##/##", so 12345678
                            ' becomes "1234/56/78", which Date.Parse rejects (month 56), and the
                            ' catch shows the warning.
                            Call Date.Parse(DBHelper.GetInt(.txtSyukka_kigen_ymd.Text.Replace("/", "")).ToString("####/##/##"))
                        ElseIf argControl.Id = Ucl420107H02P01V01_Value_01_011.txtTochaku_kigen_ymd.Id Then
                            ' If DBHelper.GetInt yields 0 for text it cannot read, the mask
                            ' formats 0 as two bare slashes. Date.Parse rejects that, so such
                            ' input also ends in the catch and shows the warning.
                            Call Date.Parse(DBHelper.GetInt(.txtTochaku_kigen_ymd.Text.Replace("/", "")).ToString("####/##/##"))
                        End If
                    Catch
                        ' Unlike most errors in this method, this warning uses a literal text,
                        ' "正しい日付を入力して下さい。", and the title 警告 instead of MessageManger. Returning
                        ' False keeps the user on the deadline field that failed to parse.
                        Global.System.Windows.Forms.MessageBox.Show("正しい日付を入力して下さい。", "警告", Global.System.Windows.Forms.MessageBoxButtons.OK, Global.System.Windows.Forms.MessageBoxIcon.Error)
                        Return False
                    End Try
                    ' Both dates are read from Value, not Text. The branch has already returned
                    ' for an empty partner, so both conversions here receive a non-empty field.
                    Dim shukkaDate As Date
                    ' Entries may be typed with or without slashes. Digit-only values are
                    ' reformatted with the mask before conversion so both forms give the same
                    ' date.
                    If .txtSyukka_kigen_ymd.Text.Contains("/") Then
                        shukkaDate = DBHelper.GetDateTime(.txtSyukka_kigen_ymd.Value)
                    Else
                        shukkaDate = DBHelper.GetDateTime(DBHelper.GetInt(.txtSyukka_kigen_ymd.Value).ToString("####/##/##"))
                    End If

                    ' The arrival deadline goes through the same slash or digits-only handling as
                    ' the shipping deadline. The comparison below is therefore between two dates
                    ' built the same way, whatever form each was typed in.
                    Dim tyakuDate As Date
                    If .txtTochaku_kigen_ymd.Text.Contains("/") Then
                        tyakuDate = DBHelper.GetDateTime(.txtTochaku_kigen_ymd.Value)
                    Else
                        tyakuDate = DBHelper.GetDateTime(DBHelper.GetInt(.txtTochaku_kigen_ymd.Value).ToString("####/##/##"))
                    End If

                    ' The check fails only when the shipping deadline is strictly later; the same
                    ' day for both is accepted.
                    If shukkaDate.CompareTo(tyakuDate) > 0 Then
                        ' The message is built from both field labels, with the shipping deadline
                        ' first. The focus stays on whichever of the two fields was being left.
                        MessageBox.Show(MessageManger.GetMessage("E0742019206", "出荷期限日", "到着期限日"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With
            ' On the Enter action, a filled code returns True without any lookup and without
            ' changing the recipient controls. The master lookup, the label fill and
            ' SetControls(False) happen only on the other path.
            Case Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Id
                ' On the Enter action an empty group code clears the name and re-enables the
                ' recipient controls. A non-empty code passes without lookup here and is looked up
                ' when the field is left.
                If IsEnterAction Then
                    If Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Text.Trim = String.Empty Then
                        Ucl420107H02P01V01_Value_141.lblTodoke_group_nm.Text = String.Empty

                        '2020/02/17 グループの場合は温度帯区分のみ入力 Add Start
                        Ucl420107H02P01V01_Value_041.SetControls(True)
                        Return True
                        '2020/02/17 グループの場合は温度帯区分のみ入力 Add End
                    End If
                    Return True
                Else
                    ' Enabled is tested first, so a disabled group field never clears its label,
                    ' never calls SetControls and never queries the group master.
                    With Ucl420107H02P01V01_Value_141
                        ' A disabled group field passes unchecked.
                        If Not .txtTodoke_group_cd.Enabled Then
                            Return True

                        End If
                        ' Clearing the code is the way to undo a group entry. The name label is
                        ' emptied and SetControls(True) re-enables the recipient fields that a
                        ' valid code had disabled.
                        If .txtTodoke_group_cd.Text.Trim = String.Empty Then
                            .lblTodoke_group_nm.Text = String.Empty

                            '2020/02/17 グループの場合は温度帯区分のみ入力 Add Start
                            Ucl420107H02P01V01_Value_041.SetControls(True)
                            Return True
                            '2020/02/17 グループの場合は温度帯区分のみ入力 Add End
                        End If
                        ' The lookup receives Text as typed; the trim is used only in the
                        ' emptiness test above. An empty name from GetTodokeGroupNm counts as "not
                        ' found". It clears the label before message E0742019004 is shown.
                        Dim Todoke_group_nm As String = T070GrpDlivryPlcMst.GetTodokeGroupNm(.txtTodoke_group_cd.Text)
                        If Todoke_group_nm = String.Empty Then
                            .lblTodoke_group_nm.Text = String.Empty
                            MessageBox.Show(MessageManger.GetMessage("E0742019004", "お届け先グループコード"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If

                        .lblTodoke_group_nm.Text = T070GrpDlivryPlcMst.GetTodokeGroupNm(.txtTodoke_group_cd.Text)
                        ' A valid group code disables the recipient controls through
                        ' SetControls(False); clearing the code re-enables them.
                        Ucl420107H02P01V01_Value_041.SetControls(False)

                        '運賃計算できないことメッセージを追記する。
                        If Me.m_IsCheckGroup = False Then
                            ' The note says freight cannot be calculated while a delivery group
                            ' code is entered. It is shown only outside a group check, with the
                            ' title 確認 and the exclamation icon. After it the branch falls
                            ' through, and the group code passes.
                            MessageBox.Show( _
                            "お届け先グループコード入力時は運賃計算できません。", _
                            "確認", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
                        End If

                    End With
                End If
            ' In this branch, Value_151.SetView takes no argument, while the detail grid's SetView
            ' takes a Boolean. The panel's SetView() is called on the empty path and the valid
            ' path. The grid's SetView is called on all three paths: True on the empty and unknown
            ' paths, False on the valid path.
            Case Ucl420107H02P01V01_Value_151.txtSetshohin_cd.Id
                With Ucl420107H02P01V01_Value_151
                    ' An empty code returns before GetSetShohinData, so the grid's data source
                    ' keeps whatever table was last bound to it.
                    If .txtSetshohin_cd.Text.Trim = String.Empty Then
                        .lblSetshohin_nm.Text = String.Empty
                        .SetView()
                        ' Without a valid set product code the detail grid gets SetView(True);
                        ' once a code is found it gets SetView(False).
                        Ucl420107H02P01V01_Value_171.SetView(True)
                        Return True
                    Else
                        ' An unknown set code clears the name and fails. The grid data source is
                        ' not replaced on this path.
                        Dim setShohinNm As String = T070GrpPdtMst.GetSetShohinNm(.txtSetshohin_cd.Text)
                        ' An empty name from GetSetShohinNm stands for an unknown set product
                        ' code. The label is then cleared and the grid switched with SetView(True)
                        ' before message E0742019004 is shown.
                        If setShohinNm = String.Empty Then
                            .lblSetshohin_nm.Text = String.Empty
                            Ucl420107H02P01V01_Value_171.SetView(True)
                            MessageBox.Show(MessageManger.GetMessage("E0742019004", "セット商品コード"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        Else
                            .lblSetshohin_nm.Text = T070GrpPdtMst.GetSetShohinNm(.txtSetshohin_cd.Text)
                            .SetView()
                            Ucl420107H02P01V01_Value_171.SetView(False)
                        End If
                    End If
                    ' Only the valid-code path reaches this point. The rows are loaded with the
                    ' untrimmed code, patched in memory and bound to the grid. Nothing in this
                    ' branch writes them back to the database.
                    Dim ds As DataTable = T070GrpPdtMst.GetSetShohinData(.txtSetshohin_cd.Text)
                    ' GetCodeListSort is called once for each row whose tax_rate_kbn is blank. A
                    ' set with three blank rows therefore calls it three times, and all three rows
                    ' receive the same first code_no, trimmed.
                    For Each setShohin As DataRow In ds.Rows
                        If DBHelper.GetString(setShohin("tax_rate_kbn")).Trim = "" Then
                            ' Empty tax rate codes in the set product rows are filled with the
                            ' first code_no of the sorted code list. That list must hold at least
                            ' one row, or Rows(0) throws.
                            setShohin("tax_rate_kbn") = DBHelper.GetString(T070CodMst.GetCodeListSort("消費税率区分").Rows(0)("code_no")).Trim
                        End If
                    Next
                    ' The grid is bound to the patched table, so filled-in tax codes show in the
                    ' grid.
                    Ucl420107H02P01V01_Value_171.frgGrid.DataSource = ds
                End With
            ' This branch reads the current form through GetFormData into a T070DpcPlnTrxData.
            ' That one object supplies getDaibikiMatomeKbn, which yields lblMatomeKbn. It also
            ' supplies the head fields yuso_kosu and yuso_kosu_eda_no used in the reprint exit and
            ' in CheckShinadai.
            Case Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Id
                With Ucl420107H02P01V01_Value_031
                    ' A disabled amount field is not checked at all.
                    If Not .txtDaibiki_shinadai_kingaku.Enabled Then
                        Return True
                    End If

                    Dim dpcPlnTrxHerData As T070DpcPlnTrxHer.T070DpcPlnTrxData = Nothing
                    dpcPlnTrxHerData = GetFormData()
                    Dim lblMatomeKbn As String = service.getDaibikiMatomeKbn(dpcPlnTrxHerData)

                    ' Both amounts are read with DBHelper.GetInt, so they are compared as whole
                    ' numbers. The tax-versus-goods rule is tested here while the goods amount is
                    ' being left, and again by the tax field's own branch below.
                    Dim nyuryokuKingaku As Integer = DBHelper.GetInt(.txtDaibiki_shinadai_kingaku.Text)
                    Dim nyuryokuShohizei As Integer = DBHelper.GetInt(.txtDaibiki_shinashohizei_kingaku.Text)
                    ' The consumption tax may not exceed the goods amount; equal values pass.
                    If nyuryokuShohizei > nyuryokuKingaku Then
                        ' This error takes no field label. The same code, E0742019024, is used
                        ' when the tax field itself is left with a tax above the goods amount.
                        MessageBox.Show(MessageManger.GetMessage("E0742019024"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    ''再印の場合、発送1件目かつ代引き集約対象の場合は1以上を入力必須とする。
                    ''空1件目の場合は入力不要とする
                    If Not String.IsNullOrEmpty(dpcPlnTrxHerData.Head.yuso_kosu_eda_no) AndAlso Not dpcPlnTrxHerData.Head.yuso_kosu_eda_no = "1" AndAlso _
                        Ucl420107H02P01V01_Value_07_021.chkHikikaekin_syuyaku_kbn.Checked AndAlso nyuryokuKingaku = 0 Then
                        '空１件目の場合入力不要
                        Return True
                    End If
                    ' Outside the reprint case above, a goods amount of 0 is always an error.
                    If nyuryokuKingaku = 0 Then
                        ' Example: yuso_kosu_eda_no is "2", the aggregation box is checked and the
                        ' amount is 0. That case leaves by the exit above and passes. With eda_no
                        ' "1", with eda_no empty, or with the box unchecked, the same 0 stops here
                        ' with message E0742019207 and the label 代金引換金額.
                        MessageBox.Show(MessageManger.GetMessage("E0742019207", "代金引換金額"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    '代引き商品代金のチェック
                    Dim shinadaiErrMessage As String = String.Empty
                    ' CheckShinadai reports its own reason through shinadaiErrMessage, which is
                    ' shown as is.
                    If Not BizCommon.CheckShinadai(lblMatomeKbn, Ucl420107H02P01V01_Value_07_021.chkHikikaekin_syuyaku_kbn.Checked, dpcPlnTrxHerData.Head.yuso_kosu, dpcPlnTrxHerData.Head.yuso_kosu_eda_no, _
                                                   Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2.Checked, _
                                                   nyuryokuKingaku, _
                                                   shinadaiErrMessage) Then
                        ' CheckShinadai receives the grouping kbn, the aggregation checkbox, the
                        ' parcel count and its branch number from the head, whether
                        ' rdoKakitome_security_sbt2 is checked, and the goods amount. Only a False
                        ' result is acted on, showing the text CheckShinadai left in
                        ' shinadaiErrMessage.
                        MessageBox.Show(shinadaiErrMessage, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    Return True
                End With
            ' The emptiness test compares raw Text without Trim, so a field holding only blanks is
            ' not treated as empty. It goes on to the numeric comparison through DBHelper.GetInt.
            Case Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Id
                With Ucl420107H02P01V01_Value_031
                    ' Both fields empty, or both evaluating to 0, means no cash on delivery, and
                    ' the pair passes. Otherwise only the rule that tax must not exceed the goods
                    ' amount is applied.
                    If .txtDaibiki_shinadai_kingaku.Text = String.Empty And .txtDaibiki_shinashohizei_kingaku.Text = String.Empty Then
                        Return True
                    Else
                        ' Examples: goods 1000 with tax 80 passes by falling out of the If. Goods
                        ' 1000 with tax 0 also passes, because 0 is not above 1000. Goods 1000
                        ' with tax 1200 fails, and goods 0 with tax 50 fails as well, because 50
                        ' is above 0.
                        Dim daibikishinaDai As Integer = DBHelper.GetInt(.txtDaibiki_shinadai_kingaku.Text)
                        Dim daibikiShinaShohizei As Integer = DBHelper.GetInt(.txtDaibiki_shinashohizei_kingaku.Text)
                        If daibikishinaDai = 0 And daibikiShinaShohizei = 0 Then
                            Return True
                        ElseIf daibikiShinaShohizei > daibikishinaDai Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019024"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If

                    End If
                End With
            ' The recipient zip is tested through Text in the two digit-count checks and through
            ' Value in the postal lookups. Both have hyphens and underscores removed first, so
            ' "123-4567" and "1234567" give the same seven digits.
            Case Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.Id

                With Ucl420107H02P01V01_Value_041
                    ' Hyphens and underscores are removed before testing, so an unfilled masked
                    ' entry such as "___-____" counts as empty.
                    If .txtTodoke_kokyaku_zip.Enabled = True And .txtTodoke_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "") = String.Empty Then
                        ' The message is posted with BeginInvoke so it runs after CheckItem has
                        ' returned and the focus change is finished, rather than inside the
                        ' validation call.
                        .txtTodoke_kokyaku_zip.BeginInvoke(New MethodInvoker(AddressOf ShowZipCodeInputError1))
                        Return False
                    ' After the separators are removed, fewer than three digits are rejected. For
                    ' example "12_-____" leaves "12" (length 2) and fails, while "123-____" leaves
                    ' "123" and passes on to the lookups.
                    ElseIf .txtTodoke_kokyaku_zip.Enabled = True And .txtTodoke_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "").Length < 3 Then
                        ' ShowZipCodeDigitError1 is posted in the same way as the input error. In
                        ' this method the suffixes 1, 2 and 3 on these Show methods go with the
                        ' recipient, sender and pickup fields.
                        .txtTodoke_kokyaku_zip.BeginInvoke(New MethodInvoker(AddressOf ShowZipCodeDigitError1))
                        Return False
                    End If

                    ' A disabled zip field skips both tests above. It still goes on to
                    ' updateShiwakeInformation and the postal lookups below, using whatever text
                    ' it holds.
                    Dim ckyakuCdZip As String = String.Empty
                    ' When kyokudome is checked, the kyokudome zip, not the typed recipient zip,
                    ' feeds updateShiwakeInformation.
                    If .chkTodoke_kyokudome_kbn.Checked Then
                        ckyakuCdZip = .todoke_kyokudome_zip
                    Else
                        ckyakuCdZip = .txtTodoke_kokyaku_zip.Text.Trim
                    End If
                    ' updateShiwakeInformation runs before the postal list check. It has therefore
                    ' already been given the code when the check below rejects it, and that
                    ' earlier call is not undone.
                    .updateShiwakeInformation(ckyakuCdZip)

                    ' The postal list is checked only for a full seven-digit code, except when
                    ' m_IsCheckGroup is set; then any non-empty code is checked. A partial code of
                    ' three to six digits passes here during normal entry.
                    If m_IsCheckGroup OrElse .txtTodoke_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", "").Length = 7 Then
                        ' During a group check even a three-digit code is looked up. A partial
                        ' code that passed during normal entry can therefore fail here if the
                        ' lookup returns no rows. The row count comes from the Value lookup, while
                        ' the non-empty guard reads Text.
                        Dim zip As DataTable = T021PostalCodeList.SelectDataFromPostalCode(.txtTodoke_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", ""))
                        If zip.Rows.Count = 0 And Not .txtTodoke_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "") = String.Empty Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019216", "郵便番号"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If

                    'RepsSitenrenkei区分で区分２の場合はチェックしない
                    If Me.m_RpsSitenrenkei_kbn <> "2" Then
                        ' checkSoutatsuDate receives the control being checked. It runs before the
                        ' group-check exit below, so unlike most steps in this branch it also runs
                        ' during a group check.
                        If checkSoutatsuDate(argControl) = False Then
                            Return False
                        End If
                    End If
                    ' With m_IsCheckGroup set, the check stops before the address is filled from
                    ' the zip, so a group check never overwrites typed addresses.
                    If m_IsCheckGroup Then
                        Return True
                    End If
                    ' Only reached outside a group check. An empty code after separator removal
                    ' ends the check with True, with no conversion, no address fill and no cursor
                    ' move.
                    Dim todoke_zip As String = .txtTodoke_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", "")
                    Dim zipcode As T021PostalCodeList.PostalRow = Nothing
                    If todoke_zip = String.Empty Then
                        Return True
                    Else
                        ' ConvertZipToJis returns a PostalRow. That row is used both to rewrite
                        ' the zip text and, through SetAddressData, to fill the recipient address
                        ' and name fields.
                        zipcode = JISUtility.ConvertZipToJis(.txtTodoke_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", ""))
                        ' When the conversion yields a postal number, it replaces the typed text,
                        ' so the field shows the converted form.
                        If zipcode.PslNum <> String.Empty Then
                            .txtTodoke_kokyaku_zip.Text = zipcode.PslNum
                        End If
                    End If

                    ' zipcode is always assigned here, because the empty-code path has already
                    ' returned. SetAddressData receives all three address boxes and both name
                    ' boxes. The cursor choice below reads those boxes after SetAddressData has
                    ' run.
                    ServiceBase.SetAddressData(zipcode, .txtTodoke_kokyaku_adr1, .txtTodoke_kokyaku_adr2, .txtTodoke_kokyaku_adr3, .txtTodoke_kokyaku1_nm, .txtTodoke_kokyaku2_nm)

                    If m_IsCheckGroup Then
                        Return True
                    End If

                    ' The system control row is fetched only to test whether it exists. None of
                    ' its fields are read in this branch.
                    Dim dr As DataRow = T070SysControl.FindByPrimaryKey()

                    ' With a system control row, the cursor goes to the first filled field in the
                    ' order name 2, name 1, address 3, address 2, address 1. False is then
                    ' returned because the cursor has already been placed. Without the row the
                    ' field passes.
                    If dr Is Nothing = False Then
                        ' Example: name 1 filled and name 2 empty puts the cursor in name 1. Both
                        ' names empty, address 3 empty and address 2 filled puts it in address 2.
                        ' All five empty falls back to address 1. In this method SetCursor gets 2
                        ' for targets in the same panel and 1 for targets in another panel.
                        If Not .txtTodoke_kokyaku1_nm.Text = "" Or Not .txtTodoke_kokyaku2_nm.Text = "" Then
                            If Not .txtTodoke_kokyaku2_nm.Text = "" Then
                                ServiceBase.SetCursor(.txtTodoke_kokyaku2_nm, 2)
                            Else
                                ServiceBase.SetCursor(.txtTodoke_kokyaku1_nm, 2)
                            End If
                        Else
                            If Not .txtTodoke_kokyaku_adr3.Text = "" Then
                                ServiceBase.SetCursor(.txtTodoke_kokyaku_adr3, 2)
                            Else
                                If Not .txtTodoke_kokyaku_adr2.Text = "" Then
                                    ServiceBase.SetCursor(.txtTodoke_kokyaku_adr2, 2)
                                Else
                                    ServiceBase.SetCursor(.txtTodoke_kokyaku_adr1, 2)
                                End If
                            End If
                        End If
                        Return False
                    End If
                End With
            ' The recipient phone branch first requires an entry when the field is enabled. It
            ' then, under the dictionary switches, looks the number up in the customer master and
            ' in TelCodeUtility, and finally moves the cursor according to field7.
            Case Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_tel.Id
                With Ucl420107H02P01V01_Value_041
                    ' An empty enabled phone field is reported through a posted message, the same
                    ' way as the zip field, and fails.
                    If .txtTodoke_kokyaku_tel.Enabled = True And .txtTodoke_kokyaku_tel.Text.Trim = String.Empty Then
                        .txtTodoke_kokyaku_tel.BeginInvoke(New MethodInvoker(AddressOf ShowTelNoInputError1))
                        Return False
                    End If

                    ' Without a system control row, a filled phone passes after the emptiness
                    ' check, with no lookup, no fill and no cursor move.
                    Dim dr_SC As DataRow = T070SysControl.FindByPrimaryKey()
                    If dr_SC Is Nothing = False Then
                        ' 2016/05/09 電話辞書機能対応 Start
                        Dim dr_KMEMBER As DataRow = T070MemberDic.GetCurrentComMemberInfo
                        Dim bTelDicUse As String = DBHelper.GetString(dr_KMEMBER("tel_dic_use_kbn"))

                        If DBHelper.GetString(dr_SC("field6")) = "1" And bTelDicUse = "1" Then
                            If Not .txtTodoke_kokyaku_tel.Text.Trim = "" Then
                                ' The group-check exit sits inside the non-empty test. During a
                                ' group check a filled phone therefore passes with neither lookup
                                ' nor cursor move.
                                If m_IsCheckGroup Then
                                    Return True
                                End If

                                ' The phone lookup runs only when field6 and the member's
                                ' tel_dic_use_kbn are both "1". Otherwise, after the emptiness
                                ' check, the phone field passes without any lookup.
                                Dim dtCustomer As DataTable = T070CliMst.GetKokyakuDataByTel(.txtTodoke_kokyaku_tel.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "2", Nothing)

                                ' GetKokyakuDataByTel receives the number with brackets and
                                ' hyphens removed, type "2" and Nothing. No master row sends the
                                ' number on to TELCDCALL. A master row fills the recipient panel
                                ' from its first row through SetKokyakuData.
                                If (dtCustomer.Rows.Count <= 0) Then
                                    If Not .txtTodoke_kokyaku_tel.Text.Trim = String.Empty Then
                                        If m_IsCheckGroup Then
                                        Else
                                            ' The dictionary call takes an input record holding
                                            ' the stripped number and an empty Tel_Eda, and writes
                                            ' its findings into an output record. Only a return of
                                            ' 0 is treated as a hit.
                                            Dim inRect As New TelCodeUtility.IN_REC_TYPE_AXS_STR()
                                            Dim outRect As New TelCodeUtility.OUT_REC_TYPE_AXS_STR()
                                            inRect.Telno = .txtTodoke_kokyaku_tel.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                            inRect.Tel_Eda = ""
                                            If TelCodeUtility.TELCDCALL(inRect, outRect) = 0 Then
                                                .txtTodoke_kokyaku_zip.Text = outRect.Post_No
                                                .txtTodoke_kokyaku1_nm.Text = outRect.Name_Kj
                                                .txtTodoke_kokyaku_adr1.Text = outRect.Adrs1_Kj
                                                .txtTodoke_kokyaku_adr2.Text = outRect.Adrs2_Kj
                                            Else
                                                ' A miss returns True at once, before the field7
                                                ' step. The field passes without the cursor being
                                                ' placed.
                                                Return True
                                            End If
                                        End If
                                    End If
                                Else
                                    ' 2016/05/09 電話辞書機能対応 End

                                    Dim kokyaku As New T070CliMst.ProductRow
                                    If dtCustomer.Rows.Count > 0 Then
                                        ' When several customers share the number, only the first
                                        ' returned row is applied.
                                        kokyaku = T070CliMst.ConvertDrToStructure(dtCustomer.Rows(0))
                                        .SetKokyakuData(kokyaku)
                                    End If
                                End If

                                ' field7 not "1" sends the cursor to the sender key; "1" sends it
                                ' to the first filled recipient name or address field. Either way
                                ' False is returned because the cursor has been moved, not because
                                ' the phone number is invalid.
                                If DBHelper.GetString(dr_SC("field7")) <> "1" Then
                                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_key_cd, 1)
                                    Return False
                                Else
                                    ' The name-then-address order matches the one used after a zip
                                    ' lookup. The cursor therefore goes to the first field that
                                    ' the master row or the dictionary hit has just filled,
                                    ' starting from name 2.
                                    If Not .txtTodoke_kokyaku1_nm.Text = "" Or Not .txtTodoke_kokyaku2_nm.Text = "" Then
                                        If Not .txtTodoke_kokyaku2_nm.Text = "" Then
                                            ServiceBase.SetCursor(.txtTodoke_kokyaku2_nm, 2)
                                        Else
                                            ServiceBase.SetCursor(.txtTodoke_kokyaku1_nm, 2)
                                        End If
                                    Else
                                        If Not .txtTodoke_kokyaku_adr3.Text = "" Then
                                            ServiceBase.SetCursor(.txtTodoke_kokyaku_adr3, 2)
                                        Else
                                            If Not .txtTodoke_kokyaku_adr2.Text = "" Then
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
                        ' 2016/05/09 電話辞書機能対応 End
                    End If
                End With
            ' And evaluates all six tests. Example: address 1 and address 2 empty but address 3
            ' holding text passes. The check is attached to address 1 but covers the whole block
            ' of three lines.
            Case Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_adr1.Id
                With Ucl420107H02P01V01_Value_041
                    ' The address is reported missing only when all three lines are enabled and
                    ' empty; one disabled line is enough to let it pass.
                    If .txtTodoke_kokyaku_adr1.Enabled = True And .txtTodoke_kokyaku_adr1.Text.Trim = String.Empty And _
                        .txtTodoke_kokyaku_adr2.Enabled = True And .txtTodoke_kokyaku_adr2.Text.Trim = String.Empty And _
                        .txtTodoke_kokyaku_adr3.Enabled = True And .txtTodoke_kokyaku_adr3.Text.Trim = String.Empty Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019030", "住所"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With
            ' The check is attached to name 1 only. Leaving name 2 runs no name check in this
            ' method.
            Case Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku1_nm.Id
                With Ucl420107H02P01V01_Value_041
                    ' A name is required only while both name fields are enabled; either one
                    ' filled is enough.
                    If .txtTodoke_kokyaku1_nm.Enabled = True And _
                        .txtTodoke_kokyaku2_nm.Enabled = True And _
                        .txtTodoke_kokyaku1_nm.Text.Trim = String.Empty And _
                        .txtTodoke_kokyaku2_nm.Text.Trim = String.Empty Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019030", "お届け先"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With
            ' Recipient key lookup. The key is looked up in the customer master with type "2", the
            ' type every recipient lookup here uses (sender "1", pickup "3"). If that finds
            ' nothing and the phone dictionary is on, the key is tried as a phone number in the
            ' master, then in TelCodeUtility. If all of these miss and field13 is "1", the user is
            ' offered the registration dialog.
            Case Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_key_cd.Id
                ' dt holds the type "2" master lookup for the trimmed key. It is used in the fill
                ' step after the lookup stage and may be replaced after a confirmed registration
                ' dialog.
                With Ucl420107H02P01V01_Value_041
                    ' An empty key returns before LastTodoke_kokyaku_key_cd is compared or
                    ' changed, so clearing the field does not reset the remembered key.
                    If .txtTodoke_kokyaku_key_cd.Text.Trim = String.Empty Then
                        Return True
                    End If
                    Dim flgNotEqualsLastKokyakuKeyCd As Boolean = False

                    ' LastTodoke_kokyaku_key_cd is updated as soon as the key differs, before any
                    ' lookup. Leaving the field again with the same key therefore leaves
                    ' flgNotEqualsLastKokyakuKeyCd False, and the address fields are not
                    ' overwritten with master data.
                    If .txtTodoke_kokyaku_key_cd.Text.Trim <> LastTodoke_kokyaku_key_cd.Trim Then
                        ' The untrimmed text is stored, while the comparison above trims both
                        ' sides. Example: " K1" and "K1" count as the same key, so the second
                        ' leave does not refill the fields.
                        LastTodoke_kokyaku_key_cd = .txtTodoke_kokyaku_key_cd.Text
                        flgNotEqualsLastKokyakuKeyCd = True
                    End If
                    ' 2016/05/09 電話辞書機能対応 Start
                    Dim dr_SC As DataRow = T070SysControl.FindByPrimaryKey()
                    ' dt is queried before the system control row is tested. The master lookup
                    ' therefore happens even when that row is missing, although nothing in that
                    ' case uses its result.
                    Dim dt As DataTable = T070CliMst.GetKokyakuData(.txtTodoke_kokyaku_key_cd.Text.Trim, "2")

                    If dr_SC Is Nothing = False Then
                        Dim dr_KMEMBER As DataRow = T070MemberDic.GetCurrentComMemberInfo
                        Dim bTelDicUse As String = DBHelper.GetString(dr_KMEMBER("tel_dic_use_kbn"))

                        ' In the dictionary branch, rows found by phone and hits from TELCDCALL
                        ' are not applied; the branch only decides whether to offer registration.
                        ' The fill happens in the block after this If, which repeats the phone
                        ' lookups when dt is still empty.
                        If DBHelper.GetString(dr_SC("field5")) = "1" And bTelDicUse = "1" Then
                            If (dt.Rows.Count <= 0) Then
                                Dim dtCustomer As DataTable = T070CliMst.GetKokyakuDataByTel(.txtTodoke_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "2", Nothing)
                                If (dtCustomer.Rows.Count <= 0 AndAlso Not .txtTodoke_kokyaku_key_cd.Text.Trim = String.Empty) Then
                                    ' During a group check this empty Then part skips TELCDCALL
                                    ' and the registration prompt. The key goes on to the
                                    ' group-check exit after the lookup stage.
                                    If m_IsCheckGroup Then
                                    Else
                                        Dim inRect As New TelCodeUtility.IN_REC_TYPE_AXS_STR()
                                        Dim outRect As New TelCodeUtility.OUT_REC_TYPE_AXS_STR()
                                        inRect.Telno = .txtTodoke_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                        inRect.Tel_Eda = ""
                                        If TelCodeUtility.TELCDCALL(inRect, outRect) <> 0 Then
                                            ' field13 is read only after TELCDCALL has missed as
                                            ' well. When it is not "1", the unknown key passes
                                            ' with no prompt, no fill and no cursor move.
                                            If (DBHelper.GetString(dr_SC("field13")) <> "1") Then
                                                Return True
                                            End If
                                            ' The prompt uses message I0742010009 with the label
                                            ' お届け先, with OK and Cancel buttons. OK opens the
                                            ' registration form, and Cancel lets the key pass
                                            ' unchanged.
                                            Dim result As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010009", "お届け先"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)

                                            If (result = Windows.Forms.DialogResult.Cancel) Then
                                                Return True
                                            Else
                                                ' The registration form is marked with
                                                ' Kokyaku_otodoke_sbt. It is given the key, both
                                                ' names, the title, zip, three address lines, phone
                                                ' and mail address currently on the recipient panel,
                                                ' and Kokyaku_sbt_Enabled is set False.
                                                Dim frm As New M11P01V01.Frm420107M11P01V01(1)
                                                frm.Kokyaku_otodoke_sbt = True
                                                frm.Kokyaku_key_cd = .txtTodoke_kokyaku_key_cd.Text
                                                frm.Kokyaku1_nm = .txtTodoke_kokyaku1_nm.Text
                                                frm.Kokyaku2_nm = .txtTodoke_kokyaku2_nm.Text
                                                frm.Keisho_kbn = DBHelper.GetString(.cmbTodoke_keisho_kbn.SelectedValue)
                                                frm.Kokyaku_zip = .txtTodoke_kokyaku_zip.Text
                                                frm.Kokyaku_adr1 = .txtTodoke_kokyaku_adr1.Text
                                                frm.Kokyaku_adr2 = .txtTodoke_kokyaku_adr2.Text
                                                frm.Kokyaku_adr3 = .txtTodoke_kokyaku_adr3.Text
                                                frm.Kokyaku_tel = .txtTodoke_kokyaku_tel.Text
                                                frm.Mail1_adr = .txtTodoke_mail1_adr.Text
                                                frm.Kokyaku_sbt_Enabled = False
                                                ' The address search engine is shut down before the
                                                ' modal registration dialog opens and restarted
                                                ' after it closes. These Fin/End calls and the Init
                                                ' calls below must stay paired around showSubDialog.
                                                SearchJisBridge.ShrJIS_FinZip()
                                                SearchJisBridge.ShrJIS_FinJis()
                                                SearchJisBridge.ShrJIS_EndZip()
                                                Dim dtResult As New DataTable
                                                ' showSubDialog receives dtResult and returns the
                                                ' dialog result. Both are examined only after the
                                                ' two Init calls have succeeded.
                                                Dim frmResult As DialogResult = frm.showSubDialog(dtResult)

                                                ' A return of -1 from either restart raises
                                                ' ApplicationException out of CheckItem. This
                                                ' happens whatever the dialog result was, so even a
                                                ' cancelled dialog can end here.
                                                If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                                                    Throw New ApplicationException("住所検索エンジン起動エラー")
                                                End If
                                                If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                                                    Throw New ApplicationException("住所検索エンジン起動エラー")
                                                End If
                                                If (frmResult = Windows.Forms.DialogResult.Cancel) Then
                                                    Return True
                                                Else
                                                    ' After a confirmed dialog, the returned customer is
                                                    ' applied even when the key text matches the last
                                                    ' key, because this forces the later SetKokyakuData
                                                    ' call.
                                                    flgNotEqualsLastKokyakuKeyCd = True
                                                    If dtResult.Rows.Count > 0 Then
                                                        .txtTodoke_kokyaku_key_cd.Text = DBHelper.GetString(dtResult.Rows(0)("Kokyaku_key_cd"))

                                                        ' An empty key in the returned row means there is no
                                                        ' master record to re-read, so the row itself fills
                                                        ' the form. Otherwise the master is queried again
                                                        ' with the new key, and the fill happens further
                                                        ' down where dt has rows.
                                                        If (.txtTodoke_kokyaku_key_cd.Text = String.Empty) Then
                                                            Dim kokyaku As New T070CliMst.ProductRow
                                                            kokyaku = T070CliMst.ConvertDrToStructure(dtResult.Rows(0))
                                                            .SetKokyakuData(kokyaku)
                                                        Else
                                                            ' Refreshing dt here feeds the fill step below.
                                                            ' Because flgNotEqualsLastKokyakuKeyCd has been
                                                            ' forced True, that step applies the new row and
                                                            ' records the new key.
                                                            dt = T070CliMst.GetKokyakuData(.txtTodoke_kokyaku_key_cd.Text.Trim, "2")
                                                        End If
                                                    Else
                                                        ' The dialog was confirmed but returned no rows, so
                                                        ' the field fails the check.
                                                        Return False
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If

                            End If
                        Else
                            ' Without the phone dictionary, a key missing from the master goes
                            ' straight to the field13 switch and the registration prompt. This
                            ' branch has no group-check test, and no phone lookup is made at this
                            ' stage.
                            If (dt.Rows.Count <= 0) Then
                                If (DBHelper.GetString(dr_SC("field13")) <> "1") Then
                                    Return True
                                End If
                                Dim result As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010009", "お届け先"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)

                                If (result = Windows.Forms.DialogResult.Cancel) Then
                                    Return True
                                Else
                                    ' This form setup repeats the one in the dictionary branch. A
                                    ' change to the fields passed to the form has to be made in
                                    ' both places, and likewise in the sender and pickup key
                                    ' branches.
                                    Dim frm As New M11P01V01.Frm420107M11P01V01(1)
                                    frm.Kokyaku_otodoke_sbt = True
                                    frm.Kokyaku_key_cd = .txtTodoke_kokyaku_key_cd.Text
                                    frm.Kokyaku1_nm = .txtTodoke_kokyaku1_nm.Text
                                    frm.Kokyaku2_nm = .txtTodoke_kokyaku2_nm.Text
                                    frm.Keisho_kbn = DBHelper.GetString(.cmbTodoke_keisho_kbn.SelectedValue)
                                    frm.Kokyaku_zip = .txtTodoke_kokyaku_zip.Text
                                    frm.Kokyaku_adr1 = .txtTodoke_kokyaku_adr1.Text
                                    frm.Kokyaku_adr2 = .txtTodoke_kokyaku_adr2.Text
                                    frm.Kokyaku_adr3 = .txtTodoke_kokyaku_adr3.Text
                                    frm.Kokyaku_tel = .txtTodoke_kokyaku_tel.Text
                                    frm.Mail1_adr = .txtTodoke_mail1_adr.Text
                                    frm.Kokyaku_sbt_Enabled = False
                                    SearchJisBridge.ShrJIS_FinZip()
                                    SearchJisBridge.ShrJIS_FinJis()
                                    SearchJisBridge.ShrJIS_EndZip()
                                    Dim dtResult As New DataTable
                                    Dim frmResult As DialogResult = frm.showSubDialog(dtResult)

                                    If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                                        Throw New ApplicationException("住所検索エンジン起動エラー")
                                    End If
                                    If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                                        Throw New ApplicationException("住所検索エンジン起動エラー")
                                    End If

                                    ' Cancel here, as in the dictionary branch, returns True with
                                    ' the key unchanged and nothing filled. This happens after the
                                    ' search engine has been restarted.
                                    If (frmResult = Windows.Forms.DialogResult.Cancel) Then
                                        Return True
                                    Else
                                        flgNotEqualsLastKokyakuKeyCd = True
                                        If dtResult.Rows.Count > 0 Then
                                            .txtTodoke_kokyaku_key_cd.Text = DBHelper.GetString(dtResult.Rows(0)("Kokyaku_key_cd"))

                                            If (.txtTodoke_kokyaku_key_cd.Text = String.Empty) Then
                                                Dim kokyaku As New T070CliMst.ProductRow
                                                kokyaku = T070CliMst.ConvertDrToStructure(dtResult.Rows(0))
                                                .SetKokyakuData(kokyaku)
                                            Else
                                                dt = T070CliMst.GetKokyakuData(.txtTodoke_kokyaku_key_cd.Text.Trim, "2")
                                            End If
                                        Else
                                            Return False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        ' 2016/05/09 電話辞書機能対応 End

                        If m_IsCheckGroup Then
                            ' The group-check exit comes after the lookup stage and any
                            ' registration dialog, but before any field is filled or the cursor
                            ' moved.
                            Return True
                        End If
                        ' The form is filled from the master row only when the key changed or the
                        ' dialog forced it. A repeated key keeps whatever the user has edited
                        ' since.
                        If (dt.Rows.Count > 0) Then
                            Dim kokyaku As New T070CliMst.ProductRow
                            kokyaku = T070CliMst.ConvertDrToStructure(dt.Rows(0))
                            If (flgNotEqualsLastKokyakuKeyCd) Then
                                ' The key is recorded again here because a confirmed dialog may
                                ' have replaced the text since LastTodoke_kokyaku_key_cd was set
                                ' at the top of the branch.
                                LastTodoke_kokyaku_key_cd = .txtTodoke_kokyaku_key_cd.Text
                                .SetKokyakuData(kokyaku)
                            End If
                            ' 2016/05/09 電話辞書機能対応 Start
                        Else
                            ' Reached when the key matched no master row. The key text is tried as
                            ' a phone number with brackets and hyphens removed, e.g.
                            ' "(012)345-6789" becomes "0123456789".
                            Dim dtCustomer As DataTable = T070CliMst.GetKokyakuDataByTel(.txtTodoke_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "2", Nothing)

                            ' This repeats the phone lookup made in the dictionary branch. It also
                            ' runs when the dictionary is off, for example after a confirmed
                            ' dialog whose returned key has no master row.
                            If (dtCustomer.Rows.Count <= 0) Then
                                If Not .txtTodoke_kokyaku_key_cd.Text.Trim = String.Empty Then
                                    If m_IsCheckGroup Then
                                    Else
                                        Dim inRect As New TelCodeUtility.IN_REC_TYPE_AXS_STR()
                                        Dim outRect As New TelCodeUtility.OUT_REC_TYPE_AXS_STR()
                                        inRect.Telno = .txtTodoke_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                        inRect.Tel_Eda = ""
                                        ' A result of 0 from TELCDCALL fills only zip, first name
                                        ' and the first two address lines. Name 2 and address 3
                                        ' keep their current text. Any other result accepts the
                                        ' field unchanged.
                                        If TelCodeUtility.TELCDCALL(inRect, outRect) = 0 Then
                                            .txtTodoke_kokyaku_zip.Text = outRect.Post_No
                                            .txtTodoke_kokyaku1_nm.Text = outRect.Name_Kj
                                            .txtTodoke_kokyaku_adr1.Text = outRect.Adrs1_Kj
                                            .txtTodoke_kokyaku_adr2.Text = outRect.Adrs2_Kj
                                        Else
                                            Return True
                                        End If
                                    End If
                                End If
                            Else
                                ' A phone match is applied regardless of
                                ' flgNotEqualsLastKokyakuKeyCd, so leaving the same key again
                                ' refills the fields from that row.
                                .SetKokyakuData(T070CliMst.ConvertDrToStructure(dtCustomer.Rows(0)))
                            End If
                            ' 2016/05/09 電話辞書機能対応 End
                        End If

                        ' field7 picks where the cursor goes next: "1" sends it to the recipient
                        ' phone field, anything else to the sender key. In both cases False is
                        ' returned after the cursor has been placed; no check has failed.
                        If DBHelper.GetString(dr_SC("field7")) <> "1" Then
                            ServiceBase.SetCursor(Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_key_cd, 1)
                            Return False
                        Else
                            ServiceBase.SetCursor(.txtTodoke_kokyaku_tel, 2)
                            Return False
                        End If
                    Else
                        ' Without a system control row, no lookup or fill is done for the key.
                        If m_IsCheckGroup Then
                            Return True
                        End If
                    End If
                End With
            Case Ucl420107H02P01V01_Value_041.txtTodoke_kyokudome_zip.Id
                With Ucl420107H02P01V01_Value_041
                    ' With the kyokudome box unchecked, the kyokudome zip passes without any test.
                    If .chkTodoke_kyokudome_kbn.Checked = False Then
                        Return True
                    Else
                        Dim needCheck As Boolean = True
                        ' When kyokudome is checked, the whole kyokudome check is left to
                        ' KyokudomeInputCheck; only its failure is returned here.
                        Dim checkOK As Boolean = ServiceBase.KyokudomeInputCheck(Ucl420107H02P01V01_Value_041, m_IsCheckGroup)
                        ' KyokudomeInputCheck receives the whole recipient panel and
                        ' m_IsCheckGroup, not just this field. A True result falls through to the
                        ' closing Return True.
                        If checkOK = False Then
                            Return checkOK
                        End If
                    End If
                End With
            Case Ucl420107H02P01V01_Value_041.txtTodoke_mail1_adr.Id
                With Ucl420107H02P01V01_Value_041
                    '新規製作 Start
                    If .txtTodoke_mail1_adr.Text.Trim = String.Empty Then

                        ' Three 0-or-1 flags are built from rdoTodoke_kyokudomemail_kbn1,
                        ' rdoTodoke_haitatsumail_kbn1 and rdoTodoke_saihaitatsumail_kbn1. Each
                        ' flag is tested only while the mail address is empty.
                        Dim kyokudome_mail_kbn1 As Integer = 0
                        If .rdoTodoke_kyokudomemail_kbn1.Enabled AndAlso .rdoTodoke_kyokudomemail_kbn1.Checked Then
                            kyokudome_mail_kbn1 = 1
                        End If
                        Dim todokemail_kbn1 As Integer = 0
                        If .rdoTodoke_haitatsumail_kbn1.Enabled AndAlso .rdoTodoke_haitatsumail_kbn1.Checked Then
                            todokemail_kbn1 = 1
                        End If

                        Dim saihaitatsumail_kbn1 As Integer = 0
                        If .rdoTodoke_saihaitatsumail_kbn1.Enabled AndAlso .rdoTodoke_saihaitatsumail_kbn1.Checked Then
                            saihaitatsumail_kbn1 = 1
                        End If

                        ' Each flag is 1 only when its radio is both enabled and checked. ORing
                        ' them means any selected notification with an empty address is an error.
                        ' Disabled radios never count.
                        Dim mailKbn As Integer = kyokudome_mail_kbn1 Or todokemail_kbn1 Or saihaitatsumail_kbn1

                        ' Example: only the haitatsumail radio enabled and checked gives 0 Or 1 Or
                        ' 0 = 1, and an empty address fails. The same radio checked but disabled
                        ' gives 0, and the empty address passes.
                        If (mailKbn <> 0) = True Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019001", "お届け先メールアドレス"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    Else
                        ' The address is rejected if RelpaceProhibitionChar would change it, so
                        ' any character that method replaces makes the address invalid.
                        If Not .txtTodoke_mail1_adr.Text.Trim.Equals(service.RelpaceProhibitionChar(.txtTodoke_mail1_adr.Text.Trim)) Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019070", "お届け先メールアドレス"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If
                    '新規製作 End
                End With
            ' SelectMemberFarDicData is read every time the size combo is checked, and only its
            ' first row is consulted. An empty table leaves the size unchecked.
            Case Ucl420107H02P01V01_Value_07_021.cmbSize_kbn.Id
                'サイズ選択リスト 制御追加 Start
                Dim dt As DataTable = T070MemberFarDic.SelectMemberFarDicData()
                ' The size must come from the fixed list only when the first row of the member
                ' setting has opt_fix_dat_kbn "1". Otherwise any size passes.
                If dt.Rows.Count > 0 AndAlso DBHelper.GetString(dt.Rows(0)("opt_fix_dat_kbn")) = "1" Then

                    Dim strSize_kbn As String = String.Empty
                    ' SelectedValue is tested for Nothing before ToString, which would otherwise
                    ' throw. With nothing selected, strSize_kbn stays empty.
                    If Not Ucl420107H02P01V01_Value_07_021.cmbSize_kbn.SelectedValue Is Nothing Then
                        strSize_kbn = Ucl420107H02P01V01_Value_07_021.cmbSize_kbn.SelectedValue.ToString.Trim
                    End If

                    ' Example: a value of " 080 " trims to "080" and passes. "80" and "180" both
                    ' fail, because only these seven exact strings are accepted.
                    Select Case strSize_kbn
                        ' Codes are compared as trimmed three-digit strings. No selection gives an
                        ' empty string, which falls to Case Else and fails.
                        Case "060", "080", "100", "120", "140", "160", "170"
                            'OK OKの場合は問題ない
                        Case Else
                            MessageBox.Show(MessageManger.GetMessage("E0742019001", "サイズ"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                    End Select
                End If
                'サイズ選択リスト 制御追加 End
            Case Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_key_cd.Id
                ' LastGoirai_kokyaku_key_cd plays the same role for the sender that
                ' LastTodoke_kokyaku_key_cd plays for the recipient. It is updated as soon as the
                ' trimmed key differs, and the fill step applies master data only when the key
                ' changed.
                With Ucl420107H02P01V01_Value_05_021
                    If .txtGoirai_kokyaku_key_cd.Text.Trim = String.Empty Then
                        Return True
                    End If
                    Dim flgNotEqualsLastKokyakuKeyCd As Boolean = False

                    If .txtGoirai_kokyaku_key_cd.Text.Trim <> LastGoirai_kokyaku_key_cd.Trim Then
                        LastGoirai_kokyaku_key_cd = .txtGoirai_kokyaku_key_cd.Text
                        flgNotEqualsLastKokyakuKeyCd = True
                    End If
                    ' 2016/05/09 電話辞書機能対応 Start
                    Dim dr_SC As DataRow = T070SysControl.FindByPrimaryKey()
                    ' As for the recipient, dt is loaded before the system control row is tested
                    ' and may be replaced after a confirmed registration dialog.
                    Dim dt As DataTable = T070CliMst.GetKokyakuData(.txtGoirai_kokyaku_key_cd.Text.Trim, "1")

                    If dr_SC Is Nothing = False Then
                        Dim dr_KMEMBER As DataRow = T070MemberDic.GetCurrentComMemberInfo
                        Dim bTelDicUse As String = DBHelper.GetString(dr_KMEMBER("tel_dic_use_kbn"))

                        ' The sender key follows the recipient key flow with type "1", field2 as
                        ' the dictionary switch and field12 as the registration switch.
                        If DBHelper.GetString(dr_SC("field2")) = "1" And bTelDicUse = "1" Then
                            If (dt.Rows.Count <= 0) Then
                                Dim dtCustomer As DataTable = T070CliMst.GetKokyakuDataByTel(.txtGoirai_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "1", Nothing)
                                If (dtCustomer.Rows.Count <= 0 AndAlso Not .txtGoirai_kokyaku_key_cd.Text.Trim = String.Empty) Then
                                    If m_IsCheckGroup Then
                                    Else
                                        Dim inRect As New TelCodeUtility.IN_REC_TYPE_AXS_STR()
                                        Dim outRect As New TelCodeUtility.OUT_REC_TYPE_AXS_STR()
                                        inRect.Telno = .txtGoirai_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                        inRect.Tel_Eda = ""
                                        If TelCodeUtility.TELCDCALL(inRect, outRect) <> 0 Then
                                            If (DBHelper.GetString(dr_SC("field12")) <> "1") Then
                                                Return True
                                            End If
                                            Dim result As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010009", "ご依頼主"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)

                                            If (result = Windows.Forms.DialogResult.Cancel) Then
                                                Return True
                                            Else
                                                ' The sender form is marked with Kokyaku_goirai_sbt.
                                                ' It is given the key, names, title, zip, address
                                                ' lines, phone and mail address currently on the
                                                ' sender panel.
                                                Dim frm As New M11P01V01.Frm420107M11P01V01(1)
                                                frm.Kokyaku_goirai_sbt = True
                                                frm.Kokyaku_key_cd = .txtGoirai_kokyaku_key_cd.Text
                                                frm.Kokyaku1_nm = .txtGoirai_kokyaku1_nm.Text
                                                frm.Kokyaku2_nm = .txtGoirai_kokyaku2_nm.Text
                                                frm.Keisho_kbn = DBHelper.GetString(.cmbGoirai_keisho_kbn.SelectedValue)
                                                frm.Kokyaku_zip = .txtGoirai_kokyaku_zip.Text
                                                frm.Kokyaku_adr1 = .txtGoirai_kokyaku_adr1.Text
                                                frm.Kokyaku_adr2 = .txtGoirai_kokyaku_adr2.Text
                                                frm.Kokyaku_adr3 = .txtGoirai_kokyaku_adr3.Text
                                                frm.Kokyaku_tel = .txtGoirai_kokyaku_tel.Text
                                                frm.Mail1_adr = .txtGoirai_mail1_adr.Text
                                                frm.Kokyaku_sbt_Enabled = False
                                                ' The same Fin and End calls before showSubDialog,
                                                ' and the Init calls after it, are paired here as in
                                                ' the recipient branch.
                                                SearchJisBridge.ShrJIS_FinZip()
                                                SearchJisBridge.ShrJIS_FinJis()
                                                SearchJisBridge.ShrJIS_EndZip()
                                                Dim dtResult As New DataTable
                                                Dim frmResult As DialogResult = frm.showSubDialog(dtResult)

                                                If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                                                    Throw New ApplicationException("住所検索エンジン起動エラー")
                                                End If
                                                If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                                                    Throw New ApplicationException("住所検索エンジン起動エラー")
                                                End If
                                                If (frmResult = Windows.Forms.DialogResult.Cancel) Then
                                                    Return True
                                                Else
                                                    flgNotEqualsLastKokyakuKeyCd = True
                                                    If dtResult.Rows.Count > 0 Then
                                                        .txtGoirai_kokyaku_key_cd.Text = DBHelper.GetString(dtResult.Rows(0)("Kokyaku_key_cd"))

                                                        If (.txtGoirai_kokyaku_key_cd.Text = String.Empty) Then
                                                            Dim kokyaku As New T070CliMst.ProductRow
                                                            kokyaku = T070CliMst.ConvertDrToStructure(dtResult.Rows(0))
                                                            .SetKokyakuData(kokyaku)
                                                        Else
                                                            dt = T070CliMst.GetKokyakuData(.txtGoirai_kokyaku_key_cd.Text.Trim, "1")
                                                        End If
                                                    Else
                                                        Return False
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If

                            End If
                        Else
                            ' With field2 or tel_dic_use_kbn not "1", a sender key missing from
                            ' the master depends only on field12. A value other than "1" passes
                            ' the key, and "1" offers registration.
                            If (dt.Rows.Count <= 0) Then

                                If (DBHelper.GetString(dr_SC("field12")) <> "1") Then
                                    Return True
                                End If
                                Dim result As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010009", "ご依頼主"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)

                                If (result = Windows.Forms.DialogResult.Cancel) Then
                                    Return True
                                Else
                                    Dim frm As New M11P01V01.Frm420107M11P01V01(1)
                                    frm.Kokyaku_goirai_sbt = True
                                    frm.Kokyaku_key_cd = .txtGoirai_kokyaku_key_cd.Text
                                    frm.Kokyaku1_nm = .txtGoirai_kokyaku1_nm.Text
                                    frm.Kokyaku2_nm = .txtGoirai_kokyaku2_nm.Text
                                    frm.Keisho_kbn = DBHelper.GetString(.cmbGoirai_keisho_kbn.SelectedValue)
                                    frm.Kokyaku_zip = .txtGoirai_kokyaku_zip.Text
                                    frm.Kokyaku_adr1 = .txtGoirai_kokyaku_adr1.Text
                                    frm.Kokyaku_adr2 = .txtGoirai_kokyaku_adr2.Text
                                    frm.Kokyaku_adr3 = .txtGoirai_kokyaku_adr3.Text
                                    frm.Kokyaku_tel = .txtGoirai_kokyaku_tel.Text
                                    frm.Mail1_adr = .txtGoirai_mail1_adr.Text
                                    frm.Kokyaku_sbt_Enabled = False
                                    SearchJisBridge.ShrJIS_FinZip()
                                    SearchJisBridge.ShrJIS_FinJis()
                                    SearchJisBridge.ShrJIS_EndZip()
                                    Dim dtResult As New DataTable
                                    Dim frmResult As DialogResult = frm.showSubDialog(dtResult)
                                    If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                                        Throw New ApplicationException("住所検索エンジン起動エラー")
                                    End If
                                    If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                                        Throw New ApplicationException("住所検索エンジン起動エラー")
                                    End If
                                    If (frmResult = Windows.Forms.DialogResult.Cancel) Then
                                        Return True
                                    Else
                                        flgNotEqualsLastKokyakuKeyCd = True
                                        If dtResult.Rows.Count > 0 Then
                                            .txtGoirai_kokyaku_key_cd.Text = DBHelper.GetString(dtResult.Rows(0)("Kokyaku_key_cd"))

                                            If (.txtGoirai_kokyaku_key_cd.Text = String.Empty) Then
                                                Dim kokyaku As New T070CliMst.ProductRow
                                                kokyaku = T070CliMst.ConvertDrToStructure(dtResult.Rows(0))
                                                .SetKokyakuData(kokyaku)
                                            Else
                                                dt = T070CliMst.GetKokyakuData(.txtGoirai_kokyaku_key_cd.Text.Trim, "1")
                                            End If
                                        Else
                                            Return False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        ' 2016/05/09 電話辞書機能対応 End

                        If m_IsCheckGroup Then
                            Return True
                        End If
                        If (dt.Rows.Count > 0) Then
                            Dim kokyaku As New T070CliMst.ProductRow
                            kokyaku = T070CliMst.ConvertDrToStructure(dt.Rows(0))
                            If (flgNotEqualsLastKokyakuKeyCd) Then
                                LastGoirai_kokyaku_key_cd = .txtGoirai_kokyaku_key_cd.Text
                                .SetKokyakuData(kokyaku)
                            End If
                            ' 2016/05/09 電話辞書機能対応 Start
                        Else
                            ' A sender key with no master row is tried as a phone number of type
                            ' "1" with brackets and hyphens removed. A TELCDCALL hit fills the
                            ' sender zip, name 1 and the first two address lines.
                            Dim dtCustomer As DataTable = T070CliMst.GetKokyakuDataByTel(.txtGoirai_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "1", Nothing)

                            If (dtCustomer.Rows.Count <= 0) Then
                                If Not .txtGoirai_kokyaku_key_cd.Text.Trim = String.Empty Then
                                    If m_IsCheckGroup Then
                                    Else
                                        Dim inRect As New TelCodeUtility.IN_REC_TYPE_AXS_STR()
                                        Dim outRect As New TelCodeUtility.OUT_REC_TYPE_AXS_STR()
                                        inRect.Telno = .txtGoirai_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                        inRect.Tel_Eda = ""
                                        If TelCodeUtility.TELCDCALL(inRect, outRect) = 0 Then
                                            .txtGoirai_kokyaku_zip.Text = outRect.Post_No
                                            .txtGoirai_kokyaku1_nm.Text = outRect.Name_Kj
                                            .txtGoirai_kokyaku_adr1.Text = outRect.Adrs1_Kj
                                            .txtGoirai_kokyaku_adr2.Text = outRect.Adrs2_Kj
                                        Else
                                            Return True
                                        End If
                                    End If
                                End If
                            Else
                                .SetKokyakuData(T070CliMst.ConvertDrToStructure(dtCustomer.Rows(0)))
                            End If
                            ' 2016/05/09 電話辞書機能対応 End
                        End If

                        ' field4 picks the next cursor target: "1" goes to the sender phone,
                        ' anything else to the set product code. False follows the cursor move.
                        If DBHelper.GetString(dr_SC("field4")) <> "1" Then
                            ServiceBase.SetCursor(Ucl420107H02P01V01_Value_151.txtSetshohin_cd, 1)
                            Return False
                        Else
                            ServiceBase.SetCursor(.txtGoirai_kokyaku_tel, 2)
                            Return False
                        End If
                    Else
                        ' Without a system control row the sender key passes without any lookup
                        ' being applied. Outside a group check this happens by falling out of the
                        ' Select.
                        If m_IsCheckGroup Then
                            Return True
                        End If
                    End If
                End With
            Case Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_zip.Id
                ' Unlike the recipient zip, the under-three-digit test here also requires a
                ' non-empty code. There is no updateShiwakeInformation step; instead the sender
                ' JIS code is refreshed from the sort number table.
                If Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_zip.Enabled = True And Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "") = String.Empty Then
                    Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_zip.BeginInvoke(New MethodInvoker(AddressOf ShowZipCodeInputError2))
                    Return False

                ElseIf Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_zip.Enabled = True And Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "").Length < 3 And Not Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "") = "" Then
                    Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_zip.BeginInvoke(New MethodInvoker(AddressOf ShowZipCodeDigitError2))
                    Return False
                Else
                    ' cd holds Value with separators removed. It is reused for the sort number
                    ' lookup and the empty test below, while the postal list check derives the
                    ' code again from Value.
                    Dim cd As String = Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", "")
                    ' The sender JIS code is set from the sort number table on every pass, and
                    ' cleared when the zip has no row, so no earlier code survives a change of
                    ' zip.
                    Dim sortNoTable As DataTable = T021SortNo.FindByPrimaryKey(cd)
                    'New Start 20120521
                    If sortNoTable.Rows.Count > 0 Then
                        service.setGoiraiJisCd(sortNoTable.Rows(0).Item("JISCD").ToString)
                    Else
                        service.setGoiraiJisCd(String.Empty)
                    End If
                    'New End 20120521

                    With Ucl420107H02P01V01_Value_05_021
                        If m_IsCheckGroup OrElse .txtGoirai_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", "").Length = 7 Then
                            Dim goiraiZip As DataTable = T021PostalCodeList.SelectDataFromPostalCode(.txtGoirai_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", ""))
                            If goiraiZip.Rows.Count = 0 And Not .txtGoirai_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "") = String.Empty Then
                                MessageBox.Show(MessageManger.GetMessage("E0742019216", "郵便番号"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If
                        End If
                    End With

                    ' Here the group-check exit comes before checkSoutatsuDate. Unlike the
                    ' recipient zip, a group check therefore never runs that date check for the
                    ' sender zip.
                    If m_IsCheckGroup Then
                        Return True
                    End If

                    Dim zipcode As T021PostalCodeList.PostalRow = Nothing

                    If cd = String.Empty Then
                        ' An empty code still runs checkSoutatsuDate, unless m_RpsSitenrenkei_kbn
                        ' is "2". It then passes without address fill or cursor move.
                        If Me.m_RpsSitenrenkei_kbn <> "2" Then
                            If Not checkSoutatsuDate(argControl) Then Return False
                        End If
                        Return True
                    Else
                        ' The zip is converted and the address filled before checkSoutatsuDate
                        ' runs, so that check sees the new address data.
                        zipcode = JISUtility.ConvertZipToJis(Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", ""))

                        ' When the converted PostalRow has a postal number, it replaces the typed
                        ' sender zip before the address and names are filled, as in the recipient
                        ' branch.
                        If zipcode.PslNum <> String.Empty Then
                            Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_zip.Text = zipcode.PslNum
                        End If

                        ServiceBase.SetAddressData(zipcode, Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_adr1, Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_adr2, Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_adr3, Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku1_nm, Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku2_nm)
                    End If

                    'チェックの後に相殺伝票チェックを行う
                    If Me.m_RpsSitenrenkei_kbn <> "2" Then
                        If checkSoutatsuDate(argControl) = False Then
                            Return False
                        End If
                    End If

                    ' With a system control row, the cursor moves to the first filled sender name
                    ' or address field and False is returned; without the row the zip passes.
                    Dim dr As DataRow = T070SysControl.FindByPrimaryKey()
                    If dr Is Nothing = False Then
                        If Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku1_nm.Text <> "" Or Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku2_nm.Text <> "" Then
                            If Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku2_nm.Text <> "" Then
                                ServiceBase.SetCursor(Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku2_nm, 2)
                            Else
                                ServiceBase.SetCursor(Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku1_nm, 2)
                            End If
                        Else
                            If Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_adr3.Text <> "" Then
                                ServiceBase.SetCursor(Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_adr3, 2)
                            Else
                                If Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_adr2.Text <> "" Then
                                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_adr2, 2)
                                Else
                                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_adr1, 2)
                                End If
                            End If
                        End If

                        Return False
                    End If
                End If

            ' Only one notification radio, rdoGoirai_todokemail_kbn1, makes the sender mail
            ' address required, against three radios for the recipient.
            Case Ucl420107H02P01V01_Value_05_021.txtGoirai_mail1_adr.Id
                With Ucl420107H02P01V01_Value_05_021
                    If .txtGoirai_mail1_adr.Text.Trim = String.Empty Then
                        ' An empty sender address is an error only when the delivery mail radio is
                        ' enabled and checked.
                        If .rdoGoirai_todokemail_kbn1.Enabled = True AndAlso _
                            .rdoGoirai_todokemail_kbn1.Checked Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019001", "ご依頼主メールアドレス"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    Else
                        ' A non-empty sender address goes through the same RelpaceProhibitionChar
                        ' comparison as the recipient address, with message E0742019070 and the
                        ' sender label.
                        If Not .txtGoirai_mail1_adr.Text.Trim.Equals(service.RelpaceProhibitionChar(.txtGoirai_mail1_adr.Text.Trim)) Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019070", "ご依頼主メールアドレス"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If
                End With
            Case Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku1_nm.Id
                With Ucl420107H02P01V01_Value_05_021
                    ' As for the recipient, the sender name check is attached to name 1 only. It
                    ' fails only when both name fields are enabled and both are empty.
                    If .txtGoirai_kokyaku1_nm.Enabled = True And _
                        .txtGoirai_kokyaku2_nm.Enabled = True And _
                        .txtGoirai_kokyaku1_nm.Text.Trim = String.Empty And _
                        .txtGoirai_kokyaku2_nm.Text.Trim = String.Empty Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019030", "ご依頼主"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With
            Case Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_adr1.Id
                With Ucl420107H02P01V01_Value_05_021
                    ' Example: a sender with address 1 empty but address 2 disabled passes,
                    ' because the And chain needs every line to be enabled and empty.
                    If .txtGoirai_kokyaku_adr1.Enabled = True And _
                        .txtGoirai_kokyaku_adr1.Text.Trim = String.Empty And _
                        .txtGoirai_kokyaku_adr2.Enabled = True And _
                        .txtGoirai_kokyaku_adr2.Text.Trim = String.Empty And _
                        .txtGoirai_kokyaku_adr3.Enabled = True And _
                        .txtGoirai_kokyaku_adr3.Text.Trim = String.Empty Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019030", "住所"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With
            Case Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_tel.Id
                With Ucl420107H02P01V01_Value_05_021
                    ' This emptiness test trims but does not remove hyphens or underscores. Text
                    ' made only of separators, such as "-", therefore counts as filled here, while
                    ' the pickup phone test treats it as empty.
                    If .txtGoirai_kokyaku_tel.Enabled = True And .txtGoirai_kokyaku_tel.Text.Trim = String.Empty Then
                        .txtGoirai_kokyaku_tel.BeginInvoke(New MethodInvoker(AddressOf ShowTelNoInputError2))
                        Return False
                    End If

                    ' With no system control row, or with field3 or tel_dic_use_kbn not "1", a
                    ' filled sender phone passes with no lookup and no cursor move.
                    Dim dr_SC As DataRow = T070SysControl.FindByPrimaryKey()
                    If dr_SC Is Nothing = False Then
                        ' 2016/05/09 電話辞書機能対応 Start
                        Dim dr_KMEMBER As DataRow = T070MemberDic.GetCurrentComMemberInfo
                        Dim bTelDicUse As String = DBHelper.GetString(dr_KMEMBER("tel_dic_use_kbn"))

                        ' The sender phone lookup is switched by field3 together with
                        ' tel_dic_use_kbn, and field4 picks the next cursor target, as for the
                        ' sender key.
                        If DBHelper.GetString(dr_SC("field3")) = "1" And bTelDicUse = "1" Then
                            If Not .txtGoirai_kokyaku_tel.Text.Trim = "" Then
                                ' During a group check a filled sender phone returns here, before
                                ' any master lookup, dictionary call or fill.
                                If m_IsCheckGroup Then
                                    Return True
                                End If

                                Dim dtCustomer As DataTable = T070CliMst.GetKokyakuDataByTel(.txtGoirai_kokyaku_tel.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "1", Nothing)
                                If (dtCustomer.Rows.Count <= 0) Then
                                    If Not .txtGoirai_kokyaku_tel.Text.Trim = String.Empty Then
                                        If m_IsCheckGroup Then
                                        Else
                                            Dim inRect As New TelCodeUtility.IN_REC_TYPE_AXS_STR()
                                            Dim outRect As New TelCodeUtility.OUT_REC_TYPE_AXS_STR()
                                            inRect.Telno = .txtGoirai_kokyaku_tel.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                            inRect.Tel_Eda = ""
                                            If TelCodeUtility.TELCDCALL(inRect, outRect) = 0 Then
                                                .txtGoirai_kokyaku_zip.Text = outRect.Post_No
                                                .txtGoirai_kokyaku1_nm.Text = outRect.Name_Kj
                                                .txtGoirai_kokyaku_adr1.Text = outRect.Adrs1_Kj
                                                .txtGoirai_kokyaku_adr2.Text = outRect.Adrs2_Kj
                                            Else
                                                Return True
                                            End If
                                        End If
                                    End If
                                Else
                                    ' 2016/05/09 電話辞書機能対応 End

                                    Dim kokyaku As New T070CliMst.ProductRow
                                    If dtCustomer.Rows.Count > 0 Then
                                        kokyaku = T070CliMst.ConvertDrToStructure(dtCustomer.Rows(0))
                                        .SetKokyakuData(kokyaku)
                                    End If
                                End If

                                ' field4 "1" sends the cursor to the first filled sender name or
                                ' address field. Any other value jumps to the set product code,
                                ' with 1 as the second SetCursor argument.
                                If DBHelper.GetString(dr_SC("field4")) <> "1" Then
                                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_151.txtSetshohin_cd, 1)
                                    Return False
                                Else
                                    If Not .txtGoirai_kokyaku1_nm.Text = "" Or Not .txtGoirai_kokyaku2_nm.Text = "" Then
                                        If Not .txtGoirai_kokyaku2_nm.Text = "" Then
                                            ServiceBase.SetCursor(.txtGoirai_kokyaku2_nm, 2)
                                        Else
                                            ServiceBase.SetCursor(.txtGoirai_kokyaku1_nm, 2)
                                        End If
                                    Else
                                        If Not .txtGoirai_kokyaku_adr3.Text = "" Then
                                            ServiceBase.SetCursor(.txtGoirai_kokyaku_adr3, 2)
                                        Else
                                            If Not .txtGoirai_kokyaku_adr2.Text = "" Then
                                                ServiceBase.SetCursor(.txtGoirai_kokyaku_adr2, 2)
                                            Else
                                                ServiceBase.SetCursor(.txtGoirai_kokyaku_adr1, 2)
                                            End If
                                        End If
                                    End If
                                    Return False
                                End If
                            End If
                        End If
                        ' 2016/05/09 電話辞書機能対応 End
                    End If

                End With
            ' The pickup key branch runs parallel to the sender and recipient key branches, with
            ' LastShukka_kokyaku_key_cd as its remembered key. Its registration form is marked
            ' with Kokyaku_syuka_sbt and, unlike the other two, is given no mail address.
            Case Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_key_cd.Id
                With Ucl420107H02P01V01_Value_121
                    If .txtSyuka_kokyaku_key_cd.Text.Trim = String.Empty Then
                        Return True
                    End If
                    Dim flgNotEqualsLastKokyakuKeyCd As Boolean = False

                    If .txtSyuka_kokyaku_key_cd.Text.Trim <> LastShukka_kokyaku_key_cd.Trim Then
                        LastShukka_kokyaku_key_cd = .txtSyuka_kokyaku_key_cd.Text
                        flgNotEqualsLastKokyakuKeyCd = True
                    End If
                    ' 2016/05/09 電話辞書機能対応 Start
                    Dim dr_SC As DataRow = T070SysControl.FindByPrimaryKey()
                    ' dt holds the type "3" master lookup for the trimmed pickup key. It is the
                    ' row source for the fill step after the lookup stage.
                    Dim dt As DataTable = T070CliMst.GetKokyakuData(.txtSyuka_kokyaku_key_cd.Text.Trim, "3")

                    If dr_SC Is Nothing = False Then
                        Dim dr_KMEMBER As DataRow = T070MemberDic.GetCurrentComMemberInfo
                        Dim bTelDicUse As String = DBHelper.GetString(dr_KMEMBER("tel_dic_use_kbn"))

                        ' The pickup key follows the same flow with type "3", field8 as the
                        ' dictionary switch and field14 as the registration switch.
                        If DBHelper.GetString(dr_SC("field8")) = "1" And bTelDicUse = "1" Then
                            ' As for the other keys, this dictionary branch only decides on
                            ' registration. Applying rows found by phone is left to the block
                            ' after it, which repeats those lookups.
                            If (dt.Rows.Count <= 0) Then
                                Dim dtCustomer As DataTable = T070CliMst.GetKokyakuDataByTel(.txtSyuka_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "3", Nothing)
                                If (dtCustomer.Rows.Count <= 0 AndAlso Not .txtSyuka_kokyaku_key_cd.Text.Trim = String.Empty) Then
                                    If m_IsCheckGroup Then
                                    Else
                                        Dim inRect As New TelCodeUtility.IN_REC_TYPE_AXS_STR()
                                        Dim outRect As New TelCodeUtility.OUT_REC_TYPE_AXS_STR()
                                        inRect.Telno = .txtSyuka_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                        inRect.Tel_Eda = ""
                                        ' A non-zero TELCDCALL result is the only way into the
                                        ' registration prompt on this path. A hit falls through to
                                        ' the fill step. During a group check the Then part is
                                        ' empty, so the key goes on to the group-check exit.
                                        If TelCodeUtility.TELCDCALL(inRect, outRect) <> 0 Then
                                            If (DBHelper.GetString(dr_SC("field14")) <> "1") Then
                                                Return True
                                            End If
                                            Dim result As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010009", "集荷先"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)

                                            ' As in the sender and recipient key paths,
                                            ' cancelling the registration prompt here returns
                                            ' True, so the pickup key passes the check. The cancel
                                            ' in the non-dictionary branch below also returns
                                            ' True.
                                            If (result = Windows.Forms.DialogResult.Cancel) Then
                                                Return True
                                            Else
                                                Dim frm As New M11P01V01.Frm420107M11P01V01(1)
                                                frm.Kokyaku_syuka_sbt = True
                                                frm.Kokyaku_key_cd = .txtSyuka_kokyaku_key_cd.Text
                                                frm.Kokyaku1_nm = .txtSyuka_kokyaku1_nm.Text
                                                frm.Kokyaku2_nm = .txtSyuka_kokyaku2_nm.Text
                                                frm.Keisho_kbn = DBHelper.GetString(.cmbSyuka_keisho_kbn.SelectedValue)
                                                frm.Kokyaku_zip = .txtSyuka_kokyaku_zip.Text
                                                frm.Kokyaku_adr1 = .txtSyuka_kokyaku_adr1.Text
                                                frm.Kokyaku_adr2 = .txtSyuka_kokyaku_adr2.Text
                                                frm.Kokyaku_adr3 = .txtSyuka_kokyaku_adr3.Text
                                                frm.Kokyaku_tel = .txtSyuka_kokyaku_tel.Text
                                                frm.Kokyaku_sbt_Enabled = False
                                                SearchJisBridge.ShrJIS_FinZip()
                                                SearchJisBridge.ShrJIS_FinJis()
                                                SearchJisBridge.ShrJIS_EndZip()
                                                Dim dtResult As New DataTable
                                                Dim frmResult As DialogResult = frm.showSubDialog(dtResult)

                                                If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                                                    Throw New ApplicationException("住所検索エンジン起動エラー")
                                                End If
                                                If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                                                    Throw New ApplicationException("住所検索エンジン起動エラー")
                                                End If
                                                If (frmResult = Windows.Forms.DialogResult.Cancel) Then
                                                    Return True
                                                Else
                                                    flgNotEqualsLastKokyakuKeyCd = True
                                                    If dtResult.Rows.Count > 0 Then
                                                        .txtSyuka_kokyaku_key_cd.Text = DBHelper.GetString(dtResult.Rows(0)("Kokyaku_key_cd"))

                                                        If (.txtSyuka_kokyaku_key_cd.Text = String.Empty) Then
                                                            Dim kokyaku As New T070CliMst.ProductRow
                                                            kokyaku = T070CliMst.ConvertDrToStructure(dtResult.Rows(0))
                                                            .SetKokyakuData(kokyaku)
                                                        Else
                                                            dt = T070CliMst.GetKokyakuData(.txtSyuka_kokyaku_key_cd.Text.Trim, "3")
                                                        End If
                                                    Else
                                                        Return False
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If

                            End If
                        Else
                            If (dt.Rows.Count <= 0) Then
                                If (DBHelper.GetString(dr_SC("field14")) <> "1") Then
                                    Return True
                                End If
                                Dim result As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010009", "集荷先"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)

                                If (result = Windows.Forms.DialogResult.Cancel) Then
                                    Return True
                                Else
                                    Dim frm As New M11P01V01.Frm420107M11P01V01(1)
                                    frm.Kokyaku_syuka_sbt = True
                                    frm.Kokyaku_key_cd = .txtSyuka_kokyaku_key_cd.Text
                                    frm.Kokyaku1_nm = .txtSyuka_kokyaku1_nm.Text
                                    frm.Kokyaku2_nm = .txtSyuka_kokyaku2_nm.Text
                                    frm.Keisho_kbn = DBHelper.GetString(.cmbSyuka_keisho_kbn.SelectedValue)
                                    frm.Kokyaku_zip = .txtSyuka_kokyaku_zip.Text
                                    frm.Kokyaku_adr1 = .txtSyuka_kokyaku_adr1.Text
                                    frm.Kokyaku_adr2 = .txtSyuka_kokyaku_adr2.Text
                                    frm.Kokyaku_adr3 = .txtSyuka_kokyaku_adr3.Text
                                    frm.Kokyaku_tel = .txtSyuka_kokyaku_tel.Text
                                    frm.Kokyaku_sbt_Enabled = False
                                    SearchJisBridge.ShrJIS_FinZip()
                                    SearchJisBridge.ShrJIS_FinJis()
                                    SearchJisBridge.ShrJIS_EndZip()
                                    Dim dtResult As New DataTable
                                    Dim frmResult As DialogResult = frm.showSubDialog(dtResult)

                                    If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                                        Throw New ApplicationException("住所検索エンジン起動エラー")
                                    End If
                                    If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                                        Throw New ApplicationException("住所検索エンジン起動エラー")
                                    End If
                                    If (frmResult = Windows.Forms.DialogResult.Cancel) Then
                                        Return True
                                    Else
                                        flgNotEqualsLastKokyakuKeyCd = True
                                        If dtResult.Rows.Count > 0 Then
                                            .txtSyuka_kokyaku_key_cd.Text = DBHelper.GetString(dtResult.Rows(0)("Kokyaku_key_cd"))

                                            If (.txtSyuka_kokyaku_key_cd.Text = String.Empty) Then
                                                Dim kokyaku As New T070CliMst.ProductRow
                                                kokyaku = T070CliMst.ConvertDrToStructure(dtResult.Rows(0))
                                                .SetKokyakuData(kokyaku)
                                            Else
                                                dt = T070CliMst.GetKokyakuData(.txtSyuka_kokyaku_key_cd.Text.Trim, "3")
                                            End If
                                        Else
                                            Return False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        ' 2016/05/09 電話辞書機能対応 End

                        If m_IsCheckGroup Then
                            Return True
                        End If
                        If (dt.Rows.Count > 0) Then
                            Dim kokyaku As New T070CliMst.ProductRow
                            kokyaku = T070CliMst.ConvertDrToStructure(dt.Rows(0))
                            If (flgNotEqualsLastKokyakuKeyCd) Then
                                LastShukka_kokyaku_key_cd = .txtSyuka_kokyaku_key_cd.Text
                                .SetKokyakuData(kokyaku)
                            End If
                            ' 2016/05/09 電話辞書機能対応 Start
                        Else
                            Dim dtCustomer As DataTable = T070CliMst.GetKokyakuDataByTel(.txtSyuka_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "3", Nothing)

                            If (dtCustomer.Rows.Count <= 0) Then
                                If Not .txtSyuka_kokyaku_key_cd.Text.Trim = String.Empty Then
                                    If m_IsCheckGroup Then
                                    Else
                                        Dim inRect As New TelCodeUtility.IN_REC_TYPE_AXS_STR()
                                        Dim outRect As New TelCodeUtility.OUT_REC_TYPE_AXS_STR()
                                        inRect.Telno = .txtSyuka_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                        inRect.Tel_Eda = ""
                                        If TelCodeUtility.TELCDCALL(inRect, outRect) = 0 Then
                                            .txtSyuka_kokyaku_zip.Text = outRect.Post_No
                                            .txtSyuka_kokyaku1_nm.Text = outRect.Name_Kj
                                            .txtSyuka_kokyaku_adr1.Text = outRect.Adrs1_Kj
                                            .txtSyuka_kokyaku_adr2.Text = outRect.Adrs2_Kj
                                        Else
                                            Return True
                                        End If
                                    End If
                                End If
                            Else
                                .SetKokyakuData(T070CliMst.ConvertDrToStructure(dtCustomer.Rows(0)))
                            End If
                            ' 2016/05/09 電話辞書機能対応 End
                        End If

                        ' field10 picks the next cursor target: "1" goes to the pickup phone,
                        ' anything else to the scheduled delivery date. False follows the cursor
                        ' move.
                        If DBHelper.GetString(dr_SC("field10")) <> "1" Then
                            ServiceBase.SetCursor(Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd, 1)
                            Return False
                        Else
                            ServiceBase.SetCursor(.txtSyuka_kokyaku_tel, 2)
                            Return False
                        End If
                    End If
                End With
            ' In the pickup zip the empty test stands alone, and the under-three-digit test comes
            ' after the postal list check and the group-check exit. Example: an enabled field
            ' holding "12" is looked up only during a group check. Outside one it skips the lookup
            ' and fails the digit test.
            Case Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_zip.Id
                If Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_zip.Enabled = True And Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "") = String.Empty Then
                    Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_zip.BeginInvoke(New MethodInvoker(AddressOf ShowZipCodeInputError3))
                    Return False
                End If
                With Ucl420107H02P01V01_Value_121

                    ' The postal list check comes before the under-three-digit rule here. With
                    ' m_IsCheckGroup set, the method returns before that rule is reached.
                    If m_IsCheckGroup OrElse .txtSyuka_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", "").Length = 7 Then
                        Dim Shukka_zip As DataTable = T021PostalCodeList.SelectDataFromPostalCode(.txtSyuka_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", ""))
                        If Shukka_zip.Rows.Count = 0 And Not .txtSyuka_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "") = String.Empty Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019216", "郵便番号"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If
                End With

                If m_IsCheckGroup Then
                    Return True
                End If

                With Ucl420107H02P01V01_Value_121
                    If .txtSyuka_kokyaku_zip.Enabled = True And .txtSyuka_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "").Length < 3 And Not .txtSyuka_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "") = "" Then
                        .txtSyuka_kokyaku_zip.BeginInvoke(New MethodInvoker(AddressOf ShowZipCodeDigitError3))
                        Return False
                    Else
                        ' cd is taken from Value with separators removed, while the digit test
                        ' above read Text.
                        Dim cd As String = .txtSyuka_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", "")
                        Dim zipcode As T021PostalCodeList.PostalRow = Nothing
                        ' An empty code after removing separators passes without address fill;
                        ' this happens only when the field is disabled.
                        If cd = String.Empty Then
                            Return True
                        Else
                            ' The pickup zip converts the code and fills the pickup address and
                            ' names through SetAddressData. It runs no checkSoutatsuDate, unlike
                            ' the recipient and sender zips.
                            zipcode = JISUtility.ConvertZipToJis(.txtSyuka_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", ""))

                            If zipcode.PslNum <> String.Empty Then
                                .txtSyuka_kokyaku_zip.Text = zipcode.PslNum
                            End If
                            ServiceBase.SetAddressData(zipcode, .txtSyuka_kokyaku_adr1, .txtSyuka_kokyaku_adr2, .txtSyuka_kokyaku_adr3, .txtSyuka_kokyaku1_nm, .txtSyuka_kokyaku2_nm)
                        End If

                        If m_IsCheckGroup Then
                            Return True
                        End If

                        ' As in the other zip branches, the system control row is only tested for
                        ' existence. That decides whether the cursor is moved to a pickup name or
                        ' address field and False returned.
                        Dim dr As DataRow = T070SysControl.FindByPrimaryKey()
                        If dr Is Nothing = False Then
                            If Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku1_nm.Text <> "" Or Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku2_nm.Text <> "" Then
                                If Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku2_nm.Text <> "" Then
                                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku2_nm, 2)
                                Else
                                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku1_nm, 2)
                                End If
                            Else
                                If Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_adr3.Text <> "" Then
                                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_adr3, 2)
                                Else
                                    If Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_adr2.Text <> "" Then
                                        ServiceBase.SetCursor(Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_adr2, 2)
                                    Else
                                        ServiceBase.SetCursor(Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_adr1, 2)
                                    End If
                                End If
                            End If
                            Return False
                        End If
                    End If
                End With

            ' All three conditions must hold for this check to fail: m_RpsSitenrenkei_kbn is not
            ' "2", the combo is enabled, and nothing is selected. The message is then posted
            ' through ShowSyukaIraisakiTensyoCdError.
            Case Ucl420107H02P01V01_Value_121.cmbLin_shop_cop_cd.Id
                If Me.m_RpsSitenrenkei_kbn <> "2" Then
                    If Ucl420107H02P01V01_Value_121.cmbLin_shop_cop_cd.Enabled Then
                        ' SelectedIndex -1 means nothing is selected. The check applies only when
                        ' the combo is enabled and m_RpsSitenrenkei_kbn is not "2".
                        If Ucl420107H02P01V01_Value_121.cmbLin_shop_cop_cd.SelectedIndex = -1 Then
                            Ucl420107H02P01V01_Value_121.cmbLin_shop_cop_cd.BeginInvoke(New MethodInvoker(AddressOf ShowSyukaIraisakiTensyoCdError))
                            Return False
                        End If
                    End If
                End If
            ' The emptiness test removes slashes, so an entry made only of slashes counts as
            ' empty. The message is posted through ShowSyukaDateInputError, like the other posted
            ' errors.
            Case Ucl420107H02P01V01_Value_121.txtSyuka_ymd.Id
                If Ucl420107H02P01V01_Value_121.txtSyuka_ymd.Enabled And Ucl420107H02P01V01_Value_121.txtSyuka_ymd.Text.Trim.Replace("/", "") = String.Empty Then
                    Ucl420107H02P01V01_Value_121.txtSyuka_ymd.BeginInvoke(New MethodInvoker(AddressOf ShowSyukaDateInputError))
                    Return False
                End If
                ' This compares strings, not dates. That is only valid while both sides are
                ' eight-digit yyyyMMdd; then lexical order equals date order. Today comes from
                ' SqlHelper.GetNowDate, not from Now as in the delivery schedule check.
                If Ucl420107H02P01V01_Value_121.txtSyuka_ymd.Text.Trim.Replace("/", "") < SqlHelper.GetNowDate().ToString("yyyyMMdd") Then
                    ' Example: with today's eight-digit string T, an entry equal to T passes, and
                    ' the day before T fails with message E0742019205 and the labels 集荷希望日 and 本日.
                    MessageBox.Show(MessageManger.GetMessage("E0742019205", "集荷希望日", "本日"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
                ' The upper limit is today plus 100 days, inclusive; day 100 passes and day 101
                ' fails.
                If Ucl420107H02P01V01_Value_121.txtSyuka_ymd.Text.Trim.Replace("/", "") > SqlHelper.GetNowDate().AddDays(100).ToString("yyyyMMdd") Then
                    ' GetNowDate is called again for the upper bound, so the lower and upper
                    ' bounds come from separate calls.
                    MessageBox.Show(MessageManger.GetMessage("E0742019206", "集荷希望日", "未来100日"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            ' The pickup name check follows the same rule as the sender and recipient: it is
            ' attached to name 1 and fails only when both enabled names are empty.
            Case Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku1_nm.Id
                With Ucl420107H02P01V01_Value_121

                    If .txtSyuka_kokyaku1_nm.Enabled = True And _
                        .txtSyuka_kokyaku2_nm.Enabled = True And _
                        .txtSyuka_kokyaku1_nm.Text.Trim = String.Empty And _
                        .txtSyuka_kokyaku2_nm.Text.Trim = String.Empty Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019030", "集荷先"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With
            ' Example: pickup address 1 empty with address 3 filled passes. The error needs all
            ' three lines enabled and empty.
            Case Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_adr1.Id
                With Ucl420107H02P01V01_Value_121

                    If .txtSyuka_kokyaku_adr1.Enabled = True And _
                        .txtSyuka_kokyaku_adr1.Text.Trim = String.Empty And _
                        .txtSyuka_kokyaku_adr2.Enabled = True And _
                        .txtSyuka_kokyaku_adr2.Text.Trim = String.Empty And _
                        .txtSyuka_kokyaku_adr3.Enabled = True And _
                        .txtSyuka_kokyaku_adr3.Text.Trim = String.Empty Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019030", "住所"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With
            Case Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_tel.Id
                ' Hyphens and underscores are removed before the emptiness test, so a blank masked
                ' phone entry counts as empty.
                If Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_tel.Enabled = True And Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_tel.Text.Trim.Replace("-", "").Replace("_", "") = String.Empty Then
                    Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_tel.BeginInvoke(New MethodInvoker(AddressOf ShowTelNoInputError3))
                    Return False
                Else
                    With Ucl420107H02P01V01_Value_121
                        ' With no system control row, or with field9 or tel_dic_use_kbn not "1", a
                        ' filled pickup phone passes with no lookup and no cursor move.
                        Dim dr_SC As DataRow = T070SysControl.FindByPrimaryKey()
                        If dr_SC Is Nothing = False Then
                            ' 2016/05/09 電話辞書機能対応 Start
                            Dim dr_KMEMBER As DataRow = T070MemberDic.GetCurrentComMemberInfo
                            Dim bTelDicUse As String = DBHelper.GetString(dr_KMEMBER("tel_dic_use_kbn"))

                            ' The pickup phone lookup is switched by field9 together with the
                            ' member's tel_dic_use_kbn. field10 then decides between the set
                            ' product code and the first filled pickup name or address field as
                            ' the next cursor target.
                            If DBHelper.GetString(dr_SC("field9")) = "1" And bTelDicUse = "1" Then
                                If Not .txtSyuka_kokyaku_tel.Text.Trim = "" Then
                                    If m_IsCheckGroup Then
                                        Return True
                                    End If

                                    Dim dtCustomer As DataTable = T070CliMst.GetKokyakuDataByTel(.txtSyuka_kokyaku_tel.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "3", Nothing)
                                    If (dtCustomer.Rows.Count <= 0) Then
                                        If Not .txtSyuka_kokyaku_tel.Text.Trim = String.Empty Then
                                            If m_IsCheckGroup Then
                                            Else
                                                Dim inRect As New TelCodeUtility.IN_REC_TYPE_AXS_STR()
                                                Dim outRect As New TelCodeUtility.OUT_REC_TYPE_AXS_STR()
                                                inRect.Telno = .txtSyuka_kokyaku_tel.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                                inRect.Tel_Eda = ""
                                                If TelCodeUtility.TELCDCALL(inRect, outRect) = 0 Then
                                                    .txtSyuka_kokyaku_zip.Text = outRect.Post_No
                                                    .txtSyuka_kokyaku1_nm.Text = outRect.Name_Kj
                                                    .txtSyuka_kokyaku_adr1.Text = outRect.Adrs1_Kj
                                                    .txtSyuka_kokyaku_adr2.Text = outRect.Adrs2_Kj
                                                Else
                                                    Return True
                                                End If
                                            End If
                                        End If
                                    Else
                                        ' 2016/05/09 電話辞書機能対応 end

                                        Dim kokyaku As New T070CliMst.ProductRow
                                        If dtCustomer.Rows.Count > 0 Then
                                            kokyaku = T070CliMst.ConvertDrToStructure(dtCustomer.Rows(0))
                                            .SetKokyakuData(kokyaku)
                                        End If
                                    End If

                                    ' When field10 is not "1", the cursor jumps to the set product
                                    ' code. In the pickup key branch, the same field10 value sends
                                    ' it to the scheduled delivery date instead.
                                    If DBHelper.GetString(dr_SC("field10")) <> "1" Then
                                        ServiceBase.SetCursor(Ucl420107H02P01V01_Value_151.txtSetshohin_cd, 1)
                                        Return False
                                    Else
                                        If Not .txtSyuka_kokyaku1_nm.Text = "" Or Not .txtSyuka_kokyaku2_nm.Text = "" Then
                                            If Not .txtSyuka_kokyaku2_nm.Text = "" Then
                                                ServiceBase.SetCursor(.txtSyuka_kokyaku2_nm, 2)
                                            Else
                                                ServiceBase.SetCursor(.txtSyuka_kokyaku1_nm, 2)
                                            End If
                                        Else
                                            If Not .txtSyuka_kokyaku_adr3.Text = "" Then
                                                ServiceBase.SetCursor(.txtSyuka_kokyaku_adr3, 2)
                                            Else
                                                If Not .txtSyuka_kokyaku_adr2.Text = "" Then
                                                    ServiceBase.SetCursor(.txtSyuka_kokyaku_adr2, 2)
                                                Else
                                                    ServiceBase.SetCursor(.txtSyuka_kokyaku_adr1, 2)
                                                End If
                                            End If
                                        End If
                                        Return False
                                    End If
                                End If
                            End If
                            ' 2016/05/09 電話辞書機能対応 End
                        End If
                    End With
                End If

            ' Five controls share this branch. Each part below first tests argControl.Id, so only
            ' the part for the control being checked runs. All five controls then reach the
            ' group-check filter and the checkSoutatsuDate step.
            Case Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Id, _
                 Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Id, _
                 Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.Id, _
                 Ucl420107H02P01V01_Value_131.txtPlay_ymd.Id, _
                 Ucl420107H02P01V01_Value_131.cmbPlay_hh.Id

                ' The play date is required only when it is empty under the conditions below. A
                ' filled play date gets no format or range test in this part.
                If argControl.Id = Ucl420107H02P01V01_Value_131.txtPlay_ymd.Id Then
                    With Ucl420107H02P01V01_Value_131
                        If (.txtPlay_ymd.Text.Trim = String.Empty) Then
                            ' The play or boarding date is required when airport use is enabled
                            ' and checked, or when the enabled leisure type is "1" or "2". With no
                            ' leisure type selected, the empty date passes.
                            If (.cmbLeisure_kbn.SelectedValue IsNot Nothing) Then
                                ' The Nothing test on SelectedValue comes first because ToString
                                ' below would throw on Nothing. It also means the airport test is
                                ' skipped whenever no leisure type is selected, even if the
                                ' airport radio is checked.
                                If (.rdoKukoriyo_kbn1.Enabled AndAlso .rdoKukoriyo_kbn1.Checked) Then
                                    MessageBox.Show(MessageManger.GetMessage("E0742019001", "プレー・搭乗日"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Return False
                                End If

                                ' Example: a leisure type of " 2 " trims to "2", and an empty date
                                ' fails. With "3", the date is required only if the airport radio
                                ' is enabled and checked.
                                If (.cmbLeisure_kbn.Enabled AndAlso (.cmbLeisure_kbn.SelectedValue.ToString.Trim.Equals("1") Or .cmbLeisure_kbn.SelectedValue.ToString.Trim.Equals("2"))) Then
                                    MessageBox.Show(MessageManger.GetMessage("E0742019001", "プレー・搭乗日"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Return False
                                End If
                            End If
                        End If
                    End With
                End If

                ' The scheduled delivery date is range-checked only when it is filled in; the
                ' settings row comes from keys "59","1".
                If argControl.Id = Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Id And Not Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Text.Trim = "" Then
                    Dim haisouYoteiDate As DateTime
                    Dim stgDr As DataRow = T070SigStgMst.FindByPrimaryKey("59", "1")

                    ' Without the setting row there is no range check on the scheduled delivery
                    ' date.
                    If stgDr IsNot Nothing Then
                        ' Both bounds are day counts relative to today, and both are passed into
                        ' the message so the user sees the allowed window.
                        Dim minValue As Integer = DBHelper.GetInt(stgDr("CONSTANT01"))
                        ' Example: CONSTANT01 of 3 and CONSTANT02 of 7 allow dates from three days
                        ' back through seven days ahead. Both numbers are passed into message
                        ' E0742019046.
                        Dim maxValue As Integer = DBHelper.GetInt(stgDr("CONSTANT02"))
                        If Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Text.Trim <> String.Empty Then
                            With Ucl420107H02P01V01_Value_01_011
                                If .txtHaisoyoteidd_ymd.Text.Contains("/") Then
                                    ' As for the deadlines, a slashed entry is read through Value
                                    ' directly, and a digits-only entry is put through the mask
                                    ' first.
                                    haisouYoteiDate = DBHelper.GetDateTime(.txtHaisoyoteidd_ymd.Value)
                                Else
                                    haisouYoteiDate = DBHelper.GetDateTime(DBHelper.GetInt(.txtHaisoyoteidd_ymd.Value).ToString("####/##/##"))
                                End If
                            End With
                        End If

                        ' The lower bound comes from Today, which has no time of day, so a date
                        ' exactly minValue days back is accepted at any time of day. Example:
                        ' minValue 3, run on day D at 10:00; the bound is D-3 00:00, so D-3 is
                        ' the earliest accepted. On the upper side, D+maxValue is still
                        ' accepted.
                        If haisouYoteiDate < Today.AddDays(-minValue) Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019046", minValue.ToString, maxValue.ToString), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                        ' Example: maxValue 7 on day D at 10:00 gives the bound D+7 10:00. A date
                        ' parsed with no time of day therefore passes for D+7 and fails for D+8.
                        If haisouYoteiDate > Now.AddDays(maxValue) Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019046", minValue.ToString, maxValue.ToString), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If
                End If
                '配達希望日と集荷希望日のチェック
                If argControl.Id = Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Id Then
                    ' The range is checked only when both the delivery date and the pickup date
                    ' are filled in.
                    If Not Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Text.Trim.Replace("/", "").Equals(String.Empty) Then
                        ' The pickup date on another panel is read at the moment the delivery date
                        ' is checked. Leaving the pickup date itself does not run this comparison.
                        If Not Ucl420107H02P01V01_Value_121.txtSyuka_ymd.Text.Trim.Replace("/", "").Equals(String.Empty) Then

                            Dim culture As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CurrentCulture
                            Dim curStyle As Globalization.DateTimeStyles = Globalization.DateTimeStyles.None
                            Dim shukaDate As DateTime
                            Dim HaitatsuDate As DateTime
                            With Ucl420107H02P01V01_Value_121
                                If .txtSyuka_ymd.Text.Contains("/") Then
                                    shukaDate = DBHelper.GetDateTime(.txtSyuka_ymd.Value)
                                Else
                                    shukaDate = DBHelper.GetDateTime(DBHelper.GetInt(.txtSyuka_ymd.Value).ToString("####/##/##"))
                                End If
                            End With

                            With Ucl420107H02P01V01_Value_081
                                If .txtHaitatsushitei_ymd.Text.Contains("/") Then
                                    HaitatsuDate = DBHelper.GetDateTime(.txtHaitatsushitei_ymd.Value)
                                Else
                                    HaitatsuDate = DBHelper.GetDateTime(DBHelper.GetInt(.txtHaitatsushitei_ymd.Value).ToString("####/##/##"))
                                End If
                            End With

                            ' The delivery date must lie from the pickup date to pickup plus 14
                            ' days, both ends inclusive. With pickup day P, P+14 passes and P+15
                            ' fails.
                            If HaitatsuDate < shukaDate Then
                                MessageBox.Show(MessageManger.GetMessage("E0742019205", "配達希望日", "集荷希望日"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

                                Return False
                            End If
                            If HaitatsuDate > shukaDate.AddDays(14) Then
                                MessageBox.Show(MessageManger.GetMessage("E0742019206", "配達希望日", "集荷希望日+14日"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

                                Return False
                            End If
                        End If
                    End If
                End If

                ' With m_IsCheckGroup set, the time zone and play hour combos pass without
                ' checkSoutatsuDate. The three date fields still run it.
                If m_IsCheckGroup = True Then
                    If argControl.Id <> Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Id Then
                        If argControl.Id <> Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Id Then
                            If argControl.Id <> Ucl420107H02P01V01_Value_131.txtPlay_ymd.Id Then
                                Return True
                            End If
                        End If
                    End If
                End If

                ' checkSoutatsuDate is skipped entirely when m_RpsSitenrenkei_kbn is "2".
                If Me.m_RpsSitenrenkei_kbn <> "2" AndAlso Not checkSoutatsuDate(argControl) Then
                    ' A False from checkSoutatsuDate keeps the user on whichever of the five
                    ' controls was passed in as argControl. With m_RpsSitenrenkei_kbn "2", AndAlso
                    ' skips the call altogether.
                    Return False
                End If
            ' These fields are listed with no body so they always pass.
            Case Ucl420107H02P01V01_Value_061.txtKiji1_nm.Id, _
                Ucl420107H02P01V01_Value_061.txtKiji2_nm.Id
            ' The parcel count is never rejected here. The branch only calls fnc.SetLoginButton
            ' and then falls through to the closing Return True.
            Case Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Id
                With Ucl420107H02P01V01_Value_07_021
                    ' The parcel count is passed to SetLoginButton every time the field is left,
                    ' whatever its value.
                    fnc.SetLoginButton(DBHelper.GetInt(.txtYuso_kosu.Text.Trim), 1)
                End With

            ' The message uses code I0742010211 with the label 空港・カウンター名. It is shown with the
            ' error icon and returns False, so it blocks the field like the other errors.
            Case Ucl420107H02P01V01_Value_131.cmbKuko_delvrydaynumutlmapIds.Id
                With Ucl420107H02P01V01_Value_131
                    If .cmbKuko_delvrydaynumutlmapIds.Enabled Then
                        ' SelectedIndex must be above 0. Index 0 is rejected as well as -1, so the
                        ' first list entry never counts as a choice.
                        If Not .cmbKuko_delvrydaynumutlmapIds.SelectedIndex > 0 Then
                            MessageBox.Show(MessageManger.GetMessage("I0742010211", "空港・カウンター名"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If
                End With
            ' The copy happens whenever this check runs with the box checked. It overwrites the
            ' sender fields with the pickup panel's current values, and the sender key is copied
            ' as text without any sender master lookup.
            Case Ucl420107H02P01V01_Value_05_021.chkGoirai_syuka_doitsu_kbn1.Id
                With Ucl420107H02P01V01_Value_05_021
                    ' Checking the box copies the pickup key, phone, zip, address, names and title
                    ' into the sender fields and locks the sender controls. Unchecking only
                    ' unlocks them; the copied values stay.
                    If .chkGoirai_syuka_doitsu_kbn1.Checked Then
                        .SetControlEnableForSyuka(False)
                        .txtGoirai_kokyaku_key_cd.Text = Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_key_cd.Text
                        .txtGoirai_kokyaku_tel.Text = Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_tel.Text
                        .txtGoirai_kokyaku_zip.Text = Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_zip.Text
                        .txtGoirai_kokyaku_adr1.Text = Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_adr1.Text
                        .txtGoirai_kokyaku_adr2.Text = Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_adr2.Text
                        .txtGoirai_kokyaku_adr3.Text = Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_adr3.Text
                        .txtGoirai_kokyaku1_nm.Text = Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku1_nm.Text
                        .txtGoirai_kokyaku2_nm.Text = Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku2_nm.Text
                        ' The sender title is set through SelectedValue from the pickup title's
                        ' value converted to text.
                        .cmbGoirai_keisho_kbn.SelectedValue = DBHelper.GetString(Ucl420107H02P01V01_Value_121.cmbSyuka_keisho_kbn.SelectedValue)
                    Else
                        .SetControlEnableForSyuka(True)
                    End If
                End With
            Case Ucl420107H02P01V01_Value_131.txtFukurosyuka_ymd.Id
                ' With m_IsCheckGroup set, the print number list is not rebuilt.
                If m_IsCheckGroup Then
                    Return True
                End If

                With Ucl420107H02P01V01_Value_131
                    ' The flag is set before the print number list is rebuilt from the current
                    ' form data.
                    Me.printNoSourceChangeFlg = True
                    Dim bodyData As T070DpcPlnTrxHer.T070DpcPlnTrxData = Nothing
                    ' GetDataForPrintNo supplies the body data, and SetPrintNoControl refills
                    ' cmbPrint_no on the Value_02_021 panel from it. printNoSourceChangeFlg stays
                    ' True when this branch ends.
                    bodyData = service.GetDataForPrintNo()
                    service.SetPrintNoControl(bodyData, Ucl420107H02P01V01_Value_02_021.cmbPrint_no)
                End With
            Case Ucl420107H02P01V01_Value_02_021.txtSongaiyosyo_amn.Id
                With Ucl420107H02P01V01_Value_02_021
                    ' The amount is checked whenever this field is left. When
                    ' rdoKakitome_security_sbt2 is unchecked, only the ceiling from row "56","11"
                    ' applies.
                    If .rdoKakitome_security_sbt2.Checked Then
                        ' With rdoKakitome_security_sbt2 checked, an amount of "0" or an empty
                        ' field is an error. Without it, no amount is required and only the upper
                        ' limit applies.
                        If .txtSongaiyosyo_amn.Text.Trim = "0" OrElse .txtSongaiyosyo_amn.Text.Trim = "" Then
                            ' The required test compares text, so it catches only "0" and blanks.
                            ' Any other entry goes on to the ceiling test through
                            ' DBHelper.GetDecimal.
                            MessageBox.Show(MessageManger.GetMessage("E0742019030", "損害要償額"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                        Dim douitsu300 As DataRow = T070SigStgMst.FindByPrimaryKey("56", "1")
                        Dim Shouyoukingaku As Decimal = 0
                        If douitsu300 IsNot Nothing Then
                            Shouyoukingaku = DBHelper.GetDecimal(douitsu300("CONSTANT01"))
                        End If
                        ' If the setting row is missing, the limit stays 0, and every amount above
                        ' 0 is rejected. The row read depends on rdoKakitome_security_sbt2: keys
                        ' "56","1" when it is checked, "56","11" otherwise.
                        If DBHelper.GetDecimal(.txtSongaiyosyo_amn.Text) > Shouyoukingaku Then
                            ' Example: if CONSTANT01 of row "56","1" is 3000, an amount of 3000
                            ' passes, and 3001 fails with message E0742019218.
                            MessageBox.Show(MessageManger.GetMessage("E0742019218"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    Else
                        ' The else path reads row "56","11" and applies the same strictly-greater
                        ' test, with the same message, E0742019218.
                        Dim douitsu100 As DataRow = T070SigStgMst.FindByPrimaryKey("56", "11")
                        Dim Shouyoukingaku As Decimal = 0
                        If douitsu100 IsNot Nothing Then
                            Shouyoukingaku = DBHelper.GetDecimal(douitsu100("CONSTANT01"))
                        End If
                        If DBHelper.GetDecimal(.txtSongaiyosyo_amn.Text) > Shouyoukingaku Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019218"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If
                End With
        End Select

        ' Every case that does not return earlier passes here.
        Return True

    End Function

End Class
