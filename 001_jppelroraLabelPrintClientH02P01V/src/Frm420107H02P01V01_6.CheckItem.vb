Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.CenterInterface
Imports jp.pelrora.LabelPrintClient.M11P01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Partial Public Class Frm420107H02P01V01_6
    Inherits BaseEntryForm


#Region "チェック処理"

    ''' <summary>
    ''' フォームのチェック処理
    ''' </summary>
    ''' <returns>True:成功；False:失敗</returns>
    ''' <remarks></remarks>
    Protected Overrides Function CheckItem(ByVal argControl As IControlEx) As Boolean

        ' This method dispatches on the Id of the control being left. True lets the entry move on.
        ' False is returned for errors and also after every explicit SetCursor, so the position
        ' chosen there is the next stop. m_IsCheckGroup is set during the whole-form consistency
        ' check. In that mode most branches skip dialogs, lookups that fill fields, and focus
        ' moves.
        Dim strId As String = argControl.Id

        ' The template branch resets the rest of the screen, so each call below depends on the
        ' page data loaded by SetTemplatePageData.
        If strId = cmbTemplate.Id Then

            '整合性チェックでスキップ条件
            If MyBase.m_IsCheckGroup Then
                ' In consistency-check mode the template branch returns at once. The master
                ' lookup, the page reload and every enablement call below are skipped while the
                ' whole form is being checked, so checking never reapplies a template.
                Return True
            End If

            'チェック処理
            If cmbTemplate.Text = String.Empty Then
                ' An empty combo text is rejected before any master lookup. The item name is
                ' passed as the message argument. The same message key is used further down for
                ' the member combo, the address fields and the destination name.
                MessageBox.Show(MessageManger.GetMessage("E0742019030", "テンプレート名称"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Returning False keeps the entry on the template combo, so the rest of the screen
                ' is never reloaded from an empty selection.
                Return False
            End If

            'テンプレートマスタに存在しないもの
            Dim row As DataRow = T070DTplpcPlnTrxHer.FindByPrimaryKey(SystemContext.ComMemberID, SystemContext.ComPcID, DBHelper.GetString(cmbTemplate.SelectedValue))
            ' The template must exist for the current member, PC and selected value; a typed name
            ' alone is not enough.
            If row Is Nothing Then
                ' A template not found for this member and PC gets message key E0742019004. This
                ' method also uses that key for an unknown destination group code and an unknown
                ' set-product code.
                MessageBox.Show(MessageManger.GetMessage("E0742019004", "テンプレート名称"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' The screen is left as it was; SetTemplatePageData runs only for a template that
                ' exists in the master.
                Return False
            End If

            'テンプレート選択
            service.SetTemplatePageData(fnc, ProcessMode)

            'とりあえず次のグループにトラバースさせる
            NowGroup = 2
            ' Process mode 2 keeps the current group status, and only mode 1 clears the tracking
            ' number.
            If ProcessMode <> 2 Then
                ' NowGroup is 2 after this in every mode, so later navigation starts from the
                ' second group even when mode 2 skips SetGroupStatus.
                fnc.SetGroupStatus(NowGroup)
            End If


            ' A mode other than 1 or 2 still gets the group status applied above but keeps its
            ' tracking number, because only mode 1 blanks it.
            If ProcessMode = 1 Then
                '新規の場合、追跡番号をクリアする
                Me.Ucl420107H02P01V01_Value_01_021.txtTsuiseki_no.Text = ""
            End If

            '各グループの入力活性／非活性設定
            Ucl420107H02P01V01_Value_151.SetView()                  'セット商品
            ' This is called directly as an event handler with Nothing for both sender and
            ' arguments.
            SettxtSongaiyosyo_amn_Enabled(Nothing, Nothing)         '代引商品代金・内消費税金額
            ' The service checks below run after the set-product group and the amount fields have
            ' been re-enabled for the new template. They run before ClearTempData, so they still
            ' see the temporary data that the template load left.
            service.MotochakuCheck()                                '備考の元着チェック
            ' Runs right after MotochakuCheck on the same freshly loaded template values; the
            ' order of these calls is the order the screen is refreshed in.
            service.YubinCheck()                                    '依頼主郵便番号チェック
            service.SetSetShohin()                                  'セット商品
            service.SetMailEnable()                                 'メール不可
            service.SetTodokeGroup()                                'お届け先グループ
            ' This call goes to the destination group itself, not to the service. It is the last
            ' step before the temporary data is cleared.
            Ucl420107H02P01V01_Value_041.CheckKyokudome()           'お届け先郵便番号（局留チェックあり）

            '一時データをクリア
            service.ClearTempData()


            '№３３４ラベル系項目のDisabled時は入力不可項目の内容をクリアする処理が無い 2013/09/24
            ' テンプレートを適用する際、画面に表示可能なラベル項目("表示区分"が"1"のもの)は活性に、表示不可項目は非活性にする
            service.SetLabelEnabled(Me.Controls)

            'フォーカス
            Ucl420107H02P01V01_Value_01_021.txtUketsuke_ymd.SetFocus()


        ElseIf strId = Ucl420107H02P01V01_Value_01_021.txtOkyakusama_kanri_no.Id Then
            'お客さま管理番号が半角スペースのみの場合、
            '半角スペースを除去する。
            Dim okyakusamaKanriNo As String
            ' The text is read into a local and written back trimmed, so "  A1 " becomes "A1".
            ' This branch has no error path and always ends with the final Return True.
            okyakusamaKanriNo = Ucl420107H02P01V01_Value_01_021.txtOkyakusama_kanri_no.Text
            ' String.Trim removes every leading and trailing white-space character, including
            ' full-width spaces. It trims the ends of non-blank values too, not only blank ones.
            Ucl420107H02P01V01_Value_01_021.txtOkyakusama_kanri_no.Text = okyakusamaKanriNo.Trim

        ElseIf strId = Ucl420107H02P01V01_Value_01_021.txtUketsuke_ymd.Id Then

        ElseIf strId = Ucl420107H02P01V01_Value_11_011.cmbSaki_com_member_id.Id Then
            ' Unlike the template branch, this check has no consistency-check exit. An unselected
            ' member therefore also stops the whole-form check.
            With Ucl420107H02P01V01_Value_11_011
                ' A negative index means nothing is selected from the list, even if text was
                ' typed.
                If .cmbSaki_com_member_id.SelectedIndex < 0 Then
                    ' The message names the member/user item. Returning False keeps focus on the
                    ' combo until an entry from the list is chosen.
                    MessageBox.Show(MessageManger.GetMessage("E0742019030", "出荷先会員／ユーザー"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' Nothing else in the form is changed when the member selection is missing.
                    Return False
                End If
            End With

        ElseIf strId = Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Id Then

            ' The group code decides whether the destination zip and the fields after it may be
            ' used, so this branch can both disable and re-enable them.
            With Ucl420107H02P01V01_Value_141

                ' A disabled group code is accepted without any lookup or change to the
                ' destination controls.
                If .txtTodoke_group_cd.Enabled = False Then
                    '活性でない場合、処理を行わない。
                    Return True
                End If

                ' A blank group code clears its name and re-enables the destination fields from
                ' the zip onwards.
                If .txtTodoke_group_cd.Text.Trim = String.Empty Then
                    ' Clearing the name first means no stale group name stays beside an empty
                    ' code.
                    .lblTodoke_group_nm.Text = String.Empty
                    ' SetControls(True) undoes the disabling that a valid group code applied on an
                    ' earlier pass, or that the group picker button applied.
                    Ucl420107H02P01V01_Value_041.SetControls(True)
                    ' A blank code is accepted in both normal and consistency-check modes.
                    Return True
                End If

                'お届け先グループ名取得
                Dim todokeGroupNm As String = T070GrpDlivryPlcMst.GetTodokeGroupNm(.txtTodoke_group_cd.Text)

                ' GetTodokeGroupNm returning an empty name serves as the existence test; any code
                ' whose name is empty counts as unknown.
                If todokeGroupNm = String.Empty Then
                    ' The label is cleared so a bad code is never shown next to the name of a
                    ' previously valid group.
                    .lblTodoke_group_nm.Text = String.Empty
                    MessageBox.Show(MessageManger.GetMessage("E0742019004", "お届け先グループコード"), _
                                    "エラー", _
                                     MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' On an unknown code the destination fields keep whatever enabled state they
                    ' already had; only a valid code disables them.
                    Return False
                End If

                'お届け先グループ名
                .lblTodoke_group_nm.Text = T070GrpDlivryPlcMst.GetTodokeGroupNm(.txtTodoke_group_cd.Text)

                'お届け先郵便番号以降を非活性にする
                Ucl420107H02P01V01_Value_041.SetControls(False)

                'メッセージ表示
                If MyBase.m_IsCheckGroup = False Then
                    ' The warning appears only in normal entry. During the consistency check the
                    ' fields are still disabled, but silently, so the check is not interrupted by
                    ' a dialog.
                    MessageBox.Show("お届け先グループコード入力時は運賃計算できません。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

            End With

        ElseIf strId = Ucl420107H02P01V01_Value_151.txtSetshohin_cd.Id Then

            ' The set-product code and the single product-name group exclude each other; this
            ' branch keeps their enabled states in step.
            With Ucl420107H02P01V01_Value_151
                ' The product-name group gets SetView(True) whenever no valid set-product code is
                ' present, and SetView(False) only for a valid one.
                If .txtSetshohin_cd.Text.Trim = String.Empty Then
                    ' A blank code clears the set name, refreshes the set group and re-enables the
                    ' product-name group; it is accepted in every mode.
                    .lblSetshohin_nm.Text = String.Empty
                    .SetView()
                    Ucl420107H02P01V01_Value_07_031.SetView(True)
                    Return True
                End If

                ' The name lookup doubles as the existence check: an empty name means the code has
                ' no entry in the group product master.
                Dim setShohinNm As String = T070GrpPdtMst.GetSetShohinNm(.txtSetshohin_cd.Text)

                ' On an unknown code the name label is blanked and the product-name group is
                ' re-enabled before the error, so the screen matches having no set.
                If setShohinNm = String.Empty Then
                    .lblSetshohin_nm.Text = String.Empty
                    Ucl420107H02P01V01_Value_07_031.SetView(True)
                    MessageBox.Show(MessageManger.GetMessage("E0742019004", "セット商品コード"),
                                       "エラー",
                                       MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' Returning False keeps focus on the set code field.
                    Return False
                End If

                ' The label is filled from a second lookup with the same code text.
                .lblSetshohin_nm.Text = T070GrpPdtMst.GetSetShohinNm(.txtSetshohin_cd.Text)
                .SetView()
                ' SetView(False) on the product-name group is reached only here, after the set
                ' code has been confirmed to exist.
                Ucl420107H02P01V01_Value_07_031.SetView(False)
            End With

        ElseIf strId = Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Id Then

            ' Leaving the cash-on-delivery price runs a payment-customer check first, then the
            ' same price and tax comparison that the tax field uses.
            With Ucl420107H02P01V01_Value_031
                Dim dpcData As New T070DpcPlnTrxHer.T070DpcPlnTrxData
                ' The current template data is fetched and passed to the payment-customer master
                ' lookup below.
                dpcData = service.GetTemplateData()

                Dim dtPayData As New DataTable
                dtPayData = T030CmnSpayCstmerMst.GetData(dpcData)
                ' Only the first returned row is consulted; with no rows the payment-customer
                ' check is skipped entirely.
                If dtPayData.Rows.Count > 0 Then
                    'エラー（ｺﾝｿｰﾙ会員ID=システム制御マスタ「代引き・消費税計算区分」OFF）
                    If .txtDaibiki_shinadai_kingaku.Enabled And DBHelper.GetString(dtPayData.Rows(0).Item("PodCrcUtlFlg")) = "0" AndAlso DBHelper.GetInt(.txtDaibiki_shinadai_kingaku.Text.Trim) = 0 Then
                        ' The first operator is And, not AndAlso, so all three conditions are
                        ' evaluated even when the price field is disabled. The error needs an
                        ' enabled field, PodCrcUtlFlg "0" in the first row, and an amount that
                        ' GetInt reads as 0.
                        MessageBox.Show(MessageManger.GetMessage("E0742019207", "代金引換金額"),
                                           "エラー",
                                           MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' Returning False keeps focus on the price field.
                        Return False
                    End If
                End If

                ' Both fields empty means no cash-on-delivery amount, and the check passes.
                If .txtDaibiki_shinadai_kingaku.Text = String.Empty And _
                    .txtDaibiki_shinashohizei_kingaku.Text = String.Empty _
                    Then
                    ' Both texts empty is tested before any conversion, so nothing is parsed for
                    ' an untouched pair.
                    Return True
                End If

                ' Both texts are converted with GetInt. With a price of 1000 and a tax of 80 the
                ' check passes; with 1000 and 1200 it fails at the comparison below.
                Dim dpArticlesPrice As Integer = DBHelper.GetInt(.txtDaibiki_shinadai_kingaku.Text)
                Dim dpPricetax As Integer = DBHelper.GetInt(.txtDaibiki_shinashohizei_kingaku.Text)

                ' Both amounts zero is accepted, the same as both fields empty.
                If dpArticlesPrice = 0 And dpPricetax = 0 Then
                    Return True
                End If

                ' A zero article price is accepted here whatever the tax holds.
                If dpArticlesPrice = 0 Then
                    Return True
                End If

                '消費税は、商品代以下
                If dpPricetax > dpArticlesPrice Then
                    ' A tax equal to the price, for example 500 and 500, is accepted; only a
                    ' strictly larger tax is rejected.
                    MessageBox.Show(MessageManger.GetMessage("E0742019024"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

            End With


        ElseIf strId = Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Id Then

            ' Leaving the tax field runs the comparison without the payment-customer check and
            ' without the zero-price exemption the price field has.
            With Ucl420107H02P01V01_Value_031
                If .txtDaibiki_shinadai_kingaku.Text = String.Empty And _
                    .txtDaibiki_shinashohizei_kingaku.Text = String.Empty _
                    Then
                    Return True
                End If

                Dim dpArticlesPrice As Integer = DBHelper.GetInt(.txtDaibiki_shinadai_kingaku.Text)
                Dim dpPricetax As Integer = DBHelper.GetInt(.txtDaibiki_shinashohizei_kingaku.Text)

                ' Only both amounts zero is exempt here. A price of 0 with a tax of 50 is not
                ' exempt and fails below, because 50 > 0.
                If dpArticlesPrice = 0 And dpPricetax = 0 Then
                    Return True
                End If

                '消費税は、商品代以下
                If dpPricetax > dpArticlesPrice Then
                    ' The same message key as the price field's comparison, so both fields report
                    ' the tax-above-price case alike.
                    MessageBox.Show(MessageManger.GetMessage("E0742019024"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

            End With

        ElseIf strId = Ucl420107H02P01V01_Value_07_031.txtShohin_nm.Id Then

            ' The product name is matched against the product master; zero, one or several matches
            ' each take a different path.
            With Ucl420107H02P01V01_Value_07_031

                '商品名日本語が半角・全角スペースの場合はクリアして終了
                If .txtShohin_nm.Text.Trim = String.Empty Then
                    ' ClearView empties the product group, so blanking the name also removes the
                    ' values of any product chosen earlier.
                    .ClearView()
                    Return True
                End If

                '商品マスタに存在するかチェック
                Dim dtPdt As DataTable = T070PdtMst.GetShohinDataFromName(.txtShohin_nm.Text)
                ' A name with no product match is kept as free text: the product values are
                ' cleared first and only shohin_nm is set back from the typed name.
                If dtPdt.Rows.Count <= 0 Then
                    ' ClearValue removes the values of a previously matched product, so a new
                    ' free-text name does not keep the old product code or price.
                    .ClearValue()
                    ' Only the name is carried into shohin_nm; the other product values stay
                    ' cleared.
                    .shohin_nm = .txtShohin_nm.Text
                End If

                ' From here on the name matched at least one product row.
                If dtPdt.Rows.Count > 0 Then
                    Dim drPdt As T070PdtMst.ProductRow = Nothing
                    If dtPdt.Rows.Count = 1 Then
                        ' A single match is taken without asking. GetPostRow converts the row to
                        ' the ProductRow structure that SetValue expects.
                        drPdt = T070PdtMst.GetPostRow(dtPdt.Rows(0))
                        ' The product values are applied before the amount check, so they stay on
                        ' screen even when the check below returns False.
                        .SetValue(drPdt)
                        '20111117 インボイス必須運賃
                        Dim decKingaku As Decimal = DBHelper.GetDecimal(drPdt.shohin_tanka) * DBHelper.GetDecimal(drPdt.shohin_suryo)
                        ' The amount is computed in Decimal, so the check itself cannot overflow.
                        ' For example, a unit price of 100000 with quantity 30000 gives
                        ' 3000000000, which is above Int32.MaxValue (2147483647) and is rejected.
                        If DBHelper.GetDecimal(decKingaku) > Int32.MaxValue Then
                            ' Returning False keeps focus on the name, while the over-limit
                            ' product values remain applied.
                            MessageBox.Show(MessageManger.GetMessage("E0742019217"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    Else
                        ' When several products share the name and shohin_cd is already set, the
                        ' picker is not shown and the field is accepted as is.
                        If .shohin_cd <> String.Empty Then
                            ' When shohin_cd already holds a code, the current product values are
                            ' kept and the picker is skipped, so leaving the field again does not
                            ' reopen it.
                            Return True
                        End If

                        ' drPdt is still Nothing when the picker is opened; the picker is given
                        ' the typed name as its search text.
                        Dim shohin As New SubPdtMstForm
                        ' SetValue receives whatever drPdt holds after an OK. Any other dialog
                        ' result accepts the field with the product values unchanged.
                        If shohin.showSubDialog(drPdt, .txtShohin_nm.Text) = Windows.Forms.DialogResult.OK Then
                            ' The picked product is applied before its amount is checked, the same
                            ' order as for a single match.
                            .SetValue(drPdt)
                            '20111117 インボイス必須運賃
                            Dim decKingaku As Decimal = DBHelper.GetDecimal(drPdt.shohin_tanka) * DBHelper.GetDecimal(drPdt.shohin_suryo)
                            ' Same Decimal comparison as the single-match path. A picked product
                            ' whose price times quantity exceeds Int32.MaxValue is rejected, but
                            ' its values stay applied.
                            If DBHelper.GetDecimal(decKingaku) > Int32.MaxValue Then
                                MessageBox.Show(MessageManger.GetMessage("E0742019217"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                ' Returning False keeps focus on the name field.
                                Return False
                            End If
                        End If

                    End If

                End If
            End With

        ElseIf strId = Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.Id Then

            ' The destination zip drives sorting data, the postal-code existence check, the date
            ' check, the address fill and the next focus.
            With Ucl420107H02P01V01_Value_041

                '(20121015)START-------------------------------------
                If .txtTodoke_kokyaku_zip.Enabled And .txtTodoke_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "") = String.Empty Then
                    ' BeginInvoke posts the message to run after this check has returned, instead
                    ' of opening a modal box in the middle of the focus change.
                    .txtTodoke_kokyaku_zip.BeginInvoke(New MethodInvoker(AddressOf ShowZipInputError))
                    ' After hyphens and underscores are stripped, an enabled zip with no digits is
                    ' rejected. For example "___-____" strips to empty and takes this path.
                    Return False
                Else
                    ' A zip that strips to one or two characters, such as "12", is rejected. Three
                    ' to six characters pass here, but in normal mode the postal lookup below runs
                    ' only for exactly seven.
                    If .txtTodoke_kokyaku_zip.Enabled And .txtTodoke_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "").Length < 3 Then
                        .txtTodoke_kokyaku_zip.BeginInvoke(New MethodInvoker(AddressOf ShowZipDigitError))
                        ' The digit-count error is also posted with BeginInvoke, and False keeps
                        ' focus on the zip.
                        Return False
                    End If
                End If
                '(20121015)END---------------------------------------

                'お届け先郵便番号に値を設定
                '局留ボタン活性といずれかに入力がある場合で処理を変更する
                Dim strTodokeZip As String = String.Empty

                If .chkTodoke_kyokudome_kbn.Checked = True Then
                    strTodokeZip = .todoke_kyokudome_zip
                Else
                    ' Otherwise the trimmed typed text is used as it is, hyphen included.
                    strTodokeZip = .txtTodoke_kokyaku_zip.Text.Trim
                End If

                '仕分け情報更新
                '20130221 txtTodoke_kokyaku_zipの値をもとにテーブルを検索に変更
                .updateShiwakeInformation(strTodokeZip)

                '「2.1.1 依頼主一時呼出し」の
                '画面．お届け先郵便番号が入力されていない場合、処理を行わない。
                If Me.m_IsCheckGroup = False _
                    AndAlso .txtTodoke_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", "").Length <> 7 Then
                Else

                    ' Reached when the zip has seven digits, or in consistency-check mode whatever
                    ' its length. The stripped Value is what gets looked up.
                    Dim dt As DataTable = T021PostalCodeList.SelectDataFromPostalCode(.txtTodoke_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", ""))
                    ' The non-empty test on the stripped text keeps a disabled, empty zip from
                    ' being reported during the consistency check.
                    If dt.Rows.Count = 0 And .txtTodoke_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "") <> String.Empty Then
                        '郵便番号、依頼主郵便番号に存在しない郵便番号を入力した時のエラーメッセージと一致させる 2013/10/3
                        MessageBox.Show(MessageManger.GetMessage("E0742019216", "郵便番号"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' This message matches the one used for an unknown requester zip, so both
                        ' zip fields report an unknown code alike.
                        Return False
                    End If
                End If

                ' The date check runs before the consistency-check exit, so it applies in both
                ' modes.
                If checkSoutatsuDate() = False Then
                    ' A failed date check stops the branch before any address field is filled.
                    Return False
                End If

                '帳票発行時は以降の処理を行わない
                If Me.m_IsCheckGroup Then
                    ' In consistency-check mode the address fill and the focus logic below never
                    ' run.
                    Return True
                End If


                '郵便番号を変換
                Dim tmpZip As String = .txtTodoke_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", "")

                ' Postal starts as a new empty row and is replaced by the converted result below.
                Dim Postal As New T021PostalCodeList.PostalRow
                'ハイフン、アンダースコアのみの場合は、変換を行わない。
                If tmpZip = String.Empty Then
                    ' With an enabled zip, an empty text already returned False above, so this
                    ' exit is taken when the stripped Value is empty.
                    Return True
                End If

                ' A non-empty PslNum replaces the typed code. Address and name fields are filled
                ' only when they are enabled and still empty, so text the clerk typed is never
                ' overwritten.
                Postal = JISUtility.ConvertZipToJis(.txtTodoke_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", ""))
                ' An empty PslNum leaves the typed zip as entered; otherwise the field shows the
                ' converted form.
                If Postal.PslNum <> String.Empty Then
                    ' Writing the converted number back means the field holds PslNum even when the
                    ' clerk typed it in another layout.
                    .txtTodoke_kokyaku_zip.Text = Postal.PslNum
                End If
                If .txtTodoke_kokyaku_adr1.Enabled Then
                    If .txtTodoke_kokyaku_adr1.Text = String.Empty Then

                        ' Address 1 joins the prefecture and city names with no separator; for
                        ' example "A県" and "B市" give "A県B市".
                        .txtTodoke_kokyaku_adr1.Text = Postal.AllPfcNme + Postal.D20CtyDivWadTwnVlgNme
                    End If
                End If
                If .txtTodoke_kokyaku_adr2.Enabled Then
                    If .txtTodoke_kokyaku_adr2.Text = String.Empty Then

                        ' Address 2 takes the local area name from the same postal row.
                        .txtTodoke_kokyaku_adr2.Text = Postal.LclAdrNme
                    End If
                End If
                If .txtTodoke_kokyaku_adr3.Enabled Then
                    If .txtTodoke_kokyaku_adr3.Text = String.Empty Then
                        ' Address 3 takes the block name; like the others it is written only into
                        ' an empty, enabled field.
                        .txtTodoke_kokyaku_adr3.Text = Postal.D62AzaChoumeNme
                    End If
                End If

                '>>Issue No.5678 Add Start Ver1.11
                'お届け先顧客名１が空欄の場合
                If .txtTodoke_kokyaku1_nm.Enabled Then
                    If .txtTodoke_kokyaku1_nm.Text = String.Empty Then
                        ' Name 1 is filled from LrgLotCliNme only when it is enabled and empty, so
                        ' a name the clerk typed is kept.
                        .txtTodoke_kokyaku1_nm.Text = Postal.LrgLotCliNme
                    End If
                End If
                'お届け先顧客名２が空欄の場合、スペースを表示する
                If .txtTodoke_kokyaku2_nm.Enabled Then
                    If .txtTodoke_kokyaku2_nm.Text = String.Empty Then
                        .txtTodoke_kokyaku2_nm.Text = String.Empty
                    End If
                End If
                'システム制御マスタ取得
                If Me.m_IsCheckGroup Then
                    'スキップのため遷移しない
                    Return True
                End If
                ' Without a system control row no focus move is made, and the branch ends with the
                ' method's final Return True.
                Dim sysCtl As DataRow = T070SysControl.FindByPrimaryKey()
                '項番28
                '「1.3.2.システム制御マスタ 枚方局局番号」が取得できない場合
                '取得なしの場合のみ処理を行う。
                If sysCtl IsNot Nothing Then

                    'フォーカスの場所を指定する
                    If .txtTodoke_kokyaku1_nm.Text <> "" Or .txtTodoke_kokyaku2_nm.Text <> "" Then
                        ' Focus goes to the most advanced filled field: name 2, then name 1, then
                        ' address 3, then address 2, otherwise address 1. For example, with
                        ' address 1 and 2 filled and both names empty, the cursor lands on address
                        ' 2.
                        If .txtTodoke_kokyaku2_nm.Text <> "" Then
                            ServiceBase.SetCursor(.txtTodoke_kokyaku2_nm, 2)
                        Else
                            ServiceBase.SetCursor(.txtTodoke_kokyaku1_nm, 2)
                        End If
                        ' Returning False makes the cursor position just set the next stop instead
                        ' of the default next control.
                        Return False
                    ElseIf .txtTodoke_kokyaku_adr3.Text <> "" Then
                        ServiceBase.SetCursor(.txtTodoke_kokyaku_adr3, 2)
                        Return False
                    ElseIf .txtTodoke_kokyaku_adr2.Text <> "" Then
                        ServiceBase.SetCursor(.txtTodoke_kokyaku_adr2, 2)
                        Return False
                    Else
                        ' With nothing filled, the cursor goes to address 1 so the address can be
                        ' typed by hand.
                        ServiceBase.SetCursor(.txtTodoke_kokyaku_adr1, 2)
                        Return False
                    End If

                End If
                '<<Issue No.5678 Add Start Ver1.11
            End With


        ElseIf strId = Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_tel.Id Then

            ' The destination phone lookup depends on two switches: the system control row and the
            ' member's phone dictionary setting.
            With Ucl420107H02P01V01_Value_041
                'システム制御マスタ取得
                Dim sysCtl As DataRow = T070SysControl.FindByPrimaryKey()
                '項番28
                '「1.3.2.システム制御マスタ 枚方局局番号」が取得できない場合
                '取得なしの場合のみ処理を行う。
                If sysCtl IsNot Nothing Then

                    'コンソール会員情報を取得
                    Dim memberRow As DataRow = T070MemberDic.GetCurrentComMemberInfo()
                    ' GetCurrentComMemberInfo must return a row here; the field is read from it
                    ' without a Nothing test.
                    Dim telDicUseKbn As String = DBHelper.GetString(memberRow("tel_dic_use_kbn"))

                    ' The phone search for the destination runs only when field6 is "1" and the
                    ' member's tel_dic_use_kbn is also "1".
                    If DBHelper.GetString(sysCtl.Item("field6")) = "1" And telDicUseKbn = "1" Then

                        'お届け先電話番号が入力されている場合
                        If .txtTodoke_kokyaku_tel.Text.Trim <> "" Then

                            '「1.2.4.1依頼主一時呼出し」「○電話番号からの検索」を行う
                            If MyBase.m_IsCheckGroup = True Then
                                ' In check mode the phone lookup, any TELCDCALL and the focus move
                                ' are all skipped.
                                Return True
                            End If

                            ' Brackets and hyphens are removed before searching: "(012)345-6789"
                            ' becomes "0123456789". Kind "2" is used for destinations and "1" for
                            ' requesters throughout this method.
                            Dim dtKokyaku As DataTable = Entity.T070CliMst.GetKokyakuDataByTel(.txtTodoke_kokyaku_tel.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "2", Nothing)
                            ' No customer with this phone in the master leads to TELCDCALL; a
                            ' match skips it and applies the first row.
                            If dtKokyaku.Rows.Count <= 0 Then
                                'TelCodeCALLを行う
                                If .txtTodoke_kokyaku_tel.Text.Trim <> String.Empty AndAlso Not m_IsCheckGroup Then
                                    'TelCodeCall用パラメータの生成
                                    Dim in_Rec As New TelCodeUtility.IN_REC_TYPE_AXS_STR
                                    Dim out_Rec As New TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                    ' The same bracket- and hyphen-stripped number used for the
                                    ' master search is sent to TELCDCALL.
                                    in_Rec.Telno = .txtTodoke_kokyaku_tel.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                    in_Rec.Tel_Eda = ""
                                    ' TELCDCALL fills out_Rec; only a return value of 0 is treated
                                    ' as a hit.
                                    Dim iRet As Integer = TelCodeUtility.TELCDCALL(in_Rec, out_Rec)
                                    ' A TELCDCALL hit overwrites zip, name 1, address 1 and
                                    ' address 2 regardless of their current content, and the zip
                                    ' is not checked against the postal list here. A non-zero
                                    ' result returns True with nothing filled and no focus move.
                                    If iRet = 0 Then
                                        ' Address 3 and name 2 are not touched by a TELCDCALL hit.
                                        .txtTodoke_kokyaku_zip.Text = out_Rec.Post_No
                                        .txtTodoke_kokyaku1_nm.Text = out_Rec.Name_Kj
                                        .txtTodoke_kokyaku_adr1.Text = out_Rec.Adrs1_Kj
                                        .txtTodoke_kokyaku_adr2.Text = out_Rec.Adrs2_Kj
                                    Else
                                        ' This exit is taken before the field7 focus logic, so the
                                        ' cursor simply moves on.
                                        Return True
                                    End If
                                End If
                            Else
                                'TelCodeCallを行わない
                                Dim drKokyaku As Entity.T070CliMst.ProductRow = Nothing
                                If dtKokyaku.Rows.Count > 0 Then
                                    ' With several matches on the phone number, only the first row
                                    ' is applied.
                                    drKokyaku = Entity.T070CliMst.ConvertDrToStructure(dtKokyaku.Rows(0))
                                    .SetKokyakuData(drKokyaku)
                                End If

                            End If

                            ' When field7 is not "1", focus jumps to the requester key code and
                            ' skips the rest of the destination fields.
                            If DBHelper.GetString(sysCtl.Item("field7")) <> "1" Then
                                'フォーカスの場所を指定する
                                ServiceBase.SetCursor(Ucl420107H02P01V01_Value_05_031.txtGoirai_kokyaku_key_cd, 1)
                                ' The field7 test runs after either source has filled the fields,
                                ' so data is applied even when focus skips ahead.
                                Return False
                            End If

                            'フォーカスの場所を指定する
                            If .txtTodoke_kokyaku1_nm.Text <> "" Or .txtTodoke_kokyaku2_nm.Text <> "" Then
                                ' Same priority as after a zip lookup: a filled name 2 wins over
                                ' name 1.
                                If .txtTodoke_kokyaku2_nm.Text <> "" Then
                                    ServiceBase.SetCursor(.txtTodoke_kokyaku2_nm, 2)
                                Else
                                    ServiceBase.SetCursor(.txtTodoke_kokyaku1_nm, 2)
                                End If
                                ' Every path of this focus block returns False so that the chosen
                                ' cursor position stands.
                                Return False
                            ElseIf .txtTodoke_kokyaku_adr3.Text <> "" Then
                                ServiceBase.SetCursor(.txtTodoke_kokyaku_adr3, 2)
                                Return False
                            ElseIf .txtTodoke_kokyaku_adr2.Text <> "" Then
                                ServiceBase.SetCursor(.txtTodoke_kokyaku_adr2, 2)
                                Return False
                            Else
                                ServiceBase.SetCursor(.txtTodoke_kokyaku_adr1, 2)
                                Return False
                            End If
                        End If


                    End If
                End If
            End With

        ElseIf strId = Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_adr1.Id Then

            ' This check blocks moving on only when no address can be entered anywhere else.
            With Ucl420107H02P01V01_Value_041

                'お客さま住所１～３が未入力の場合、エラーとして遷移させない。
                If .txtTodoke_kokyaku_adr1.Enabled And .txtTodoke_kokyaku_adr1.Text.Trim = String.Empty And _
                    .txtTodoke_kokyaku_adr2.Enabled And .txtTodoke_kokyaku_adr2.Text.Trim = String.Empty And _
                    .txtTodoke_kokyaku_adr3.Enabled And .txtTodoke_kokyaku_adr3.Text.Trim = String.Empty Then

                    ' The error needs all three address fields enabled and blank. If any one is
                    ' disabled or holds text, for example only address 3 filled, the check passes.
                    MessageBox.Show(MessageManger.GetMessage("E0742019030", "住所"),
                                               "エラー",
                                               MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' Returning False keeps focus on address 1.
                    Return False

                End If

            End With


        ElseIf strId = Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku1_nm.Id Then

            ' The name check runs in every mode, since it opens no lookup.
            With Ucl420107H02P01V01_Value_041

                ' The name error needs both name fields enabled and blank.
                If .txtTodoke_kokyaku1_nm.Enabled And .txtTodoke_kokyaku2_nm.Enabled And .txtTodoke_kokyaku1_nm.Text.Trim = String.Empty And .txtTodoke_kokyaku2_nm.Text.Trim = String.Empty Then

                    ' Name 2 alone is enough; a blank name 1 with a filled name 2 passes.
                    MessageBox.Show(MessageManger.GetMessage("E0742019030", "名称"),
                                               "エラー",
                                               MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False

                End If

            End With


        ElseIf strId = Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_key_cd.Id Then

            ' The destination key code may be a customer code or a phone number; unknown codes are
            ' retried as phone numbers and may open the register form.
            With Ucl420107H02P01V01_Value_041

                ' A blank key code skips every lookup and returns True at the end of the method.
                If .txtTodoke_kokyaku_key_cd.Text.Trim = String.Empty Then
                Else

                    '初期化
                    Dim tel As Boolean = False
                    '記事区分＝"2"条件部に値が有る場合、セットする
                    If .txtTodoke_kokyaku_key_cd.Text.Trim <> Me.LastTodoke_kokyaku_key_cd.Trim Then
                        ' tel becomes True only when the code differs from the last one seen.
                        ' Leaving the field again with the same code therefore does not reapply
                        ' master data. The last code is stored before any lookup, so a code that
                        ' matches nothing also counts as seen.
                        Me.LastTodoke_kokyaku_key_cd = .txtTodoke_kokyaku_key_cd.Text
                        ' tel is the single flag that later allows SetKokyakuData for a code found
                        ' in the master.
                        tel = True
                    End If

                    ' The master is queried with the trimmed code and kind "2" before the settings
                    ' are read, so dtKokyaku is ready for both branches below.
                    Dim sysCtl As DataRow = T070SysControl.FindByPrimaryKey()
                    Dim dtKokyaku As DataTable = Entity.T070CliMst.GetKokyakuData(.txtTodoke_kokyaku_key_cd.Text.Trim, "2")

                    ' With no system control row the lookup result is never applied; the method
                    ' reaches the check-mode test and returns True either way.
                    If sysCtl IsNot Nothing Then

                        'コンソール会員情報を取得
                        Dim memberRow As DataRow = T070MemberDic.GetCurrentComMemberInfo()
                        ' Read the same way as in the phone branch; the member row must exist here
                        ' too.
                        Dim telDicUseKbn As String = DBHelper.GetString(memberRow("tel_dic_use_kbn"))

                        ' With field5 set and the member's phone dictionary on, an unknown code is
                        ' first tried as a phone number. Otherwise the unknown-customer prompt
                        ' follows directly.
                        If DBHelper.GetString(sysCtl.Item("field5")) = "1" And telDicUseKbn = "1" Then

                            'コード入力時で該当コードのレコードが存在しない場合
                            If dtKokyaku.Rows.Count <= 0 Then
                                'FAD顧客マスタに存在しないレコードについてTelCodeCall処理を一度だけ行う。
                                Dim dtKokyaku_tel As DataTable = Entity.T070CliMst.GetKokyakuDataByTel(.txtTodoke_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "2", Nothing)
                                ' TELCDCALL is skipped in check mode, and also when the stripped
                                ' code finds a customer by phone. In that case the by-phone block
                                ' further down applies that customer.
                                If dtKokyaku_tel.Rows.Count <= 0 AndAlso .txtTodoke_kokyaku_key_cd.Text.Trim <> String.Empty AndAlso Not m_IsCheckGroup Then
                                    Dim in_Rec As New TelCodeUtility.IN_REC_TYPE_AXS_STR
                                    Dim out_Rec As New TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                    ' The key code text, stripped of brackets and hyphens, is sent
                                    ' to TELCDCALL as if it were a phone number.
                                    in_Rec.Telno = .txtTodoke_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                    in_Rec.Tel_Eda = ""
                                    ' Only the return value is used here; out_Rec is not read in
                                    ' this block.
                                    Dim iRet As Integer = TelCodeUtility.TELCDCALL(in_Rec, out_Rec)
                                    ' Only a failed TELCDCALL reaches the unknown-customer prompt.
                                    ' On a hit nothing is copied here; the code still has no
                                    ' master record, so the by-phone lookup further down runs
                                    ' again and copies the result.
                                    If iRet <> 0 Then
                                        'TelCodeCallの処理がエラーの場合

                                        'ＦＡＤ顧客マスタの参照
                                        'T070SysControlの（フィールド１３ お届け先"2"）が設定されている
                                        '顧客コードがマスタに存在せず、TelCodeCallでヒットしないとき
                                        If DBHelper.GetString(sysCtl.Item("field13")) <> "1" Then
                                            ' field13 other than "1" means no register prompt: the
                                            ' unknown code is accepted with nothing filled and no
                                            ' focus move.
                                            Return True
                                        Else
                                            Dim result As DialogResult
                                            ' The prompt offers to register the unknown
                                            ' destination; Cancel accepts the field unchanged.
                                            Dim msg As String = MessageManger.GetMessage("I0742010009", "お届け先")
                                            result = MessageBox.Show(msg,
                                                                     "情報",
                                                                     MessageBoxButtons.OKCancel,
                                                                     MessageBoxIcon.Information)
                                            If result = DialogResult.Cancel Then
                                                ' Cancel returns True, so the unknown code stays in
                                                ' the field and entry moves on.
                                                Return True
                                            End If
                                            '試作No.A92遷移初期化の際ggって検索したお客様番号の値を代入する
                                            'Autoゆうびん番号検索モードとする
                                            Dim frm As New Frm420107M11P01V01(CenterInterface.enumSearchMode.AutoPostal)
                                            ' Kokyaku_otodoke_sbt marks the register form for a
                                            ' destination; the requester branch sets
                                            ' Kokyaku_goirai_sbt instead.
                                            frm.Kokyaku_otodoke_sbt = True
                                            frm.Kokyaku_key_cd = .txtTodoke_kokyaku_key_cd.Text
                                            frm.Kokyaku1_nm = .txtTodoke_kokyaku1_nm.Text
                                            frm.Kokyaku2_nm = .txtTodoke_kokyaku2_nm.Text
                                            frm.Keisho_kbn = DBHelper.GetString(.cmbTodoke_keisho_kbn.SelectedValue) '2012/09/20 敬称区分を追加
                                            frm.Kokyaku_zip = .txtTodoke_kokyaku_zip.Text
                                            frm.Kokyaku_adr1 = .txtTodoke_kokyaku_adr1.Text
                                            frm.Kokyaku_adr2 = .txtTodoke_kokyaku_adr2.Text
                                            frm.Kokyaku_adr3 = .txtTodoke_kokyaku_adr3.Text
                                            frm.Kokyaku_tel = .txtTodoke_kokyaku_tel.Text
                                            frm.Mail1_adr = .txtTodoke_mail1_adr.Text
                                            frm.Kokyaku_sbt_Enabled = False '客先区分を非活性にする

                                            'Add 20121003  Start
                                            Call SearchJisBridge.ShrJIS_FinZip()
                                            ' The address search engine is shut down before the
                                            ' register form opens and restarted after it closes. A
                                            ' restart returning -1 raises ApplicationException.
                                            Call SearchJisBridge.ShrJIS_FinJis()
                                            Call SearchJisBridge.ShrJIS_EndZip()
                                            'Add 20121003  End
                                            Dim dtKokyaku_push As New DataTable
                                            ' dtKokyaku_push is handed in empty and read only
                                            ' after the dialog has closed.
                                            Dim result_dialog As DialogResult = frm.showSubDialog(dtKokyaku_push)

                                            'Add 20121003  Start
                                            If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                                                ' The engine is restarted whatever the dialog
                                                ' returned, before Cancel is examined, so a
                                                ' cancelled dialog still restarts it.
                                                Throw New ApplicationException("住所検索エンジン起動エラー")
                                            End If
                                            If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                                                'エラーの場合
                                                Throw New ApplicationException("住所検索エンジン起動エラー")
                                            End If
                                            'Add 20121003  End

                                            If result_dialog = DialogResult.Cancel Then
                                                ' Cancel accepts the field as it is, with nothing
                                                ' copied from the dialog.
                                                Return True
                                            Else
                                                ' An OK result forces tel to True, so the chosen
                                                ' customer is applied below even when the code text
                                                ' did not change.
                                                tel = True
                                                ' If the dialog returns a row with a key code, that
                                                ' code is re-read from the master, and the block
                                                ' below applies it. If the returned key code is
                                                ' empty, the row itself is copied. If no rows come
                                                ' back, the method returns False.
                                                If dtKokyaku_push.Rows.Count > 0 Then
                                                    ' The key code field is overwritten with the
                                                    ' returned Kokyaku_key_cd, even when that value is
                                                    ' empty.
                                                    .txtTodoke_kokyaku_key_cd.Text = DBHelper.GetString(dtKokyaku_push.Rows(0).Item("Kokyaku_key_cd")) '顧客キーコード
                                                    If .txtTodoke_kokyaku_key_cd.Text = String.Empty Then
                                                        Dim drKokyaku As Entity.T070CliMst.ProductRow = Nothing
                                                        drKokyaku = Entity.T070CliMst.ConvertDrToStructure(dtKokyaku_push.Rows(0))
                                                        ' A row without a key code is applied straight from
                                                        ' the dialog data. dtKokyaku stays empty, so the
                                                        ' fallback block below still runs, where TELCDCALL
                                                        ' is skipped because the code text is now empty.
                                                        .SetKokyakuData(drKokyaku)
                                                    Else
                                                        'dtKokyaku_push が存在する場合
                                                        dtKokyaku = Entity.T070CliMst.GetKokyakuData(.txtTodoke_kokyaku_key_cd.Text.Trim, "2")
                                                    End If
                                                Else
                                                    ' An OK with no returned rows stops here without any
                                                    ' focus move.
                                                    Return False
                                                End If

                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            'コード入力時で該当コードのレコードが存在しない場合
                            If dtKokyaku.Rows.Count <= 0 Then
                                ' Without the phone dictionary, an unknown code goes straight to
                                ' field13 and the register prompt. No step in this branch tests
                                ' m_IsCheckGroup, so the prompt can also appear during the
                                ' consistency check.
                                If DBHelper.GetString(sysCtl.Item("field13")) <> "1" Then
                                    Return True
                                Else
                                    Dim result As DialogResult
                                    Dim msg As String = MessageManger.GetMessage("I0742010009", "お届け先")
                                    result = MessageBox.Show(msg,
                                                             "情報",
                                                             MessageBoxButtons.OKCancel,
                                                             MessageBoxIcon.Information)
                                    If result = DialogResult.Cancel Then
                                        ' Cancel accepts the unknown code unchanged, as in the
                                        ' dictionary branch.
                                        Return True
                                    End If
                                    '試作No.A92遷移初期化の際ggって検索したお客様番号の値を代入する
                                    'Autoゆうびん番号検索モードとする
                                    Dim frm As New Frm420107M11P01V01(CenterInterface.enumSearchMode.AutoPostal)
                                    frm.Kokyaku_otodoke_sbt = True
                                    frm.Kokyaku_key_cd = .txtTodoke_kokyaku_key_cd.Text
                                    frm.Kokyaku1_nm = .txtTodoke_kokyaku1_nm.Text
                                    frm.Kokyaku2_nm = .txtTodoke_kokyaku2_nm.Text
                                    frm.Keisho_kbn = DBHelper.GetString(.cmbTodoke_keisho_kbn.SelectedValue) 'ADD START 2012/09/20 敬称区分を追加
                                    frm.Kokyaku_zip = .txtTodoke_kokyaku_zip.Text
                                    frm.Kokyaku_adr1 = .txtTodoke_kokyaku_adr1.Text
                                    frm.Kokyaku_adr2 = .txtTodoke_kokyaku_adr2.Text
                                    frm.Kokyaku_adr3 = .txtTodoke_kokyaku_adr3.Text
                                    frm.Kokyaku_tel = .txtTodoke_kokyaku_tel.Text
                                    frm.Mail1_adr = .txtTodoke_mail1_adr.Text
                                    frm.Kokyaku_sbt_Enabled = False '客先区分を非活性にする

                                    'Add 20121003  Start
                                    Call SearchJisBridge.ShrJIS_FinZip()
                                    ' The same shutdown, dialog and restart order as in the
                                    ' dictionary branch; a failed restart throws.
                                    Call SearchJisBridge.ShrJIS_FinJis()
                                    Call SearchJisBridge.ShrJIS_EndZip()
                                    'Add 20121003  End
                                    Dim dtKokyaku_push As New DataTable
                                    Dim result_dialog As DialogResult = frm.showSubDialog(dtKokyaku_push)

                                    'Add 20121003  Start
                                    If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                                        ' The restart is tested before the dialog result, so a
                                        ' failed engine restart throws even after Cancel.
                                        Throw New ApplicationException("住所検索エンジン起動エラー")
                                    End If
                                    If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                                        'エラーの場合
                                        Throw New ApplicationException("住所検索エンジン起動エラー")
                                    End If
                                    'Add 20121003  End

                                    If result_dialog = DialogResult.Cancel Then
                                        Return True
                                    Else
                                        ' Forcing tel makes the re-read record below apply even
                                        ' when the returned code equals the last one seen.
                                        tel = True
                                        If dtKokyaku_push.Rows.Count > 0 Then
                                            .txtTodoke_kokyaku_key_cd.Text = DBHelper.GetString(dtKokyaku_push.Rows(0).Item("Kokyaku_key_cd")) '顧客キーコード
                                            If .txtTodoke_kokyaku_key_cd.Text = String.Empty Then
                                                Dim drKokyaku As Entity.T070CliMst.ProductRow = Nothing
                                                drKokyaku = Entity.T070CliMst.ConvertDrToStructure(dtKokyaku_push.Rows(0))
                                                .SetKokyakuData(drKokyaku)
                                            Else
                                                'dtKokyaku_push が存在する場合
                                                dtKokyaku = Entity.T070CliMst.GetKokyakuData(.txtTodoke_kokyaku_key_cd.Text.Trim, "2")
                                            End If
                                        Else
                                            ' OK with no rows returns False, leaving focus on the
                                            ' key code.
                                            Return False
                                        End If

                                    End If
                                End If
                            End If
                        End If

                        '20111226 既存顧客テーブル複数取得対応
                        If MyBase.m_IsCheckGroup Then
                            ' Check mode stops here, so master data is never applied and no cursor
                            ' moves during the consistency check.
                            Return True
                        End If

                        If dtKokyaku.Rows.Count > 0 Then
                            Dim drKokyaku As Entity.T070CliMst.ProductRow = Nothing
                            ' With several customers for the code, only the first row is converted
                            ' and can be applied.
                            drKokyaku = Entity.T070CliMst.ConvertDrToStructure(dtKokyaku.Rows(0))

                            'コード入力時、コード再入力した時も
                            If tel Then
                                ' LastTodoke_kokyaku_key_cd is stored again after a dialog may
                                ' have replaced the code text.
                                Me.LastTodoke_kokyaku_key_cd = .txtTodoke_kokyaku_key_cd.Text
                                '"0"（△) or "1"（入力あり）の場合
                                .SetKokyakuData(drKokyaku)
                            End If
                        Else
                            ' Reached when the code still matches no customer record. The code is
                            ' retried as a phone number, first against the customer master with
                            ' kind "2", then through TELCDCALL. A TELCDCALL hit overwrites zip,
                            ' name 1, address 1 and address 2 even when they already hold text. A
                            ' miss returns True with nothing changed and no focus move.
                            Dim dtKokyaku_tel As DataTable = Entity.T070CliMst.GetKokyakuDataByTel(.txtTodoke_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "2", Nothing)

                            ' The kind "2" phone search runs first; TELCDCALL is tried only if
                            ' that also finds nothing.
                            If dtKokyaku_tel.Rows.Count <= 0 Then
                                'FAD顧客マスタに存在しないレコードについてTelCodeCall処理を一度だけ行う。
                                If .txtTodoke_kokyaku_key_cd.Text.Trim <> String.Empty AndAlso Not m_IsCheckGroup Then
                                    Dim in_Rec As New TelCodeUtility.IN_REC_TYPE_AXS_STR
                                    Dim out_Rec As New TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                    in_Rec.Telno = .txtTodoke_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                    in_Rec.Tel_Eda = ""
                                    Dim iRet As Integer = TelCodeUtility.TELCDCALL(in_Rec, out_Rec)
                                    If iRet = 0 Then
                                        .txtTodoke_kokyaku_zip.Text = out_Rec.Post_No
                                        .txtTodoke_kokyaku1_nm.Text = out_Rec.Name_Kj
                                        .txtTodoke_kokyaku_adr1.Text = out_Rec.Adrs1_Kj
                                        .txtTodoke_kokyaku_adr2.Text = out_Rec.Adrs2_Kj
                                    Else
                                        ' A TELCDCALL miss returns before the focus jump below.
                                        Return True
                                    End If
                                End If
                            Else
                                '"0"（△) or "1"（入力あり）の場合
                                .SetKokyakuData(Entity.T070CliMst.ConvertDrToStructure(dtKokyaku_tel.Rows(0)))
                            End If

                        End If


                        'フォーカスの場所を指定する
                        If DBHelper.GetString(sysCtl.Item("field7")) <> "1" Then
                            ' Any applied customer, or a TELCDCALL hit, ends with a cursor jump:
                            ' field7 "1" goes to the destination phone, otherwise to the requester
                            ' key code.
                            ServiceBase.SetCursor(Ucl420107H02P01V01_Value_05_031.txtGoirai_kokyaku_key_cd, 1)
                            Return False
                        Else
                            ServiceBase.SetCursor(.txtTodoke_kokyaku_tel, 2)
                            Return False
                        End If

                    End If

                    If MyBase.m_IsCheckGroup Then
                        ' Reached only when there is no system control row; check mode and normal
                        ' mode both end with True.
                        Return True
                    End If

                End If
            End With

        ElseIf strId = Ucl420107H02P01V01_Value_041.txtTodoke_kyokudome_zip.Id Then

            ' The hold zip matters only while the post-office-hold box is checked.
            With Ucl420107H02P01V01_Value_041

                'チェックボックスが活性でありチェックボックスにチェックされていない場合、処理を行わない。
                If .chkTodoke_kyokudome_kbn.Checked = False Then
                    ' An unchecked hold box accepts the field without any check.
                    Return True
                End If

                '局留指定ボタン活性状態をTrueにする
                Dim kyokudome_sts = True

                '局留指定ボタン操作時チェック処理
                Dim rtnkyokudome As Boolean = ServiceBase.KyokudomeInputCheck(Ucl420107H02P01V01_Value_041, MyBase.m_IsCheckGroup)

                'チェックでエラーの場合は遷移化処理を行わない。
                If rtnkyokudome = False Then
                    ' KyokudomeInputCheck receives the whole destination group and the check-mode
                    ' flag; its False result is returned unchanged.
                    Return rtnkyokudome
                End If

            End With

        ElseIf strId = Ucl420107H02P01V01_Value_05_031.txtGoirai_kokyaku_key_cd.Id Then

            ' Mirrors the destination key code branch for the requester, using kind "1", field2,
            ' field12 and the requester fields.
            With Ucl420107H02P01V01_Value_05_031

                If .txtGoirai_kokyaku_key_cd.Text.Trim = String.Empty Then
                Else
                    '初期化
                    Dim tel As Boolean = False
                    '記事区分＝"1"条件部に値が有る場合、セットする
                    If .txtGoirai_kokyaku_key_cd.Text.Trim <> Me.LastGoirai_kokyaku_key_cd.Trim Then
                        ' Same rule as the destination code: customer data is applied only when
                        ' the code differs from the last one seen, and the code is stored before
                        ' the lookup.
                        Me.LastGoirai_kokyaku_key_cd = .txtGoirai_kokyaku_key_cd.Text
                        ' tel is the only flag that lets a master record found for this code be
                        ' applied below.
                        tel = True
                    End If

                    Dim sysCtl As DataRow = T070SysControl.FindByPrimaryKey()
                    ' The master lookup uses kind "1", the requester kind used throughout this
                    ' method.
                    Dim dtGoirai As DataTable = Entity.T070CliMst.GetKokyakuData(.txtGoirai_kokyaku_key_cd.Text.Trim, "1")

                    If sysCtl IsNot Nothing Then

                        'コンソール会員情報を取得
                        Dim memberRow As DataRow = T070MemberDic.GetCurrentComMemberInfo()
                        ' The member row must exist here too; its tel_dic_use_kbn is combined with
                        ' field2.
                        Dim telDicUseKbn As String = DBHelper.GetString(memberRow("tel_dic_use_kbn"))

                        ' Mirrors the destination code branch, using field2 for the phone
                        ' dictionary, field12 for the prompt and kind "1".
                        If DBHelper.GetString(sysCtl.Item("field2")) = "1" And telDicUseKbn = "1" Then


                            'ご依頼主コード入力時で該当コードのレコードが存在しない場合
                            If dtGoirai.Rows.Count <= 0 Then

                                'FAD顧客マスタに存在しないレコードについてTelCodeCall処理を一度だけ行う。
                                Dim dtGoirai_tel As DataTable = Entity.T070CliMst.GetKokyakuDataByTel(.txtGoirai_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "1", Nothing)
                                ' TELCDCALL is skipped in check mode and when the stripped code
                                ' matches a requester by phone; that match is applied by the
                                ' fallback block below.
                                If dtGoirai_tel.Rows.Count <= 0 AndAlso .txtGoirai_kokyaku_key_cd.Text.Trim <> String.Empty AndAlso Not m_IsCheckGroup Then
                                    Dim in_Rec As New TelCodeUtility.IN_REC_TYPE_AXS_STR
                                    Dim out_Rec As New TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                    in_Rec.Telno = .txtGoirai_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                    in_Rec.Tel_Eda = ""
                                    ' Only the return value is used here; the fill happens later
                                    ' if the code still has no master record.
                                    Dim iRet As Integer = TelCodeUtility.TELCDCALL(in_Rec, out_Rec)
                                    ' Only a failed TELCDCALL reaches the unknown-requester
                                    ' prompt. On a hit nothing is copied here; the lookup after
                                    ' the group-check exit repeats the search and fills the form.
                                    If iRet <> 0 Then
                                        'ＦＡＤ顧客マスタの参照
                                        'T070SysControlの（フィールド１２）が設定されている
                                        '顧客コードがマスタに存在せず、TelCodeCallでヒットしないとき
                                        '返却値 0 以外のケース
                                        If DBHelper.GetString(sysCtl.Item("field12")) <> "1" Then
                                            ' field12 other than "1" accepts an unknown requester
                                            ' code with nothing filled.
                                            Return True
                                        Else
                                            Dim result As DialogResult
                                            Dim msg As String = MessageManger.GetMessage("I0742010009", "ご依頼主")
                                            result = MessageBox.Show(msg,
                                                                     "情報",
                                                                     MessageBoxButtons.OKCancel,
                                                                     MessageBoxIcon.Information)
                                            If result = DialogResult.Cancel Then
                                                ' Cancel on the prompt leaves the code as typed and
                                                ' returns True.
                                                Return True
                                            End If

                                            '試作No.A92遷移初期化の際ggって検索したお客様番号の値を代入する
                                            'Autoゆうびん番号検索モードとする
                                            Dim frm As New Frm420107M11P01V01(CenterInterface.enumSearchMode.AutoPostal)
                                            ' Kokyaku_goirai_sbt marks the register form for a
                                            ' requester, the counterpart of Kokyaku_otodoke_sbt.
                                            frm.Kokyaku_goirai_sbt = True
                                            frm.Kokyaku_key_cd = .txtGoirai_kokyaku_key_cd.Text
                                            frm.Kokyaku1_nm = .txtGoirai_kokyaku1_nm.Text
                                            frm.Kokyaku2_nm = .txtGoirai_kokyaku2_nm.Text
                                            frm.Keisho_kbn = DBHelper.GetString(.cmbGoirai_keisho_kbn.SelectedValue) '2012/09/20 敬称区分を追加
                                            frm.Kokyaku_zip = .txtGoirai_kokyaku_zip.Text
                                            frm.Kokyaku_adr1 = .txtGoirai_kokyaku_adr1.Text
                                            frm.Kokyaku_adr2 = .txtGoirai_kokyaku_adr2.Text
                                            frm.Kokyaku_adr3 = .txtGoirai_kokyaku_adr3.Text
                                            frm.Kokyaku_tel = .txtGoirai_kokyaku_tel.Text
                                            frm.Mail1_adr = .txtGoirai_mail1_adr.Text
                                            frm.Kokyaku_sbt_Enabled = False '客先区分を非活性にする

                                            'Add 20121003  Start
                                            Call SearchJisBridge.ShrJIS_FinZip()
                                            ' The address search engine is shut down around the
                                            ' register form and must restart after it; a restart
                                            ' returning -1 throws.
                                            Call SearchJisBridge.ShrJIS_FinJis()
                                            Call SearchJisBridge.ShrJIS_EndZip()
                                            'Add 20121003  End
                                            Dim dtGoirai_push As New DataTable
                                            ' dtGoirai_push is read only after the dialog closes.
                                            Dim result_dialog As DialogResult = frm.showSubDialog(dtGoirai_push)

                                            'Add 20121003  Start
                                            If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                                                ' The restart happens before the dialog result is
                                                ' examined.
                                                Throw New ApplicationException("住所検索エンジン起動エラー")
                                            End If
                                            If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                                                'エラーの場合
                                                Throw New ApplicationException("住所検索エンジン起動エラー")
                                            End If
                                            'Add 20121003  End

                                            If result_dialog = DialogResult.Cancel Then
                                                Return True
                                            Else
                                                ' An OK result forces tel to True, so the chosen
                                                ' requester is applied below even if the code text
                                                ' is unchanged. If no rows come back, the method
                                                ' returns False.
                                                tel = True
                                                '2014/02/25 ADD BEGIN
                                                '「1.2.2.依頼主一時呼出し」より依頼主コードが返ってきた場合
                                                If dtGoirai_push.Rows.Count > 0 Then
                                                    ' The requester key code is replaced by the returned
                                                    ' Kokyaku_key_cd, even when that is empty.
                                                    .txtGoirai_kokyaku_key_cd.Text = DBHelper.GetString(dtGoirai_push.Rows(0).Item("Kokyaku_key_cd")) '顧客キーコード
                                                    '「1.2.2.依頼主一時呼出し」より依頼主コードが存在しない場合
                                                    If .txtGoirai_kokyaku_key_cd.Text = String.Empty Then
                                                        Dim drKokyaku As Entity.T070CliMst.ProductRow = Nothing
                                                        drKokyaku = Entity.T070CliMst.ConvertDrToStructure(dtGoirai_push.Rows(0))
                                                        ' With no returned key code the dialog row is
                                                        ' applied directly, and dtGoirai stays empty for the
                                                        ' fallback block.
                                                        .SetKokyakuData(drKokyaku)
                                                    Else
                                                        'dtGoirai_push が存在する場合
                                                        dtGoirai = Entity.T070CliMst.GetKokyakuData(.txtGoirai_kokyaku_key_cd.Text.Trim, "1")
                                                    End If
                                                Else
                                                    ' OK with no rows returns False, keeping focus on
                                                    ' the requester key code.
                                                    Return False
                                                End If
                                                '2014/02/25 ADD END
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            'ご依頼主コード入力時で該当コードのレコードが存在しない場合
                            If dtGoirai.Rows.Count <= 0 Then
                                ' Like the destination branch, this prompt path has no
                                ' m_IsCheckGroup test, so it can run during the consistency check.
                                If DBHelper.GetString(sysCtl.Item("field12")) <> "1" Then
                                    Return True
                                Else
                                    Dim result As DialogResult
                                    Dim msg As String = MessageManger.GetMessage("I0742010009", "ご依頼主")
                                    result = MessageBox.Show(msg,
                                                             "情報",
                                                             MessageBoxButtons.OKCancel,
                                                             MessageBoxIcon.Information)
                                    If result = DialogResult.Cancel Then
                                        Return True
                                    End If
                                    '試作No.A92遷移初期化の際ggって検索したお客様番号の値を代入する
                                    'Autoゆうびん番号検索モードとする
                                    Dim frm As New Frm420107M11P01V01(CenterInterface.enumSearchMode.AutoPostal)
                                    frm.Kokyaku_goirai_sbt = True
                                    frm.Kokyaku_key_cd = .txtGoirai_kokyaku_key_cd.Text
                                    frm.Kokyaku1_nm = .txtGoirai_kokyaku1_nm.Text
                                    frm.Kokyaku2_nm = .txtGoirai_kokyaku2_nm.Text
                                    frm.Keisho_kbn = DBHelper.GetString(.cmbGoirai_keisho_kbn.SelectedValue) 'ADD START 2012/09/20 敬称区分を追加
                                    frm.Kokyaku_zip = .txtGoirai_kokyaku_zip.Text
                                    frm.Kokyaku_adr1 = .txtGoirai_kokyaku_adr1.Text
                                    frm.Kokyaku_adr2 = .txtGoirai_kokyaku_adr2.Text
                                    frm.Kokyaku_adr3 = .txtGoirai_kokyaku_adr3.Text
                                    frm.Kokyaku_tel = .txtGoirai_kokyaku_tel.Text
                                    frm.Mail1_adr = .txtGoirai_mail1_adr.Text
                                    frm.Kokyaku_sbt_Enabled = False '客先区分を非活性にする

                                    'Add 20121003  Start
                                    Call SearchJisBridge.ShrJIS_FinZip()
                                    Call SearchJisBridge.ShrJIS_FinJis()
                                    Call SearchJisBridge.ShrJIS_EndZip()
                                    'Add 20121003  End
                                    Dim dtGoirai_push As New DataTable
                                    ' The dialog is shown between the engine shutdown and its
                                    ' restart, as in the dictionary branch.
                                    Dim result_dialog As DialogResult = frm.showSubDialog(dtGoirai_push)

                                    'Add 20121003  Start
                                    If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                                        Throw New ApplicationException("住所検索エンジン起動エラー")
                                    End If
                                    If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                                        'エラーの場合
                                        Throw New ApplicationException("住所検索エンジン起動エラー")
                                    End If
                                    'Add 20121003  End

                                    If result_dialog = DialogResult.Cancel Then
                                        Return True
                                    Else
                                        ' Forcing tel lets the chosen requester be applied below
                                        ' even when the code text is unchanged.
                                        tel = True
                                        '2014/02/25 ADD BEGIN
                                        '「1.2.2.依頼主一時呼出し」より依頼主コードが返ってきた場合
                                        If dtGoirai_push.Rows.Count > 0 Then
                                            .txtGoirai_kokyaku_key_cd.Text = DBHelper.GetString(dtGoirai_push.Rows(0).Item("Kokyaku_key_cd")) '顧客キーコード
                                            '「1.2.2.依頼主一時呼出し」より依頼主コードが存在しない場合
                                            If .txtGoirai_kokyaku_key_cd.Text = String.Empty Then
                                                Dim drKokyaku As Entity.T070CliMst.ProductRow = Nothing
                                                drKokyaku = Entity.T070CliMst.ConvertDrToStructure(dtGoirai_push.Rows(0))
                                                .SetKokyakuData(drKokyaku)
                                            Else
                                                'dtGoirai_push が存在する場合
                                                dtGoirai = Entity.T070CliMst.GetKokyakuData(.txtGoirai_kokyaku_key_cd.Text.Trim, "1")
                                            End If
                                        Else
                                            ' OK with no rows returns False.
                                            Return False
                                        End If
                                        '2014/02/25 ADD END
                                    End If
                                End If
                            End If

                        End If

                        'ここから顧客データを設定(コード入力時、コード再入力時も)
                        '2014/02/25 ADD BEGIN
                        '帳票発行時は以降の処理を行わない
                        If Me.m_IsCheckGroup Then
                            ' Check mode ends here; no requester data is applied and no cursor
                            ' moves.
                            Return True
                        End If
                        '2014/02/25 ADD END

                        If dtGoirai.Rows.Count > 0 Then
                            Dim drKokyaku As Entity.T070CliMst.ProductRow = Nothing
                            drKokyaku = Entity.T070CliMst.ConvertDrToStructure(dtGoirai.Rows(0))

                            If tel _
                                  Then
                                ' The last code is stored again after a dialog may have replaced
                                ' the text.
                                Me.LastGoirai_kokyaku_key_cd = .txtGoirai_kokyaku_key_cd.Text
                                '"0"（△) or "1"（入力あり）の場合
                                .SetKokyakuData(drKokyaku)
                            End If
                        Else

                            ' The code is retried as a phone number with kind "1". A TELCDCALL hit
                            ' overwrites zip, name 1, address 1 and address 2 of the requester. A
                            ' miss returns True with nothing changed.
                            Dim dtGoirai_tel As DataTable = Entity.T070CliMst.GetKokyakuDataByTel(.txtGoirai_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "1", Nothing)

                            ' The kind "1" phone search runs before TELCDCALL, and its first row
                            ' is applied if it finds any.
                            If dtGoirai_tel.Rows.Count <= 0 Then
                                'FAD顧客マスタに存在しないレコードについてTelCodeCall処理を一度だけ行う。
                                If .txtGoirai_kokyaku_key_cd.Text.Trim <> String.Empty AndAlso Not m_IsCheckGroup Then
                                    Dim in_Rec As New TelCodeUtility.IN_REC_TYPE_AXS_STR
                                    Dim out_Rec As New TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                    in_Rec.Telno = .txtGoirai_kokyaku_key_cd.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                    in_Rec.Tel_Eda = ""
                                    Dim iRet As Integer = TelCodeUtility.TELCDCALL(in_Rec, out_Rec)
                                    ' A hit fills zip, name 1, address 1 and address 2 of the
                                    ' requester and then falls through to the focus jump.
                                    If iRet = 0 Then
                                        .txtGoirai_kokyaku_zip.Text = out_Rec.Post_No
                                        .txtGoirai_kokyaku1_nm.Text = out_Rec.Name_Kj
                                        .txtGoirai_kokyaku_adr1.Text = out_Rec.Adrs1_Kj
                                        .txtGoirai_kokyaku_adr2.Text = out_Rec.Adrs2_Kj
                                    Else
                                        ' A miss returns before the focus jump, so the cursor
                                        ' moves on normally.
                                        Return True
                                    End If
                                End If
                            Else
                                '"0"（△) or "1"（入力あり）の場合
                                .SetKokyakuData(Entity.T070CliMst.ConvertDrToStructure(dtGoirai_tel.Rows(0)))
                            End If

                        End If


                        'フォーカスの場所を指定する
                        If DBHelper.GetString(sysCtl.Item("field4")) <> "1" Then
                            ' field4 other than "1" sends the cursor to article 1; otherwise it
                            ' goes to the requester phone.
                            ServiceBase.SetCursor(Ucl420107H02P01V01_Value_061.txtKiji1_nm, 1)
                            Return False
                        Else
                            ServiceBase.SetCursor(.txtGoirai_kokyaku_tel, 2)
                            Return False
                        End If

                    End If

                    If MyBase.m_IsCheckGroup Then
                        ' Reached only without a system control row, and returns True in both
                        ' modes.
                        Return True
                    End If
                End If
            End With

        ElseIf strId = Ucl420107H02P01V01_Value_05_031.txtGoirai_kokyaku_zip.Id Then

            '(20121015)START-------------------------------------
            If Ucl420107H02P01V01_Value_05_031.txtGoirai_kokyaku_zip.Enabled _
                And Ucl420107H02P01V01_Value_05_031.txtGoirai_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "").Length < 3 _
                And Ucl420107H02P01V01_Value_05_031.txtGoirai_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "") <> "" Then
                ' Unlike the destination zip, an empty requester zip is allowed. Only one or two
                ' characters are rejected; for example "1_" strips to "1" and fails.
                Ucl420107H02P01V01_Value_05_031.txtGoirai_kokyaku_zip.BeginInvoke(New MethodInvoker(AddressOf ShowZipDigitErrorAgain))
                Return False
            End If

            'START (20131126) フェーズ2-2　No.2 ローカライズ対応
            '2013/02/28 ADD-S
            Dim strGoiraiZip As String = Ucl420107H02P01V01_Value_05_031.txtGoirai_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", "")

            ' The JIS code is looked up from the stripped requester zip before any check-mode
            ' exit, so setGoiraiJisCd runs in both modes.
            Dim dtMru As DataTable = T021SortNo.FindByPrimaryKey(strGoiraiZip)
            If dtMru.Rows.Count() > 0 Then
                service.setGoiraiJisCd(dtMru.Rows(0).Item("JISCD").ToString())
            Else
                ' A zip without a sort-number row sets an empty JIS code, replacing any earlier
                ' one.
                service.setGoiraiJisCd(String.Empty)
            End If
            '2013/02/28 ADD-E
            'end (20131126) フェーズ2-2　No.2 ローカライズ対応

            With Ucl420107H02P01V01_Value_05_031
                '2013/02/25要望ヒアリングシート対応 項番13
                '「2.1.1 依頼主一時呼出し」の
                '　　　　画面．依頼主郵便番号が入力されていない場合、処理を行わない。
                If Me.m_IsCheckGroup = False _
                    AndAlso .txtGoirai_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", "").Length <> 7 Then
                Else
                    ' Reached for a seven-digit zip in normal mode, or for any zip in
                    ' consistency-check mode.
                    Dim dt As DataTable = T021PostalCodeList.SelectDataFromPostalCode(.txtGoirai_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", ""))
                    ' An empty stripped text is never reported, so an empty requester zip passes
                    ' the check-mode pass.
                    If dt.Rows.Count = 0 And .txtGoirai_kokyaku_zip.Text.Trim.Replace("-", "").Replace("_", "") <> String.Empty Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019216", "郵便番号"),
                                                "エラー",
                                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End If
            End With

            With Ucl420107H02P01V01_Value_05_031
                ' Here the check-mode exit comes before the date check, whereas the destination
                ' zip runs the date check first.
                If Me.m_IsCheckGroup Then
                    '整合性チェックの場合
                    Return True
                End If

                Dim Postal As New T021PostalCodeList.PostalRow
                'ハイフン、アンダースコアのみの場合は、変換を行わない。
                If strGoiraiZip = String.Empty Then
                    ' An empty requester zip still runs the date check before it is accepted.
                    If checkSoutatsuDate() = False Then Return False
                    Return True
                End If
                ' Same fill rule as the destination zip: the zip is normalised, and only enabled,
                ' empty fields are filled.
                Postal = JISUtility.ConvertZipToJis(.txtGoirai_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", ""))
                ' An empty PslNum leaves the typed zip unchanged.
                If Postal.PslNum <> String.Empty Then
                    .txtGoirai_kokyaku_zip.Text = Postal.PslNum
                End If
                If .txtGoirai_kokyaku_adr1.Enabled Then
                    If .txtGoirai_kokyaku_adr1.Text = String.Empty Then

                        ' Same join as for the destination: prefecture and city names with no
                        ' separator.
                        .txtGoirai_kokyaku_adr1.Text = Postal.AllPfcNme + Postal.D20CtyDivWadTwnVlgNme
                    End If
                End If
                If .txtGoirai_kokyaku_adr2.Enabled Then
                    If .txtGoirai_kokyaku_adr2.Text = String.Empty Then

                        ' Address 2 is filled only when it is enabled and empty.
                        .txtGoirai_kokyaku_adr2.Text = Postal.LclAdrNme
                    End If
                End If
                If .txtGoirai_kokyaku_adr3.Enabled Then
                    If .txtGoirai_kokyaku_adr3.Text = String.Empty Then
                        ' Address 3 follows the same rule.
                        .txtGoirai_kokyaku_adr3.Text = Postal.D62AzaChoumeNme
                    End If
                End If
                '>>Issue No.5678 Add Start Ver1.11
                'ご依頼主顧客名１が空欄の場合
                If .txtGoirai_kokyaku1_nm.Enabled Then
                    If .txtGoirai_kokyaku1_nm.Text = String.Empty Then
                        ' Name 1 gets LrgLotCliNme only when it is enabled and empty.
                        .txtGoirai_kokyaku1_nm.Text = Postal.LrgLotCliNme
                    End If
                End If
                'ご依頼主顧客名２が空欄の場合、スペースを表示する
                If .txtGoirai_kokyaku2_nm.Enabled Then
                    If .txtGoirai_kokyaku2_nm.Text = String.Empty Then
                        .txtGoirai_kokyaku2_nm.Text = String.Empty
                    End If
                End If
                '<<Issue No.5678 Add Start Ver1.11

                If checkSoutatsuDate() = False Then
                    ' The date check runs after the fields are filled, so those values stay on
                    ' screen even if the check fails.
                    Return False
                End If

                'システム制御マスタ取得
                Dim sysCtl As DataRow = T070SysControl.FindByPrimaryKey()
                '項番28
                '「1.3.2.システム制御マスタ 枚方局局番号」が取得できない場合
                '取得なしの場合のみ処理を行う。
                If sysCtl IsNot Nothing Then

                    'フォーカスの場所を指定する
                    If .txtGoirai_kokyaku1_nm.Text <> "" Or .txtGoirai_kokyaku2_nm.Text <> "" Then
                        ' Same cursor priority as the destination: name 2, name 1, address 3,
                        ' address 2, else address 1.
                        If .txtGoirai_kokyaku2_nm.Text <> "" Then
                            ServiceBase.SetCursor(.txtGoirai_kokyaku2_nm, 2)
                        Else
                            ServiceBase.SetCursor(.txtGoirai_kokyaku1_nm, 2)
                        End If
                        Return False
                    ElseIf .txtGoirai_kokyaku_adr3.Text <> "" Then
                        ServiceBase.SetCursor(.txtGoirai_kokyaku_adr3, 2)
                        Return False
                    ElseIf .txtGoirai_kokyaku_adr2.Text <> "" Then
                        ServiceBase.SetCursor(.txtGoirai_kokyaku_adr2, 2)
                        Return False
                    Else
                        ' With nothing filled, the cursor goes to address 1.
                        ServiceBase.SetCursor(.txtGoirai_kokyaku_adr1, 2)
                        Return False
                    End If

                End If
            End With


        ElseIf strId = Ucl420107H02P01V01_Value_05_031.txtGoirai_kokyaku_tel.Id Then

            ' Mirrors the destination phone branch for the requester, with field3, kind "1" and
            ' the requester fields.
            With Ucl420107H02P01V01_Value_05_031
                'システム制御マスタ取得
                Dim sysCtl As DataRow = T070SysControl.FindByPrimaryKey()
                '項番28
                '「1.3.2.システム制御マスタ 枚方局局番号」が取得できない場合
                '取得なしの場合のみ処理を行う。
                If sysCtl IsNot Nothing Then

                    'コンソール会員情報を取得
                    Dim memberRow As DataRow = T070MemberDic.GetCurrentComMemberInfo()
                    ' The member row is required here as in the other phone branches.
                    Dim telDicUseKbn As String = DBHelper.GetString(memberRow("tel_dic_use_kbn"))

                    ' Mirrors the destination phone branch, using field3 and kind "1".
                    If DBHelper.GetString(sysCtl.Item("field3")) = "1" And telDicUseKbn = "1" Then
                        'ご依頼主電話番号が入力されている場合
                        If .txtGoirai_kokyaku_tel.Text.Trim <> "" Then

                            '「1.2.4.1依頼主一時呼出し」「○電話番号からの検索」を行う
                            If MyBase.m_IsCheckGroup = True Then
                                ' In check mode no phone lookup runs and no cursor moves.
                                Return True
                            End If

                            ' The phone is stripped of brackets and hyphens before the kind "1"
                            ' search.
                            Dim dtKokyaku As DataTable = Entity.T070CliMst.GetKokyakuDataByTel(.txtGoirai_kokyaku_tel.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", ""), "1", Nothing)
                            If dtKokyaku.Rows.Count <= 0 Then
                                'TelCodeCALLを行う
                                If .txtGoirai_kokyaku_tel.Text.Trim <> String.Empty AndAlso Not m_IsCheckGroup Then
                                    'TelCodeCall用パラメータの生成
                                    Dim in_Rec As New TelCodeUtility.IN_REC_TYPE_AXS_STR
                                    Dim out_Rec As New TelCodeUtility.OUT_REC_TYPE_AXS_STR
                                    in_Rec.Telno = .txtGoirai_kokyaku_tel.Text.Trim.Replace("(", "").Replace(")", "").Replace("-", "")
                                    in_Rec.Tel_Eda = ""
                                    Dim iRet As Integer = TelCodeUtility.TELCDCALL(in_Rec, out_Rec)
                                    ' A hit overwrites zip, name 1, address 1 and address 2
                                    ' whatever they held.
                                    If iRet = 0 Then
                                        .txtGoirai_kokyaku_zip.Text = out_Rec.Post_No
                                        .txtGoirai_kokyaku1_nm.Text = out_Rec.Name_Kj
                                        .txtGoirai_kokyaku_adr1.Text = out_Rec.Adrs1_Kj
                                        .txtGoirai_kokyaku_adr2.Text = out_Rec.Adrs2_Kj
                                    Else
                                        ' A miss returns True before any focus move.
                                        Return True
                                    End If
                                End If
                            Else
                                'TelCodeCallを行わない
                                Dim drKokyaku As Entity.T070CliMst.ProductRow = Nothing
                                If dtKokyaku.Rows.Count > 0 Then
                                    drKokyaku = Entity.T070CliMst.ConvertDrToStructure(dtKokyaku.Rows(0))
                                    ' With several matches only the first row is applied.
                                    .SetKokyakuData(drKokyaku)
                                End If

                            End If


                            'フォーカスの場所を指定する
                            If DBHelper.GetString(sysCtl.Item("field4")) <> "1" Then
                                ' field4 other than "1" skips the remaining requester fields and
                                ' goes to article 1.
                                ServiceBase.SetCursor(Ucl420107H02P01V01_Value_061.txtKiji1_nm, 1)
                                Return False
                            End If

                            'フォーカスの場所を指定する
                            If .txtGoirai_kokyaku1_nm.Text <> "" Or .txtGoirai_kokyaku2_nm.Text <> "" Then
                                ' Otherwise the usual priority applies: name 2 first, then name 1,
                                ' address 3, address 2 and address 1.
                                If .txtGoirai_kokyaku2_nm.Text <> "" Then
                                    ServiceBase.SetCursor(.txtGoirai_kokyaku2_nm, 2)
                                Else
                                    ServiceBase.SetCursor(.txtGoirai_kokyaku1_nm, 2)
                                End If
                                Return False
                            ElseIf .txtGoirai_kokyaku_adr3.Text <> "" Then
                                ServiceBase.SetCursor(.txtGoirai_kokyaku_adr3, 2)
                                Return False
                            ElseIf .txtGoirai_kokyaku_adr2.Text <> "" Then
                                ServiceBase.SetCursor(.txtGoirai_kokyaku_adr2, 2)
                                Return False
                            Else
                                ServiceBase.SetCursor(.txtGoirai_kokyaku_adr1, 2)
                                Return False
                            End If

                        End If
                    End If
                End If
            End With


        ElseIf strId = Ucl420107H02P01V01_Value_01_021.txtHaisoyoteidd_ymd.Id Then


            '発送予定日
            If argControl.Id = Ucl420107H02P01V01_Value_01_021.txtHaisoyoteidd_ymd.Id And Ucl420107H02P01V01_Value_01_021.txtHaisoyoteidd_ymd.Text.Trim <> "" Then
                ' The setting row with keys "59" and "2" supplies CONSTANT01 (days back) and
                ' CONSTANT02 (days ahead) for the shipping date.
                Dim row As DataRow = T070SigStgMst.FindByPrimaryKey("59", "2")
                ' Without this setting row, no range check is made on the shipping date.
                If row IsNot Nothing Then
                    ' Both limits are read as whole days through GetInt.
                    Dim repArrivalDateLimitBack As Integer = DBHelper.GetInt(row("CONSTANT01"))
                    Dim repArrivalDateLimitFuture As Integer = DBHelper.GetInt(row("CONSTANT02"))
                    ' The outer test already excludes a blank text, so shipDate is always parsed
                    ' before it is compared.
                    Dim shipDate As DateTime
                    If Ucl420107H02P01V01_Value_01_021.txtHaisoyoteidd_ymd.Text.Trim <> String.Empty Then
                        With Ucl420107H02P01V01_Value_01_021
                            If .txtHaisoyoteidd_ymd.Text.Contains("/") Then
                                ' A slashed entry is converted from the Value as it stands.
                                shipDate = DBHelper.GetDateTime(.txtHaisoyoteidd_ymd.Value)
                            Else
                                ' A value typed without slashes is read as an eight-digit yyyyMMdd
                                ' number. The format inserts slashes after the fourth and sixth
                                ' digits before parsing.
                                shipDate = DBHelper.GetDateTime(DBHelper.GetInt(.txtHaisoyoteidd_ymd.Value).ToString("####/##/##"))
                            End If
                        End With
                    End If

                    ' The accepted window runs from CONSTANT01 days before now to CONSTANT02 days
                    ' after now. With 7 and 30, a shipping date 8 days back or 31 days ahead is
                    ' rejected. The lower bound is measured from midnight of the current date, and
                    ' the upper bound from the current date and time.
                    If shipDate < Date.Today.AddDays(-repArrivalDateLimitBack) Then
                        ' The message receives both limits, so the same text reports a date that
                        ' is too early or too late.
                        MessageBox.Show(MessageManger.GetMessage("E0742019046", repArrivalDateLimitBack.ToString, repArrivalDateLimitFuture.ToString),
                                                    "エラー",
                                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    ' With CONSTANT02 = 30, a date exactly 30 days ahead is at midnight, earlier
                    ' than Now plus 30 days, and is accepted.
                    If shipDate > Date.Now.AddDays(repArrivalDateLimitFuture) Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019046", repArrivalDateLimitBack.ToString, repArrivalDateLimitFuture.ToString),
                                        "エラー",
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End If

            End If

            If m_IsCheckGroup And argControl.Id <> Ucl420107H02P01V01_Value_01_021.txtHaisoyoteidd_ymd.Id Then
                Return True
            End If

            '総合帳票発行時、該当日付確認
            If checkSoutatsuDate() = False Then
                ' checkSoutatsuDate runs after the range check, whether or not the consistency
                ' check is active.
                Return False
            End If

        ElseIf strId = Ucl420107H02P01V01_Value_061.txtKiji1_nm.Id Then

        ElseIf strId = Ucl420107H02P01V01_Value_061.txtKiji2_nm.Id Then


        ElseIf strId = Ucl420107H02P01V01_Value_02_031.txtSongaiyosyo_amn.Id Then

            ' The compensation amount is required for security kind 2 and capped by a settings
            ' value.
            With Ucl420107H02P01V01_Value_02_031
                '(損害要償額入力チェック):[Issues No.4638]
                '書留セキュリティ種別２が選択され、損害要償額が空の場合はエラー
                If .rdoKakitome_security_sbt2.Checked And .txtSongaiyosyo_amn.Text.Trim = "" Then
                    ' With security kind 2 a blank amount is an error; the field's enabled state
                    ' is not tested.
                    Dim msg As String = MessageManger.GetMessage("E0742019030", "損害要償額")
                    MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                Else
                    '「1.3.2.システム制御マスタ」の
                    '項目．内容１が入力されている場合の処理
                    Dim row As DataRow = T070SigStgMst.FindByPrimaryKey("56", "2")
                    ' If the setting row is missing, the limit stays 0, and any amount above zero
                    ' is rejected.
                    Dim upperLimit As Decimal = 0
                    ' The cap is CONSTANT01 of the setting row with keys "56" and "2".
                    If row IsNot Nothing Then
                        upperLimit = DBHelper.GetDecimal(row("CONSTANT01"))
                    End If

                    ' The amount must not exceed the cap; with a cap of 500000, 500000 passes and
                    ' 500001 is rejected.
                    If DBHelper.GetDecimal(.txtSongaiyosyo_amn.Text) > upperLimit Then
                        Dim msg As String = MessageManger.GetMessage("E0742019218")
                        MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                End If

            End With


        ElseIf strId = Ucl420107H02P01V01_Value_08_021.txtHaitatsushitei_ymd.Id Then

            ' The delivery date is required only while the field is enabled; the text is compared
            ' without trimming.
            With Ucl420107H02P01V01_Value_08_021
                '配達指定日
                If .txtHaitatsushitei_ymd.Enabled AndAlso .txtHaitatsushitei_ymd.Text = String.Empty Then
                    Dim msg As String = MessageManger.GetMessage("E0742019001", "配達指定日")
                    MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                ' The date is parsed only when enabled and after the emptiness test, so an empty
                ' text never reaches the eight-digit conversion.
                If .txtHaitatsushitei_ymd.Enabled Then
                    Dim hDate As DateTime
                    With Ucl420107H02P01V01_Value_08_021
                        If .txtHaitatsushitei_ymd.Text.Contains("/") Then
                            hDate = DBHelper.GetDateTime(.txtHaitatsushitei_ymd.Value)
                        Else
                            ' An eight-digit entry is converted the same way as the shipping date,
                            ' by inserting slashes before parsing.
                            hDate = DBHelper.GetDateTime(DBHelper.GetInt(.txtHaitatsushitei_ymd.Value).ToString("####/##/##"))
                        End If
                    End With
                    '配達指定日<発送予定日
                    If Ucl420107H02P01V01_Value_01_021.txtHaisoyoteidd_ymd.Text.Trim <> String.Empty Then
                        ' With a blank shipping date no order check is made, and any parsed
                        ' delivery date passes.
                        Dim sDate As DateTime
                        With Ucl420107H02P01V01_Value_01_021
                            If .txtHaisoyoteidd_ymd.Text.Contains("/") Then
                                sDate = DBHelper.GetDateTime(.txtHaisoyoteidd_ymd.Value)
                            Else
                                ' The shipping date is parsed with the same two formats as the
                                ' delivery date.
                                sDate = DBHelper.GetDateTime(DBHelper.GetInt(.txtHaisoyoteidd_ymd.Value).ToString("####/##/##"))
                            End If
                        End With

                        ' The same day as the shipping date is allowed; only an earlier delivery
                        ' date is rejected.
                        If hDate < sDate Then
                            ' The delivery and shipping item names fill the message, delivery
                            ' first.
                            Dim msg As String = MessageManger.GetMessage("E0742019205", "配達指定日", "発送予定日")
                            MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If

                End If

            End With

            '配達指定時間帯
        ElseIf strId = Ucl420107H02P01V01_Value_08_021.cmbHaitatsushitei_zon_kbn.Id Then

            With Ucl420107H02P01V01_Value_08_021
                ' SelectedIndex -1 means no time slot is chosen; this is an error only while the
                ' list is enabled.
                If .cmbHaitatsushitei_zon_kbn.Enabled AndAlso .cmbHaitatsushitei_zon_kbn.SelectedIndex = -1 Then
                    ' This message key is the same one the submit uses for an unselected first
                    ' choice of the designated place.
                    Dim msg As String = MessageManger.GetMessage("E0742019009", "配達指定時間帯")
                    MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            End With

        End If

        ' Controls without a branch, and branches that fall through, are accepted.
        Return True

    End Function

#End Region

End Class
