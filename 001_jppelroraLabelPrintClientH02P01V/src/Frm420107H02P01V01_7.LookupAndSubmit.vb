' Event handlers and the submit flow for the shipment-schedule entry form, which share the form's
' service object and its panels named Ucl420107H02P01V01_Value_*. Picking an entry in
' cmbKuko_delvrydaynumutlmapIds fills the delivery address fields. Choosing a radio button or
' print number updates the size, the print-number combo and the lblBiz32 label, in that order. The
' lookup buttons open dialogs and copy the chosen record into a panel, then place the cursor
' according to a system-control flag. btnSubmit_Click runs every check before saving, guards
' against re-entry with SubKanshiMsgForm.ExecuteExists, and always releases the lock and the guard
' in its Finally block.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports Byd.Connection

Imports System.Text

Partial Public Class Frm420107H02P01V01_7
    Inherits BaseEntryForm
    Implements IEntryForm

    '内部変数

#Region "エラーチェック"
    ''' <summary>
    ''' 荷姿連携データ設定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmbKuko_delvrydaynumutlmapIds_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Filled only when a non-header entry is selected; it stays Nothing when only the clearing
        ' branch runs.
        Dim iRow As DataRow = Nothing
        Dim addressInfo As T021PostalCodeList.PostalRow = New T021PostalCodeList.PostalRow()
        Dim todokekokyaku_adr As String = String.Empty

        '初期値をセット
        With Ucl420107H02P01V01_Value_041
            Dim sb As LpcStringBuilder
            ' A SelectedIndex of -1 (nothing selected) leaves every field untouched. Index 0 still
            ' clears the address fields and resets the mail options below, but it loads no
            ' address.
            If Ucl420107H02P01V01_Value_131.cmbKuko_delvrydaynumutlmapIds.SelectedIndex >= 0 Then
                .txtTodoke_kokyaku_key_cd.Text = String.Empty
                .txtTodoke_kokyaku_tel.Text = String.Empty
                .txtTodoke_kokyaku_zip.Text = String.Empty
                .txtTodoke_kokyaku_adr1.Text = String.Empty
                .txtTodoke_kokyaku_adr2.Text = String.Empty
                .txtTodoke_kokyaku_adr3.Text = String.Empty

                ' The check skips index 0, so that entry works as a clear-only choice. `And`
                ' evaluates both operands, but neither has side effects.
                If Ucl420107H02P01V01_Value_131.cmbKuko_delvrydaynumutlmapIds.SelectedItem IsNot Nothing And _
                    Ucl420107H02P01V01_Value_131.cmbKuko_delvrydaynumutlmapIds.SelectedIndex > 0 Then

                    Dim iDataRowView As DataRowView = CType(Ucl420107H02P01V01_Value_131.cmbKuko_delvrydaynumutlmapIds.SelectedItem, DataRowView)
                    iRow = iDataRowView.Row

                    ' 郵便番号
                    If Not iRow Is Nothing Then
                        ' The displayed postal code is trimmed, but the untrimmed value is what
                        ' gets passed to ConvertZipToJis on the next line.
                        .txtTodoke_kokyaku_zip.Text = DBHelper.GetString(iRow.Item("AirPrtPslNum")).Trim
                        addressInfo = JISUtility.ConvertZipToJis(DBHelper.GetString(iRow.Item("AirPrtPslNum")))
                        ' The address joins the prefecture, city, town and chome names from the
                        ' postal lookup, then a full-width space (U+3000), then the row's
                        ' AirPrtLggAcePleNme text.
                        todokekokyaku_adr = addressInfo.AllPfcNme & addressInfo.D20CtyDivWadTwnVlgNme & addressInfo.LclAdrNme & addressInfo.D62AzaChoumeNme & ChrW(12288) & DBHelper.GetString(iRow.Item("AirPrtLggAcePleNme"))
                        ' The builder's encoding decides how substringB counts the byte offsets
                        ' used for the three-way split below.
                        sb = New LpcStringBuilder(Encoding.Unicode)
                        sb.Append(todokekokyaku_adr)
                        '住所1に設定する
                        .txtTodoke_kokyaku_adr1.Text = sb.substringB(0, 50)
                        ' The address is split into 50-unit blocks by the length from
                        ' Core.LpcLengthB. For example, a length of 120 fills adr1 with units
                        ' 0–49, adr2 with 50–99 and adr3 with the last 20. Because the test is
                        ' strict, a length of exactly 50 leaves adr2 and adr3 empty, and anything
                        ' beyond 150 is dropped.
                        If Core.LpcLengthB(todokekokyaku_adr) > 50 Then
                            .txtTodoke_kokyaku_adr2.Text = sb.substringB(50, 50)
                        End If
                        If Core.LpcLengthB(todokekokyaku_adr) > 100 Then
                            .txtTodoke_kokyaku_adr3.Text = sb.substringB(100, 50)
                        End If
                    End If
                End If

                ' The mail address and the post-office-hold options reset to their defaults for
                ' every selection at index 0 or above, whether or not an address was loaded.
                .txtTodoke_mail1_adr.Text = String.Empty
                .chkTodoke_kyokudome_kbn.Checked = False
                .txtTodoke_kyokudome_zip.Text = String.Empty
                .rdoTodoke_kyokudomemail_kbn0.Checked = True
                .rdoTodoke_haitatsumail_kbn0.Checked = True
                .rdoTodoke_saihaitatsumail_kbn0.Checked = True
            End If

        End With
    End Sub

#End Region

#Region "個別イベント"

    ''' <summary>
    ''' 種類
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub SetPrintNoControl(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The sender is converted implicitly to IControlEx. Only its Id is used, to tell the three
        ' rdoHorei_sbt buttons apart from the other controls that share this handler.
        Dim senderControl As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.IControlEx = sender

        ' ラジオボタン全体へのイベントコントロールで発生してしまうため
        ' 発生したコントロールが傘下のどのラジオボタンなのかを判別して、
        ' 処理を行う。

        If senderControl.Id = Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.Id _
        OrElse senderControl.Id = Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.Id _
        OrElse senderControl.Id = Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Id Then

            ' Each packaging choice fixes the size code: sbt1 gives "02", sbt2 gives "03", and
            ' anything else gives "01". The kakitome security panel is enabled except for sbt2.
            If Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.Value = True Then

                '着きめ業務が使用可能で、荷姿の内、宅配袋を選択した場合、サイズは「2：ヨコ30×タテ40ｃｍ」となり、選択できない。
                Call Ucl420107H02P01V01_Value_07_021.setSize("02")

                With Ucl420107H02P01V01_Value_02_021
                    .pnlKakitome_security_sbt.Enabled = True
                    .lblKakitome_security_sbt.Enabled = True
                End With

            ElseIf Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Value = True Then

                '着きめ業務が使用可能で、レターパックを選択した場合、サイズは「3：ヨコ34×タテ24ｃｍ」となり、選択できない。
                'また、追跡サービス「メール通知（着きめ）」を選択できなくなり、「Web・紙面確認在」に表示される
                'ことはなくなる。
                Call Ucl420107H02P01V01_Value_07_021.setSize("03")

                With Ucl420107H02P01V01_Value_02_021
                    .pnlKakitome_security_sbt.Enabled = False
                    .lblKakitome_security_sbt.Enabled = False
                    ' For sbt2 the panel is disabled, so the selection is forced back to option 0
                    ' to keep a value that can no longer be changed from being submitted.
                    .rdoKakitome_security_sbt0.Checked = True
                End With
            Else

                '着きめ業務が使用可能で、その他を選択した場合、サイズは「1:ヨコ25×タテ14ｃｍ」となり、選択できない。
                Call Ucl420107H02P01V01_Value_07_021.setSize("01")

                With Ucl420107H02P01V01_Value_02_021
                    .pnlKakitome_security_sbt.Enabled = True
                    .lblKakitome_security_sbt.Enabled = True
                End With
            End If
        End If

        ' The code from here on runs for every sender, not only the three radio buttons, so the
        ' print-number combo and its dependent labels are refreshed on each call.
        printNoSourceChangeFlg = True
        Dim printNoList As New T070DpcPlnTrxHer.T070DpcPlnTrxData

        ' The data fetched here feeds three things in turn: the combo's items, the sender-office
        ' name, and through SetBiz32 the label built from service.PrintNoData.
        printNoList = service.GetDataForPrintNo()

        service.SetPrintNoControl(printNoList, Ucl420107H02P01V01_Value_02_021.cmbPrint_no)

        With Ucl420107H02P01V01_Value_05_021
            .lblSashidashiten_nm.Text = ServiceBase.GetSashidashiten(printNoList, .SashidashiZip)
        End With

        ' This must run after cmbPrint_no has been repopulated, because SetBiz32 reads the combo's
        ' SelectedValue.
        SetBiz32()
    End Sub

    ''' <summary>
    ''' 宛名印刷用[Biz.32]に項目を設定する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetBiz32()

        ' All four codes start empty, so a missing PrintNoData, an unselected combo or a print
        ' number with no matching row produces an empty label.
        Dim EntCod As String = String.Empty
        Dim BesCod As String = String.Empty
        Dim Dep001Cod As String = String.Empty
        Dim Dep002Cod As String = String.Empty

        '指定された出力者の顧客情報を参照
        If service.PrintNoData IsNot Nothing AndAlso Ucl420107H02P01V01_Value_02_021.cmbPrint_no.SelectedValue IsNot Nothing Then
            ' The rows are filtered by the selected print number, and only the first match is
            ' used.
            Dim rows() As DataRow = service.PrintNoData.Select("comprint_no = '" & Ucl420107H02P01V01_Value_02_021.cmbPrint_no.SelectedValue.ToString() & "'")
            If rows.Length > 0 Then
                EntCod = Core.ReplaceNullValueAsString(rows(0)("EntCod"), String.Empty)
                BesCod = Core.ReplaceNullValueAsString(rows(0)("BesCod"), String.Empty)
                Dep001Cod = Core.ReplaceNullValueAsString(rows(0)("Dep001Cod"), String.Empty)
                Dep002Cod = Core.ReplaceNullValueAsString(rows(0)("Dep002Cod"), String.Empty)
            End If
        End If

        'データ設定
        If EntCod.Equals(String.Empty) Then
            Ucl420107H02P01V01_Value_121.lblBiz32.Text = String.Empty
        Else
            Ucl420107H02P01V01_Value_121.lblBiz32.Text = EntCod & "-" & BesCod & "-" & Dep001Cod & "-" & Dep002Cod
        End If

    End Sub

#End Region

#Region "共通イベント定義（主に下部ボタン）"

#Region "商品入力コードサブフォーム起動"
    ''' <summary>
    ''' 商品入力コード
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSetshohin_cd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' TypeB selects which kind of list this dialog offers. The result is read from RecodeData
        ' only after the user clicks OK.
        Dim nameSelForm As New SubNameSelForm(SubNameSelForm.DIALOG_TYPE.TypeB)

        Dim shohinTable As DataTable
        Dim dr As DataRow


        With Ucl420107H02P01V01_Value_151
            If nameSelForm.ShowDialog() = DialogResult.OK Then

                .txtSetshohin_cd.Text = nameSelForm.RecodeData.code
                .lblSetshohin_nm.Text = nameSelForm.RecodeData.name

                ' The product grid's view is switched off before its DataSource is replaced
                ' further down.
                Ucl420107H02P01V01_Value_171.SetView(False)

                '商品グリッドに商品情報を設定する
                shohinTable = T070GrpPdtMst.GetSetShohinData(.txtSetshohin_cd.Text)

                ' Rows with a blank tax rate class take the code_no from the first row of the
                ' sorted "消費税率区分" code list. That list is fetched again for every blank row.
                For Each dr In shohinTable.Rows
                    If DBHelper.GetString(dr("tax_rate_kbn")).Trim() = "" Then
                        dr("tax_rate_kbn") = DBHelper.GetString(T070CodMst.GetCodeListSort("消費税率区分").Rows(0).Item("code_no")).Trim()
                    End If
                Next
                Ucl420107H02P01V01_Value_171.frgGrid.DataSource = shohinTable
            End If
            ' SetView runs even when the dialog is cancelled, so the panel's display is refreshed
            ' either way.
            .SetView()
        End With
        ' The dialog is disposed after its RecodeData has been read, on both the OK and the cancel
        ' paths.
        nameSelForm.Dispose()
    End Sub
#End Region

#Region "お届け先グループコードサブフォーム起動"
    ''' <summary>
    ''' お届け先グループコード
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnTodoke_group_cd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        '共通（コントロールの参照）
        With Ucl420107H02P01V01_Value_141
            ' サブフォーム
            Dim nameSelForm As New SubNameSelForm(SubNameSelForm.DIALOG_TYPE.TypeA)

            ' On OK the group code and name are copied and the delivery inputs become read-only.
            ' The warning then tells the user that no fare calculation is done while a group code
            ' is set.
            If nameSelForm.ShowDialog() = DialogResult.OK Then

                .txtTodoke_group_cd.Text = nameSelForm.RecodeData.code
                .lblTodoke_group_nm.Text = nameSelForm.RecodeData.name

                ' お届け先入力を読み取り専用にする
                Ucl420107H02P01V01_Value_041.SetControls(False)

                ' お届け先グループコード入力時は運賃計算しないように、メッセージを表示する。
                MessageBox.Show("お届け先グループコード入力時は運賃計算できません。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            nameSelForm.Dispose()
        End With
    End Sub
#End Region

#Region "顧客読込　お届け先"
    ''' <summary>
    ''' お届け先
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnTodoke_kokyaku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' 顧客情報モニター起動
        Dim kokyakuForm As New SubCliMstForm(CType("2", String))

        ' 選択された顧客情報
        Dim pcode As New T070CliMst.ProductRow

        ' The argument "2" given to SubCliMstForm marks this as the delivery-customer lookup.
        ' showSubDialog fills pcode, and pcode is used only when OK is returned.
        If kokyakuForm.showSubDialog(pcode) = System.Windows.Forms.DialogResult.OK Then
            ' 顧客読込　お届け先
            Ucl420107H02P01V01_Value_041.SetKokyakuData(pcode)
            ' The record's kiji1 and kiji2 are passed to the service, as in the requester lookup.
            ' The collection-customer lookup below does not pass them.
            service.SetKiji(pcode.kiji1, pcode.kiji2)


            ' システム制御マスタ検索
            Dim dr As DataRow
            ' Cursor placement depends on field7 of the system-control row. If no row is found,
            ' the cursor stays where it is.
            dr = T070SysControl.FindByPrimaryKey()

            If dr IsNot Nothing Then
                ' When field7 is anything other than "1", focus moves to the requester customer
                ' code with mode 1. When it is "1", focus stays in the delivery panel on its phone
                ' field with mode 2.
                If Not DBHelper.GetString(dr("field7")) = "1" Then

                    ' 依頼人Cカーソル移動
                    '１－１８１　修正　依頼人C
                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_key_cd, 1)

                Else

                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_tel, 2)

                End If
            End If

        End If
    End Sub
#End Region

#Region "顧客読込　依頼人"
    ''' <summary>
    ''' 依頼人Cボタン押下時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnGoirai_kokyaku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' 顧客情報モニター起動
        Dim moniterForm As New SubCliMstForm(CType("1", String))

        ' 選択された顧客情報
        Dim pcode As New T070CliMst.ProductRow

        ' The requester lookup ("1") follows the same pattern as the delivery lookup, except that
        ' it checks field4.
        If moniterForm.showSubDialog(pcode) = System.Windows.Forms.DialogResult.OK Then

            ' 顧客読込　依頼人
            Ucl420107H02P01V01_Value_05_021.SetKokyakuData(pcode)
            service.SetKiji(pcode.kiji1, pcode.kiji2)
            ' システム制御マスタ検索
            Dim dr As DataRow
            dr = T070SysControl.FindByPrimaryKey()

            If dr IsNot Nothing Then
                ' When field4 is not "1", the cursor moves on to the set-product code. When it is
                ' "1", the cursor goes to the requester's phone field.
                If Not DBHelper.GetString(dr("field4")) = "1" Then

                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_151.txtSetshohin_cd, 1)
                Else

                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_tel, 2)
                End If

            End If
        End If


    End Sub
#End Region

#Region "顧客読込（入力済データ）"
    ''' <summary>
    ''' The lookup with mode "3" fills the collection-customer panel. Unlike the other two lookups,
    ''' it does not call SetKiji.
    ''' </summary>
    Private Sub btnkokyaku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' 顧客情報モニター起動
        Dim moniterForm As New SubCliMstForm(CType("3", String))

        ' 選択された顧客情報
        Dim pcode As New T070CliMst.ProductRow
        Dim dr As DataRow
        If moniterForm.showSubDialog(pcode) = System.Windows.Forms.DialogResult.OK Then

            Ucl420107H02P01V01_Value_121.SetKokyakuData(pcode)

            ' システム制御マスタ検索
            dr = T070SysControl.FindByPrimaryKey()

            If dr IsNot Nothing Then
                ' When field10 is not "1", the cursor jumps to the scheduled delivery date field.
                ' Otherwise it stays on the collection customer's phone field.
                If Not DBHelper.GetString(dr("field10")) = "1" Then

                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd, 1)

                Else

                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_tel, 2)

                End If
            End If
        End If
    End Sub
#End Region

#End Region

#Region "一括変換区分用のイベント"
    ''' <summary>
    ''' Reloads the current template data from the service and redraws the Value_07_021 panel from
    ''' it.
    ''' </summary>
    Public Sub SetHikikaekin_syuyaku_kbn(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim temaplateData As New T070DpcPlnTrxHer.T070DpcPlnTrxData()

        temaplateData = service.GetTemplateData()

        Ucl420107H02P01V01_Value_07_021.SetView(temaplateData)

    End Sub

    ''' <summary>
    ''' Reloads the template data the same way as above but redraws the Value_031 panel instead.
    ''' </summary>
    Public Sub SetHikikaekin_syuyaku_kbn1(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim temaplateData As New T070DpcPlnTrxHer.T070DpcPlnTrxData()

        temaplateData = service.GetTemplateData()

        Ucl420107H02P01V01_Value_031.SetView(temaplateData)
    End Sub
#End Region

#Region "依頼人集荷先同一情報チェックボックスチェック時"

    ''' <summary>
    ''' Checking the box copies the eight collection-customer fields into the requester fields once
    ''' and locks the requester inputs. Later edits to the collection fields are not copied by this
    ''' handler. Unchecking unlocks the inputs but keeps the copied values.
    ''' </summary>
    Private Sub chkGoirai_syuka_doitsu_kbn1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        With Ucl420107H02P01V01_Value_05_021
            If .chkGoirai_syuka_doitsu_kbn1.Checked Then
                ' 入力制御
                Call .SetControlEnableForSyuka(False)

                ' 依頼人C
                .txtGoirai_kokyaku_key_cd.Text = Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_key_cd.Text
                .txtGoirai_kokyaku_tel.Text = Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_tel.Text
                .txtGoirai_kokyaku_zip.Text = Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_zip.Text
                .txtGoirai_kokyaku_adr1.Text = Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_adr1.Text
                .txtGoirai_kokyaku_adr2.Text = Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_adr2.Text
                .txtGoirai_kokyaku_adr3.Text = Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_adr3.Text
                .txtGoirai_kokyaku1_nm.Text = Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku1_nm.Text
                .txtGoirai_kokyaku2_nm.Text = Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku2_nm.Text
            Else
                ' 入力制御
                Call .SetControlEnableForSyuka(True)
            End If
        End With
    End Sub

#End Region

#Region "登録ボタン押下時"
    ''' <summary>
    ''' The checks run in a fixed order: summary number, master data, cash-on-delivery consistency,
    ''' collection address, delivery address, then fare calculation. The first one that fails shows
    ''' its own message or moves focus and ends the submit before any lock or save happens.
    ''' </summary>
    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        Dim templateData As New T070DpcPlnTrxHer.T070DpcPlnTrxData()
        templateData = service.GetTemplateData()

        ' The Value_031 view is redrawn from the same template data that the checks below read.
        Ucl420107H02P01V01_Value_031.SetView(templateData)

        '------------------------------------------------------------------------------------------------
        ' チェック処理
        '------------------------------------------------------------------------------------------------
        If Not Core.ReplaceNullValueAsString(templateData.Head.syuyaku_kanri_no, String.Empty).Equals(String.Empty) Then

            '明細有り場合、エラーメッセージ表示
            MessageBox.Show(MessageManger.GetMessage("E0742019061"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' A non-empty syuyaku_kanri_no means the record already has details, and it cannot be
            ' saved from this form.
            Exit Sub

        End If

        'マスタ存在チェック
        If Not Me.CheckGroup() Then
            Exit Sub
        End If

        ' When daibiki_sbt is "1", daibiki_matome_kbn must be "2". Any other value is rejected.
        If templateData.Head.daibiki_sbt.Equals("1") AndAlso Not templateData.Head.daibiki_matome_kbn.Equals("2") Then
            MessageBox.Show(MessageManger.GetMessage("E0742019084"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The validation method shows its own message, so this code only moves focus to the zip
        ' field that failed.
        If Not IsAvailableSyukaAddress(templateData) Then
            'there is handled in address validation method.
            Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_zip.Focus()
            Exit Sub
        End If

        If Not IsAvailableTodokeAddress(templateData) Then
            Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.Focus()
            Exit Sub
        End If

        ' The fare is recalculated after all validation passes and before the save.
        Call Me.CalculateUnchin()

        ' ExecuteExists acts as a single-run guard. It is set before the Try block, so every path
        ' after this point clears it in Finally, including the early Exit Sub when the lock fails.
        If SubKanshiMsgForm.ExecuteExists Then
            ''１－１１８７    ↑ダイアログロックフラグ↑
            MessageBox.Show(MessageManger.GetMessage("E0742019093"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            SubKanshiMsgForm.ExecuteExists = True
        End If
        Try
            ' Only update mode (2) locks the record, keyed on kanri_no. Insert mode (1) saves
            ' without locking.
            If Me.ProcessMode = 2 Then

                Dim errMsg As String = String.Empty

                If Not T070XclCtl.LockRec("420107H02P01V01", "07", "2", templateData.Head.kanri_no, templateData.Head.kanri_no, errMsg) Then
                    MessageBox.Show(errMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

            End If

            Dim blResult As Boolean = False

            ' When confirmation is turned off, the save goes ahead without asking. When it is on,
            ' a ProcessMode other than 1 or 2 leaves blResult False and nothing is saved.
            If SystemContext.AllowConfirmMsg Then
                Select Case Me.ProcessMode
                    Case 1  'insert
                        blResult = MessageBox.Show(MessageManger.GetMessage("I0742010009", "発送予定入力データ"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK
                    Case 2  ' 更新処理
                        blResult = MessageBox.Show(MessageManger.GetMessage("I0742010010", "発送予定入力データ"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK

                End Select
            Else
                blResult = True
            End If

            If blResult Then
                Dim bOk As Boolean = False
                Select Case Me.ProcessMode
                    Case 1  'insert
                        bOk = service.InsertData()
                    Case 2
                        bOk = service.UpdateData()

                End Select
                If bOk Then
                    MessageBox.Show(MessageManger.GetMessage("I0742010013", "発送予定入力データ"), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' The Login parameter in insert mode resets the form for the next entry.
                    ' LoginAndClose closes the form after a successful save instead.
                    If btnSubmit.Parameter = DBHelper.GetString(ButtonParameter.Login) Then
                        If Me.ProcessMode = 1 Then
                            ' service.InitFlg is True only while ClearControlsValue runs and is
                            ' reset straight after it.
                            service.InitFlg = True
                            Call MyBase.ClearControlsValue()
                            service.InitFlg = False
                            service.ClearLoginView()
                            fnc.SetControlStatus(Me.ProcessMode)

                            ' The group is reset to 1 before SetGroupStatus applies it, so input
                            ' starts again from the first group.
                            NowGroup = 1
                            fnc.SetGroupStatus(NowGroup)
                            service.ClearHeadData(Me)
                            ' テンプレートコンボ再取得
                            Dim dtTemplate As DataTable = T070DTplpcPlnTrxHer.GetTemplateList("2", "07")
                            cmbTemplate.DataSource = dtTemplate
                            If dtTemplate.Rows.Count > 0 Then
                                service.InitializeDefaultTemplateNo(cmbTemplate, "07", String.Empty)
                            End If
                            Me.ScrollToControl(Ucl420107H02P01V01_Value_01_011)

                            'デフォルト表示対象テンプレートNoの設定
                            Dim tempNo As String = String.Empty
                            service.InitializeDefaultTemplateNo(cmbTemplate, "07", tempNo)
                            'デフォルト表示対象テンプレートが存在する場合は、初期値をセットしてカーソルを既定の位置にセット
                            If Not String.IsNullOrEmpty(tempNo) Then
                                Me.SetDefaultDetailData()
                                fnc.SetShitenRennkeiDisp()

                                Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.SetFocus()

                            End If
                        End If
                    End If
                    If btnSubmit.Parameter = DBHelper.GetString(ButtonParameter.LoginAndClose) Then
                        Me.Close()
                    End If

                End If
            End If

        Catch ex As Exception
            ' The exception is rethrown to the caller, but the Finally block below still runs
            ' first.
            Throw ex
        Finally
            ' The guard is cleared and UnLockRec is called on every exit from the Try block,
            ' including the insert path where no lock was taken. If the unlock fails, its error
            ' message is shown.
            SubKanshiMsgForm.ExecuteExists = False

            Dim errMsg As String = String.Empty

            Dim bOk As Boolean = T070XclCtl.UnLockRec("420107H02P01V01", "07", errMsg)

            If Not bOk Then
                MessageBox.Show(errMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Sub

#End Region

End Class
