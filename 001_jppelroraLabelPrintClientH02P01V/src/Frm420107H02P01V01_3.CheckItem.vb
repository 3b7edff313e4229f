Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Biz
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.TelCodeUtility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Partial Public Class Frm420107H02P01V01_3
    Inherits BaseEntryForm

    '****************************
    'メソッド名：入力チェック
    'メソッド機能：入力チェックを行う
    '****************************
    Protected Overrides Function CheckItem(ByVal argControl As IControlEx) As Boolean

        ' Validates the control the user is leaving, selected by its Id. A branch returns
        ' False when the field is rejected or when it has already moved the cursor with
        ' SetCursor. m_IsCheckGroup marks the group check, where most dialogs, lookups and
        ' cursor moves are skipped.
        Select Case argControl.Id
            ' Choosing a template in normal input replaces the detail fields with the stored
            ' template. The name must be non-blank and a row must exist for the member, PC and
            ' selected value before SetDefaultDetailData is called.
            Case cmbTemplate.Id
                ' In the group check the template is not validated or reloaded.
                If m_IsCheckGroup Then
                    ' Returning before any lookup means a blank or unknown template never blocks
                    ' the group check, even though the same value is rejected when the user leaves
                    ' the box.
                    Return True
                End If
                ' This blank test reads the displayed text, while the lookup below uses
                ' SelectedValue. Typed text therefore passes here and is judged only by whether
                ' its selected value finds a row.
                If cmbTemplate.Text = String.Empty Then
                    ' E0742019030 is the message this method uses for empty required items, with
                    ' the item label as its argument. The same code recurs for addresses, names
                    ' and the damage amount.
                    MessageBox.Show(MessageManger.GetMessage("E0742019030", "テンプレート名称"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' False rejects the choice before any template data is read, so the detail
                    ' fields stay as they were.
                    Return False
                End If
                ' ユーザマスタに同様のテンプレート名称が存在しているか検索
                Dim userRow As DataRow = T070DTplpcPlnTrxHer.FindByPrimaryKey(SystemContext.ComMemberID _
                                                                              , SystemContext.ComPcID, DBHelper.GetString(cmbTemplate.SelectedValue))
                ' The template must exist for the current member and PC pair.
                If userRow Is Nothing Then
                    ' メッセージ表示
                    MessageBox.Show(MessageManger.GetMessage("E0742019004", "テンプレート名称"), "エラー", _
                                 MessageBoxButtons.OK, _
                                 MessageBoxIcon.Error)
                    ' Nothing is loaded when the row is missing, so the detail fields keep what
                    ' they held before the selection.
                    Return False
                End If
                ' テンプレートのデータを読込む
                SetDefaultDetailData()
                ' Focus moves only after the template data is in place. The branch then drops to
                ' the final Return True, so a loaded template is accepted.
                Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.SetFocus()
            Case Ucl420107H02P01V01_Value_01_011.txtOkyakusama_kanri_no.Id

                Dim strControlValue As String = Ucl420107H02P01V01_Value_01_011.txtOkyakusama_kanri_no.Text
                ' The management number is trimmed in place and always accepted.
                Ucl420107H02P01V01_Value_01_011.txtOkyakusama_kanri_no.Text = strControlValue.Trim()

            ' No check is made for the reception date; control falls to the final Return True.
            Case Ucl420107H02P01V01_Value_01_011.txtUketsuke_ymd.Id

            ' One branch serves both deadline boxes. Whichever box is left, both texts are read
            ' and compared, so editing either deadline re-checks their order.
            Case Ucl420107H02P01V01_Value_01_011.txtSyukka_kigen_ymd.Id, Ucl420107H02P01V01_Value_01_011.txtTochaku_kigen_ymd.Id
                With Ucl420107H02P01V01_Value_01_011
                    ' Both deadlines must be filled before anything is checked. If either is
                    ' blank, the date probe and the order comparison are both skipped and the
                    ' field is accepted.
                    If (.txtSyukka_kigen_ymd.Text.Trim() = "" Or .txtTochaku_kigen_ymd.Text.Trim() = "") Then
                        'idの値はnullであれば処理を行わない
                        Return True
                    Else
                        ' Only the box being left is probed. The other deadline is not parsed
                        ' inside this Try, so a bad value there meets only the conversions further
                        ' down.
                        Try
                            ' Example of the probe: "1234/56/78" loses its slashes, becomes the
                            ' integer 12345678, is formatted back to "1234/56/78", and Date.Parse
                            ' throws because 56 cannot be a month. That shows the warning and
                            ' rejects the field.
                            If argControl.Id = Ucl420107H02P01V01_Value_01_011.txtSyukka_kigen_ymd.Id Then
                                ' This Date.Parse is only a probe. Its result is discarded and
                                ' only the exception matters. It checks the date held by
                                ' the control being left.
                                Date.Parse(DBHelper.GetInt(.txtSyukka_kigen_ymd.Text.Replace("/", "")).ToString("####/##/##"))
                            ElseIf argControl.Id = Ucl420107H02P01V01_Value_01_011.txtTochaku_kigen_ymd.Id Then
                                Date.Parse(DBHelper.GetInt(.txtTochaku_kigen_ymd.Text.Replace("/", "")).ToString("####/##/##"))
                            End If
                        Catch
                            ' This warning text is written inline rather than taken from
                            ' MessageManger as the other errors in this method are.
                            MessageBox.Show("正しい日付を入力して下さい。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End Try

                        Dim dtSyukka As Date
                        ' Text decides which conversion is used, but the conversion itself reads
                        ' Value, so both properties of the box take part in the result.
                        If .txtSyukka_kigen_ymd.Text.Contains("/") Then
                            dtSyukka = DBHelper.GetDateTime(.txtSyukka_kigen_ymd.Value)
                        Else
                            ' Input without slashes is read as an integer and reformatted with
                            ' slashes after the fourth and sixth digits. For example, 12345678
                            ' becomes "1234/56/78", which GetDateTime then converts. The "/"
                            ' characters are literal in this numeric format.
                            dtSyukka = DBHelper.GetDateTime(DBHelper.GetInt(.txtSyukka_kigen_ymd.Value).ToString("####/##/##"))
                        End If
                        ' The arrival deadline goes through the same two conversions, so one box
                        ' typed with slashes and the other without still compare as dates.
                        Dim dtTochaku As Date
                        If .txtTochaku_kigen_ymd.Text.Contains("/") Then
                            dtTochaku = DBHelper.GetDateTime(.txtTochaku_kigen_ymd.Value)
                        Else
                            dtTochaku = DBHelper.GetDateTime(DBHelper.GetInt(.txtTochaku_kigen_ymd.Value).ToString("####/##/##"))
                        End If
                        ' Only a shipping deadline later than the arrival deadline is
                        ' rejected. Equal dates pass.
                        If dtSyukka.CompareTo(dtTochaku) > 0 Then
                            ' メッセージ表示
                            MessageBox.Show(MessageManger.GetMessage("E0742019206", "出荷期限日", "到着期限日"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            ' The rejection applies to whichever deadline box is being left, even
                            ' if the other box was the one last edited.
                            Return False
                        End If
                    End If
                End With

            Case Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Id
                ' When called from the before/after-input handling, a blank code clears the
                ' name, re-enables the delivery area and sets the print number check. A
                ' non-blank code is accepted without a lookup.
                If Me.IsEnterAction Then
                    '入力前後処理で呼出された場合の処理
                    If Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Text.Trim() = String.Empty Then
                        Ucl420107H02P01V01_Value_141.lblTodoke_group_nm.Text = String.Empty
                        ' SetControls(True) re-enables the delivery customer area, which a valid
                        ' group code disables further down, so clearing the code undoes that lock.
                        Ucl420107H02P01V01_Value_041.SetControls(True)
                        service.SetPrintNoCheck(True)
                        Return True
                    Else
                        'チェック処理
                        Return True
                    End If
                Else
                    ' Outside the enter action the code is looked up in the group delivery master,
                    ' and the delivery area is locked or unlocked to match the result.
                    With Ucl420107H02P01V01_Value_141
                        ' A disabled group code field is always accepted.
                        If .txtTodoke_group_cd.Enabled = False Then
                            Return True
                        End If

                        If .txtTodoke_group_cd.Text.Trim() = String.Empty Then
                            '名称欄にスペースをセットします。
                            .lblTodoke_group_nm.Text = String.Empty

                            'お届け先を入力可にします。
                            Ucl420107H02P01V01_Value_041.SetControls(True)
                            ' This blank-code path matches the enter-action path: name cleared,
                            ' delivery area re-enabled and SetPrintNoCheck(True) called.
                            service.SetPrintNoCheck(True)
                            Return True
                        End If
                        '取得処理
                        Dim todoke_group_nm As String = T070GrpDlivryPlcMst.GetTodokeGroupNm(.txtTodoke_group_cd.Text)

                        ' An empty name from GetTodokeGroupNm is the not-found signal. The field
                        ' is rejected and SetControls is not called, so the delivery area keeps
                        ' its current state.
                        If todoke_group_nm = String.Empty Then
                            '名称欄にスペースをセットする。
                            .lblTodoke_group_nm.Text = String.Empty

                            MessageBox.Show(MessageManger.GetMessage("E0742019004", "お届け先グループコード"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        Else
                            '取得した名称をセットする
                            .lblTodoke_group_nm.Text = T070GrpDlivryPlcMst.GetTodokeGroupNm(.txtTodoke_group_cd.Text)
                            'お届け先を入力不可にする
                            Ucl420107H02P01V01_Value_041.SetControls(False)
                            '運賃計算に未入力の場合のみ表示する
                            If m_IsCheckGroup = False Then
                                ' The warning does not reject the code. Afterwards the branch
                                ' reaches the final Return True with the delivery area disabled,
                                ' and in the group check the warning is not shown at all.
                                MessageBox.Show("お届け先グループコード入力時は運賃計算できません。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        End If
                    End With
                End If
            ' The set product code drives the product detail grid. A blank code unlocks the grid,
            ' an unknown code unlocks it and is rejected, and a known code locks it and loads the
            ' set's rows.
            Case Ucl420107H02P01V01_Value_151.txtSetshohin_cd.Id
                With Ucl420107H02P01V01_Value_151
                    If (.txtSetshohin_cd.Text.Trim() = String.Empty) Then
                        .lblSetshohin_nm.Text = String.Empty
                        ' With no set product, the product detail area is made editable again
                        ' and the name is cleared.
                        .SetView()
                        '商品明細Areaの入力可否
                        Ucl420107H02P01V01_Value_171.SetView(True)

                        ' Only the name label and the view state change on a blank code. The
                        ' grid's rows are not cleared.
                        Return True
                    End If
                    ' An empty name means the set product code does not exist.
                    Dim strSetShohinNm As String = T070GrpPdtMst.GetSetShohinNm(.txtSetshohin_cd.Text)

                    If (strSetShohinNm = String.Empty) Then
                        .lblSetshohin_nm.Text = String.Empty

                        '商品明細Areaの入力可否
                        Ucl420107H02P01V01_Value_171.SetView(True)

                        ' メッセージ表示
                        MessageBox.Show(MessageManger.GetMessage("E0742019004", "セット商品コード"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        ' On rejection the detail area is left editable and its rows are not
                        ' touched.
                        Return False
                    End If
                    .lblSetshohin_nm.Text = T070GrpPdtMst.GetSetShohinNm(.txtSetshohin_cd.Text)
                    ' A valid set product locks the detail area and replaces the grid contents
                    ' with the set's rows.
                    .SetView()
                    '商品明細Areaの入力可否
                    Ucl420107H02P01V01_Value_171.SetView(False)

                    Dim dtSetShohinData As DataTable
                    dtSetShohinData = T070GrpPdtMst.GetSetShohinData(.txtSetshohin_cd.Text)

                    ' The rows are adjusted in the table itself, so the grid shows the
                    ' defaulted tax rate class.
                    For Each dtRow As DataRow In dtSetShohinData.Rows
                        If DBHelper.GetString(dtRow("tax_rate_kbn")).Trim = "" Then
                            ' A blank tax rate class is filled from the first row of the
                            ' sorted code list before the grid is bound. That code list must
                            ' have at least one row.
                            dtRow("tax_rate_kbn") = DBHelper.GetString(T070CodMst.GetCodeListSort("消費税率区分").Rows(0)("code_no")).Trim()
                        End If
                    Next
                    ' Binding replaces the grid's previous source. The branch then falls through
                    ' to the final Return True.
                    Ucl420107H02P01V01_Value_171.frgGrid.DataSource = dtSetShohinData
                End With

            ' Leaving the cash-on-delivery goods amount runs the full amount check. The tax must
            ' not exceed the goods amount, the amount must be non-zero except on a follow-on
            ' package, and BizCommon.CheckShinadai must then accept it for the summary class.
            Case Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Id
                With Ucl420107H02P01V01_Value_031
                    ' A disabled goods box is accepted at once, without comparing it against the
                    ' tax box.
                    If .txtDaibiki_shinadai_kingaku.Enabled = False Then
                        Return True
                    End If
                    ' The screen data is read first because service.getDaibikiMatomeKbn takes it
                    ' as input, and its Head supplies the package count and branch number used
                    ' further down.
                    Dim frmData As New Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
                    ' 画面のデータを取得
                    frmData = Me.GetFormData()

                    '代引きまとめ区分を取得
                    Dim DaibikiMatomeKbn As String = service.getDaibikiMatomeKbn(frmData)
                    ' Both amounts pass through DBHelper.GetInt, so the comparisons below work on
                    ' integers rather than on the typed text.
                    Dim daibik_shinadai As Integer = DBHelper.GetInt(.txtDaibiki_shinadai_kingaku.Text)
                    Dim daibik_shinashohizei As Integer = DBHelper.GetInt(.txtDaibiki_shinashohizei_kingaku.Text)
                    ' The tax part may equal the goods amount but not exceed it.
                    If daibik_shinashohizei > daibik_shinadai Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019024"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    ElseIf Not String.IsNullOrEmpty(frmData.Head.yuso_kosu_eda_no) AndAlso frmData.Head.yuso_kosu_eda_no <> "1" AndAlso Ucl420107H02P01V01_Value_07_021.chkHikikaekin_syuyaku_kbn.Checked AndAlso daibik_shinadai = 0 Then
                        Return True
                    ElseIf daibik_shinadai = 0 Then
                        ' E0742019207 is shown with the cash-on-delivery amount label when the
                        ' amount is zero outside the follow-on case above.
                        MessageBox.Show(MessageManger.GetMessage("E0742019207", "代金引換金額"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    ' msgStr is handed to BizCommon.CheckShinadai along with the summary class,
                    ' the chkHikikaekin_syuyaku_kbn state, the package count and branch, whether
                    ' security type 2 is chosen, and the amount. Whatever text it leaves there is
                    ' shown unchanged when it returns False.
                    Dim msgStr As String = String.Empty
                    'まとめ区分にしたがって商品金額の集計を行う
                    If Not BizCommon.CheckShinadai(DaibikiMatomeKbn, Ucl420107H02P01V01_Value_07_021.chkHikikaekin_syuyaku_kbn.Checked, frmData.Head.yuso_kosu, frmData.Head.yuso_kosu_eda_no, Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2.Checked, daibik_shinadai, msgStr) Then
                        MessageBox.Show(msgStr, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    Return True
                End With
            ' Leaving the tax box runs a lighter check than leaving the goods box: there is no
            ' summary class, no package rule and no CheckShinadai call.
            Case Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Id
                With Ucl420107H02P01V01_Value_031
                    ' This branch does not require a non-zero amount. Both boxes blank, or
                    ' both zero, are accepted; only tax above the goods amount is rejected.
                    If .txtDaibiki_shinadai_kingaku.Text = String.Empty And .txtDaibiki_shinashohizei_kingaku.Text = String.Empty Then
                        Return True
                    End If
                    Dim daibik_shinadai As Integer = DBHelper.GetInt(.txtDaibiki_shinadai_kingaku.Text)
                    Dim daibik_shinashohizei As Integer = DBHelper.GetInt(.txtDaibiki_shinashohizei_kingaku.Text)
                    If daibik_shinadai = 0 And daibik_shinashohizei = 0 Then
                        Return True
                    End If
                    ' Example: goods 1000 with tax 80 falls through to the final Return True,
                    ' while goods 80 with tax 1000 shows E0742019024 and returns False.
                    If daibik_shinashohizei > daibik_shinadai Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019024"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With
            ' The delivery postal code branch rejects blank or short input and checks that the
            ' code exists. It then runs the delivery date check, fills the address from the postal
            ' data and moves the cursor.
            Case Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.Id
                ' ####  郵便番号  ################################
                With Ucl420107H02P01V01_Value_041
                    ' Hyphens and underscores are removed before testing, so a value such as
                    ' "___-____" counts as blank.
                    If .txtTodoke_kokyaku_zip.Enabled = True And .txtTodoke_kokyaku_zip.Text.Trim().Replace("-", "").Replace("_", "") = String.Empty Then
                        ' BeginInvoke posts the selection handler to the UI message queue, so
                        ' it runs after this validation has returned instead of inside it.
                        .txtTodoke_kokyaku_zip.BeginInvoke(New MethodInvoker(AddressOf ShowZipCodeRequiredMessage))
                        Return False
                    End If
                    ' After the same stripping, "12-____" has two digits and is sent to the
                    ' partial-input handler. Three to six digits go on to the steps below.
                    If .txtTodoke_kokyaku_zip.Enabled = True And .txtTodoke_kokyaku_zip.Text.Trim().Replace("-", "").Replace("_", "").Length < 3 Then
                        .txtTodoke_kokyaku_zip.BeginInvoke(New MethodInvoker(AddressOf ShowZipCodeLengthMessage))
                        Return False
                    End If
                    ' str_zipcode is the value handed to updateShiwakeInformation: the stored
                    ' post-office code when local pickup is ticked, otherwise the typed text.
                    ' Because that call comes before the existence lookup, it also runs for a code
                    ' that is rejected afterwards.
                    Dim str_zipcode As String = String.Empty
                    If .chkTodoke_kyokudome_kbn.Checked = True Then
                        '局留め郵便番号取得
                        str_zipcode = .todoke_kyokudome_zip
                    Else
                        ' Only Trim is applied here, so any hyphen or underscore in the typed text
                        ' stays in the value passed on.
                        str_zipcode = .txtTodoke_kokyaku_zip.Text.Trim()
                    End If

                    ' 送り状情報施策区分、送り状情報施策番号、施策内ｎ序列番号を取得する
                    .updateShiwakeInformation(str_zipcode)

                    '送り状作成時入力チェックを実施しない、かつ郵便番号項目が7桁の場合
                    If ((Me.m_IsCheckGroup = True) OrElse ((.txtTodoke_kokyaku_zip.Value).ToString.Replace("-", "").Replace("_", "").Length = 7)) Then
                        ' Outside the group check only a full seven-digit code is looked up, and
                        ' three to six digits skip the existence test. For example, "123-4567"
                        ' strips to "1234567" and is looked up, while "123-45__" strips to "12345"
                        ' and is not.
                        Dim dtZipcode As DataTable = T021PostalCodeList.SelectDataFromPostalCode((.txtTodoke_kokyaku_zip.Value).ToString.Replace("-", "").Replace("_", ""))
                        ' An empty code never fails this lookup check.
                        If (dtZipcode.Rows.Count = 0 And .txtTodoke_kokyaku_zip.Text.Trim().Replace("-", "").Replace("_", "") <> String.Empty) Then
                            ' E0742019216 is shown when the stripped code has no row in
                            ' T021PostalCodeList.
                            MessageBox.Show(MessageManger.GetMessage("E0742019216", "郵便番号"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If

                    '送り状作成時、入力チェック時は処理終了
                    If Me.m_IsCheckGroup = True Then
                        ' Ending here in the group check means the delivery date check, the
                        ' address fill and the cursor move are all skipped while the whole screen
                        ' is validated.
                        Return True
                    End If

                    ' checkSoutatsuDate runs with this zip control as argument, so a code
                    ' change can reject the field on delivery-date grounds.
                    If checkSoutatsuDate(argControl) = False Then
                        ' A False from checkSoutatsuDate leaves the address boxes as they were,
                        ' since the fill below has not run yet.
                        Return False
                    End If

                    ' daibiki_syukka_ymd holds the postal code from Value with hyphens and
                    ' underscores removed. It serves only as the blank test below and is not
                    ' passed on.
                    Dim daibiki_syukka_ymd As String = (.txtTodoke_kokyaku_zip.Value).ToString.Replace("-", "").Replace("_", "")

                    Dim postalRow_zipcode As T021PostalCodeList.PostalRow

                    '郵便番号の入力がない場合
                    If (daibiki_syukka_ymd = String.Empty) Then
                        Return True
                    End If

                    ' ConvertZipToJis receives the same stripped code. When the returned row has
                    ' an empty PslNum, the box keeps the user's text.
                    postalRow_zipcode = JISUtility.ConvertZipToJis((.txtTodoke_kokyaku_zip.Value).ToString.Replace("-", "").Replace("_", ""))
                    '該当データがある場合
                    If postalRow_zipcode.PslNum <> String.Empty Then

                        '郵便番号セット
                        .txtTodoke_kokyaku_zip.Text = postalRow_zipcode.PslNum
                    End If

                    ' SetAddressData is called whether or not PslNum was found, with the three
                    ' delivery address boxes and both delivery name boxes.
                    ServiceBase.SetAddressData(postalRow_zipcode, .txtTodoke_kokyaku_adr1, .txtTodoke_kokyaku_adr2, .txtTodoke_kokyaku_adr3, .txtTodoke_kokyaku1_nm, .txtTodoke_kokyaku2_nm)

                    If Me.m_IsCheckGroup = True Then
                        Return True
                    End If

                    ' The address has already been filled when this row is read. Without the row
                    ' the cursor stays put and the field is accepted.
                    Dim sys_konstant_row As DataRow
                    ' システム制御マスタを検索する
                    sys_konstant_row = Entity.T070SysControl.FindByPrimaryKey()
                    ' The cursor goes to the first non-empty field in this order: name 2, name
                    ' 1, address 3, address 2. If all are empty it goes to address 1.
                    If sys_konstant_row IsNot Nothing Then
                        ' カーソル制御を行う
                        If .txtTodoke_kokyaku1_nm.Text <> "" Or .txtTodoke_kokyaku2_nm.Text <> "" Then
                            '１行目に項目が１桁でも入力されている場合
                            '２行目にカーソルを持っていく
                            If .txtTodoke_kokyaku2_nm.Text <> "" Then

                                ServiceBase.SetCursor(.txtTodoke_kokyaku2_nm, 2)
                            Else
                                ServiceBase.SetCursor(.txtTodoke_kokyaku1_nm, 2)
                            End If

                        ElseIf .txtTodoke_kokyaku_adr3.Text <> "" Then
                            '１行目２行目が未入力でアパートビル項目が１桁でも入力されている場合
                            ServiceBase.SetCursor(.txtTodoke_kokyaku_adr3, 2)
                        ElseIf .txtTodoke_kokyaku_adr2.Text <> "" Then
                            '１行目２行目アパートビル項目が未入力で、住所項目が１桁でも入力されている場合
                            ServiceBase.SetCursor(.txtTodoke_kokyaku_adr2, 2)
                        Else
                            ServiceBase.SetCursor(.txtTodoke_kokyaku_adr1, 2)
                        End If

                        ' This False follows a successful lookup and an explicit SetCursor. It
                        ' does not mean the postal code was rejected. Without the system
                        ' control row, control falls through to the final Return True.
                        Return False
                    End If
                End With

            ' Leaving the delivery telephone can fill the customer from the master or from
            ' TELCDCALL and then moves the cursor. That happens only when the lookup switches are
            ' on.
            Case Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_tel.Id
                With Ucl420107H02P01V01_Value_041
                    '業者電話番号が必須ではない場合は処理を行わない
                    Dim sys_konstant_row As DataRow
                    ' システム制御マスタを検索する
                    sys_konstant_row = Entity.T070SysControl.FindByPrimaryKey()
                    If sys_konstant_row IsNot Nothing Then
                        ' The telephone lookup runs only when field6 and the member's
                        ' tel_dic_use_kbn are both "1". Otherwise the field is accepted
                        ' without any lookup.
                        If DBHelper.GetString(sys_konstant_row.Item("field6")) = "1" Then
                            '顧客マスタを検索する
                            Dim dtMemberDic As DataRow = Entity.T070MemberDic.GetCurrentComMemberInfo()
                            Dim tel_dic As String
                            ' The member row from GetCurrentComMemberInfo is read without a
                            ' Nothing check.
                            tel_dic = DBHelper.GetString(dtMemberDic.Item("tel_dic_use_kbn"))
                            If DBHelper.GetString(sys_konstant_row.Item("field6")) = "1" And tel_dic = "1" Then
                                ' In the group check the branch returns before any search, so
                                ' validating the screen never overwrites the delivery customer
                                ' from the telephone number.
                                If m_IsCheckGroup Then
                                    Return True
                                End If
                                ' The stripped number is used for the master search here and again
                                ' as the TELCDCALL input below.
                                Dim dtKokyaku As DataTable = Entity.T070CliMst.GetKokyakuDataByTel(.txtTodoke_kokyaku_tel.Text.Trim().Replace("(", "").Replace(")", "").Replace("-", ""), "2", Nothing)
                                ' A blank telephone number also ends up here and proceeds to
                                ' the cursor handling without a lookup.
                                If dtKokyaku.Rows.Count <= 0 Then

                                    '顧客マスタに該当項目がない
                                    '電話番号検索プログラムを呼出す
                                    If .txtTodoke_kokyaku_tel.Text.Trim() <> String.Empty AndAlso m_IsCheckGroup = False Then
                                        ' TELCDCALL takes its input and output as records. Telno
                                        ' carries the stripped number and Tel_Eda is set empty.
                                        Dim cmod_axs_in As New TelCodeUtility.IN_REC_TYPE_AXS_STR
                                        Dim cmod_axs_out As New TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                        cmod_axs_in.Telno = .txtTodoke_kokyaku_tel.Text.Trim().Replace("(", "").Replace(")", "").Replace("-", "")
                                        cmod_axs_in.Tel_Eda = ""
                                        ' A return of 0 from TELCDCALL means a hit, and only
                                        ' the zip, name 1, address 1 and address 2 are filled.
                                        ' Any other return accepts the field and skips the
                                        ' cursor handling below.
                                        If TelCodeUtility.TELCDCALL(cmod_axs_in, cmod_axs_out) = 0 Then
                                            ' Only these four boxes are written from cmod_axs_out.
                                            ' Name 2, address 3 and the other delivery fields keep
                                            ' their earlier contents.
                                            .txtTodoke_kokyaku_zip.Text = cmod_axs_out.Post_No
                                            .txtTodoke_kokyaku1_nm.Text = cmod_axs_out.Name_Kj
                                            .txtTodoke_kokyaku_adr1.Text = cmod_axs_out.Adrs1_Kj
                                            .txtTodoke_kokyaku_adr2.Text = cmod_axs_out.Adrs2_Kj
                                        Else
                                            'ERR
                                            Return True
                                        End If
                                    End If

                                Else

                                    ' When several customers share the number, only the first
                                    ' returned row is applied.
                                    Dim row_cli As Entity.T070CliMst.ProductRow
                                    If dtKokyaku.Rows.Count > 0 Then
                                        row_cli = Entity.T070CliMst.ConvertDrToStructure(dtKokyaku.Rows(0))
                                        .SetKokyakuData(row_cli)

                                    End If

                                End If


                                '常に顧客名称入力制御を行う
                                If DBHelper.GetString(sys_konstant_row.Item("field7")) <> "1" Then
                                    '送り状印字非対象の場合
                                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_key_cd, 1)
                                    ' This False follows the cursor move to the sender key code;
                                    ' the telephone itself was not rejected.
                                    Return False
                                Else
                                    ' With field7 equal to "1", the cursor goes to the first
                                    ' filled box in the same order as after a postal code lookup:
                                    ' name 2, name 1, address 3, address 2, else address 1.
                                    If .txtTodoke_kokyaku1_nm.Text <> "" Or .txtTodoke_kokyaku2_nm.Text <> "" Then
                                        '１行目に項目が１桁でも入力されている場合
                                        '２行目にカーソルを持っていく
                                        If .txtTodoke_kokyaku2_nm.Text <> "" Then

                                            ServiceBase.SetCursor(.txtTodoke_kokyaku2_nm, 2)
                                        Else
                                            ServiceBase.SetCursor(.txtTodoke_kokyaku1_nm, 2)
                                        End If

                                    ElseIf .txtTodoke_kokyaku_adr3.Text <> "" Then
                                        '１行目２行目が未入力でアパートビル項目が１桁でも入力されている場合
                                        ServiceBase.SetCursor(.txtTodoke_kokyaku_adr3, 2)
                                    ElseIf .txtTodoke_kokyaku_adr2.Text <> "" Then
                                        '１行目２行目アパートビル項目が未入力で、住所項目が１桁でも入力されている場合
                                        ServiceBase.SetCursor(.txtTodoke_kokyaku_adr2, 2)
                                    Else
                                        ServiceBase.SetCursor(.txtTodoke_kokyaku_adr1, 2)
                                    End If

                                    Return False
                                End If

                            End If
                        End If
                    End If
                End With
            ' Leaving address 1 rejects only when all three address boxes are enabled and blank.
            ' If any one of them is disabled, a blank address is accepted.
            Case Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_adr1.Id
                With Ucl420107H02P01V01_Value_041
                    'お届け先住所1、2、3の入力チェック(未入力チェック)
                    If .txtTodoke_kokyaku_adr1.Enabled = True And .txtTodoke_kokyaku_adr1.Text.Trim = String.Empty And .txtTodoke_kokyaku_adr2.Enabled = True And .txtTodoke_kokyaku_adr2.Text.Trim = String.Empty And .txtTodoke_kokyaku_adr3.Enabled = True And .txtTodoke_kokyaku_adr3.Text.Trim = String.Empty Then
                        ' メッセージ表示
                        MessageBox.Show(MessageManger.GetMessage("E0742019030", "住所"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False

                    End If
                End With

            ' Both name boxes must be enabled for the blank test to apply, so a disabled name 2
            ' lets an empty name 1 through.
            Case Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku1_nm.Id
                With Ucl420107H02P01V01_Value_041
                    'お届け先名称1、2の入力チェック(未入力チェック)
                    If .txtTodoke_kokyaku1_nm.Enabled = True And .txtTodoke_kokyaku2_nm.Enabled = True And .txtTodoke_kokyaku1_nm.Text.Trim = String.Empty And .txtTodoke_kokyaku2_nm.Text.Trim = String.Empty Then
                        ' メッセージ表示
                        MessageBox.Show(MessageManger.GetMessage("E0742019030", "お届け先"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With


            ' The delivery customer key code is resolved in up to four steps: key lookup,
            ' telephone lookup in the master, TELCDCALL, and the customer maintenance dialog.
            ' Outside the group check the result is written to the screen and the cursor is moved.
            Case Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_key_cd.Id
                With Ucl420107H02P01V01_Value_041
                    If .txtTodoke_kokyaku_key_cd.Text.Trim() = String.Empty Then
                        ' A blank key is accepted with no lookup and leaves
                        ' LastTodoke_kokyaku_key_cd unchanged. Re-entering the previous key
                        ' afterwards is therefore not treated as a change.
                        Return True
                    End If
                    Dim clientFlg As Boolean = False
                    ' LastTodoke_kokyaku_key_cd remembers the key already applied. clientFlg
                    ' becomes True only when the trimmed key differs from it, so leaving the
                    ' same key again does not overwrite customer fields the user has since
                    ' edited.
                    If .txtTodoke_kokyaku_key_cd.Text.Trim() <> LastTodoke_kokyaku_key_cd.Trim Then
                        ' The untrimmed text is stored here, but both sides are trimmed when
                        ' compared, so trailing spaces do not count as a change.
                        LastTodoke_kokyaku_key_cd = .txtTodoke_kokyaku_key_cd.Text()
                        clientFlg = True
                    End If
                    ' agryow_syskonst_dtl is the system control row whose field5, field7 and
                    ' field13 steer this branch.
                    Dim agryow_syskonst_dtl As DataRow
                    Dim dt_kokyaku As DataTable

                    ' 任意使用項目管理マスタを検索する
                    ' (未顧客入力許可の読込処理)
                    agryow_syskonst_dtl = Entity.T070SysControl.FindByPrimaryKey()
                    ' 顧客データを検索する
                    dt_kokyaku = Entity.T070CliMst.GetKokyakuData(.txtTodoke_kokyaku_key_cd.Text.Trim(), "2")
                    ' The key search above runs before this test, but its result is used only when
                    ' the system control row exists.
                    If agryow_syskonst_dtl IsNot Nothing Then
                        Dim dtMemberDic As DataRow = Entity.T070MemberDic.GetCurrentComMemberInfo()
                        ' tel_dic_use_kbn of the current member is the second switch, alongside
                        ' field5, for retrying the key as a telephone number.
                        Dim tel_dic As String = DBHelper.GetString(dtMemberDic.Item("tel_dic_use_kbn"))
                        ' When field5 and tel_dic_use_kbn are both "1", a key that is not
                        ' found as a customer key is tried again as a telephone number.
                        ' Parentheses and hyphens are removed first, so "(12)3456-7890" is
                        ' searched as "1234567890".
                        If DBHelper.GetString(agryow_syskonst_dtl.Item("field5")) = "1" And tel_dic = "1" Then
                            '該当する顧客データなし
                            If dt_kokyaku.Rows.Count <= 0 Then
                                ' 顧客データを検索する
                                Dim dtKokyakuTel As DataTable = Entity.T070CliMst.GetKokyakuDataByTel(.txtTodoke_kokyaku_key_cd.Text.Trim().Replace("(", "").Replace(")", "").Replace("-", ""), "2", Nothing)
                                ' TELCDCALL is reached only after both the key search and the
                                ' telephone search of the master have come back empty.
                                If dtKokyakuTel.Rows.Count <= 0 Then

                                    '顧客マスタに該当項目がない
                                    '電話番号検索プログラムを呼出す
                                    If .txtTodoke_kokyaku_key_cd.Text.Trim() <> String.Empty AndAlso m_IsCheckGroup = False Then
                                        Dim cmod_axs_in As New TelCodeUtility.IN_REC_TYPE_AXS_STR
                                        Dim cmod_axs_out As New TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                        cmod_axs_in.Telno = .txtTodoke_kokyaku_key_cd.Text.Trim().Replace("(", "").Replace(")", "").Replace("-", "")
                                        cmod_axs_in.Tel_Eda = ""

                                        ' A zero result from TELCDCALL here only skips the
                                        ' maintenance prompt and writes nothing yet. The boxes are
                                        ' filled later, when the shared step after the group-check
                                        ' return calls GetKokyakuDataByTel and TELCDCALL again
                                        ' with the same key.
                                        If TelCodeUtility.TELCDCALL(cmod_axs_in, cmod_axs_out) <> 0 Then
                                            ' field13 decides whether an unknown delivery
                                            ' customer offers to open customer maintenance. When
                                            ' it is not "1", the unknown key is simply accepted.
                                            If DBHelper.GetString(agryow_syskonst_dtl.Item("field13")) = "1" Then
                                                'メッセージ画面
                                                Dim TodokeExceptionResult As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010009", "お届け先"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                                                ' Cancel on the prompt accepts the unknown key as
                                                ' typed, without opening customer maintenance.
                                                If TodokeExceptionResult = DialogResult.Cancel Then
                                                    Return True
                                                End If

                                                ' 顧客マスタメンテ画面を呼び出す(お届け先)
                                                Dim ML_frm As New M11P01V01.Frm420107M11P01V01(1)
                                                ML_frm.Kokyaku_otodoke_sbt = True
                                                ML_frm.Kokyaku_key_cd = .txtTodoke_kokyaku_key_cd.Text
                                                ML_frm.Kokyaku1_nm = .txtTodoke_kokyaku1_nm.Text
                                                ML_frm.Kokyaku2_nm = .txtTodoke_kokyaku2_nm.Text
                                                ' 敬称区分
                                                ML_frm.Keisho_kbn = DBHelper.GetString(.cmbTodoke_keisho_kbn.SelectedValue)
                                                ' 郵便番号
                                                ML_frm.Kokyaku_zip = .txtTodoke_kokyaku_zip.Text
                                                ' 住所1
                                                ML_frm.Kokyaku_adr1 = .txtTodoke_kokyaku_adr1.Text
                                                ' 住所2
                                                ML_frm.Kokyaku_adr2 = .txtTodoke_kokyaku_adr2.Text
                                                ' 住所3
                                                ML_frm.Kokyaku_adr3 = .txtTodoke_kokyaku_adr3.Text
                                                ' TEL1
                                                ML_frm.Kokyaku_tel = .txtTodoke_kokyaku_tel.Text
                                                ' 電子メールアドレス
                                                ML_frm.Mail1_adr = .txtTodoke_mail1_adr.Text
                                                ML_frm.Kokyaku_sbt_Enabled = False
                                                ' The address search engine is shut down before the
                                                ' modal maintenance dialog opens and re-initialised
                                                ' after it closes. Any change to this block must
                                                ' keep the Fin/End calls before showSubDialog and
                                                ' the Init calls after it.
                                                SearchJisBridge.ShrJIS_FinZip()
                                                SearchJisBridge.ShrJIS_FinJis()
                                                SearchJisBridge.ShrJIS_EndZip()
                                                ' 画面起動 (ModalDialogで起動)
                                                Dim sub_maintenance_data As New DataTable
                                                Dim sub_maintenance_result As System.Windows.Forms.DialogResult
                                                ' sub_maintenance_data is read after this call for
                                                ' the row the dialog hands back, and the dialog
                                                ' result decides between acceptance and applying
                                                ' that row.
                                                sub_maintenance_result = ML_frm.showSubDialog(sub_maintenance_data)
                                                ' A return of -1 from either re-initialisation
                                                ' throws ApplicationException, which leaves
                                                ' CheckItem without a True/False result.
                                                If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                                                    Throw New ApplicationException("住所検索エンジン起動エラー")
                                                End If
                                                If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                                                    Throw New ApplicationException("住所検索エンジン起動エラー")
                                                End If
                                                ' Cancel accepts the key as typed. OK with no
                                                ' returned row returns False.
                                                If sub_maintenance_result = Windows.Forms.DialogResult.Cancel Then
                                                    Return True
                                                Else
                                                    ' This forces the customer data to be applied below
                                                    ' even if the key text itself did not change.
                                                    clientFlg = True

                                                    If sub_maintenance_data.Rows.Count > 0 Then
                                                        ' A returned row with an empty Kokyaku_key_cd means
                                                        ' the customer was added without a key, so the
                                                        ' screen is filled straight from that row. Otherwise
                                                        ' the master is read again so that the shared fill
                                                        ' step after the group-check return uses the saved
                                                        ' data.
                                                        .txtTodoke_kokyaku_key_cd.Text = DBHelper.GetString(sub_maintenance_data.Rows(0)("Kokyaku_key_cd"))
                                                        '追加の時
                                                        If (.txtTodoke_kokyaku_key_cd.Text = String.Empty) Then
                                                            Dim row_cli As New Entity.T070CliMst.ProductRow
                                                            row_cli = Entity.T070CliMst.ConvertDrToStructure(sub_maintenance_data.Rows(0))
                                                            .SetKokyakuData(row_cli)
                                                        Else
                                                            '訂正の時
                                                            dt_kokyaku = Entity.T070CliMst.GetKokyakuData(.txtTodoke_kokyaku_key_cd.Text.Trim(), "2")
                                                        End If

                                                    Else
                                                        '取消時
                                                        Return False
                                                    End If

                                                End If
                                            Else
                                                ' When field13 is not "1", an unknown key that
                                                ' TELCDCALL also fails to find is accepted without a
                                                ' prompt.
                                                Return True
                                            End If
                                        End If

                                    End If

                                End If
                            End If
                        Else
                            ' With the telephone switch off, an unknown key goes straight to the
                            ' field13 decision, with no telephone search first.
                            If dt_kokyaku.Rows.Count <= 0 Then
                                If DBHelper.GetString(agryow_syskonst_dtl.Item("field13")) = "1" Then
                                    'メッセージ画面
                                    Dim TodokeExceptionResult As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010009", "お届け先"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                                    If TodokeExceptionResult = DialogResult.Cancel Then
                                        Return True
                                    End If

                                    ' 顧客マスタメンテ画面を呼び出す(お届け先)
                                    Dim ML_frm As New M11P01V01.Frm420107M11P01V01(1)
                                    ML_frm.Kokyaku_otodoke_sbt = True
                                    ML_frm.Kokyaku_key_cd = .txtTodoke_kokyaku_key_cd.Text
                                    ML_frm.Kokyaku1_nm = .txtTodoke_kokyaku1_nm.Text
                                    ML_frm.Kokyaku2_nm = .txtTodoke_kokyaku2_nm.Text
                                    ' 敬称区分
                                    ML_frm.Keisho_kbn = DBHelper.GetString(.cmbTodoke_keisho_kbn.SelectedValue)
                                    ' 郵便番号
                                    ML_frm.Kokyaku_zip = .txtTodoke_kokyaku_zip.Text
                                    ' 住所1
                                    ML_frm.Kokyaku_adr1 = .txtTodoke_kokyaku_adr1.Text
                                    ' 住所2
                                    ML_frm.Kokyaku_adr2 = .txtTodoke_kokyaku_adr2.Text
                                    ' 住所3
                                    ML_frm.Kokyaku_adr3 = .txtTodoke_kokyaku_adr3.Text
                                    ' TEL1
                                    ML_frm.Kokyaku_tel = .txtTodoke_kokyaku_tel.Text
                                    ' 電子メールアドレス
                                    ML_frm.Mail1_adr = .txtTodoke_mail1_adr.Text
                                    ML_frm.Kokyaku_sbt_Enabled = False
                                    SearchJisBridge.ShrJIS_FinZip()
                                    SearchJisBridge.ShrJIS_FinJis()
                                    SearchJisBridge.ShrJIS_EndZip()
                                    ' 画面起動 (ModalDialogで起動)
                                    Dim sub_maintenance_data As New DataTable
                                    Dim sub_maintenance_result As System.Windows.Forms.DialogResult
                                    sub_maintenance_result = ML_frm.showSubDialog(sub_maintenance_data)
                                    If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                                        Throw New ApplicationException("住所検索エンジン起動エラー")
                                    End If
                                    If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                                        Throw New ApplicationException("住所検索エンジン起動エラー")
                                    End If
                                    If sub_maintenance_result = Windows.Forms.DialogResult.Cancel Then
                                        Return True
                                    Else
                                        clientFlg = True

                                        If sub_maintenance_data.Rows.Count > 0 Then
                                            .txtTodoke_kokyaku_key_cd.Text = DBHelper.GetString(sub_maintenance_data.Rows(0)("Kokyaku_key_cd"))
                                            '追加の時
                                            If (.txtTodoke_kokyaku_key_cd.Text = String.Empty) Then
                                                Dim row_cli As New Entity.T070CliMst.ProductRow
                                                row_cli = Entity.T070CliMst.ConvertDrToStructure(sub_maintenance_data.Rows(0))
                                                .SetKokyakuData(row_cli)
                                            Else
                                                '訂正の時
                                                dt_kokyaku = Entity.T070CliMst.GetKokyakuData(.txtTodoke_kokyaku_key_cd.Text.Trim(), "2")
                                            End If

                                        Else
                                            '取消時
                                            Return False
                                        End If

                                    End If
                                Else
                                    Return True
                                End If
                            End If
                        End If
                        ' In the group check the key has been checked but no customer data is
                        ' written to the screen and the cursor is not moved.
                        If m_IsCheckGroup Then
                            Return True
                        End If
                        'clientFlgがTrueの時顧客データを設定します。
                        If dt_kokyaku.Rows.Count > 0 Then
                            ' The first matching row is converted each time but applied only when
                            ' clientFlg is set, either by a key change or by an OK from the
                            ' maintenance dialog.
                            Dim row_cli As New Entity.T070CliMst.ProductRow
                            row_cli = Entity.T070CliMst.ConvertDrToStructure(dt_kokyaku.Rows(0))
                            If clientFlg = True Then
                                ' The remembered key is refreshed from the text so that a key
                                ' replaced by the maintenance dialog becomes the one compared next
                                ' time.
                                LastTodoke_kokyaku_key_cd = .txtTodoke_kokyaku_key_cd.Text()
                                .SetKokyakuData(row_cli)

                            End If
                        Else

                            ' When the key matches no customer, it is tried as a telephone
                            ' number against the master (category "2" here, "1" for the
                            ' sender), and then through TELCDCALL.
                            Dim dtKokyakuWithTel As DataTable = Entity.T070CliMst.GetKokyakuDataByTel(.txtTodoke_kokyaku_key_cd.Text.Trim().Replace("(", "").Replace(")", "").Replace("-", ""), "2", Nothing)
                            ' When the telephone search also finds nothing, TELCDCALL is tried.
                            ' After a customer was added without a key, the key text is empty, so
                            ' the guard below skips TELCDCALL and the fields set from the dialog
                            ' row stay as they are.
                            If dtKokyakuWithTel.Rows.Count <= 0 Then
                                '顧客マスタに該当項目がない
                                '電話番号検索プログラムを呼出す
                                If .txtTodoke_kokyaku_key_cd.Text.Trim() <> String.Empty AndAlso m_IsCheckGroup = False Then
                                    Dim cmod_axs_in As New TelCodeUtility.IN_REC_TYPE_AXS_STR
                                    Dim cmod_axs_out As New TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                    cmod_axs_in.Telno = .txtTodoke_kokyaku_key_cd.Text.Trim().Replace("(", "").Replace(")", "").Replace("-", "")
                                    cmod_axs_in.Tel_Eda = ""

                                    If TelCodeUtility.TELCDCALL(cmod_axs_in, cmod_axs_out) = 0 Then
                                        .txtTodoke_kokyaku_zip.Text = cmod_axs_out.Post_No
                                        .txtTodoke_kokyaku1_nm.Text = cmod_axs_out.Name_Kj
                                        .txtTodoke_kokyaku_adr1.Text = cmod_axs_out.Adrs1_Kj
                                        .txtTodoke_kokyaku_adr2.Text = cmod_axs_out.Adrs2_Kj
                                    Else
                                        'ERR
                                        Return True
                                    End If

                                End If

                            Else
                                ' 電話番号情報で顧客情報を検索できた場合
                                .SetKokyakuData(Entity.T070CliMst.ConvertDrToStructure(dtKokyakuWithTel.Rows(0)))
                            End If
                        End If

                        '常に顧客名称入力制御を行う
                        If DBHelper.GetString(agryow_syskonst_dtl.Item("field7")) <> "1" Then
                            '送り状印字非対象の場合
                            ServiceBase.SetCursor(Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_key_cd, 1)
                            ' This False reports the cursor move, not a rejection. With field7
                            ' other than "1", the delivery name and address boxes are passed over
                            ' and the cursor lands on the sender key code.
                            Return False
                        Else
                            ServiceBase.SetCursor(.txtTodoke_kokyaku_tel, 2)
                            Return False
                        End If
                    End If
                    ' Reached only when the system control row is missing, in which case no
                    ' lookup is done.
                    If m_IsCheckGroup Then
                        Return True
                    End If
                End With


            Case Ucl420107H02P01V01_Value_041.txtTodoke_kyokudome_zip.Id
                '局留め郵便番号
                With Ucl420107H02P01V01_Value_041
                    ' The local post office code is checked only when pickup at a post office
                    ' is selected.
                    If .chkTodoke_kyokudome_kbn.Checked = False Then
                        Return True
                    End If
                    '局留め郵便番号入力チェック
                    Dim itemFlg As Boolean = ServiceBase.KyokudomeInputCheck(Ucl420107H02P01V01_Value_041, m_IsCheckGroup)

                    ' KyokudomeInputCheck is also given m_IsCheckGroup, so the group check may
                    ' behave differently inside it.
                    If itemFlg = False Then
                        ' Returning itemFlg passes on KyokudomeInputCheck's False unchanged. A
                        ' True result continues to the final Return True.
                        Return itemFlg
                    End If
                End With

            ' A non-blank address is compared with the result of service.RelpaceProhibitionChar.
            ' Any difference means it holds a character that the service replaces, and the field
            ' is rejected without the text being changed.
            Case Ucl420107H02P01V01_Value_041.txtTodoke_mail1_adr.Id
                With Ucl420107H02P01V01_Value_041
                    ' A blank address is an error only if an enabled notification option set
                    ' to "する" needs it. The three options are local pickup, delivery and
                    ' redelivery.
                    If .txtTodoke_mail1_adr.Text.Trim() = String.Empty Then
                        '未入力の場合かつ、「する」の場合エラー
                        If (.rdoTodoke_kyokudomemail_kbn1.Enabled AndAlso .rdoTodoke_kyokudomemail_kbn1.Checked) Or _
                           (.rdoTodoke_haitatsumail_kbn1.Enabled AndAlso .rdoTodoke_haitatsumail_kbn1.Checked) Or _
                           (.rdoTodoke_saihaitatsumail_kbn1.Enabled AndAlso .rdoTodoke_saihaitatsumail_kbn1.Checked) Then
                            ' メッセージ表示
                            MessageBox.Show(MessageManger.GetMessage("E0742019001", "お届け先メールアドレス"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    Else
                        '禁則文字置き換え
                        If Not .txtTodoke_mail1_adr.Text.Trim.Equals(Me.service.RelpaceProhibitionChar(.txtTodoke_mail1_adr.Text.Trim)) Then
                            ' メッセージ表示
                            MessageBox.Show(MessageManger.GetMessage("E0742019070", "お届け先メールアドレス"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If
                End With

            ' Leaving the size box enforces a fixed list of size codes. The list is skipped when
            ' the chosen print number matches a row of service.m_YuMailMatomePrintNo or when the
            ' member setting turns the rule off.
            Case Ucl420107H02P01V01_Value_07_021.cmbSize_kbn.Id
                '端末設定画面にて「使用区分・サイズ区分」を「する」としている場合にチェックする
                Dim sizeValue As String = DBHelper.GetString(Ucl420107H02P01V01_Value_02_021.cmbPrint_no.SelectedValue).Trim()
                ' When amountFlag is True, the size box is exempt from the list below regardless
                ' of the member setting.
                Dim amountFlag As Boolean = False
                ' Only the part of the print number before the first "#" is compared with
                ' CONSTANT01, so "AB#3" is matched as "AB". A match turns the size check off.
                If (service.m_YuMailMatomePrintNo.Select("CONSTANT01 = '" + sizeValue.Trim.Split("#"c)(0) + "'").Length > 0) Then
                    amountFlag = True
                End If
                Dim membermasterTbl As DataTable
                ' The member table is read on each visit to this box, and only the first row's
                ' opt_fix_dat_kbn is consulted.
                membermasterTbl = Entity.T070MemberFarDic.SelectMemberFarDicData()
                If membermasterTbl.Rows.Count > 0 Then
                    ' The size rule applies only when the first member row has opt_fix_dat_kbn
                    ' "1". With no member rows, any size is accepted.
                    If Not amountFlag AndAlso DBHelper.GetString(membermasterTbl.Rows(0)("opt_fix_dat_kbn")) = "1" Then
                        Dim day As String = String.Empty
                        If Not Ucl420107H02P01V01_Value_07_021.cmbSize_kbn.SelectedValue Is Nothing Then
                            day = Ucl420107H02P01V01_Value_07_021.cmbSize_kbn.SelectedValue.ToString.Trim()
                        End If
                        ' Only these exact three-character codes pass. "60" or no selection is
                        ' rejected.
                        Select Case (day)
                            ' The empty Case bodies accept these codes. Control leaves the inner
                            ' Select and reaches the final Return True.
                            Case "060"
                            Case "080"
                            Case "100"
                            Case "120"
                            Case "140"
                            Case "160"
                            Case "170"
                            Case Else
                                MessageBox.Show(MessageManger.GetMessage("E0742019001", "サイズ"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

                                Return False
                        End Select
                    End If
                End If

            ' The sender key code repeats the delivery key code steps against category "1",
            ' remembering the applied key in LastGoirai_kokyaku_key_cd.
            Case Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_key_cd.Id

                With Ucl420107H02P01V01_Value_051
                    '顧客キーコードが未入力ならば処理を行わない
                    If .txtGoirai_kokyaku_key_cd.Text.Trim() = String.Empty Then
                        ' A blank sender key is accepted and leaves LastGoirai_kokyaku_key_cd as
                        ' it was.
                        Return True
                    End If

                    Dim tmp_kinou_clientFlg As Boolean = False
                    '顧客キーコードが入力されている場合、相手先電話番号をキーに相手先の情報が取得できるかをチェックする

                    If .txtGoirai_kokyaku_key_cd.Text.Trim() <> LastGoirai_kokyaku_key_cd.Trim Then
                        ' As on the delivery side, the untrimmed text is stored and trimmed only
                        ' for comparison.
                        LastGoirai_kokyaku_key_cd = .txtGoirai_kokyaku_key_cd.Text()
                        tmp_kinou_clientFlg = True
                    End If

                    Dim agryow_syskonst_dtl As DataRow
                    Dim dt_kokyaku As DataTable

                    ' 任意使用項目管理マスタを検索する
                    ' (未顧客入力許可の読込処理)
                    agryow_syskonst_dtl = Entity.T070SysControl.FindByPrimaryKey()
                    ' 顧客データを検索する
                    dt_kokyaku = Entity.T070CliMst.GetKokyakuData(.txtGoirai_kokyaku_key_cd.Text.Trim(), "1")
                    ' Without the system control row none of the lookups run, and only the
                    ' group-check test at the end of this branch remains.
                    If agryow_syskonst_dtl IsNot Nothing Then
                        'ユーザーマスタを検索する
                        Dim dtMemberDic As DataRow = Entity.T070MemberDic.GetCurrentComMemberInfo()
                        Dim tel_dic As String = DBHelper.GetString(dtMemberDic.Item("tel_dic_use_kbn"))
                        ' The sender side uses field2 as the lookup switch, field12 for the
                        ' maintenance prompt and category "1". Otherwise it mirrors the
                        ' delivery key code handling.
                        If DBHelper.GetString(agryow_syskonst_dtl.Item("field2")) = "1" And tel_dic = "1" Then
                            '該当する顧客データなし
                            If dt_kokyaku.Rows.Count <= 0 Then
                                ' 顧客データを検索する
                                Dim dtKokyakuTel As DataTable = Entity.T070CliMst.GetKokyakuDataByTel(.txtGoirai_kokyaku_key_cd.Text.Trim().Replace("(", "").Replace(")", "").Replace("-", ""), "1", Nothing)
                                If dtKokyakuTel.Rows.Count <= 0 Then
                                    '顧客マスタに該当項目がない
                                    '電話番号検索プログラムを呼出す
                                    If .txtGoirai_kokyaku_key_cd.Text.Trim() <> String.Empty AndAlso m_IsCheckGroup = False Then
                                        Dim cmod_axs_in As New TelCodeUtility.IN_REC_TYPE_AXS_STR
                                        Dim cmod_axs_out As New TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                        cmod_axs_in.Telno = .txtGoirai_kokyaku_key_cd.Text.Trim().Replace("(", "").Replace(")", "").Replace("-", "")
                                        cmod_axs_in.Tel_Eda = ""

                                        ' A zero TELCDCALL result here writes nothing. The sender
                                        ' boxes are filled by the second call in the shared step
                                        ' after the group-check return.
                                        If TelCodeUtility.TELCDCALL(cmod_axs_in, cmod_axs_out) <> 0 Then
                                            If DBHelper.GetString(agryow_syskonst_dtl.Item("field12")) = "1" Then
                                                'メッセージ画面
                                                Dim GoiraiExceptionResult As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010009", "ご依頼主"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                                                ' Cancel accepts the unknown sender key as typed.
                                                If GoiraiExceptionResult = DialogResult.Cancel Then
                                                    Return True
                                                End If

                                                ' 顧客マスタメンテ画面を呼び出す(ご依頼主)
                                                Dim ML_frm As New M11P01V01.Frm420107M11P01V01(1)
                                                ' The sender branch sets Kokyaku_goirai_sbt where
                                                ' the delivery branch sets Kokyaku_otodoke_sbt. The
                                                ' rest of the prefill copies the sender boxes.
                                                ML_frm.Kokyaku_goirai_sbt = True
                                                ML_frm.Kokyaku_key_cd = .txtGoirai_kokyaku_key_cd.Text
                                                ML_frm.Kokyaku1_nm = .txtGoirai_kokyaku1_nm.Text
                                                ML_frm.Kokyaku2_nm = .txtGoirai_kokyaku2_nm.Text
                                                ' 敬称区分
                                                ML_frm.Keisho_kbn = DBHelper.GetString(.cmbGoirai_keisho_kbn.SelectedValue)
                                                ' 郵便番号
                                                ML_frm.Kokyaku_zip = .txtGoirai_kokyaku_zip.Text
                                                ' 住所1
                                                ML_frm.Kokyaku_adr1 = .txtGoirai_kokyaku_adr1.Text
                                                ' 住所2
                                                ML_frm.Kokyaku_adr2 = .txtGoirai_kokyaku_adr2.Text
                                                ' 住所3
                                                ML_frm.Kokyaku_adr3 = .txtGoirai_kokyaku_adr3.Text
                                                ' TEL1
                                                ML_frm.Kokyaku_tel = .txtGoirai_kokyaku_tel.Text
                                                ' 電子メールアドレス
                                                ML_frm.Mail1_adr = .txtGoirai_mail1_adr.Text
                                                ML_frm.Kokyaku_sbt_Enabled = False
                                                ' The address engine is stopped before the dialog
                                                ' and restarted after it, in the same order as on
                                                ' the delivery side.
                                                SearchJisBridge.ShrJIS_FinZip()
                                                SearchJisBridge.ShrJIS_FinJis()
                                                SearchJisBridge.ShrJIS_EndZip()
                                                ' 画面起動 (ModalDialogで起動)
                                                Dim sub_maintenance_data As New DataTable
                                                Dim sub_maintenance_result As System.Windows.Forms.DialogResult
                                                sub_maintenance_result = ML_frm.showSubDialog(sub_maintenance_data)
                                                If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                                                    Throw New ApplicationException("住所検索エンジン起動エラー")
                                                End If
                                                If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                                                    Throw New ApplicationException("住所検索エンジン起動エラー")
                                                End If
                                                If sub_maintenance_result = Windows.Forms.DialogResult.Cancel Then
                                                    Return True
                                                Else
                                                    ' An OK result forces the sender data to be applied
                                                    ' below, even if the key text did not change.
                                                    tmp_kinou_clientFlg = True

                                                    If sub_maintenance_data.Rows.Count > 0 Then

                                                        ' The key returned by the dialog replaces the typed
                                                        ' sender key. An empty key is filled straight from
                                                        ' the returned row, while a non-empty key is read
                                                        ' again from the master.
                                                        .txtGoirai_kokyaku_key_cd.Text = DBHelper.GetString(sub_maintenance_data.Rows(0)("Kokyaku_key_cd"))
                                                        '追加の時
                                                        If (.txtGoirai_kokyaku_key_cd.Text = String.Empty) Then
                                                            Dim row_cli As New Entity.T070CliMst.ProductRow
                                                            row_cli = Entity.T070CliMst.ConvertDrToStructure(sub_maintenance_data.Rows(0))
                                                            .SetKokyakuData(row_cli)
                                                        Else
                                                            '訂正の時
                                                            dt_kokyaku = Entity.T070CliMst.GetKokyakuData(.txtGoirai_kokyaku_key_cd.Text.Trim(), "1")
                                                        End If

                                                    Else
                                                        '取消時
                                                        Return False
                                                    End If

                                                End If
                                            Else
                                                Return True
                                            End If
                                        End If

                                    End If
                                End If
                            End If
                        Else
                            ' With the telephone switch off for the sender, field12 alone decides
                            ' between the prompt and accepting the unknown key.
                            If dt_kokyaku.Rows.Count <= 0 Then
                                If DBHelper.GetString(agryow_syskonst_dtl.Item("field12")) = "1" Then
                                    'メッセージ画面
                                    Dim GoiraiExceptionResult As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010009", "ご依頼主"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                                    If GoiraiExceptionResult = DialogResult.Cancel Then
                                        Return True
                                    End If

                                    ' 顧客マスタメンテ画面を呼び出す(ご依頼主)
                                    Dim ML_frm As New M11P01V01.Frm420107M11P01V01(1)
                                    ML_frm.Kokyaku_goirai_sbt = True
                                    ML_frm.Kokyaku_key_cd = .txtGoirai_kokyaku_key_cd.Text
                                    ML_frm.Kokyaku1_nm = .txtGoirai_kokyaku1_nm.Text
                                    ML_frm.Kokyaku2_nm = .txtGoirai_kokyaku2_nm.Text
                                    ' 敬称区分
                                    ML_frm.Keisho_kbn = DBHelper.GetString(.cmbGoirai_keisho_kbn.SelectedValue)
                                    ' 郵便番号
                                    ML_frm.Kokyaku_zip = .txtGoirai_kokyaku_zip.Text
                                    ' 住所1
                                    ML_frm.Kokyaku_adr1 = .txtGoirai_kokyaku_adr1.Text
                                    ' 住所2
                                    ML_frm.Kokyaku_adr2 = .txtGoirai_kokyaku_adr2.Text
                                    ' 住所3
                                    ML_frm.Kokyaku_adr3 = .txtGoirai_kokyaku_adr3.Text
                                    ' TEL1
                                    ML_frm.Kokyaku_tel = .txtGoirai_kokyaku_tel.Text
                                    ' 電子メールアドレス
                                    ML_frm.Mail1_adr = .txtGoirai_mail1_adr.Text
                                    ML_frm.Kokyaku_sbt_Enabled = False
                                    SearchJisBridge.ShrJIS_FinZip()
                                    SearchJisBridge.ShrJIS_FinJis()
                                    SearchJisBridge.ShrJIS_EndZip()
                                    ' 画面起動 (ModalDialogで起動)
                                    Dim sub_maintenance_data As New DataTable
                                    Dim sub_maintenance_result As System.Windows.Forms.DialogResult
                                    sub_maintenance_result = ML_frm.showSubDialog(sub_maintenance_data)
                                    If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                                        Throw New ApplicationException("住所検索エンジン起動エラー")
                                    End If
                                    If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                                        Throw New ApplicationException("住所検索エンジン起動エラー")
                                    End If
                                    If sub_maintenance_result = Windows.Forms.DialogResult.Cancel Then
                                        Return True
                                    Else
                                        tmp_kinou_clientFlg = True

                                        If sub_maintenance_data.Rows.Count > 0 Then

                                            .txtGoirai_kokyaku_key_cd.Text = DBHelper.GetString(sub_maintenance_data.Rows(0)("Kokyaku_key_cd"))
                                            '追加の時
                                            If (.txtGoirai_kokyaku_key_cd.Text = String.Empty) Then
                                                Dim row_cli As New Entity.T070CliMst.ProductRow
                                                row_cli = Entity.T070CliMst.ConvertDrToStructure(sub_maintenance_data.Rows(0))
                                                .SetKokyakuData(row_cli)
                                            Else
                                                '訂正の時
                                                dt_kokyaku = Entity.T070CliMst.GetKokyakuData(.txtGoirai_kokyaku_key_cd.Text.Trim(), "1")
                                            End If

                                        Else
                                            '取消時
                                            Return False
                                        End If

                                    End If

                                Else
                                    Return True
                                End If
                            End If
                        End If
                        ' In the group check the sender key is checked, but nothing is written to
                        ' the screen and the cursor stays.
                        If m_IsCheckGroup Then
                            Return True
                        End If

                        ' A known key fills the sender fields only when tmp_kinou_clientFlg is
                        ' set.
                        If dt_kokyaku.Rows.Count > 0 Then
                            Dim row_cli As New Entity.T070CliMst.ProductRow
                            row_cli = Entity.T070CliMst.ConvertDrToStructure(dt_kokyaku.Rows(0))
                            ' Data from a known key is applied only on a change or after
                            ' maintenance. Leaving the same key again keeps the user's edits to
                            ' the sender boxes.
                            If tmp_kinou_clientFlg = True Then
                                LastGoirai_kokyaku_key_cd = .txtGoirai_kokyaku_key_cd.Text()
                                .SetKokyakuData(row_cli)

                            End If
                        Else

                            ' An unknown sender key is retried as a telephone number with category
                            ' "1", then through TELCDCALL.
                            Dim dtKokyakuWithTel As DataTable = Entity.T070CliMst.GetKokyakuDataByTel(.txtGoirai_kokyaku_key_cd.Text.Trim().Replace("(", "").Replace(")", "").Replace("-", ""), "1", Nothing)
                            If dtKokyakuWithTel.Rows.Count <= 0 Then
                                '顧客マスタに該当項目がない
                                '電話番号検索プログラムを呼出す
                                If .txtGoirai_kokyaku_key_cd.Text.Trim() <> String.Empty AndAlso m_IsCheckGroup = False Then
                                    Dim cmod_axs_in As New TelCodeUtility.IN_REC_TYPE_AXS_STR
                                    Dim cmod_axs_out As New TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                    cmod_axs_in.Telno = .txtGoirai_kokyaku_key_cd.Text.Trim().Replace("(", "").Replace(")", "").Replace("-", "")
                                    cmod_axs_in.Tel_Eda = ""
                                    ' A zero result fills the sender zip, name 1, address 1 and
                                    ' address 2. Any other result accepts the field without moving
                                    ' the cursor.
                                    If TelCodeUtility.TELCDCALL(cmod_axs_in, cmod_axs_out) = 0 Then

                                        .txtGoirai_kokyaku_zip.Text = cmod_axs_out.Post_No
                                        .txtGoirai_kokyaku1_nm.Text = cmod_axs_out.Name_Kj
                                        .txtGoirai_kokyaku_adr1.Text = cmod_axs_out.Adrs1_Kj
                                        .txtGoirai_kokyaku_adr2.Text = cmod_axs_out.Adrs2_Kj
                                    Else

                                        'ERR
                                        Return True
                                    End If

                                End If

                            Else
                                '電話番号情報で顧客情報を検索できた場合
                                .SetKokyakuData(Entity.T070CliMst.ConvertDrToStructure(dtKokyakuWithTel.Rows(0)))
                            End If
                        End If

                        '常に顧客名称入力制御を行う
                        If DBHelper.GetString(agryow_syskonst_dtl.Item("field4")) <> "1" Then
                            '送り状印字非対象の場合
                            ServiceBase.SetCursor(Ucl420107H02P01V01_Value_061.txtKiji1_nm, 1)
                            ' When field4 is not "1", the cursor skips to txtKiji1_nm in the
                            ' article area; otherwise it goes to the sender telephone box. Either
                            ' way False reports the move.
                            Return False
                        Else
                            ServiceBase.SetCursor(.txtGoirai_kokyaku_tel, 2)
                            Return False
                        End If
                    End If
                    If m_IsCheckGroup Then
                        Return True
                    End If

                End With


            ' The sender postal code follows the delivery pattern without the post-office option,
            ' updateShiwakeInformation or the delivery date check. It also records the sender JIS
            ' code.
            Case Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_zip.Id
                ' ####  郵便番号  ################################
                If Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_zip.Enabled = True And Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_zip.Text.Trim().Replace("-", "").Replace("_", "") = String.Empty Then
                    ' The sender branch queues its own handlers, ShowZipCodeRequiredMessage2 and
                    ' ShowZipCodeLengthMessage2, in the same deferred way as the delivery branch.
                    Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_zip.BeginInvoke(New MethodInvoker(AddressOf ShowZipCodeRequiredMessage2))
                    Return False
                End If
                ' The non-empty condition means only one to two remaining digits go to the
                ' partial-input handler.
                If Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_zip.Enabled = True And Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_zip.Text.Trim().Replace("-", "").Replace("_", "").Length < 3 And Not Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_zip.Text.Trim().Replace("-", "").Replace("_", "") = "" Then
                    Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_zip.BeginInvoke(New MethodInvoker(AddressOf ShowZipCodeLengthMessage2))
                    Return False
                End If

                '郵便番号からJISコードを取得して保持する
                Dim daibiki_syukka_ymd As String = (Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_zip.Value).ToString.Replace("-", "").Replace("_", "")
                ' Only the JISCD column of the first T021SortNo row is kept, through
                ' service.setGoiraiJisCd.
                Dim dtSortNo As DataTable
                ' The sender JIS code is stored before the group-check return, so it is
                ' refreshed in both modes. When the code is not found, it is reset to empty
                ' rather than keeping an earlier value.
                dtSortNo = T021SortNo.FindByPrimaryKey(daibiki_syukka_ymd)
                If dtSortNo.Rows.Count > 0 Then
                    Me.service.setGoiraiJisCd(dtSortNo.Rows(0)("JISCD").ToString())
                Else
                    Me.service.setGoiraiJisCd(String.Empty)
                End If

                With Ucl420107H02P01V01_Value_051
                    '送り状作成時入力チェックを実施しない、かつ郵便番号項目が7桁の場合
                    If ((Me.m_IsCheckGroup = True) OrElse ((.txtGoirai_kokyaku_zip.Value).ToString.Replace("-", "").Replace("_", "").Length = 7)) Then
                        ' As on the delivery side, a seven-digit code, or any code during the
                        ' group check, is looked up. For example, "1234567" is checked for
                        ' existence, while "12345" outside the group check is not.
                        Dim dtZipcode As DataTable = T021PostalCodeList.SelectDataFromPostalCode((.txtGoirai_kokyaku_zip.Value).ToString.Replace("-", "").Replace("_", ""))
                        If (dtZipcode.Rows.Count = 0 And .txtGoirai_kokyaku_zip.Text.Trim().Replace("-", "").Replace("_", "") <> String.Empty) Then

                            ' メッセージ表示
                            MessageBox.Show(MessageManger.GetMessage("E0742019216", "郵便番号"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If
                End With
                '送り状作成時、入力チェック時は処理終了
                If Me.m_IsCheckGroup = True Then
                    ' In the group check the sender address is not filled and the cursor does not
                    ' move.
                    Return True
                End If

                With Ucl420107H02P01V01_Value_051
                    Dim postalRow_zipcode As T021PostalCodeList.PostalRow

                    '郵便番号の入力がない場合
                    If (daibiki_syukka_ymd = String.Empty) Then
                        Return True
                    End If
                    ' A found PslNum replaces the typed text; otherwise the typed code stays in
                    ' the box.
                    postalRow_zipcode = JISUtility.ConvertZipToJis((.txtGoirai_kokyaku_zip.Value).ToString.Replace("-", "").Replace("_", ""))
                    '該当データがある場合
                    If postalRow_zipcode.PslNum <> String.Empty Then
                        '郵便番号セット
                        .txtGoirai_kokyaku_zip.Text = postalRow_zipcode.PslNum
                    End If

                    'ご依頼主を表示する
                    ServiceBase.SetAddressData(postalRow_zipcode, .txtGoirai_kokyaku_adr1, .txtGoirai_kokyaku_adr2, .txtGoirai_kokyaku_adr3, .txtGoirai_kokyaku1_nm, .txtGoirai_kokyaku2_nm)
                    ' 住所入力制御処理を行う
                    Dim sys_konstant_row As DataRow
                    ' システム制御マスタを検索する
                    sys_konstant_row = Entity.T070SysControl.FindByPrimaryKey()
                    ' Without the system control row the address is still filled, but the cursor
                    ' is left alone and the field is accepted.
                    If sys_konstant_row IsNot Nothing Then
                        ' カーソル制御を行う
                        If .txtGoirai_kokyaku1_nm.Text <> "" Or .txtGoirai_kokyaku2_nm.Text <> "" Then
                            '１行目に項目が１桁でも入力されている場合
                            '２行目にカーソルを持っていく
                            If .txtGoirai_kokyaku2_nm.Text <> "" Then

                                ServiceBase.SetCursor(.txtGoirai_kokyaku2_nm, 2)
                            Else
                                ServiceBase.SetCursor(.txtGoirai_kokyaku1_nm, 2)
                            End If

                        ElseIf .txtGoirai_kokyaku_adr3.Text <> "" Then
                            '１行目２行目が未入力でアパートビル項目が１桁でも入力されている場合
                            ServiceBase.SetCursor(.txtGoirai_kokyaku_adr3, 2)
                        ElseIf .txtGoirai_kokyaku_adr2.Text <> "" Then
                            '１行目２行目アパートビル項目が未入力で、住所項目が１桁でも入力されている場合
                            ServiceBase.SetCursor(.txtGoirai_kokyaku_adr2, 2)
                        Else
                            ServiceBase.SetCursor(.txtGoirai_kokyaku_adr1, 2)
                        End If


                        ' As with the delivery postal code, False here follows a cursor move,
                        ' not a rejection.
                        Return False
                    End If
                End With

            ' A non-blank sender address is held to the same RelpaceProhibitionChar comparison as
            ' the delivery address.
            Case Ucl420107H02P01V01_Value_051.txtGoirai_mail1_adr.Id
                'ご依頼主メールアドレス
                With Ucl420107H02P01V01_Value_051
                    ' A blank sender address is an error only when the enabled sender
                    ' notification option is set to "する".
                    If .txtGoirai_mail1_adr.Text.Trim() = String.Empty Then
                        If .rdoGoirai_todokemail_kbn1.Enabled = True AndAlso _
                        .rdoGoirai_todokemail_kbn1.Checked = True Then
                            ' メッセージ表示
                            MessageBox.Show(MessageManger.GetMessage("E0742019001", "ご依頼主メールアドレス"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    Else
                        '禁則文字置き換え
                        If Not .txtGoirai_mail1_adr.Text.Trim.Equals(Me.service.RelpaceProhibitionChar(.txtGoirai_mail1_adr.Text.Trim)) Then
                            ' メッセージ表示
                            MessageBox.Show(MessageManger.GetMessage("E0742019070", "ご依頼主メールアドレス"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If
                End With

            ' Both sender name boxes must be enabled for the blank test to apply, so a disabled
            ' name 2 lets an empty name 1 through.
            Case Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku1_nm.Id
                With Ucl420107H02P01V01_Value_051
                    'ご依頼主名称1、2の入力チェック(未入力チェック)
                    If .txtGoirai_kokyaku1_nm.Enabled = True And .txtGoirai_kokyaku2_nm.Enabled = True And .txtGoirai_kokyaku1_nm.Text.Trim = String.Empty And .txtGoirai_kokyaku2_nm.Text.Trim = String.Empty Then
                        ' メッセージ表示
                        MessageBox.Show(MessageManger.GetMessage("E0742019030", "ご依頼主"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With

            ' The field is rejected only when all three sender address boxes are enabled and
            ' blank.
            Case Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_adr1.Id
                '住所1、2、3の入力チェック(未入力チェック)
                With Ucl420107H02P01V01_Value_051
                    If .txtGoirai_kokyaku_adr1.Enabled = True And .txtGoirai_kokyaku_adr1.Text.Trim = String.Empty And .txtGoirai_kokyaku_adr2.Enabled = True And .txtGoirai_kokyaku_adr2.Text.Trim = String.Empty And .txtGoirai_kokyaku_adr3.Enabled = True And .txtGoirai_kokyaku_adr3.Text.Trim = String.Empty Then
                        ' メッセージ表示
                        MessageBox.Show(MessageManger.GetMessage("E0742019030", "住所"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End With
            ' Leaving the sender telephone works like the delivery telephone, with field3 as the
            ' switch, category "1" for the search and field4 for the cursor target.
            Case Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_tel.Id
                With Ucl420107H02P01V01_Value_051
                    '業者電話番号が必須ではない場合は処理を行わない
                    Dim sys_konstant_row As DataRow
                    ' システム制御マスタを検索する
                    sys_konstant_row = Entity.T070SysControl.FindByPrimaryKey()
                    If sys_konstant_row IsNot Nothing Then
                        ' Unlike the delivery telephone, the switch test here also requires a
                        ' non-blank number, so a blank sender telephone is accepted with no lookup
                        ' and no cursor move.
                        Dim dtMemberDic As DataRow = Entity.T070MemberDic.GetCurrentComMemberInfo()
                        Dim tel_dic As String = DBHelper.GetString(dtMemberDic.Item("tel_dic_use_kbn"))
                        'チェックした電話番号を空白にした時、本メッセージが表示しない
                        If DBHelper.GetString(sys_konstant_row.Item("field3")) = "1" And tel_dic = "1" AndAlso .txtGoirai_kokyaku_tel.Text.Trim <> "" Then
                            '顧客マスタを検索する
                            If m_IsCheckGroup Then
                                ' The group check returns before the master search, so no sender
                                ' fields are overwritten then.
                                Return True
                            End If
                            Dim dtKokyaku As DataTable = Entity.T070CliMst.GetKokyakuDataByTel(.txtGoirai_kokyaku_tel.Text.Trim().Replace("(", "").Replace(")", "").Replace("-", ""), "1", Nothing)
                            If dtKokyaku.Rows.Count <= 0 Then
                                '顧客マスタに該当項目がない
                                '電話番号検索プログラムを呼出す
                                If .txtGoirai_kokyaku_tel.Text.Trim() <> String.Empty AndAlso m_IsCheckGroup = False Then
                                    Dim cmod_axs_in As New TelCodeUtility.IN_REC_TYPE_AXS_STR
                                    Dim cmod_axs_out As New TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                    cmod_axs_in.Telno = .txtGoirai_kokyaku_tel.Text.Trim().Replace("(", "").Replace(")", "").Replace("-", "")
                                    cmod_axs_in.Tel_Eda = ""

                                    ' A zero result fills four sender boxes; any other result
                                    ' accepts the field and skips the cursor handling.
                                    If TelCodeUtility.TELCDCALL(cmod_axs_in, cmod_axs_out) = 0 Then

                                        .txtGoirai_kokyaku_zip.Text = cmod_axs_out.Post_No
                                        .txtGoirai_kokyaku1_nm.Text = cmod_axs_out.Name_Kj
                                        .txtGoirai_kokyaku_adr1.Text = cmod_axs_out.Adrs1_Kj
                                        .txtGoirai_kokyaku_adr2.Text = cmod_axs_out.Adrs2_Kj
                                    Else

                                        'ERR
                                        Return True

                                    End If

                                End If

                            Else
                                ' When several customers share the number, only the first returned
                                ' row is applied to the sender boxes.
                                Dim row_cli As New Entity.T070CliMst.ProductRow
                                If dtKokyaku.Rows.Count > 0 Then
                                    row_cli = Entity.T070CliMst.ConvertDrToStructure(dtKokyaku.Rows(0))
                                    .SetKokyakuData(row_cli)
                                End If
                            End If
                            ' field4 plays the same role for the sender as field7 does for the
                            ' delivery customer: when it is not "1", the cursor skips to
                            ' txtKiji1_nm.
                            If DBHelper.GetString(sys_konstant_row.Item("field4")) <> "1" Then
                                '送り状印字非対象の場合
                                ServiceBase.SetCursor(Ucl420107H02P01V01_Value_061.txtKiji1_nm, 1)
                                Return False
                            Else
                                If .txtGoirai_kokyaku1_nm.Text <> "" Or .txtGoirai_kokyaku2_nm.Text <> "" Then
                                    '１行目に項目が１桁でも入力されている場合
                                    '２行目にカーソルを持っていく
                                    If .txtGoirai_kokyaku2_nm.Text <> "" Then

                                        ServiceBase.SetCursor(.txtGoirai_kokyaku2_nm, 2)
                                    Else
                                        ServiceBase.SetCursor(.txtGoirai_kokyaku1_nm, 2)
                                    End If
                                ElseIf .txtGoirai_kokyaku_adr3.Text <> "" Then
                                    '１行目２行目が未入力でアパートビル項目が１桁でも入力されている場合
                                    ServiceBase.SetCursor(.txtGoirai_kokyaku_adr3, 2)
                                ElseIf .txtGoirai_kokyaku_adr2.Text <> "" Then
                                    '１行目２行目アパートビル項目が未入力で、住所項目が１桁でも入力されている場合
                                    ServiceBase.SetCursor(.txtGoirai_kokyaku_adr2, 2)
                                Else
                                    ServiceBase.SetCursor(.txtGoirai_kokyaku_adr1, 2)
                                End If
                                Return False
                            End If
                        End If

                    End If
                End With


            ' One branch serves five controls: the scheduled delivery date, the delivery-specified
            ' date and time band, and the play date and hour. Each gets its own checks, and then
            ' all share checkSoutatsuDate.
            Case Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Id, Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Id, Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.Id, Ucl420107H02P01V01_Value_131.txtPlay_ymd.Id, Ucl420107H02P01V01_Value_131.cmbPlay_hh.Id
                ' A blank play/boarding date is required when a leisure type is selected and
                ' either the enabled airport option 1 is checked or the enabled leisure type
                ' is "1" or "2".
                If argControl.Id = Ucl420107H02P01V01_Value_131.txtPlay_ymd.Id Then
                    With Ucl420107H02P01V01_Value_131

                        If .txtPlay_ymd.Text.Trim() = String.Empty Then
                            ' With no leisure type selected, a blank play date is accepted without
                            ' either of the tests below.
                            If Not .cmbLeisure_kbn.SelectedValue Is Nothing Then

                                If .rdoKukoriyo_kbn1.Enabled = True _
                                AndAlso .rdoKukoriyo_kbn1.Checked = True Then

                                    ' メッセージ表示
                                    MessageBox.Show(MessageManger.GetMessage("E0742019001", "プレー・搭乗日"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Return False


                                End If
                                ' The two rejections are independent. The airport test runs first,
                                ' and if it passes, the leisure-type test can still reject.
                                If .cmbLeisure_kbn.Enabled() = True AndAlso (.cmbLeisure_kbn.SelectedValue.ToString.Trim().Equals("1") Or .cmbLeisure_kbn.SelectedValue.ToString.Trim().Equals("2")) Then
                                    ' メッセージ表示
                                    MessageBox.Show(MessageManger.GetMessage("E0742019001", "プレー・搭乗日"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Return False
                                End If
                            End If

                        End If

                    End With

                End If

                ' Only the scheduled delivery date, and only when it is not blank, is checked
                ' against the allowed window.
                If (argControl.Id = Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Id And Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Text.Trim() <> "") Then

                    '配送予定日設定可能な期間開始日/終了日をチェック
                    Dim datehaisou As Date
                    ' Both day counts start at zero and are used only when the setting row is
                    ' found.
                    Dim day_start As Integer = 0
                    Dim day_end As Integer = 0
                    ' Setting row ("59", "1") supplies the allowed window: CONSTANT01 is the
                    ' number of days back and CONSTANT02 the number of days ahead of now. If
                    ' the row is missing, the scheduled delivery date is not range-checked at
                    ' all.
                    Dim stgMax As DataRow = Entity.T070SigStgMst.FindByPrimaryKey("59", "1")
                    If stgMax IsNot Nothing Then
                        day_start = DBHelper.GetInt(stgMax("CONSTANT01"))
                        day_end = DBHelper.GetInt(stgMax("CONSTANT02"))

                        If Not Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Text.Trim() = String.Empty Then
                            With Ucl420107H02P01V01_Value_01_011
                                If .txtHaisoyoteidd_ymd.Text.Contains("/") Then
                                    ' Value is read when the text has slashes; otherwise the
                                    ' integer form is reformatted with "####/##/##", as for the
                                    ' deadlines.
                                    datehaisou = DBHelper.GetDateTime(.txtHaisoyoteidd_ymd.Value)
                                Else
                                    datehaisou = DBHelper.GetDateTime(DBHelper.GetInt(.txtHaisoyoteidd_ymd.Value).ToString("####/##/##"))
                                End If
                            End With

                        End If
                        ' The lower bound is measured from midnight today and the upper
                        ' bound from the current time, while the entered date has no time
                        ' part. For example, with CONSTANT01 = 3 and CONSTANT02 = 10 checked
                        ' at 10:00, the lower bound is 00:00 three days back, so a date
                        ' exactly three days back is accepted. The upper bound is 10:00 ten
                        ' days ahead, so a date exactly ten days ahead is accepted. Both
                        ' edges are therefore inclusive.
                        If datehaisou < Date.Today.AddDays(-day_start) Then
                            ' メッセージ表示
                            MessageBox.Show(MessageManger.GetMessage("E0742019046", day_start.ToString(), day_end.ToString()), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            ' Both bound errors show E0742019046 with the two day counts, so the
                            ' message gives the whole window rather than which side was crossed.
                            Return False

                        End If

                        If datehaisou > Date.Now.AddDays(day_end) Then
                            'メッセージ表示
                            MessageBox.Show(MessageManger.GetMessage("E0742019046", day_start.ToString(), day_end.ToString()), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False

                        End If
                    End If
                End If

                ' In the group check, only the delivery-specified date and the play date go on
                ' to checkSoutatsuDate. The other dates in this group are accepted here.
                If m_IsCheckGroup = True _
                               AndAlso argControl.Id <> Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Id _
                               AndAlso argControl.Id <> Ucl420107H02P01V01_Value_131.txtPlay_ymd.Id Then
                    Return True
                End If

                ' This shared date check runs for every control in this Case after the checks
                ' above have passed.
                If checkSoutatsuDate(argControl) = False Then
                    ' A False from checkSoutatsuDate rejects whichever of the five controls is
                    ' being left.
                    Return False
                End If


            ' The article fields have no check and are always accepted.
            Case Ucl420107H02P01V01_Value_061.txtKiji1_nm.Id _
                , Ucl420107H02P01V01_Value_061.txtKiji2_nm.Id

            ' Leaving the package count never rejects. The branch falls to the final Return True
            ' after the button update.
            Case Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Id
                '送信チェックメソッド
                With Ucl420107H02P01V01_Value_07_021
                    ' This updates the button state from the package count as a side effect.
                    ' The count itself is not validated, and a non-numeric count goes through
                    ' GetInt.
                    Me.fnc.SetLoginButton(DBHelper.GetInt(.txtYuso_kosu.Text.Trim()), 1)
                End With

            Case Ucl420107H02P01V01_Value_131.cmbKuko_delvrydaynumutlmapIds.Id
                With Ucl420107H02P01V01_Value_131
                    ' A disabled airport counter box is accepted with any selection.
                    If .cmbKuko_delvrydaynumutlmapIds.Enabled = True Then
                        ' Index 0 is treated the same as no selection, so the first list entry
                        ' cannot be accepted.
                        If .cmbKuko_delvrydaynumutlmapIds.SelectedIndex <= 0 Then
                            ' メッセージ表示
                            MessageBox.Show(MessageManger.GetMessage("I0742010211", "空港・カウンター名"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If
                End With

            ' Outside the group check, leaving this date rebuilds cmbPrint_no from
            ' service.GetDataForPrintNo. The date itself is not validated here.
            Case Ucl420107H02P01V01_Value_131.txtFukurosyuka_ymd.Id

                ' Print number choices are not rebuilt in the group check.
                If m_IsCheckGroup = True Then
                    Return True
                End If

                With Ucl420107H02P01V01_Value_131
                    ' The flag is set before the print number list is rebuilt so the change
                    ' can be told apart from a user selection.
                    Me.printNoSourceChangeFlg = True
                    ' frmData is taken from the service's print-number data, not from GetFormData,
                    ' before SetPrintNoControl rebuilds the list in cmbPrint_no.
                    Dim frmData As New Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
                    frmData = Me.service.GetDataForPrintNo()
                    Me.service.SetPrintNoControl(frmData, Ucl420107H02P01V01_Value_02_021.cmbPrint_no)
                End With

            Case Ucl420107H02P01V01_Value_02_021.txtSongaiyosyo_amn.Id
                With Ucl420107H02P01V01_Value_02_021
                    ' With security type 2, an amount is required and is capped by setting
                    ' ("56", "1"). Otherwise the cap comes from ("56", "11") and a blank
                    ' amount is allowed.
                    If .rdoKakitome_security_sbt2.Checked = True Then
                        ' This is a text comparison, so only an exact "0" or blank is refused
                        ' here.
                        If .txtSongaiyosyo_amn.Text.Trim() = "0" OrElse .txtSongaiyosyo_amn.Text.Trim() = "" Then
                            'メッセージ出力
                            MessageBox.Show(MessageManger.GetMessage("E0742019030", "損害要償額"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                        Dim stgMax As DataRow = Entity.T070SigStgMst.FindByPrimaryKey("56", "1")
                        Dim max_meigara As Decimal = 0
                        ' If the setting row is missing, the cap stays 0 and any positive
                        ' amount is rejected.
                        If stgMax IsNot Nothing Then
                            max_meigara = DBHelper.GetDecimal(stgMax("CONSTANT01"))
                        End If
                        ' The cap is inclusive. With a cap of 100, an amount of 100 passes and 101
                        ' shows E0742019218.
                        If DBHelper.GetDecimal(.txtSongaiyosyo_amn.Text) > max_meigara Then

                            ' メッセージ表示
                            MessageBox.Show(MessageManger.GetMessage("E0742019218"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    Else
                        ' Any type other than 2 is checked against this cap with the same
                        ' inclusive comparison, with no required-amount test first.
                        Dim stgMax1 As DataRow = Entity.T070SigStgMst.FindByPrimaryKey("56", "11")
                        Dim max_meigara As Decimal = 0
                        If stgMax1 IsNot Nothing Then
                            max_meigara = DBHelper.GetDecimal(stgMax1("CONSTANT01"))
                        End If
                        If DBHelper.GetDecimal(.txtSongaiyosyo_amn.Text) > max_meigara Then
                            ' メッセージ表示
                            MessageBox.Show(MessageManger.GetMessage("E0742019218"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If

                End With
        End Select

        ' Controls without a branch, and branches that fall through, are accepted.
        Return True

    End Function

End Class
