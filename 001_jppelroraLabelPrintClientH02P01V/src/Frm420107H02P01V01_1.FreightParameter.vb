' Builds the freight-calculation parameter for a label from the header record `data` and from the
' form's input controls. It also runs the template set and clear buttons, passes input events on
' to the form's check routines, and shows postal-code error dialogs. `CreateUnchinParameter` first
' fills any blank identifiers in `data.Head` from `SystemContext`. It then looks up office codes
' and the sender's prefecture and city codes, finds the delivery JIS code from the recipient's
' address, and turns each radio button and combo box into a fixed code string. The shared
' `service` object holds a lazily loaded print configuration table that later calls reuse.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Biz
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports Byd.Connection.DBHelper
Imports Byd.Connection

Partial Public Class Frm420107H02P01V01_1
    Inherits BaseEntryForm
    Implements IEntryForm

#Region "変数"
#End Region

    ''' <summary>
    ''' 申請のパラメータ値を生成する
    ''' </summary>
    ''' <param name="data"></param>
    ''' <returns>設定した値の保持したインスタンス</returns>
    ''' <remarks></remarks>
    Friend Function CreateUnchinParameter(ByVal data As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData) As jp.pelrora.LabelPrintClient.Z01I01V01.Utility.IUnchinParameter
        ' The result is built step by step from both `data` and the screen controls. The method
        ' also changes `data.Head`: it fills blank identifiers and may set `over_25kg_kbn`, so the
        ' caller sees those changes afterwards.
        Dim unchinParameter As New Utility.YuPackUnchinParameter
        unchinParameter.hassou_ymd = Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.Text.Trim
        ''-----com_member_idが0又は空の時、本社com_member_idを再設定する-----
        If ReplaceNullValueAsString(data.Head.com_member_id, "").Trim = "" Then
            ' A value that is null, empty or only spaces after `ReplaceNullValueAsString` counts
            ' as missing. The same rule is used for the pc id and the login user id below.
            data.Head.com_member_id = SystemContext.ComMemberID
        End If
        ''-----com_pc_idが0又は空の時、本社com_pc_idを再設定する-----
        If ReplaceNullValueAsString(data.Head.com_pc_id, "").Trim = "" Then
            data.Head.com_pc_id = SystemContext.ComPcID
        End If
        ''-----login_user_idが0又は空の時、本社login_user_idを再設定する-----
        If ReplaceNullValueAsString(data.Head.login_user_id, "").Trim = "" Then
            data.Head.login_user_id = SystemContext.LoginUserID
        End If
        ' This writes to the header record, not to the parameter object. The parameter's own
        ' `over_25kg_kbn` is set on its own further down.
        If ReplaceNullValueAsString(data.Head.field_yobi05, "").Trim = "1" Then
            data.Head.over_25kg_kbn = "2"
        End If

        ' The code below reads these variables as the output of `GetDaibikiKbnStandard`: `_KmtInf`
        ' as a single row, `dt_T230Openhr_His` from its first row, and `_DaibikiKbnForKingaku` as
        ' a code string.
        Dim dtTEMP As New DataTable
        Dim _KmtInf As DataRow = Nothing
        Dim dt_T230Openhr_His As New DataTable
        Dim _DaibikiKbnForKingaku As String = String.Empty

        ' When the `SHUBETSU` lookup fails, every office code and both sender JIS fields become
        ' empty, so the result is still fully filled.
        If ((BizCommon.GetDaibikiKbnStandard(data, _KmtInf, dt_T230Openhr_His, _DaibikiKbnForKingaku, BizCommon.GETKIND.SHUBETSU))) = False Then
            unchinParameter.kamotsushohin_cd = ""
            unchinParameter.EntCod = ""
            unchinParameter.BEsCod = ""
            unchinParameter.Dep001Cod = ""
            unchinParameter.Dep002Cod = ""
            unchinParameter.sashidashi_ken_jis = String.Empty
            unchinParameter.sashidashi_shiku_jis = String.Empty
        Else
            ' On success the code uses only the first row of the history table, so it expects at
            ' least one row there.
            unchinParameter.kamotsushohin_cd = _KmtInf("kamotsu_shohin_cd").ToString
            unchinParameter.EntCod = dt_T230Openhr_His.Rows(0).Item("fpd_ent_cod").ToString
            unchinParameter.BEsCod = dt_T230Openhr_His.Rows(0).Item("fpd_bes_cod").ToString
            unchinParameter.Dep001Cod = dt_T230Openhr_His.Rows(0).Item("fpd_dep001_cod").ToString
            unchinParameter.Dep002Cod = dt_T230Openhr_His.Rows(0).Item("fpd_dep002_cod").ToString

            ' The office is found by the corporation and office codes taken from the same history
            ' row. When no office row comes back, the sender prefecture and city codes fall back
            ' to empty strings.
            Dim cls_T021Office As New Entity.T021Office
            Dim dtT021Off As DataTable = cls_T021Office.GetT021OfficeData( _
                                              dt_T230Openhr_His.Rows(0).Item("fd_LbrCorCod").ToString, dt_T230Openhr_His.Rows(0).Item("fd_LbrOBsCod").ToString)

            If dtT021Off.Rows.Count > 0 Then
                unchinParameter.sashidashi_ken_jis = dtT021Off.Rows(0).Item("AllPfcCod").ToString
                unchinParameter.sashidashi_shiku_jis = dtT021Off.Rows(0).Item("CtyDivWadTwnVlgCod").ToString
            Else
                unchinParameter.sashidashi_ken_jis = String.Empty
                unchinParameter.sashidashi_shiku_jis = String.Empty
            End If
        End If

        ' `ShrJIS_GetJis` fills this variable from the recipient's phone number and the three
        ' address lines. Null parts are passed in as empty strings.
        Dim _todoke_jis_cd As String = String.Empty

        SearchJisBridge.ShrJIS_GetJis(ReplaceNullValueAsString(data.Head.todoke_kokyaku_tel, ""), _
                                      ReplaceNullValueAsString(data.Head.todoke_kokyaku_adr1, ""), _
                                      ReplaceNullValueAsString(data.Head.todoke_kokyaku_adr2, ""), _
                                      ReplaceNullValueAsString(data.Head.todoke_kokyaku_adr3, ""), _
                                      _todoke_jis_cd)

        ' The code is kept only when it is exactly 11 characters long and is not eleven zeros. For
        ' example, "00000000000" is rejected, and so is a 10-character code.
        If Not String.IsNullOrEmpty(_todoke_jis_cd) AndAlso _
            _todoke_jis_cd <> "00000000000" AndAlso _
            _todoke_jis_cd.Length = 11 Then
            unchinParameter.todoke_jis_cd = _todoke_jis_cd
        Else
            unchinParameter.todoke_jis_cd = String.Empty
        End If

        '往・着区分
        unchinParameter.motochaku_sbt = data.Head.motochaku_sbt

        '往路指定の場合
        If Ucl420107H02P01V01_Value_021.rdoMoto_sbt.Checked Then
            ' The header value stays in place only when none of the three payment radio buttons is
            ' checked. Prepaid and cash-on-delivery both map to "0", and collect-on-delivery maps
            ' to "1".
            unchinParameter.motochaku_sbt = "0"
            '着払指定の場合
        ElseIf Ucl420107H02P01V01_Value_021.rdoChaku_sbt.Checked Then
            unchinParameter.motochaku_sbt = "1"
            '代引指定の場合
        ElseIf Ucl420107H02P01V01_Value_021.rdoDaibiki_sbt.Checked Then
            unchinParameter.motochaku_sbt = "0"
        End If

        'オプション
        unchinParameter.oufuku_sbt = "0"

        '代引の場合
        If Ucl420107H02P01V01_Value_021.rdoDaibiki_sbt.Checked Then
            ' This second call uses `GETKIND.KBN` and refills `_DaibikiKbnForKingaku`. If it
            ' fails, both kinds become "", which is not "0", so the amount fields below are still
            ' parsed from the text boxes.
            If (BizCommon.GetDaibikiKbnStandard(data, _KmtInf, dt_T230Openhr_His, _DaibikiKbnForKingaku, BizCommon.GETKIND.KBN)) = False Then
                unchinParameter.daibiki_sbt = ""
                unchinParameter.tudodai_sbt = ""
            Else
                ' A kind of "2" gives `daibiki_sbt` "1" and `tudodai_sbt` "0". The print-number
                ' configuration can reverse this: when its row has `yobi9_kbn` "1", the result
                ' becomes "0"/"1", the same pair that every other kind gets.
                If _DaibikiKbnForKingaku = "2" Then
                    unchinParameter.daibiki_sbt = "1"
                    unchinParameter.tudodai_sbt = "0"
                    If Not data.Head.print_no.Equals(String.Empty) Then
                        ' The configuration table is loaded at most once and kept on `service`, so
                        ' later calls reuse the cached table.
                        If service.m_PrtLblCnfMstData Is Nothing Then
                            service.m_PrtLblCnfMstData = T070PrtLblCnfMst.GetPrintNoData(data, String.Empty)
                        End If
                        ' Single quotes in the print number are doubled so the filter stays valid.
                        ' For example, AB'C becomes the filter `comprint_no = 'AB''C'`.
                        Dim dr As DataRow() = service.m_PrtLblCnfMstData.Select("comprint_no = '" & data.Head.print_no.Replace("'", "''") & "'")
                        If dr.Length > 0 AndAlso ReplaceNullValueAsString(dr(0)("yobi9_kbn"), String.Empty).Trim.Equals("1") Then
                            unchinParameter.daibiki_sbt = "0"
                            unchinParameter.tudodai_sbt = "1"
                        End If
                    End If
                Else
                    unchinParameter.daibiki_sbt = "0"
                    unchinParameter.tudodai_sbt = "1"
                End If
            End If
        Else
            ' Without cash-on-delivery both kinds are "0". This makes both amounts below come out
            ' as zero.
            unchinParameter.daibiki_sbt = "0"
            unchinParameter.tudodai_sbt = "0"
        End If

        '保冷区分
        If Ucl420107H02P01V01_Value_071.rdoHorei_sbt0.Checked Then
            ' No cold-storage option checked falls back to "0", the same as the first option.
            unchinParameter.horei_sbt = "0"
        ElseIf Ucl420107H02P01V01_Value_071.rdoHorei_sbt1.Checked Then
            unchinParameter.horei_sbt = "1"
        ElseIf Ucl420107H02P01V01_Value_071.rdoHorei_sbt2.Checked Then
            unchinParameter.horei_sbt = "2"
        Else
            unchinParameter.horei_sbt = "0"
        End If

        ' The airport, leisure, identity-check and 25 kg fields are always fixed to their default
        ' "0" on this screen.
        unchinParameter.kukoriyo_kbn = "0"

        '特別行楽区分
        unchinParameter.leisure_kbn = "0"

        '書留セキュリティの場合
        If Ucl420107H02P01V01_Value_021.rdoKakitome_security_sbt0.Checked Then
            ' Only the "0" and "2" registered-mail choices are mapped. Anything else falls back to
            ' "0".
            unchinParameter.kakitome_security_sbt = "0"
        ElseIf Ucl420107H02P01V01_Value_021.rdoKakitome_security_sbt2.Checked Then
            unchinParameter.kakitome_security_sbt = "2"
        Else
            unchinParameter.kakitome_security_sbt = "0"
        End If

        '本人確認指定
        '依頼時に設定するべきものであり、
        'ラベル印字時はデフォルトの「指定なし」のみであることから、
        'デフォルトの「指定なし」固定にしておく。
        unchinParameter.honnin_sbt = "0"

        '25kg超区分
        unchinParameter.over_25kg_kbn = "0"

        'サイズ区分
        If (Not (Ucl420107H02P01V01_Value_071.cmbSize_kbn.SelectedValue Is Nothing)) Then
            ' The size value is trimmed and padded on the left to three digits. For example, "60"
            ' becomes "060" and "100" stays "100". A blank or missing selection gives an empty
            ' string.
            Dim size_kbn As String = Ucl420107H02P01V01_Value_071.cmbSize_kbn.SelectedValue.ToString.Trim
            If (Not String.IsNullOrEmpty(size_kbn)) Then
                unchinParameter.size_kbn = size_kbn.PadLeft(3, "0"c)
            Else
                unchinParameter.size_kbn = String.Empty
            End If
        Else
            unchinParameter.size_kbn = String.Empty
        End If

        '輸送個数
        unchinParameter.yuso_kosu = 1

        '代引品代金を設定する
        Dim ki As Integer = 0
        ' The amount is parsed with `NumberStyles.Any` and the current culture, so group
        ' separators are accepted: "1,500" gives 1500 under a comma-grouping culture. Text that
        ' cannot be parsed gives 0.
        If unchinParameter.daibiki_sbt.Equals("0") AndAlso unchinParameter.tudodai_sbt.Equals("0") Then
            unchinParameter.daibiki_shinadai_kingaku = 0
        ElseIf Integer.TryParse(Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Text, _
            Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, ki) = False Then
            unchinParameter.daibiki_shinadai_kingaku = 0
        Else
            unchinParameter.daibiki_shinadai_kingaku = ki
        End If

        '代引品消費税を設定する
        If unchinParameter.daibiki_sbt.Equals("0") AndAlso unchinParameter.tudodai_sbt.Equals("0") Then
            ' The tax amount follows the same rule as the price amount. `ki` is reused here, and
            ' `TryParse` overwrites it before it is read.
            unchinParameter.daibiki_shinashohizei_kingaku = 0
        ElseIf Integer.TryParse(Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Text, _
            Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, ki) = False Then
            unchinParameter.daibiki_shinashohizei_kingaku = 0
        Else
            unchinParameter.daibiki_shinashohizei_kingaku = ki
        End If

        ' Only the first row's `hasso_kbn` is read. A value of "2" maps to "1". Every other value,
        ' no rows, or a Nothing table maps to "0".
        Dim _dtPodsg As DataTable = T070PodStg.GetPodStgList()
        If _dtPodsg IsNot Nothing AndAlso _dtPodsg.Rows.Count > 0 Then
            If DBHelper.GetString(_dtPodsg.Rows(0)("hasso_kbn")) = "0" Then
                unchinParameter.sashidashi_kbn = "0"
            ElseIf DBHelper.GetString(_dtPodsg.Rows(0)("hasso_kbn")) = "1" Then
                unchinParameter.sashidashi_kbn = "0"
            ElseIf DBHelper.GetString(_dtPodsg.Rows(0)("hasso_kbn")) = "2" Then
                unchinParameter.sashidashi_kbn = "1"
            Else
                unchinParameter.sashidashi_kbn = "0"
            End If
        Else
            unchinParameter.sashidashi_kbn = "0"
        End If

        'yupack往復割引区分を処理する
        unchinParameter.yupack_oufukuwari_kbn = "0"

        'yupack数量割引区分を処理する
        unchinParameter.yupack_suryowari_kbn = "0"

        'yupack複数割引区分を処理する
        If Ucl420107H02P01V01_Value_091.rdoYupack_fukusuwari_kbn.Checked Then
            ' The multiple-item and same-destination discount codes come straight from their radio
            ' buttons: "1" when checked, otherwise "0".
            unchinParameter.yupack_fukusuwari_kbn = "1"
        Else
            unchinParameter.yupack_fukusuwari_kbn = "0"
        End If

        'yupack同一割引区分を処理する
        If Ucl420107H02P01V01_Value_091.rdoYupack_doitsuwari_kbn.Checked Then
            unchinParameter.yupack_doitsuwari_kbn = "1"
        Else
            unchinParameter.yupack_doitsuwari_kbn = "0"
        End If

        'yupack請求割引区分を処理する
        unchinParameter.yupack_seisakuwari_kbn = "0"

        ' Every property set above has a value on every path, so the caller gets a fully filled
        ' parameter object.
        Return unchinParameter
    End Function

    ''' <summary>
    ''' 運賃計算パラメータを生成して返す。
    ''' </summary>
    ''' <returns>パラメータを設定したIUnchinParameterのインスタンス</returns>
    ''' <remarks></remarks>
    Private Function IEntryForm_CreateUnchinParameter(ByVal data As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData) As IUnchinParameter Implements IEntryForm.CreateUnchinParameter
        ' The interface method simply passes the call to the Friend method, so both entry points
        ' give the same result.
        Return Me.CreateUnchinParameter(data)
    End Function

#Region "テンプレート関連"
    ''' <summary>
    ''' テンプレート設定ボタンをクリック時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BtnTplSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTplSet.Click

        ' The template kind "01", the selected value and the display text are passed to `service`.
        ' The button states and form data change only when `service` reports success.
        Dim bolResult As Boolean = service.SetDefaultData("01", cmbTemplate.SelectedValue.ToString, cmbTemplate.Text)

        If bolResult Then
            MessageBox.Show(cmbTemplate.Text & "をデフォルトテンプレートとして設定しました。", "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
            'デフォルトデータを設定
            BtnTplSet.Enabled = False
            BtnTplClr.Enabled = True

            ' After the new default is saved, only the clear button stays enabled, the default
            ' detail data is reloaded into the form, and focus moves to the shipping date.
            SetDefaultDetailData()

            Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.SetFocus()
        End If

    End Sub

    ''' <summary>
    ''' デフォルトクリアボタンクリック時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BtnTplClr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTplClr.Click
        ' On success the form is reset through the normal clear handler, using the same sender and
        ' event arguments. The buttons then swap back, so only the set button is enabled.
        Dim bolResult As Boolean = service.ClearDefaultData("01", cmbTemplate.SelectedValue.ToString, cmbTemplate.Text)

        If bolResult Then
            btnClear_Click(sender, e)
            BtnTplClr.Enabled = False
            BtnTplSet.Enabled = True

            cmbTemplate.SetFocus()
        End If
    End Sub

#End Region

#Region "入力イベント処理"
    ''' <summary>
    ''' 郵便番号の入力欄Leave後の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub ChkZipChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Leaving the postal code box only starts the delivery-date check for the control that
        ' raised the event.
        checkSoutatsuDate(sender)
    End Sub

    ''' <summary>
    ''' 指定場所）チェックボックスの入力欄のチェック内容を変更時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub chkShiteibasyo_FlgChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        '指定場所チェック
        service.ShiteibasyoCheck()
        'CVS判別処理
        If Ucl420107H02P01V01_Value_081.chkShiteibasyo_Flg.Checked = False Then
            ' The designated-place check always runs. The CVS step runs only when the box has just
            ' been unchecked.
            service.cvs_hanbetsu_changed()
        End If
    End Sub


    ''' <summary>
    ''' 配送予定日テキストボックス変更時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub txtYmdChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' `sender` is typed as Object, so `.ID` is read through late binding.
        With sender
            Dim eventid As String = .ID
            If eventid = Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.ID Then
                If Ucl420107H02P01V01_Value_011.IsTextChange Then
                    ' The change flag is cleared before `CheckItem` runs, so each edit to the
                    ' shipping date is checked only once.
                    Ucl420107H02P01V01_Value_011.IsTextChange = False
                    CheckItem(sender)
                End If
            End If
        End With
    End Sub
#End Region

    Private Shared Sub ShowZipCheckError()
        ' Shows message E0742019030, with the postal-code label as its only parameter.
        Dim msgId As String = "E0742019030"
        Dim msgParams(0) As String
        msgParams(0) = "郵便番号"
        MessageBox.Show(MessageManger.GetMessage(msgId, msgParams), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Shared Sub ShowZipDigitError()
        ' Shows message E0742019041, with the postal-code label and "3" as its two parameters.
        Dim msgId As String = "E0742019041"
        Dim msgParams(1) As String
        msgParams(0) = "郵便番号"
        msgParams(1) = "3"
        MessageBox.Show(MessageManger.GetMessage(msgId, msgParams), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Builds and shows the same message as `ShowZipCheckError`.
    ''' </summary>
    Private Shared Sub ShowZipCheckError2()
        Dim msgId As String = "E0742019030"
        Dim msgParams(0) As String
        msgParams(0) = "郵便番号"
        MessageBox.Show(MessageManger.GetMessage(msgId, msgParams), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Builds and shows the same message as `ShowZipDigitError`.
    ''' </summary>
    Private Shared Sub ShowZipDigitError2()
        Dim msgId As String = "E0742019041"
        Dim msgParams(1) As String
        msgParams(0) = "郵便番号"
        msgParams(1) = "3"
        MessageBox.Show(MessageManger.GetMessage(msgId, msgParams), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
End Class
