' Builds the freight-calculation parameter object for this label entry form and handles several of
' its control events. CreateUnchinParameter first fills blank identity fields on data.Head from
' SystemContext. It then looks up the cash-on-delivery category and organization codes through
' BizCommon, resolves the destination JIS code, and turns radio buttons, combos and text boxes
' into string codes on a YuPackUnchinParameter. The event handlers send control changes to
' CheckItem, checkSoutatsuDate or the shared service object. That service object also caches the
' print-label configuration table between calls.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Biz
Imports Byd.Connection
Imports System.Globalization

Partial Public Class Frm420107H02P01V01_3
    Inherits BaseEntryForm
    Implements IEntryForm

#Region "運賃パラメータ作成処理(IEntryForm実装)"

    ''' <summary>
    ''' Returns a new YuPackUnchinParameter. It also writes back into data.Head, so the caller's
    ''' data keeps any identity values filled here and any over_25kg_kbn change.
    ''' </summary>
    Friend Overridable Function CreateUnchinParameter(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData) As IUnchinParameter Implements IEntryForm.CreateUnchinParameter
        Dim param As New YuPackUnchinParameter

        'データがない場合はデータを取得
        If Core.ReplaceNullValueAsString(data.Head.com_member_id, "").Trim() = "" Then
            data.Head.com_member_id = SystemContext.ComMemberID
        End If
        If Core.ReplaceNullValueAsString(data.Head.com_pc_id, "").Trim() = "" Then
            data.Head.com_pc_id = SystemContext.ComPcID
        End If
        If Core.ReplaceNullValueAsString(data.Head.login_user_id, "").Trim() = "" Then
            data.Head.login_user_id = SystemContext.LoginUserID
        End If
        ' This changes only data.Head. The parameter's own over_25kg_kbn is always set to "0"
        ' further down, whatever this flag is.
        If Core.ReplaceNullValueAsString(data.Head.field_yobi05, "").Trim() = "1" Then
            data.Head.over_25kg_kbn = "2"
        End If
        Dim tstTable As DataTable
        Dim Tbm As New DataTable
        Dim tmpDataRow As DataRow = Nothing
        Dim objDataTable As New DataTable
        ' These variables are filled by GetDaibikiKbnStandard. They are reused, and overwritten,
        ' by the second call in the cash-on-delivery section.
        Dim strDaibikiKbn As String = String.Empty
        '代引区分チェック
        If Not BizCommon.GetDaibikiKbnStandard(data, tmpDataRow, objDataTable, strDaibikiKbn, BizCommon.GETKIND.tsujo) Then
            ' When the category lookup fails, the product code, all four organization codes and
            ' the sender prefecture and city codes are set to empty strings.
            param.kamotsushohin_cd = ""
            param.EntCod = ""
            param.BEsCod = ""
            param.Dep001Cod = ""
            param.Dep002Cod = ""
            param.sashidashi_ken_jis = String.Empty
            param.sashidashi_shiku_jis = String.Empty
        Else
            '貨物商品コード
            param.kamotsushohin_cd = tmpDataRow("kamotsu_shohin_cd").ToString
            '取得した組織コード①・②・③を設定する
            param.EntCod = objDataTable.Rows(0)("fpd_ent_cod").ToString
            param.BEsCod = objDataTable.Rows(0)("fpd_bes_cod").ToString
            param.Dep001Cod = objDataTable.Rows(0)("fpd_dep001_cod").ToString
            param.Dep002Cod = objDataTable.Rows(0)("fpd_dep002_cod").ToString
            Dim ShuOffice As New T021Office
            ' The office is looked up by the two fd_ codes from the first row of the category
            ' result. Only the first office row supplies the sender prefecture and city codes.
            Dim SelectOfficeData As DataTable = ShuOffice.GetT021OfficeData(objDataTable.Rows(0)("fd_LbrCorCod").ToString(), objDataTable.Rows(0)("fd_LbrOBsCod").ToString())
            If SelectOfficeData.Rows.Count > 0 Then 'データ0件の場合、住所は空白にする。
                param.sashidashi_ken_jis = SelectOfficeData.Rows(0)("AllPfcCod").ToString()
                param.sashidashi_shiku_jis = SelectOfficeData.Rows(0)("CtyDivWadTwnVlgCod").ToString()
            Else
                param.sashidashi_ken_jis = String.Empty
                param.sashidashi_shiku_jis = String.Empty
            End If
        End If
        '配送予定日
        param.hassou_ymd = Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Text.Trim().Replace("/", String.Empty)

        '届け先JIS
        Dim todoke_JIS_cd As String = String.Empty
        SearchJisBridge.ShrJIS_GetJis(Core.ReplaceNullValueAsString(data.Head.todoke_kokyaku_tel, ""),
                                            Core.ReplaceNullValueAsString(data.Head.todoke_kokyaku_adr1, ""),
                                            Core.ReplaceNullValueAsString(data.Head.todoke_kokyaku_adr2, ""),
                                            Core.ReplaceNullValueAsString(data.Head.todoke_kokyaku_adr3, ""),
                                            todoke_JIS_cd)

        ' Only an 11-character code that is not all zeros is accepted, and its first 8 characters
        ' are kept. For example, "12345678901" becomes "12345678". A null, short or all-zero
        ' result gives an empty string.
        If (Not String.IsNullOrEmpty(todoke_JIS_cd)) AndAlso todoke_JIS_cd <> "00000000000" AndAlso todoke_JIS_cd.Length = 11 Then
            param.todoke_jis_cd = todoke_JIS_cd.Substring(0, 8)
        Else
            param.todoke_jis_cd = String.Empty
        End If

        '元払・着払指定
        param.motochaku_sbt = data.Head.motochaku_sbt
        ' The radio buttons override the value taken from data.Head. Cash on delivery is sent as
        ' "0", the same as prepaid. If no button is checked, the data.Head value stays.
        If Ucl420107H02P01V01_Value_02_021.rdoMoto_sbt.Checked = True Then
            param.motochaku_sbt = "0"
        ElseIf Ucl420107H02P01V01_Value_02_021.rdoChaku_sbt.Checked = True Then
            param.motochaku_sbt = "1"
        ElseIf Ucl420107H02P01V01_Value_02_021.rdoDaibiki_sbt.Checked = True Then
            param.motochaku_sbt = "0"
        End If

        '往復指定
        param.oufuku_sbt = "0"
        ' The return-trip date text decides two things: oufuku_sbt here, and yupack_oufukuwari_kbn
        ' later through retDate.
        Dim txtDate As String = Ucl420107H02P01V01_Value_131.txtFukurosyuka_ymd.Text.Trim()
        Dim retDate As Date? = Nothing
        Dim resultDate As Date = DateTime.Now
        ' Only the exact forms yyyyMMdd or yyyy/MM/dd parse. For example, "20240105" or
        ' "2024/01/05" gives "1", while empty or malformed text keeps "0" and leaves retDate
        ' Nothing.
        If DateTime.TryParseExact(txtDate, {"yyyyMMdd", "yyyy/MM/dd"}, CultureInfo.CurrentCulture, DateTimeStyles.AssumeLocal, resultDate) Then
            param.oufuku_sbt = "1"
            retDate = resultDate
        End If

        '代引指定・不在時処理
        If Ucl420107H02P01V01_Value_02_021.rdoDaibiki_sbt.Checked = True Then
            '代引区分チェック
            If Not BizCommon.GetDaibikiKbnStandard(data, tmpDataRow, objDataTable, strDaibikiKbn, BizCommon.GETKIND.daibikiNaraTtuduke) Then
                ' If the second lookup fails, both flags stay empty strings. Because neither then
                ' equals "0", the amount fields below are still parsed from their text boxes.
                param.daibiki_sbt = ""
                param.tudodai_sbt = ""
            Else
                ' Category "2" means cash on delivery (daibiki "1", tudodai "0"). Any other
                ' category means collect (daibiki "0", tudodai "1").
                If strDaibikiKbn = "2" Then
                    '代引
                    param.daibiki_sbt = "1"
                    param.tudodai_sbt = "0"
                    If Not data.Head.print_no.Equals(String.Empty) Then
                        '印字予定日
                        If service.m_PrtLblCnfMstData Is Nothing Then
                            ' The configuration table is loaded once and kept on the service.
                            ' Later calls filter the cached copy rather than reloading it.
                            service.m_PrtLblCnfMstData = T070PrtLblCnfMst.GetPrintNoData(data, String.Empty)
                        End If
                        ' Single quotes in the print number are doubled so the DataTable.Select
                        ' filter expression stays well formed.
                        Dim drPrtLblCnfMst As DataRow() = service.m_PrtLblCnfMstData.Select("comprint_no = '" & data.Head.print_no.Replace("'", "''") & "'")
                        If drPrtLblCnfMst.Length > 0 Then
                            ' A matching configuration row with yobi9_kbn "1" turns cash on
                            ' delivery into collect handling.
                            If Core.ReplaceNullValueAsString(drPrtLblCnfMst(0)("yobi9_kbn"), String.Empty).Trim.Equals("1") Then
                                param.daibiki_sbt = "0"
                                param.tudodai_sbt = "1"
                            End If
                        End If
                    End If
                Else
                    '着払
                    param.daibiki_sbt = "0"
                    param.tudodai_sbt = "1"
                End If
            End If
        Else
            param.daibiki_sbt = "0"
            param.tudodai_sbt = "0"
        End If

        '保冷指定
        If Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.Checked Then
            ' If no cold-storage button is checked, the value falls back to "0", the same as the
            ' first option.
            param.horei_sbt = "0"
        ElseIf Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.Checked Then
            param.horei_sbt = "1"
        ElseIf Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Checked Then
            param.horei_sbt = "2"
        Else
            param.horei_sbt = "0"
        End If

        '空港利用区分
        If Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.Checked Then
            param.kukoriyo_kbn = "0"
        ElseIf Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.Checked Then
            param.kukoriyo_kbn = "1"
        Else
            param.kukoriyo_kbn = "0"
        End If

        '余暇利用区分
        If (Not Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.SelectedValue Is Nothing) Then
            ' Only "1" and "2" are passed through. Any other selected value, or no selection,
            ' gives "0".
            Select Case Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.SelectedValue.ToString().Trim()
                Case "1"
                    param.leisure_kbn = "1"
                Case "2"
                    param.leisure_kbn = "2"
                Case Else
                    param.leisure_kbn = "0"
            End Select
        Else
            param.leisure_kbn = "0"
        End If


        '書留・セキュリティ指定
        If Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt0.Checked Then
            param.kakitome_security_sbt = "0"
        ElseIf Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2.Checked Then
            param.kakitome_security_sbt = "2"
        Else
            param.kakitome_security_sbt = "0"
        End If

        '本人限定受取
        param.honnin_sbt = "0"

        '２５ｋｇ超過扱い
        param.over_25kg_kbn = "0"

        '出力寸法コード
        If (Not Ucl420107H02P01V01_Value_07_021.cmbSize_kbn.SelectedValue Is Nothing) Then
            ' A blank selected value leaves size_kbn unassigned. Only a null SelectedValue sets it
            ' to an empty string explicitly.
            Dim cmbSize_kbn As String = Ucl420107H02P01V01_Value_07_021.cmbSize_kbn.SelectedValue.ToString().Trim()
            If Not String.IsNullOrEmpty(cmbSize_kbn) Then
                ' Left-padded with zeros to three characters. For example, "60" becomes "060",
                ' while "100" stays as it is.
                param.size_kbn = cmbSize_kbn.PadLeft(3, "0"c)
            End If
        Else
            param.size_kbn = String.Empty
        End If

        '輸送個数
        Dim Yuso_Kosu As Integer = 0
        ' NumberStyles.Any with the current culture accepts signs, spaces and group separators, so
        ' "1,000" parses as 1000. Text that does not parse gives a count of 1.
        If Integer.TryParse(Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Text, NumberStyles.Any, CultureInfo.CurrentCulture, Yuso_Kosu) Then
            param.yuso_kosu = Yuso_Kosu
        Else
            param.yuso_kosu = 1
        End If

        '代引品代金
        If param.daibiki_sbt.Equals("0") AndAlso param.tudodai_sbt.Equals("0") Then
            ' Yuso_Kosu is reused as a scratch integer for the two amounts. This does not affect
            ' yuso_kosu, which was already copied as an Integer value. The amount is 0 when
            ' neither cash-on-delivery nor collect applies, or when the text does not parse.
            param.daibiki_shinadai_kingaku = 0
        ElseIf Not Integer.TryParse(Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Text, NumberStyles.Any, CultureInfo.CurrentCulture, Yuso_Kosu) Then
            param.daibiki_shinadai_kingaku = 0
        Else
            param.daibiki_shinadai_kingaku = Yuso_Kosu
        End If

        '代引品消費税額
        If param.daibiki_sbt.Equals("0") AndAlso param.tudodai_sbt.Equals("0") Then
            ' Uses the same rule as the goods amount above, applied to the consumption-tax text
            ' box.
            param.daibiki_shinashohizei_kingaku = 0
        ElseIf Not Integer.TryParse(Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Text, NumberStyles.Any, CultureInfo.CurrentCulture, Yuso_Kosu) Then
            param.daibiki_shinashohizei_kingaku = 0
        Else
            param.daibiki_shinashohizei_kingaku = Yuso_Kosu
        End If

        '差出区分　（外務ユーザ設定での持込又は取集指定を設定）
        tstTable = T070PodStg.GetPodStgList()
        ' Only the first settings row is read. hasso_kbn "2" gives sashidashi_kbn "1"; "0", "1",
        ' any other value, or no rows at all give "0".
        If Not tstTable Is Nothing AndAlso tstTable.Rows.Count > 0 Then
            If DBHelper.GetString(tstTable.Rows(0)("hasso_kbn")) = "0" Then
                param.sashidashi_kbn = "0"
            ElseIf DBHelper.GetString(tstTable.Rows(0)("hasso_kbn")) = "1" Then
                param.sashidashi_kbn = "0"
            ElseIf DBHelper.GetString(tstTable.Rows(0)("hasso_kbn")) = "2" Then
                param.sashidashi_kbn = "1"
            Else
                param.sashidashi_kbn = "0"
            End If
        Else
            param.sashidashi_kbn = "0"
        End If

        '往復割区分
        If retDate.HasValue Then
            ' retDate has a value only when the return-trip date parsed above, so this flag always
            ' agrees with oufuku_sbt.
            param.yupack_oufukuwari_kbn = "1"
        Else
            param.yupack_oufukuwari_kbn = "0"

        End If

        '数量割区分
        param.yupack_suryowari_kbn = "0"

        '複数割区分
        If Ucl420107H02P01V01_Value_091.rdoYupack_fukusuwari_kbn.Checked Then
            ' The multiple-item and same-destination discounts each follow their own radio button.
            ' The quantity and production discounts are fixed at "0".
            param.yupack_fukusuwari_kbn = "1"
        Else
            param.yupack_fukusuwari_kbn = "0"
        End If

        '同一割区分
        If Ucl420107H02P01V01_Value_091.rdoYupack_doitsuwari_kbn.Checked Then
            param.yupack_doitsuwari_kbn = "1"
        Else
            param.yupack_doitsuwari_kbn = "0"
        End If

        '制作割区分
        param.yupack_seisakuwari_kbn = "0"

        Return param

    End Function

#End Region

#Region "コントロールのチェック処理"

    '--------------------------------------------------------------------------------------
    'チェック対象のコントロールにポップアップメッセージを出力します。
    '--------------------------------------------------------------------------------------
    'OK   NG  完了   問題       原因  
    '--------------------------------------------------------------------------------------
    '      ×        メッセージを出力します。
    '--------------------------------------------------------------------------------------
    Private Sub CheckPrintLabel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The sender must implement IControlEx, otherwise CType throws an InvalidCastException.
        Dim focusCtrl As IControlEx = CType(sender, IControlEx)
        CheckItem(focusCtrl)
    End Sub

#End Region

#Region "フォームイベント(事前処理)"

    Private Sub BtnTplSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTplSet.Click
        ' The template currently selected in cmbTemplate is stored as the default under the "03"
        ' key through the service.
        Dim retVal As Boolean = service.SetDefaultData("03", cmbTemplate.SelectedValue.ToString, cmbTemplate.Text)

        ' On success the buttons are swapped so only Clear stays enabled. The template's detail
        ' data is then applied and focus moves to the delivery date.
        If retVal = True Then
            MessageBox.Show(cmbTemplate.Text + "をデフォルトテンプレートとして設定しました。", "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
            BtnTplSet.Enabled = False
            BtnTplClr.Enabled = True
            Call SetDefaultDetailData()
            Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.SetFocus()
        End If
    End Sub

    Private Sub BtnTplClr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTplClr.Click
        ' Removes the "03" default for the selected template. On success the form is reset through
        ' btnClear_Click before the buttons are swapped back.
        Dim retVal As Boolean = service.ClearDefaultData("03", cmbTemplate.SelectedValue.ToString, cmbTemplate.Text)

        If retVal = True Then

            Call btnClear_Click(sender, e)
            BtnTplClr.Enabled = False
            BtnTplSet.Enabled = True
            cmbTemplate.SetFocus()
        End If
    End Sub

#End Region

#Region "フォーカス移動中イベント(事前処理)"

    Public Sub ChkZipChanged(sender As Object, e As EventArgs)
        ' The sender is cast to IControlEx and handed to checkSoutatsuDate.
        checkSoutatsuDate(CType(sender, IControlEx))

    End Sub

    Public Sub chkShiteibasyo_FlgChanged(sender As Object, e As EventArgs)
        ' ShiteibasyoCheck runs on every change. cvs_hanbetsu_changed runs only after the checkbox
        ' has been unchecked.
        service.ShiteibasyoCheck()
        If Ucl420107H02P01V01_Value_081.chkShiteibasyo_Flg.Checked = False Then
            service.cvs_hanbetsu_changed()
        End If
    End Sub

#End Region

#Region "テキスト変更時イベント(事前処理)"

    Public Sub txtYmdChanged(sender As Object, e As EventArgs)
        Dim senderTextBox As IControlEx = CType(sender, IControlEx)
        Select Case senderTextBox.Id
            Case Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Id
                ' IsTextChange is reset before CheckItem runs, so the date check runs once for
                ' each recorded text change.
                If Ucl420107H02P01V01_Value_01_011.IsTextChange = True Then
                    Ucl420107H02P01V01_Value_01_011.IsTextChange = False
                    Call CheckItem(sender)
                End If
        End Select
    End Sub
#End Region

#Region "メッセージ表示処理"

    Private Shared Sub ShowZipCodeRequiredMessage()
        ' Looks up the message text for this ID, with "郵便番号" as its argument, and shows it in an
        ' error dialog.
        Dim msgId As String = "E0742019030"
        Dim msgArgs As String() = {"郵便番号"}
        MessageBox.Show(MessageManger.GetMessage(msgId, msgArgs), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Shared Sub ShowZipCodeLengthMessage()
        ' The second argument "3" is passed into the length message together with the field name.
        Dim msgId As String = "E0742019041"
        Dim msgArgs As String() = {"郵便番号", "3"}
        MessageBox.Show(MessageManger.GetMessage(msgId, msgArgs), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Shared Sub ShowZipCodeRequiredMessage2()
        ' Shows the same message ID and argument as ShowZipCodeRequiredMessage.
        Dim msgId As String = "E0742019030"
        Dim msgArgs As String() = {"郵便番号"}
        MessageBox.Show(MessageManger.GetMessage(msgId, msgArgs), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Shared Sub ShowZipCodeLengthMessage2()
        ' Shows the same message ID and arguments as ShowZipCodeLengthMessage.
        Dim msgId As String = "E0742019041"
        Dim msgArgs As String() = {"郵便番号", "3"}
        MessageBox.Show(MessageManger.GetMessage(msgId, msgArgs), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Sub CheckTodokeGroupCd()
        ' Runs the standard item check on the destination group code text box directly, without
        ' waiting for a control event.
        CheckItem(Ucl420107H02P01V01_Value_141.txtTodoke_group_cd)
    End Sub

#End Region

End Class
