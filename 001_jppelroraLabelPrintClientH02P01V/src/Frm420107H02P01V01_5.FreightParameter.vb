' Builds the freight-calculation parameter for this entry form from the on-screen controls and the
' record passed in, and holds the form's handlers for templates, date and zip changes, and zip
' error prompts. CreateUnchinParameter first fills blank header IDs on the record from
' SystemContext. It then takes product and organisation codes through BizCommon and T021Office,
' resolves a destination code through SearchJisBridge, and maps each radio button, combo box and
' text box to a string flag or an integer. The dr, dt and fd_scheduled_delivery_date locals are
' filled by the first BizCommon call and handed to the second one, so those calls must stay in
' that order. The remaining handlers pass their work to CheckItem, checkSoutatsuDate and members
' of service.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Biz
Imports Byd.Connection

Partial Public Class Frm420107H02P01V01_5
    Inherits BaseEntryForm
    Implements IEntryForm

    ''' <summary>
    ''' Returns a new parameter on each call, but also writes defaults back into data.Head (the
    ''' three IDs and over_25kg_kbn), so the caller's record is changed afterwards. Flags are
    ''' strings such as "0", "1" or "2", and controls with nothing selected fall back to "0" or an
    ''' empty string.
    ''' </summary>
    Friend Overridable Function CreateUnchinParameter(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData) As IUnchinParameter Implements IEntryForm.CreateUnchinParameter

        Dim unchinParameter As New YuPackUnchinParameter

        ' Slashes are removed, so text typed as yyyy/MM/dd is sent as yyyyMMdd.
        unchinParameter.hassou_ymd = Me.Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Text.Trim.Replace("/", String.Empty)
        '<-- Mod 2007/09/01
        If Utility.Core.ReplaceNullValueAsString(data.Head.com_member_id, "").Trim = "" Then
            '共通メンバーIDが未入力の場合
            data.Head.com_member_id = SystemContext.ComMemberID
        End If
        If Utility.Core.ReplaceNullValueAsString(data.Head.com_pc_id, "").Trim = "" Then
            '共通PCIDが未入力の場合
            data.Head.com_pc_id = SystemContext.ComPcID
        End If
        If Utility.Core.ReplaceNullValueAsString(data.Head.login_user_id, "").Trim = "" Then
            '事業所ログインユーザIDが未入力の場合
            data.Head.login_user_id = SystemContext.LoginUserID
        End If
        '後で判断するからやっぱり取込がXMLの時は変換する  2007/08/20
        If Utility.Core.ReplaceNullValueAsString(data.Head.field_yobi05, "").Trim = "1" Then
            ' Only the record is changed here; the parameter's own over_25kg_kbn is still set to
            ' "0" further down.
            data.Head.over_25kg_kbn = "2"
        End If

        '-->

        Dim recreate1 As New DataTable
        ' Starts empty and is expected to be set by GetDaibikiKbnSyukka, because the True branch
        ' reads dr.Item directly.
        Dim dr As DataRow = Nothing
        ' Reused by GetDaibikiKbnStandard further down, together with dr.
        Dim dt As New DataTable
        ' Receives a value from each BizCommon call for the GETKIND passed. After the second call
        ' it is compared with "2" to choose the daibiki_sbt and tudodai_sbt pair.
        Dim fd_scheduled_delivery_date As String = String.Empty

        '' 20150204 今回追加 ---------- start ----------
        '依頼書データ取込の場合、取込データの代引き区分を元に処理する
        If BizCommon.GetDaibikiKbnSyukka(data, dr, dt, fd_scheduled_delivery_date, BizCommon.GETKIND.scheduled_delivery_date) = False Then
            ' On False every code is blanked, so the parameter carries empty strings rather than
            ' values left from an earlier call.
            unchinParameter.kamotsushohin_cd = ""
            unchinParameter.EntCod = ""
            unchinParameter.BEsCod = ""
            unchinParameter.Dep001Cod = ""
            unchinParameter.Dep002Cod = ""
            unchinParameter.sashidashi_ken_jis = String.Empty
            unchinParameter.sashidashi_shiku_jis = String.Empty
        Else
            ' Reached only on True. The branch needs dr to be set and dt to hold at least one row,
            ' because row 0 supplies the organisation codes and the office lookup keys.
            unchinParameter.kamotsushohin_cd = dr.Item("kamotsu_shohin_cd").ToString
            unchinParameter.EntCod = dt.Rows(0).Item("fpd_ent_cod").ToString
            unchinParameter.BEsCod = dt.Rows(0).Item("fpd_bes_cod").ToString
            unchinParameter.Dep001Cod = dt.Rows(0).Item("fpd_dep001_cod").ToString
            unchinParameter.Dep002Cod = dt.Rows(0).Item("fpd_dep002_cod").ToString
            Dim mt021office As New T021Office
            ' The office is looked up by the two fd_Lbr columns. Its prefecture and city codes
            ' become the sender codes, or both are left empty when no office row matches.
            Dim dt021office As DataTable = mt021office.GetT021OfficeData(dt.Rows(0).Item("fd_LbrCorCod").ToString, dt.Rows(0).Item("fd_LbrOBsCod").ToString)
            If dt021office.Rows.Count > 0 Then
                unchinParameter.sashidashi_ken_jis = dt021office.Rows(0).Item("AllPfcCod").ToString
                unchinParameter.sashidashi_shiku_jis = dt021office.Rows(0).Item("CtyDivWadTwnVlgCod").ToString
            Else
                unchinParameter.sashidashi_ken_jis = String.Empty
                unchinParameter.sashidashi_shiku_jis = String.Empty
            End If
        End If
        '' 20150204 今回追加 ---------- end ----------

        '業務メニューでは、電話番号を選択された都道府県名、市区町村名、他住所より取得する。
        'なお、都道府県名、市区町村名が未入力の場合ゼロを設定し、業務メニューの「それ以外」となる
        Dim GetTelNo As String = Utility.Core.ReplaceNullValueAsString(data.Head.todoke_kokyaku_tel, "")
        ' Null address parts become empty strings before they are passed to the JIS lookup.
        Dim Addr1 As String = Utility.Core.ReplaceNullValueAsString(data.Head.todoke_kokyaku_adr1, "")
        Dim Addr2 As String = Utility.Core.ReplaceNullValueAsString(data.Head.todoke_kokyaku_adr2, "")
        Dim Addr3 As String = Utility.Core.ReplaceNullValueAsString(data.Head.todoke_kokyaku_adr3, "")
        ' Filled by ShrJIS_GetJis from the phone number and the three address parts.
        Dim postalCode As String = String.Empty

        'JISコード取得

        SearchJisBridge.ShrJIS_GetJis(GetTelNo, Addr1, Addr2, Addr3, postalCode)

        If Not String.IsNullOrEmpty(postalCode) AndAlso postalCode <> "00000000000" AndAlso postalCode.Length = 11 Then
            unchinParameter.todoke_jis_cd = postalCode
        Else
            unchinParameter.todoke_jis_cd = String.Empty
        End If


        '始めに保持中の未払区分を格納
        unchinParameter.motochaku_sbt = data.Head.motochaku_sbt

        '元払
        If CType(Ucl420107H02P01V01_Value_02_021.rdoMoto_sbt, RadioButton).Checked Then
            ' A checked radio button overrides the value copied from data.Head. If none is
            ' checked, the record's motochaku_sbt is kept as it is.
            unchinParameter.motochaku_sbt = "0"
            '着払
        ElseIf CType(Ucl420107H02P01V01_Value_02_021.rdoChaku_sbt, RadioButton).Checked Then
            unchinParameter.motochaku_sbt = "1"
            '代引き
        ElseIf CType(Ucl420107H02P01V01_Value_02_021.rdoDaibiki_sbt, RadioButton).Checked Then
            '   ---- UPDATE　20150204 ------　'
            unchinParameter.motochaku_sbt = "0"
        End If
        ' Stays "0" unless the return pickup date below parses.
        unchinParameter.oufuku_sbt = "0"
        Dim siteiDate As String = Me.Ucl420107H02P01V01_Value_131.txtFukurosyuka_ymd.Text.Trim
        Dim oufukusyuka_ymd As DateTime? = Nothing
        ' The initial value never matters, because TryParseExact overwrites it and it is used only
        ' when parsing succeeds.
        Dim changeDate As DateTime = DateTime.Now
        ' Accepts yyyyMMdd or yyyy/MM/dd. Empty or any other text leaves oufuku_sbt at "0" and
        ' oufukusyuka_ymd as Nothing, which also sets yupack_oufukuwari_kbn below.
        If DateTime.TryParseExact(siteiDate, _
                                  {"yyyyMMdd", "yyyy/MM/dd"}, _
                                  System.Globalization.CultureInfo.CurrentCulture, _
                                  Globalization.DateTimeStyles.AssumeLocal, _
                                  changeDate) Then
            unchinParameter.oufuku_sbt = "1"
            oufukusyuka_ymd = changeDate
        End If
        ' The daibiki radio was sent as motochaku "0" above, so this block is where it is told
        ' apart from moto. When daibiki is not chosen, both flags are "0".
        If CType(Ucl420107H02P01V01_Value_02_021.rdoDaibiki_sbt, RadioButton).Checked Then
            '' 20150204 今回追加 ---------- start ----------
            '依頼書データ取込の場合、取込データの代引き区分を元に処理する
            If BizCommon.GetDaibikiKbnStandard(data, dr, dt, fd_scheduled_delivery_date, BizCommon.GETKIND.daibiki_sbt) = False Then
                unchinParameter.daibiki_sbt = ""
                unchinParameter.tudodai_sbt = ""
            ElseIf fd_scheduled_delivery_date = "2" Then
                unchinParameter.daibiki_sbt = "1"
                unchinParameter.tudodai_sbt = "0"
                '依頼書データの場合の商品取引区分の確認
                If Not data.Head.print_no.Equals(String.Empty) Then
                    ' The configuration table is cached on service and loaded only on the first
                    ' call that needs it.
                    If service.m_PrtLblCnfMstData Is Nothing Then
                        service.m_PrtLblCnfMstData = T070PrtLblCnfMst.GetPrintNoData(data, String.Empty)
                    End If
                    ' Single quotes are doubled so that a print number containing ' does not break
                    ' the Select filter. Only the first matching row is used.
                    Dim detail As DataRow() = service.m_PrtLblCnfMstData.Select("comprint_no = '" & data.Head.print_no.Replace("'", "''") & "'")
                    If detail.Length > 0 Then
                        Dim shoriKbn As String = Utility.Core.ReplaceNullValueAsString(detail(0)("yobi9_kbn"), String.Empty).Trim
                        If shoriKbn.Equals("1") Then
                            unchinParameter.daibiki_sbt = "0"
                            unchinParameter.tudodai_sbt = "1"
                        End If
                    End If
                End If
            Else
                unchinParameter.daibiki_sbt = "0"
                unchinParameter.tudodai_sbt = "1"
            End If
        Else
            unchinParameter.daibiki_sbt = "0"
            unchinParameter.tudodai_sbt = "0"
        End If
        '-->

        If CType(Me.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0, RadioButton).Checked Then
            unchinParameter.horei_sbt = "0"
        ElseIf CType(Me.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1, RadioButton).Checked Then
            unchinParameter.horei_sbt = "1"
        ElseIf CType(Me.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2, RadioButton).Checked Then
            unchinParameter.horei_sbt = "2"
        Else
            unchinParameter.horei_sbt = "0"
        End If
        If CType(Me.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0, RadioButton).Checked Then
            unchinParameter.kukoriyo_kbn = "0"
        ElseIf CType(Me.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1, RadioButton).Checked Then
            unchinParameter.kukoriyo_kbn = "1"
        Else
            unchinParameter.kukoriyo_kbn = "0"
        End If

        '20121205
        If Me.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.SelectedValue IsNot Nothing Then
            Dim recreatetemp As String = Me.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.SelectedValue.ToString().Trim()
            If recreatetemp.Equals("1") Then
                unchinParameter.leisure_kbn = "1"
            ElseIf recreatetemp.Equals("2") Then
                unchinParameter.leisure_kbn = "2"
            Else
                unchinParameter.leisure_kbn = "0"
            End If
        Else
            unchinParameter.leisure_kbn = "0"
        End If
        '***

        If CType(Me.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt0, RadioButton).Checked Then
            unchinParameter.kakitome_security_sbt = "0"
            'Add 面ファスナー追加対応 2022/02/03 start
        ElseIf CType(Me.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2, RadioButton).Checked Then
            unchinParameter.kakitome_security_sbt = "2"
            'Add 面ファスナー追加対応 2022/02/03 end
        Else
            unchinParameter.kakitome_security_sbt = "0"
        End If
        ' These two flags are always sent as "0", whatever is on screen.
        unchinParameter.honnin_sbt = "0"
        unchinParameter.over_25kg_kbn = "0"
        If Me.Ucl420107H02P01V01_Value_07_021.cmbSize_kbn.SelectedValue Is Nothing Then
            unchinParameter.size_kbn = String.Empty
        Else
            Dim tempSize As String = Me.Ucl420107H02P01V01_Value_07_021.cmbSize_kbn.SelectedValue.ToString().Trim()
            If Not String.IsNullOrEmpty(tempSize) Then
                ' The value is padded to three digits, so "60" becomes "060". Values that are
                ' already three characters or longer are unchanged.
                unchinParameter.size_kbn = tempSize.PadLeft(3, "0"c)
            Else
                unchinParameter.size_kbn = String.Empty
            End If
        End If

        ' Shared by the three parses below, and each successful TryParse overwrites it.
        Dim serviceIntValue As Integer = 0
        ' NumberStyles.Any accepts group separators and signs, so "1,200" becomes 1200. Unparsable
        ' or empty text gives 1, while zero or a negative value passes through unchanged.
        If Integer.TryParse(Me.Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Text, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, serviceIntValue) Then
            unchinParameter.yuso_kosu = serviceIntValue
        Else
            unchinParameter.yuso_kosu = 1
        End If

        ' The amount is read only when at least one of the two flags is not "0"; unparsable text
        ' gives 0.
        If unchinParameter.daibiki_sbt.Equals("0") AndAlso unchinParameter.tudodai_sbt.Equals("0") Then
            unchinParameter.daibiki_shinadai_kingaku = 0
        Else
            If Integer.TryParse(Me.Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Text, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, serviceIntValue) Then
                unchinParameter.daibiki_shinadai_kingaku = serviceIntValue
            Else
                unchinParameter.daibiki_shinadai_kingaku = 0
            End If
        End If

        ' The same rule applies to the tax amount: it is 0 when both flags are "0" or when the
        ' text does not parse.
        If unchinParameter.daibiki_sbt.Equals("0") AndAlso unchinParameter.tudodai_sbt.Equals("0") Then
            unchinParameter.daibiki_shinashohizei_kingaku = 0
        Else
            If Integer.TryParse(Me.Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Text, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, serviceIntValue) Then
                unchinParameter.daibiki_shinashohizei_kingaku = serviceIntValue
            Else
                unchinParameter.daibiki_shinashohizei_kingaku = 0
            End If
        End If

        ' sashidashi_kbn is "1" only when the first row's hasso_kbn is "2". Any other value, no
        ' rows, or Nothing gives "0".
        Dim StartCof As DataTable = T070PodStg.GetPodStgList()
        If StartCof IsNot Nothing AndAlso StartCof.Rows.Count > 0 Then
            If DBHelper.GetString(StartCof.Rows(0)("hasso_kbn")) = "0" Then
                unchinParameter.sashidashi_kbn = "0"
            ElseIf DBHelper.GetString(StartCof.Rows(0)("hasso_kbn")) = "1" Then
                unchinParameter.sashidashi_kbn = "0"
            ElseIf DBHelper.GetString(StartCof.Rows(0)("hasso_kbn")) = "2" Then
                unchinParameter.sashidashi_kbn = "1"
            Else
                unchinParameter.sashidashi_kbn = "0"
            End If
        Else
            unchinParameter.sashidashi_kbn = "0"
        End If
        ' Set from whether the date parsed earlier, so this flag always matches oufuku_sbt.
        If oufukusyuka_ymd IsNot Nothing Then
            unchinParameter.yupack_oufukuwari_kbn = "1"
        Else
            unchinParameter.yupack_oufukuwari_kbn = "0"
        End If
        ' Always "0"; yupack_seisakuwari_kbn below is fixed the same way.
        unchinParameter.yupack_suryowari_kbn = "0"
        If CType(Me.Ucl420107H02P01V01_Value_091.rdoYupack_fukusuwari_kbn, RadioButton).Checked Then
            unchinParameter.yupack_fukusuwari_kbn = "1"
        Else
            unchinParameter.yupack_fukusuwari_kbn = "0"
        End If
        If CType(Me.Ucl420107H02P01V01_Value_091.rdoYupack_doitsuwari_kbn, RadioButton).Checked Then
            unchinParameter.yupack_doitsuwari_kbn = "1"
        Else
            unchinParameter.yupack_doitsuwari_kbn = "0"
        End If
        unchinParameter.yupack_seisakuwari_kbn = "0"

        Return unchinParameter
    End Function

    ''' <summary>
    ''' Shared validation handler. The sender must implement IControlEx for the DirectCast to
    ''' succeed.
    ''' </summary>
    Private Sub CheckPrintLabel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ctrl As Controls.IControlEx = DirectCast(sender, Controls.IControlEx)
        Me.CheckItem(ctrl)
    End Sub

    Private Sub BtnTplSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnTplSet.Click
        ' Saves the selected template as the default under kind "05", so a template must be
        ' selected. On success it swaps the buttons so only Clear is enabled, reloads the detail
        ' defaults and moves focus to the date box.
        Dim r As Boolean = Me.service.SetDefaultData("05", Me.cmbTemplate.SelectedValue.ToString, Me.cmbTemplate.Text)
        If r = True Then
            MessageBox.Show(Me.cmbTemplate.Text & "をデフォルトテンプレートとして設定しました。", "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.BtnTplSet.Enabled = False
            Me.BtnTplClr.Enabled = True
            Me.SetDefaultDetailData()
            Me.Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.SetFocus()
        End If
    End Sub

    Private Sub BtnTplClr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnTplClr.Click
        ' On success it clears the whole form through btnClear_Click before re-enabling Set. On
        ' failure nothing on screen changes.
        Dim r As Boolean = Me.service.ClearDefaultData("05", Me.cmbTemplate.SelectedValue.ToString, Me.cmbTemplate.Text)
        If r = True Then
            Me.btnClear_Click(sender, e)
            Me.BtnTplClr.Enabled = False
            Me.BtnTplSet.Enabled = True
            Me.cmbTemplate.SetFocus()
        End If
    End Sub

    '2021-03-30 ADD START
    Public Sub ChkZipChanged(sender As Object, e As EventArgs)
        ' The sender must implement IControlEx; the date check itself is left to
        ' checkSoutatsuDate.
        Me.checkSoutatsuDate(CType(sender, Controls.IControlEx))
    End Sub
    '2021-03-30 ADD END

    '指定場所をチェック時
    Public Sub chkShiteibasyo_FlgChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' ShiteibasyoCheck runs on every change, and cvs_hanbetsu_changed runs only when the box
        ' ends up unchecked.
        Me.service.ShiteibasyoCheck()
        '2015/01/19 「コンビニ払い」チェックボックスの変更時処理の追加
        If Me.Ucl420107H02P01V01_Value_081.chkShiteibasyo_Flg.Checked = False Then
            Me.service.cvs_hanbetsu_changed()
        End If
    End Sub

    Public Sub txtYmdChanged(ByVal sender As Object, ByVal e As EventArgs)

        ' Only the delivery date box is handled. Its IsTextChange flag is cleared before
        ' CheckItem, so this handler does not validate the same change twice.
        Dim ctrlID As String = DirectCast(sender, Controls.IControlEx).Id
        Select Case ctrlID
            Case Me.Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Id
                If Me.Ucl420107H02P01V01_Value_01_011.IsTextChange Then
                    Me.Ucl420107H02P01V01_Value_01_011.IsTextChange = False
                    Me.CheckItem(DirectCast(sender, Controls.IControlEx))
                End If
        End Select

    End Sub

    Private Sub focusTodoke_kokyaku_zip()
        ' Uses the E0742019030 message with the field name, then focuses the destination zip box.
        MessageBox.Show(MessageManger.GetMessage("E0742019030", "郵便番号"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Me.Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.Focus()
    End Sub

    Private Sub focusTodoke_kokyaku_zip_check()
        ' Uses E0742019041 with the field name and "3" as arguments, so it differs from the
        ' handler above only in the message.
        MessageBox.Show(MessageManger.GetMessage("E0742019041", "郵便番号", "3"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Me.Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.Focus()
    End Sub

    Private Sub focusGoirai_kokyaku_zip()
        ' The same pair of messages is used for the requester zip box.
        MessageBox.Show(MessageManger.GetMessage("E0742019030", "郵便番号"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Me.Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_zip.Focus()
    End Sub

    Private Sub focusGoirai_kokyaku_zip_check()
        ' Uses the E0742019041 variant with "3" and returns focus to the requester zip box.
        MessageBox.Show(MessageManger.GetMessage("E0742019041", "郵便番号", "3"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Me.Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_zip.Focus()
    End Sub

End Class
