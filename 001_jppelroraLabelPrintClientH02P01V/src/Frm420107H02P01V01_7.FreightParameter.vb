' Builds the freight-calculation parameter object for this entry form from the current screen
' controls and the order header, and handles the default-template buttons, date/zip change events
' and the error message boxes used by the form's input checks. CreateUnchinParameter first fills
' blank header identifiers from SystemContext, then uses the link-master row to choose which
' BizCommon lookup supplies the sender codes. It then reads radio buttons, combo boxes and text
' boxes into the flag and amount fields. The daibiki lookup may run a second time in FIND mode,
' and the form-level service object caches the print label configuration across calls.
Option Strict Off
Option Explicit On

#Region "インポート"

Imports System.Data
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
#End Region

Partial Public Class Frm420107H02P01V01_7
    Inherits BaseEntryForm
    Implements IEntryForm


    ''' <summary>
    ''' Returns a YuPackUnchinParameter that carries flag fields as "0"/"1"/"2" strings and amounts
    ''' as integers. It modifies data.Head when the member, PC or login ID is blank, so the caller's
    ''' entity keeps those filled-in values after the call.
    ''' </summary>
    Friend Overridable Function CreateUnchinParameter(ByVal data As jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData) As jp.pelrora.LabelPrintClient.Z01I01V01.Utility.IUnchinParameter Implements IEntryForm.CreateUnchinParameter


        Dim unchinParam As jp.pelrora.LabelPrintClient.Z01I01V01.Utility.YuPackUnchinParameter = New jp.pelrora.LabelPrintClient.Z01I01V01.Utility.YuPackUnchinParameter
        ' Removes the slashes from the scheduled delivery date, so a value typed as yyyy/MM/dd is
        ' sent as yyyyMMdd. A value entered without slashes passes through unchanged apart from
        ' trimming.
        unchinParam.hassou_ymd = Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Text.Trim().Replace("/", String.Empty)         '配送予定日

        ' The three header IDs must be filled before GetMemberLinDic below, because that lookup is
        ' keyed on them. A Nothing or whitespace-only value is replaced with the logged-in context
        ' value.
        If jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core.ReplaceNullValueAsString(data.Head.com_member_id, String.Empty).Trim = String.Empty Then
            data.Head.com_member_id = jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComMemberID
        End If

        If jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core.ReplaceNullValueAsString(data.Head.com_pc_id, String.Empty).Trim = String.Empty Then
            data.Head.com_pc_id = jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComPcID
        End If

        If jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core.ReplaceNullValueAsString(data.Head.login_user_id, String.Empty).Trim = String.Empty Then
            data.Head.login_user_id = jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.LoginUserID
        End If

        ' These tables and returnRow are ByRef outputs filled by the BizCommon lookups. They are
        ' declared empty here and reused by the FIND pass further down.
        Dim InDt As New DataTable
        Dim returnRow As DataRow = Nothing
        Dim pdShrKbnDt As New DataTable
        Dim daibikiKbn As String = String.Empty
        Dim PodStgMstDt As New DataTable
        Dim ResultDt As New DataTable
        Dim ResultFlg As Boolean = False
        '連携マスタ・同一店内連携マスタを検索
        Dim drDic As DataRow = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070MemberLinDic.GetMemberLinDic( _
        data.Head.com_member_id, _
        data.Head.com_pc_id, _
        data.Head.login_user_id)
        ' siten_ren_kahi_kbn chooses the lookup. "1" calls the branch-direct lookup, which fills
        ' PodStgMstDt. "2" calls the nationwide lookup, which also fills ResultDt. Any other value
        ' counts as a failed lookup.
        If drDic.Item("siten_ren_kahi_kbn").ToString = "1" Then
            ResultFlg = jp.pelrora.LabelPrintClient.Z01I01V01.Biz.BizCommon.GetDaibikiKbnShitenCyokusetsu( _
            data, returnRow, pdShrKbnDt, PodStgMstDt, daibikiKbn, _
            jp.pelrora.LabelPrintClient.Z01I01V01.Biz.BizCommon.GETKIND.INSERT)
        ElseIf drDic.Item("siten_ren_kahi_kbn").ToString = "2" Then
            ResultFlg = jp.pelrora.LabelPrintClient.Z01I01V01.Biz.BizCommon.GetDaibikiKbnZenkoku( _
            data, returnRow, pdShrKbnDt, PodStgMstDt, ResultDt, daibikiKbn, _
            jp.pelrora.LabelPrintClient.Z01I01V01.Biz.BizCommon.GETKIND.INSERT)
        Else
            ResultFlg = False
        End If
        ' When the lookup fails, or the link mode is neither "1" nor "2", every sender-side code
        ' is sent blank instead of partly filled.
        If ResultFlg = False Then
            unchinParam.kamotsushohin_cd = "" '課金品名コード
            unchinParam.EntCod = "" '企業コード
            unchinParam.BEsCod = "" '営業所コード
            unchinParam.Dep001Cod = "" '部課01コード
            unchinParam.Dep002Cod = "" '部課02コード
            unchinParam.sashidashi_ken_jis = String.Empty '差出人県地域
            unchinParam.sashidashi_shiku_jis = String.Empty '差出人市区町村
        Else
            ' In mode "1", the company, office and department codes and the sender region come
            ' from PodStgMstDt. Mode "2" reads them from the fpd_ columns of pdShrKbnDt and takes
            ' the region from ResultDt.
            If drDic.Item("siten_ren_kahi_kbn").ToString = "1" Then
                unchinParam.kamotsushohin_cd = returnRow("kamotsu_shohin_cd").ToString '課金品名コード
                unchinParam.EntCod = PodStgMstDt.Rows(0)("ent_cod").ToString '企業コード
                unchinParam.BEsCod = PodStgMstDt.Rows(0)("bes_cod").ToString '営業所コード
                unchinParam.Dep001Cod = PodStgMstDt.Rows(0)("dep001_cod").ToString '部課01コード
                unchinParam.Dep002Cod = PodStgMstDt.Rows(0)("dep002_cod").ToString '部課02コード
                If PodStgMstDt.Rows.Count > 0 Then
                    ' The sender region fields are filled from the shop_cop_cd and shop_cd columns
                    ' of the staging master.
                    unchinParam.sashidashi_ken_jis = PodStgMstDt.Rows(0)("shop_cop_cd").ToString '差出人県地域
                    unchinParam.sashidashi_shiku_jis = PodStgMstDt.Rows(0)("shop_cd").ToString '差出人市区町村
                Else
                    unchinParam.sashidashi_ken_jis = String.Empty '差出人県地域
                    unchinParam.sashidashi_shiku_jis = String.Empty '差出人市区町村
                End If
            Else
                unchinParam.kamotsushohin_cd = returnRow("kamotsu_shohin_cd").ToString '課金品名コード
                unchinParam.EntCod = pdShrKbnDt.Rows(0)("fpd_ent_cod").ToString '企業コード
                unchinParam.BEsCod = pdShrKbnDt.Rows(0)("fpd_bes_cod").ToString '営業所コード
                unchinParam.Dep001Cod = pdShrKbnDt.Rows(0)("fpd_dep001_cod").ToString '部課01コード
                unchinParam.Dep002Cod = pdShrKbnDt.Rows(0)("fpd_dep002_cod").ToString '部課02コード
                ' The nationwide lookup may return no charge-office row. In that case the sender
                ' region fields are left empty.
                If ResultDt.Rows.Count > 0 Then
                    unchinParam.sashidashi_ken_jis = ResultDt.Rows(0)("InChrgCorCod").ToString '差出人県地域
                    unchinParam.sashidashi_shiku_jis = ResultDt.Rows(0)("InChrgOBsCod").ToString '差出人市区町村
                Else
                    unchinParam.sashidashi_ken_jis = String.Empty '差出人県地域
                    unchinParam.sashidashi_shiku_jis = String.Empty '差出人市区町村
                End If
            End If
        End If
        Dim todokesaki_resultCode As String = String.Empty
        jp.pelrora.LabelPrintClient.Z01I01V01.SearchJisBridge.ShrJIS_GetJis( _
           jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core.ReplaceNullValueAsString(data.Head.todoke_kokyaku_tel, String.Empty) _
          , jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core.ReplaceNullValueAsString(data.Head.todoke_kokyaku_adr1, String.Empty) _
          , jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core.ReplaceNullValueAsString(data.Head.todoke_kokyaku_adr2, String.Empty) _
          , jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core.ReplaceNullValueAsString(data.Head.todoke_kokyaku_adr3, String.Empty) _
          , todokesaki_resultCode)
        If Not String.IsNullOrEmpty(todokesaki_resultCode) AndAlso todokesaki_resultCode <> "00000000000" AndAlso todokesaki_resultCode.Length = 11 Then
            unchinParam.todoke_jis_cd = todokesaki_resultCode
        Else
            unchinParam.todoke_jis_cd = String.Empty
        End If

        ' Starts from the header's payment type, and the radio buttons then override it.
        ' Collect-on-delivery is charged like sender-pays ("0"). The header value stays only when
        ' no radio is checked.
        unchinParam.motochaku_sbt = data.Head.motochaku_sbt '元着区分
        If Ucl420107H02P01V01_Value_02_021.rdoMoto_sbt.Checked Then
            unchinParam.motochaku_sbt = "0"          '元着区分
        ElseIf Ucl420107H02P01V01_Value_02_021.rdoChaku_sbt.Checked Then
            unchinParam.motochaku_sbt = "1"          '元着区分
        ElseIf Ucl420107H02P01V01_Value_02_021.rdoDaibiki_sbt.Checked Then
            unchinParam.motochaku_sbt = "0"          '元着区分
        End If

        unchinParam.oufuku_sbt = "0"                 '往復区分
        ' The round-trip pickup date decides both oufuku_sbt here and yupack_oufukuwari_kbn later.
        ' Both become "1" only when the text parses exactly as yyyyMMdd or yyyy/MM/dd.
        Dim buf As String = Ucl420107H02P01V01_Value_131.txtFukurosyuka_ymd.Text.Trim   '往復集荷日
        Dim oufuku_syuka_ymd_date As Nullable(Of DateTime) = Nothing
        Dim dtTime As DateTime = DateTime.Now
        If DateTime.TryParseExact(buf, New String() {"yyyyMMdd", "yyyy/MM/dd"}, _
        System.Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.AssumeLocal, dtTime) Then
            unchinParam.oufuku_sbt = "1"                 '往復区分
            oufuku_syuka_ymd_date = dtTime
        End If

        ' For collect-on-delivery, the same lookup runs again in FIND mode to get daibikiKbn. It
        ' overwrites returnRow and the tables filled by the INSERT pass above.
        If Ucl420107H02P01V01_Value_02_021.rdoDaibiki_sbt.Checked Then
            ResultFlg = False
            If drDic.Item("siten_ren_kahi_kbn").ToString = "1" Then
                ResultFlg = jp.pelrora.LabelPrintClient.Z01I01V01.Biz.BizCommon.GetDaibikiKbnShitenCyokusetsu( _
                data, returnRow, pdShrKbnDt, PodStgMstDt, daibikiKbn, _
                jp.pelrora.LabelPrintClient.Z01I01V01.Biz.BizCommon.GETKIND.FIND)
            ElseIf drDic.Item("siten_ren_kahi_kbn").ToString = "2" Then
                ResultFlg = jp.pelrora.LabelPrintClient.Z01I01V01.Biz.BizCommon.GetDaibikiKbnZenkoku( _
                data, returnRow, pdShrKbnDt, PodStgMstDt, ResultDt, daibikiKbn, _
                jp.pelrora.LabelPrintClient.Z01I01V01.Biz.BizCommon.GETKIND.FIND)
            End If
            ' If the FIND lookup fails, both flags become "". This is not "0", so the amount
            ' fields below are still parsed from the text boxes.
            If ResultFlg = False Then
                unchinParam.daibiki_sbt = "" '代引区分
                unchinParam.tudodai_sbt = "" 'ツドイ代区分
            Else
                ' daibikiKbn "2" maps to daibiki "1"/tsudoi "0", and any other successful kind
                ' maps to daibiki "0"/tsudoi "1". A print configuration row with yobi9_kbn = "1"
                ' switches the "2" case to the tsudoi pair as well.
                If daibikiKbn = "2" Then
                    unchinParam.daibiki_sbt = "1"                                 '代引き
                    unchinParam.tudodai_sbt = "0"
                    If Not data.Head.print_no.Equals(String.Empty) Then
                        ' The print label configuration table is loaded only once and kept on
                        ' service. Later calls filter the cached table and do not query again.
                        If service.m_PrtLblCnfMstData Is Nothing Then
                            service.m_PrtLblCnfMstData = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070PrtLblCnfMst.GetPrintNoData(data, String.Empty)
                        End If
                        ' Single quotes in print_no are doubled so that the value stays one string
                        ' literal inside the DataTable.Select filter expression.
                        Dim drSrv As DataRow() = service.m_PrtLblCnfMstData.Select("comprint_no = '" + data.Head.print_no.Replace("'", "''") + "'")
                        If drSrv.Length > 0 Then
                            If jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core.ReplaceNullValueAsString(drSrv(0).Item("yobi9_kbn"), String.Empty).Trim().Equals("1") Then
                                unchinParam.daibiki_sbt = "0"                 '代引区分
                                unchinParam.tudodai_sbt = "1"                 'ツドイ代区分
                            End If
                        End If
                    End If
                Else
                    unchinParam.daibiki_sbt = "0"                                 '代引区分
                    unchinParam.tudodai_sbt = "1"                                 'ツドイ代区分
                End If
            End If
        Else
            ' When collect-on-delivery is not selected, both flags are "0". This forces both
            ' collect amounts below to zero.
            unchinParam.daibiki_sbt = "0"                 '代引区分
            unchinParam.tudodai_sbt = "0"                 'ツドイ代区分
        End If

        If Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.Checked Then
            unchinParam.horei_sbt = "0"                  '保冷区分
        ElseIf Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.Checked Then
            unchinParam.horei_sbt = "1"                  '保冷区分
        ElseIf Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Checked Then
            unchinParam.horei_sbt = "2"                  '保冷区分
        Else
            ' If none of the three cold-storage radios is checked, the flag defaults to "0".
            unchinParam.horei_sbt = "0"                  '保冷区分
        End If

        If Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.Checked Then
            unchinParam.kukoriyo_kbn = "0"            '空港利用区分
        ElseIf Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.Checked Then
            unchinParam.kukoriyo_kbn = "1"            '空港利用区分
        Else
            unchinParam.kukoriyo_kbn = "0"            '空港利用区分
        End If

        ' Only the leisure codes "1" and "2" are passed on. Any other selection, or no selection,
        ' is sent as "0".
        If Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.SelectedValue IsNot Nothing Then
            Dim strLeisure_kbn As String = Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.SelectedValue.ToString.Trim()
            If strLeisure_kbn.Equals("1") Then
                unchinParam.leisure_kbn = "1"                      'レジャー区分
            ElseIf strLeisure_kbn.Equals("2") Then
                unchinParam.leisure_kbn = "2"                      'レジャー区分
            Else
                unchinParam.leisure_kbn = "0"                      'レジャー区分
            End If
        Else
            unchinParam.leisure_kbn = "0"                      'レジャー区分
        End If

        '書留・セキュリティー書区分
        If Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt0.Checked Then
            unchinParam.kakitome_security_sbt = "0"                          '書留・セキュリティー書区分
        ElseIf Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2.Checked Then
            unchinParam.kakitome_security_sbt = "2"                          '書留・セキュリティー書区分
        Else
            unchinParam.kakitome_security_sbt = "0"                          '書留・セキュリティー書区分
        End If
        ' The personal-delivery and over-25kg flags are always sent as "0" from this form.
        unchinParam.honnin_sbt = "0"                  '本人限定区分
        unchinParam.over_25kg_kbn = "0"              '２５キロ超過区分

        ' The size code is left-padded with zeros to three characters, so "60" becomes "060". A
        ' selected value that is blank after trimming leaves size_kbn at the new object's initial
        ' value. Only a Nothing selection sets it to empty explicitly.
        If Ucl420107H02P01V01_Value_07_021.cmbSize_kbn.SelectedValue IsNot Nothing Then
            Dim size_kbn As String = Ucl420107H02P01V01_Value_07_021.cmbSize_kbn.SelectedValue.ToString.Trim
            If Not String.IsNullOrEmpty(size_kbn) Then
                unchinParam.size_kbn = size_kbn.PadLeft(3, "0"c)
            End If
        Else
            unchinParam.size_kbn = String.Empty
        End If
        Dim result As Integer = 0
        ' NumberStyles.Any with the current culture accepts thousands separators and signs, so
        ' "1,000" gives 1000. Text that cannot be parsed, including empty text, counts as one
        ' parcel. The result variable is reused for the two amount fields below.
        If Int32.TryParse(Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Text, System.Globalization.NumberStyles.Any, System.Globalization.CultureInfo.CurrentCulture, result) Then
            unchinParam.yuso_kosu = result                               '輸送個数
        Else
            unchinParam.yuso_kosu = 1                               '輸送個数
        End If

        ' The goods amount is read only when at least one of the collect flags is not "0". It
        ' becomes 0 when both flags are "0" or the text cannot be parsed.
        If unchinParam.daibiki_sbt.Equals("0") AndAlso unchinParam.tudodai_sbt.Equals("0") Then
            unchinParam.daibiki_shinadai_kingaku = 0              '代引き品代金
        ElseIf Not Int32.TryParse(Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Text, System.Globalization.NumberStyles.Any, System.Globalization.CultureInfo.CurrentCulture, result) Then
            unchinParam.daibiki_shinadai_kingaku = 0              '代引き品代金
        Else
            unchinParam.daibiki_shinadai_kingaku = result                '代引き品代金
        End If

        ' The consumption tax amount follows the same rule as the goods amount: zero when both
        ' flags are "0" or when parsing fails.
        If unchinParam.daibiki_sbt.Equals("0") AndAlso unchinParam.tudodai_sbt.Equals("0") Then
            unchinParam.daibiki_shinashohizei_kingaku = 0         '代引き品消費税金額
        ElseIf Not Int32.TryParse(Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Text, System.Globalization.NumberStyles.Any, System.Globalization.CultureInfo.CurrentCulture, result) Then
            unchinParam.daibiki_shinashohizei_kingaku = 0         '代引き品消費税金額
        Else
            unchinParam.daibiki_shinashohizei_kingaku = result           '代引き品消費税金額
        End If

        ' Only the first staging row is checked. hasso_kbn "2" maps to sender type "1". The values
        ' "0" and "1", any other value, and an empty or Nothing table all map to "0".
        Dim data2 As DataTable = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070PodStg.GetPodStgList()
        If data2 IsNot Nothing AndAlso data2.Rows.Count > 0 Then
            If Byd.Connection.DBHelper.GetString(data2.Rows(0).Item("hasso_kbn")) = "0" Then
                unchinParam.sashidashi_kbn = "0"   '差出区分
            ElseIf Byd.Connection.DBHelper.GetString(data2.Rows(0).Item("hasso_kbn")) = "1" Then
                unchinParam.sashidashi_kbn = "0"   '差出区分
            ElseIf Byd.Connection.DBHelper.GetString(data2.Rows(0).Item("hasso_kbn")) = "2" Then
                unchinParam.sashidashi_kbn = "1"   '差出区分
            Else
                unchinParam.sashidashi_kbn = "0"   '差出区分
            End If
        Else
            unchinParam.sashidashi_kbn = "0"   '差出区分
        End If

        ' The round-trip discount flag repeats the earlier date parse result: "1" exactly when the
        ' pickup date text was valid.
        If oufuku_syuka_ymd_date.HasValue Then
            unchinParam.yupack_oufukuwari_kbn = "1"      'YuPack往復割引区分
        Else
            unchinParam.yupack_oufukuwari_kbn = "0"      'YuPack往復割引区分
        End If

        ' The quantity discount and production discount flags are fixed at "0". Only the multiple
        ' and same-address discounts follow the form's radio buttons.
        unchinParam.yupack_suryowari_kbn = "0"       'YuPack数量割引区分

        If Ucl420107H02P01V01_Value_091.rdoYupack_fukusuwari_kbn.Checked Then
            unchinParam.yupack_fukusuwari_kbn = "1"      'YuPack複数割引区分
        Else
            unchinParam.yupack_fukusuwari_kbn = "0"      'YuPack複数割引区分
        End If

        If Ucl420107H02P01V01_Value_091.rdoYupack_doitsuwari_kbn.Checked Then
            unchinParam.yupack_doitsuwari_kbn = "1"      'YuPack同一割引区分
        Else
            unchinParam.yupack_doitsuwari_kbn = "0"      'YuPack同一割引区分
        End If

        unchinParam.yupack_seisakuwari_kbn = "0"     'YuPack制作割引区分

        Return unchinParam
    End Function

    ''' <summary>
    ''' デフォルトテンプレート設定ボタンClick処理
    ''' </summary>
    Private Sub BtnTplSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTplSet.Click
        ' Saves the selected template as the default under the form code "07", passing both the
        ' template key and its display text. When the call returns False, nothing on the screen
        ' changes.
        Dim ret As Boolean = service.SetDefaultData("07", cmbTemplate.SelectedValue.ToString(), cmbTemplate.Text)

        If ret Then
            MessageBox.Show(cmbTemplate.Text & "をデフォルトテンプレートとして設定しました。", "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' After a successful save, the set button is disabled and the clear button enabled.
            ' The default detail data and the branch-link display are then reapplied, in that
            ' order, before focus returns to the delivery date.
            BtnTplSet.Enabled = False
            BtnTplClr.Enabled = True
            SetDefaultDetailData()
            fnc.SetShitenRennkeiDisp()
            Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.SetFocus()
        End If

    End Sub

    ''' <summary>
    ''' デフォルトテンプレート解除ボタンClick処理
    ''' </summary>
    Private Sub BtnTplClr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTplClr.Click
        ' On success, runs the form's clear-button handler before swapping the button states, so
        ' the entry fields are reset once the default is removed.
        Dim ret As Boolean = service.ClearDefaultData("07", cmbTemplate.SelectedValue.ToString(), cmbTemplate.Text)

        If ret Then
            btnClear_Click(sender, e)
            BtnTplClr.Enabled = False
            BtnTplSet.Enabled = True
            cmbTemplate.SetFocus()
        End If
    End Sub

    ''' <summary>
    ''' The delivery-date check runs only when the branch-link mode is not "2". The sender must
    ''' implement IControlEx, otherwise the CType cast throws.
    ''' </summary>
    Public Sub ChkZipChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If m_RpsSitenrenkei_kbn <> "2" Then
            Me.checkSoutatsuDate(CType(sender, IControlEx))
        End If
    End Sub

    ''' <summary>
    ''' 日付項目を離れたときに発生するイベント処理です。
    ''' </summary>
    Public Sub txtYmdChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ctrl As IControlEx = CType(sender, IControlEx)
        Select Case ctrl.Id
            Case Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Id
                ' IsTextChange is cleared before CheckItem runs. Leaving the delivery date again
                ' without editing it therefore does not repeat the check, and other controls
                ' routed here are ignored.
                If Ucl420107H02P01V01_Value_01_011.IsTextChange Then
                    Ucl420107H02P01V01_Value_01_011.IsTextChange = False
                    CheckItem(ctrl)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Each helper fills a parameter array sized to its message, formats the text with
    ''' MessageManger.GetMessage and shows a modal error box. The digit-error variants pass the item
    ''' name and "3" as two parameters.
    ''' </summary>
    Private Shared Sub ShowZipCodeInputError1()
        Dim msgId As String = "E0742019030"
        Dim params(0) As String
        params(0) = "郵便番号"
        MessageBox.Show(MessageManger.GetMessage(msgId, params), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Shared Sub ShowZipCodeDigitError1()
        Dim msgId As String = "E0742019041"
        Dim params(1) As String
        params(0) = "郵便番号"
        params(1) = "3"
        MessageBox.Show(MessageManger.GetMessage(msgId, params), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Shared Sub ShowTelNoInputError1()
        Dim msgId As String = "E0742019030"
        Dim params(0) As String
        params(0) = "電話番号"
        MessageBox.Show(MessageManger.GetMessage(msgId, params), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Shared Sub ShowZipCodeInputError2()
        Dim msgId As String = "E0742019030"
        Dim params(0) As String
        params(0) = "郵便番号"
        MessageBox.Show(MessageManger.GetMessage(msgId, params), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Shared Sub ShowZipCodeDigitError2()
        Dim msgId As String = "E0742019041"
        Dim params(1) As String
        params(0) = "郵便番号"
        params(1) = "3"
        MessageBox.Show(MessageManger.GetMessage(msgId, params), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Shared Sub ShowTelNoInputError2()
        Dim msgId As String = "E0742019030"
        Dim params(0) As String
        params(0) = "電話番号"
        MessageBox.Show(MessageManger.GetMessage(msgId, params), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Shared Sub ShowZipCodeInputError3()
        Dim msgId As String = "E0742019030"
        Dim params(0) As String
        params(0) = "郵便番号"
        MessageBox.Show(MessageManger.GetMessage(msgId, params), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Shared Sub ShowZipCodeDigitError3()
        Dim msgId As String = "E0742019041"
        Dim params(1) As String
        params(0) = "郵便番号"
        params(1) = "3"
        MessageBox.Show(MessageManger.GetMessage(msgId, params), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' This helper is not Shared because it reads the on-screen label text of the pickup office
    ''' code to use as the message parameter.
    ''' </summary>
    Private Sub ShowSyukaIraisakiTensyoCdError()
        Dim msgId As String = "E0742019065"
        Dim params(0) As String
        params(0) = Ucl420107H02P01V01_Value_121.lblSyuka_iraisaki_tensho_cd.Text
        MessageBox.Show(MessageManger.GetMessage(msgId, params), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Shared Sub ShowSyukaDateInputError()
        Dim msgId As String = "E0742019030"
        Dim params(0) As String
        params(0) = "集荷日"
        MessageBox.Show(MessageManger.GetMessage(msgId, params), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Shared Sub ShowTelNoInputError3()
        Dim msgId As String = "E0742019030"
        Dim params(0) As String
        params(0) = "電話番号"
        MessageBox.Show(MessageManger.GetMessage(msgId, params), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Sends the recipient group code text box through the same CheckItem validation that is used
    ''' for the other entry controls.
    ''' </summary>
    Private Sub CheckTodokeGroupCd()
        CheckItem(CType(Ucl420107H02P01V01_Value_141.txtTodoke_group_cd, IControlEx))
    End Sub

End Class
