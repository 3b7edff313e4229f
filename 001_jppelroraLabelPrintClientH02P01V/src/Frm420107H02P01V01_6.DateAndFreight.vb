' Handles page navigation, clearing, default-template setting, the delivery-date estimate and the
' freight calculation for this entry form, mostly by handing work to the shared service object and
' to ServiceBase. The navigation buttons ask service.SetPageData for the next or previous page and
' close the dialog with OK when the service raises the return flag. checkSoutatsuDate gathers an
' origin postal code from the office table, a destination zip and the selected radio and check
' options, turns them into code strings, and shows the date returned by
' ServiceBase.calculateSoutatsuDate in a label. CalculateUnchin passes the form itself to
' ServiceBase.CalculateUnchin and writes the returned amounts into the freight fields.
' CreateUnchinParameter builds a YubinUnchinParameter from the controls and is also reachable
' through IEntryForm.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility.MessageManger 'メッセージID取得関数のため追加
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
'20190708 changed st
Imports System.Globalization.CultureInfo
'20190708 changed ed

Partial Public Class Frm420107H02P01V01_6
    Inherits BaseEntryForm
    Implements IEntryForm

    ''' <summary>
    ''' returnctrlflg starts False and only becomes True if SetPageData sets it through its
    ''' argument; "2" is passed as a fixed value on both navigation buttons.
    ''' </summary>
    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        'スーパークラスの次へボタンの機能を実行
        Dim returnctrlflg As Boolean
        Dim autoflg As Boolean
        ' A Nothing sender means the handler was called from code rather than by a click, and
        ' autoflg carries that difference to the service.
        If sender Is Nothing Then
            autoflg = True
        Else
            autoflg = False
        End If
        ' NowPage moves only when the service accepts the page. For example, from page 2 it asks
        ' for page 3, and if SetPageData returns False the form stays on page 2.
        If service.SetPageData(fnc, Me.NowPage + 1, "2", returnctrlflg, autoflg) Then
            Me.NowPage = Me.NowPage + 1
        End If

        '個別処理
        If returnctrlflg Then
            ' The dialog closes with OK only after the page step, so a page change and a close can
            ' both happen on the same click.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub btnPrevious_Click(sender As Object, e As EventArgs) Handles btnPrevious.Click
        'スーパークラスの戻るボタンの機能を実行

        Dim returnctrlflg As Boolean
        Dim autoflg As Boolean
        If sender Is Nothing Then
            autoflg = True
        Else
            autoflg = False
        End If
        ' This mirrors btnNext_Click with NowPage - 1: from page 3 it asks for page 2 and
        ' decrements only on success.
        If service.SetPageData(fnc, Me.NowPage - 1, "2", returnctrlflg, autoflg) Then
            Me.NowPage = Me.NowPage - 1
        End If

        If returnctrlflg Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ' InitFlg is True only while the base class clears the control values, and it is set back
        ' to False before the view and the group are reset.
        service.InitFlg = True
        MyBase.ClearControlsValue()
        service.InitFlg = False

        '20110322 MODIFY START
        service.ClearView()
        '20110322 MODIFY END

        Me.NowGroup = 1
        ' After a clear the form always returns to group 1, and fnc is told to apply that group's
        ' status.
        fnc.SetGroupStatus(Me.NowGroup)

        ' 20121225 START --->
        ' クリア時にデフォルトテンプレートをセットするように実装
        Dim dt As DataTable = T070DTplpcPlnTrxHer.GetTemplateList("2", "06")
        cmbTemplate.DataSource = dt
        If dt.Rows.Count > 0 Then
            cmbTemplate.SelectedIndex = 0
        End If
        ' <--- 20121225 END
    End Sub

    Private Sub BtnModeChange_Click(sender As Object, e As EventArgs) Handles BtnModeChange.Click
    End Sub

    ''' <summary>
    ''' Every path returns True, whether the date is missing, a zip is missing or the calculation
    ''' fails; those cases only clear LabelEx2.
    ''' </summary>
    Private Function checkSoutatsuDate() As Boolean
        Dim returnFlg As Boolean = True
        Dim sashidasiten_zip_cd As String = String.Empty
        Dim soutatsu_date As String = String.Empty
        ' Only the first row is read. It supplies both the origin zip and the text of
        ' lblSashidashiten_nm, and when there are no rows the zip stays empty and the early return
        ' below is taken.
        Dim dt As DataTable = T021Office.SelectUserPostalCode()
        If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
            sashidasiten_zip_cd = Core.ReplaceNullValueAsString(dt.Rows(0).Item("postalcode"), String.Empty).Trim()
            Me.Ucl420107H02P01V01_Value_05_031.lblSashidashiten_nm.Text = Core.ReplaceNullValueAsString(dt.Rows(0).Item("sashidasiten"), String.Empty).Trim()
        End If

        Dim todoke_postel_no As String = String.Empty
        ' The destination zip comes from the kyokudome field when that box is checked and from the
        ' customer zip otherwise. Hyphens and underscores are stripped, so "123-45__" becomes
        ' "12345".
        If Me.Ucl420107H02P01V01_Value_041.chkTodoke_kyokudome_kbn.Checked Then
            If Not String.IsNullOrEmpty(Me.Ucl420107H02P01V01_Value_041.todoke_kyokudome_zip) Then
                todoke_postel_no = Me.Ucl420107H02P01V01_Value_041.todoke_kyokudome_zip.Replace("-", String.Empty).Replace("_", String.Empty)
            End If
        Else
            todoke_postel_no = Me.Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.Value.ToString().Trim().Replace("-", String.Empty).Replace("_", String.Empty)
        End If
        ' A date typed as yyyy/MM/dd becomes yyyyMMdd before it is sent to the service.
        soutatsu_date = Me.Ucl420107H02P01V01_Value_01_021.txtHaisoyoteidd_ymd.Text.Trim.Replace("/", String.Empty)
        ' With no date there is nothing to calculate, so the label is cleared and the service is
        ' not called.
        If String.IsNullOrEmpty(soutatsu_date) Then
            Me.Ucl420107H02P01V01_Value_08_021.LabelEx2.Text = String.Empty
            Return returnFlg
        End If

        ' Both zips are required, and an empty one ends the method the same way as a missing date.
        If String.IsNullOrEmpty(sashidasiten_zip_cd) OrElse String.IsNullOrEmpty(todoke_postel_no) Then
            Me.Ucl420107H02P01V01_Value_08_021.LabelEx2.Text = String.Empty
            Return returnFlg
        End If
        Const small_lot_sbt As String = "0"
        Const yu_jitaku_nm As String = "0"
        Dim detail_list As Dictionary(Of String, Boolean)
        Dim nou_ymd As String
        Dim ats_time_sbt As String
        ' Only rdoHaisoyoteitime_kbn1 gives "01"; every other state, including no selection, gives
        ' "02".
        If Me.Ucl420107H02P01V01_Value_01_021.rdoHaisoyoteitime_kbn1.Checked Then
            ats_time_sbt = "01"
        Else
            ats_time_sbt = "02"
        End If


        Dim reserve1 As String = "0"
        Dim haitatsushitei_sbt As String
        Dim yubin_sbt As String = "0"
        Dim yumail_kakitome_security_sbt As String

        ' The checkbox takes precedence over the date field and gives "1"; an enabled date field
        ' gives "3"; anything else gives "0". CreateUnchinParameter applies the same rule, so the
        ' two must stay in step.
        If Me.Ucl420107H02P01V01_Value_08_021.chkHaitatsushitei_sbt.Checked Then
            haitatsushitei_sbt = "1"
        ElseIf Me.Ucl420107H02P01V01_Value_08_021.txtHaitatsushitei_ymd.Enabled Then
            haitatsushitei_sbt = "3"
        Else
            haitatsushitei_sbt = "0"
        End If

        ' yubin_sbt keeps its initial "0" when no radio is checked. The matching block in
        ' CreateUnchinParameter has no Else and leaves param.yubin_sbt unassigned in that case.
        If Me.Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt1.Checked Then
            yubin_sbt = "1"
        ElseIf Me.Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt2.Checked Then
            yubin_sbt = "2"
        ElseIf Me.Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt3.Checked Then
            yubin_sbt = "3"
        ElseIf Me.Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt5.Checked Then
            yubin_sbt = "5"
        ElseIf Me.Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt6.Checked Then
            yubin_sbt = "6"
        ElseIf Me.Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt7.Checked Then
            yubin_sbt = "7"
        ElseIf Me.Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt8.Checked Then
            yubin_sbt = "8"
        End If

        yumail_kakitome_security_sbt = "0"
        If Me.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt0.Checked Then
            yumail_kakitome_security_sbt = "0"
        ElseIf Me.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt1.Checked Then
            yumail_kakitome_security_sbt = "1"
        ElseIf Me.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt2.Checked Then
            yumail_kakitome_security_sbt = "2"
        ElseIf Me.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt3.Checked Then
            yumail_kakitome_security_sbt = "3"
        Else
            yumail_kakitome_security_sbt = "0"
        End If

        ' The last four arguments are output slots. The code below reads soutatsu_date_2,
        ' max_syusei_time and nou_ymd after the call.
        Dim calc_result As Boolean = False
        Dim soutatsu_date_2 As DateTime = DateTime.Now
        Dim max_syusei_time As String = String.Empty
        nou_ymd = String.Empty
        detail_list = New Dictionary(Of String, Boolean)

        calc_result = ServiceBase.calculateSoutatsuDate(sashidasiten_zip_cd, todoke_postel_no, ats_time_sbt, small_lot_sbt, yu_jitaku_nm, soutatsu_date, _
                                         reserve1, haitatsushitei_sbt, yubin_sbt, yumail_kakitome_security_sbt, soutatsu_date_2, max_syusei_time, _
                                         nou_ymd, detail_list)

        If calc_result Then
            If Not String.IsNullOrEmpty(nou_ymd) Then
                ' A non-empty nou_ymd is shown as a message with each comma turned into a line
                ' break, so "A,B" appears on two lines.
                MessageBox.Show(nou_ymd.Replace(",", vbCrLf), "情報", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Me.Ucl420107H02P01V01_Value_08_021.LabelEx2.Text = String.Empty
            If Not soutatsu_date_2.Equals(String.Empty) Then
                ' The label shows the date as yyyy/MM/dd, then a space, then max_syusei_time.
                Me.Ucl420107H02P01V01_Value_08_021.LabelEx2.Text = String.Format("{0:yyyy/MM/dd} {1}", soutatsu_date_2, max_syusei_time)
            End If
        Else
            ' A failed calculation clears the label and is then reported as success.
            Me.Ucl420107H02P01V01_Value_08_021.LabelEx2.Text = String.Empty
            calc_result = True
        End If
        returnFlg = calc_result
        Return returnFlg

    End Function

    Private Sub Frm420107H02P01V01_6_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The three SearchJisBridge release calls run in this order each time the form closes.
        SearchJisBridge.ShrJIS_FinZip()
        SearchJisBridge.ShrJIS_FinJis()
        SearchJisBridge.ShrJIS_EndZip()
    End Sub


    ''' <summary>
    ''' 入力データ格納メソッド
    ''' </summary>
    ''' <remarks></remarks>
    Friend Function GetFormData() As T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' The form's data comes from the service's template data, not from reading the controls
        ' here; IEntryForm_GetFormData returns the same object.
        Return service.GetTemplateData()
    End Function

    Private Function IEntryForm_GetFormData() As T070DpcPlnTrxHer.T070DpcPlnTrxData Implements IEntryForm.GetFormData
        Return Me.GetFormData()
    End Function

    ''' <summary>
    ''' This has an event-handler signature but no Handles clause in this class.
    ''' </summary>
    Private Sub CalculateUnchinAction(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The warning stops the calculation; nothing is calculated after the message is closed.
        If Me.Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Text <> String.Empty Then
            MessageBox.Show("お届け先グループコード入力時は運賃計算できません。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        Try
            ' Any exception from CalculateUnchin is written to the error log and not rethrown, and
            ' Finally restores the cursor on both paths.
            CalculateUnchin()

        Catch ex As Exception
            WriteErrLog.Write(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Friend Sub CalculateUnchin()
        ' TT対応_運賃計算処理を抽出
        Dim result As IUnchinResult = ServiceBase.CalculateUnchin(Me)

        ' Amounts are shown only for a successful YubinUnchinResult. A failure or any other result
        ' type writes "0" to all three fields and records the NG state in the service.
        If result.Result AndAlso TypeOf (result) Is YubinUnchinResult Then
            Dim yubinUnchinResult As YubinUnchinResult = DirectCast(result, YubinUnchinResult)
            Dim ryokin_unchin_amt As Long = yubinUnchinResult.kihonryokin_amn
            ' The special charge is surcharge plus registration plus COD fee minus discount, for
            ' example 100 + 430 + 260 - 50 = 740. The total is taken from ryosyu_amn directly and
            ' not summed here.
            Dim tokushu_ryokin_amt As Long = yubinUnchinResult.warimashi_amn + yubinUnchinResult.kakitome_amn + yubinUnchinResult.daibiki_hikikae_amn - yubinUnchinResult.waribiki_amn
            Dim unchin_total_amt As Long = yubinUnchinResult.ryosyu_amn

            ' "#,##0" adds group separators, so 1234 shows as "1,234" and -50 as "-50".
            Me.Ucl420107H02P01V01_Value_09_011.ryokin_unchin_amt.Text = ryokin_unchin_amt.ToString("#,##0")
            Me.Ucl420107H02P01V01_Value_09_011.tokushu_ryokin_amt.Text = tokushu_ryokin_amt.ToString("#,##0")
            Me.Ucl420107H02P01V01_Value_09_011.unchin_total_amt.Text = unchin_total_amt.ToString("#,##0")

            ' The service keeps the whole result, not just the three displayed values.
            service.SetUnchinResult(yubinUnchinResult)

        Else
            ' エラー時には0をセットする
            Me.Ucl420107H02P01V01_Value_09_011.ryokin_unchin_amt.Text = "0"
            Me.Ucl420107H02P01V01_Value_09_011.tokushu_ryokin_amt.Text = "0"
            Me.Ucl420107H02P01V01_Value_09_011.unchin_total_amt.Text = "0"

            ' 運賃計算結果を最新化
            service.SetUnchinResultNG()
        End If
    End Sub

    ''' <summary>
    ''' The data argument is not read; every value is taken from the controls or from SystemContext.
    ''' </summary>
    Friend Function CreateUnchinParameter(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData) As IUnchinParameter
        Dim param As New YubinUnchinParameter
        ' Uses the same yyyyMMdd conversion as the date in checkSoutatsuDate.
        param.hassou_ymd = Me.Ucl420107H02P01V01_Value_01_021.txtHaisoyoteidd_ymd.Text.Trim.Replace("/", String.Empty)

        ' COM連携情報設定
        param.com_member_id = SystemContext.ComMemberID
        param.com_pc_id = SystemContext.ComPcID
        param.login_group_id = SystemContext.LoginGroupID
        param.login_user_id = SystemContext.LoginUserID

        If Me.Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt1.Checked Then
            param.yubin_sbt = "1"
        ElseIf Me.Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt2.Checked Then
            param.yubin_sbt = "2"
        ElseIf Me.Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt3.Checked Then
            param.yubin_sbt = "3"
        ElseIf Me.Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt5.Checked Then
            param.yubin_sbt = "5"
        ElseIf Me.Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt6.Checked Then
            param.yubin_sbt = "6"
        ElseIf Me.Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt7.Checked Then
            param.yubin_sbt = "7"
        ElseIf Me.Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt8.Checked Then
            param.yubin_sbt = "8"
        End If
        param.yumail_spsiyo_kbn = "0"

        If Me.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt0.Checked Then
            param.kakitome_security_sbt = "0"
        ElseIf Me.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt1.Checked Then
            param.kakitome_security_sbt = "1"
        ElseIf Me.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt2.Checked Then
            param.kakitome_security_sbt = "2"
        ElseIf Me.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt3.Checked Then
            param.kakitome_security_sbt = "3"
        Else
            param.kakitome_security_sbt = "0"
        End If

        If Me.Ucl420107H02P01V01_Value_08_021.chkHaitatsushitei_sbt.Checked Then
            param.haitatsushitei_sbt = "1"
        ElseIf Me.Ucl420107H02P01V01_Value_08_021.txtHaitatsushitei_ymd.Enabled Then
            param.haitatsushitei_sbt = "3"
        Else
            param.haitatsushitei_sbt = "0"
        End If


        ' COD is "1" only when rdoDaibiki_sbt1 is checked and "0" otherwise.
        If Me.Ucl420107H02P01V01_Value_02_031.rdoDaibiki_sbt1.Checked Then
            param.daibiki_sbt = "1"
        Else
            param.daibiki_sbt = "0"
        End If
        param.haiten_area = "0"

        ' 運賃計算可、不可問わずデフォルトセット
        param.haitatsushitei_yobi_sbt = "0"

        ' Only hyphens are removed here, and the customer zip is always used even when the
        ' kyokudome box is checked, unlike the lookup in checkSoutatsuDate.
        Dim postal_code As String = Me.Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.Value.ToString().Trim().Replace("-", String.Empty)
        Dim zsaBpsCstSeqno As DataTable = T021PostalCodeList.SelectDataFromPostalCode(postal_code)

        ' Only the first matching row is used; with no rows, jigyoshoshishobako_kbn is left
        ' unassigned.
        If zsaBpsCstSeqno.Rows.Count > 0 Then
            param.jigyoshoshishobako_kbn = Core.ReplaceNullValueAsString(zsaBpsCstSeqno.Rows(0)("BEsPrvMilBoxDiv"), String.Empty).Trim
        End If

        Dim songaiyosyo_amn As String = Me.Ucl420107H02P01V01_Value_02_031.txtSongaiyosyo_amn.Text.Trim()
        Dim int_songaiyosyo_amn As Integer = 0

        ' NumberStyles.Any with the current culture accepts group separators and a zero fraction,
        ' so "1,000" parses to 1000 where the comma is the group separator and "1.0" parses to 1.
        ' Text that does not parse, has a nonzero fraction or overflows Integer gives 0.
        If Integer.TryParse(songaiyosyo_amn, Globalization.NumberStyles.Any, CurrentCulture, int_songaiyosyo_amn) Then
            param.songaiyosyo_amn = int_songaiyosyo_amn
        Else
            param.songaiyosyo_amn = 0
        End If

        Dim shohin_jyuryo_amn As String = Me.Ucl420107H02P01V01_Value_07_031.txtShohin_jyuryo_amn.Text.Trim()
        Dim int_shohin_jyuryo_amn As Integer = 0

        If Integer.TryParse(shohin_jyuryo_amn, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, int_shohin_jyuryo_amn) Then
            param.shohin_jyuryo_amn = int_shohin_jyuryo_amn
        Else
            param.shohin_jyuryo_amn = 0
        End If

        Dim daibiki_shinadai_kingaku As String = Me.Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Text.Trim()
        Dim int_daibiki_shinadai_kingaku As Integer = 0

        If Integer.TryParse(daibiki_shinadai_kingaku, Globalization.NumberStyles.Any, CurrentCulture, int_daibiki_shinadai_kingaku) Then
            param.daibiki_shinadai_kingaku = int_daibiki_shinadai_kingaku
        Else
            param.daibiki_shinadai_kingaku = 0
        End If

        Return param

    End Function

    Private Function IEntryForm_CreateUnchinParameter(data As T070DpcPlnTrxHer.T070DpcPlnTrxData) As IUnchinParameter Implements IEntryForm.CreateUnchinParameter
        Return Me.CreateUnchinParameter(data)
    End Function
    ''' <summary>
    '''テンプレートをデフォルトの設定にする
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks></remarks>
    Private Sub BtnTplSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTplSet.Click

        'Serviceにデフォルト設定処理を依頼
        Dim returnflg As Boolean = service.SetDefaultData("06", cmbTemplate.SelectedValue.ToString, cmbTemplate.Text)

        ' On success the set and clear buttons swap their enabled states, so only clearing is
        ' offered while this template is the default.
        If returnflg = True Then
            'デフォルト設定解除ボタン押下可に変更
            MessageBox.Show(cmbTemplate.Text & "をデフォルトテンプレートとして設定しました。", "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
            BtnTplSet.Enabled = False
            BtnTplClr.Enabled = True
        End If
    End Sub

    Private Sub BtnTplClr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTplClr.Click
        'デフォルト設定解除処理をサービスに依頼
        Dim returnflg As Boolean = service.ClearDefaultData("06", cmbTemplate.SelectedValue.ToString, cmbTemplate.Text)

        ' A successful clear swaps the buttons back and returns focus to the template list.
        If returnflg = True Then
            'デフォルト設定解除ボタン押下不可に変更
            BtnTplClr.Enabled = False
            BtnTplSet.Enabled = True
            cmbTemplate.SetFocus()
        End If
    End Sub

    Public Sub ChkZipChanged(sender As Object, e As EventArgs)
        ' The Boolean result of checkSoutatsuDate is ignored here.
        checkSoutatsuDate()
    End Sub

    Private Shared Sub ShowZipInputError()
        ' One message parameter, the field name, fills the message text.
        Dim messageId As String = "E0742019030"
        Dim messageParams(0) As String
        messageParams(0) = "郵便番号"
        MessageBox.Show(GetMessage(messageId, messageParams), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Hand)
    End Sub

    Private Shared Sub ShowZipDigitError()
        ' Two parameters are passed: the field name and "3".
        Dim messageId As String = "E0742019041"
        Dim messageParams(1) As String
        messageParams(0) = "郵便番号"
        messageParams(1) = "3"
        MessageBox.Show(GetMessage(messageId, messageParams), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Hand)
    End Sub

    Private Shared Sub ShowZipDigitErrorAgain()
        ' This uses the same message ID and parameters as ShowZipDigitError, so both show the same
        ' text.
        Dim messageId As String = "E0742019041"
        Dim messageParams(1) As String
        messageParams(0) = "郵便番号"
        messageParams(1) = "3"
        MessageBox.Show(GetMessage(messageId, messageParams), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Hand)
    End Sub

End Class
