' Runs the single-entry mode of a paged label entry form: it loads default detail data, moves
' between pages, clears the form, switches mode, sets or clears a default template, and works out
' the expected delivery date and the freight. The navigation buttons hand the target page to
' service.SetPageData, and when the service reports the registration outcome the form closes with
' DialogResult.OK. checkSoutatsuDate and CreateUnchinParameter read the same controls and turn
' radio buttons and the add-service combo into the same single-character codes, so the two
' mappings must change together. The members share state through NowPage, NowGroup, service and
' fnc, and freight results are pushed back into service after each calculation.
Imports System.Globalization
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Partial Public Class Frm420107H02P01V01_2
    Inherits BaseEntryForm
    Implements IEntryForm

    ''' <summary>単票登録モードデフォルト項目設定</summary>
    Private Sub SetDefaultDetailData()
        '届け先・ご依頼主安易入力項目クリア
        LastTodoke_kokyaku_key_cd = String.Empty
        ' Both quick-entry keys are reset before any template data is loaded, so no earlier lookup
        ' carries into the freshly initialized detail data.
        LastGoirai_kokyaku_key_cd = String.Empty

        '----------------------------
        '単票登録モードの初期化処理
        '----------------------------
        '台紙設定によって色・文字列の変更
        service.SetTemplatePageData(fnc, ProcessMode)
        ' NowGroup becomes 2 in every mode, but the group status is pushed to fnc only when
        ' ProcessMode isn't 2; in mode 2 the controls keep the state that SetTemplatePageData
        ' left.
        NowGroup = 2
        '初期グループ設定の変更
        If ProcessMode <> 2 Then
            fnc.SetGroupStatus(NowGroup)
        End If
        ' Passing Nothing for sender and args runs the handler as a plain refresh of the enabled
        ' state, not as a reaction to a user event.
        Call SettxtSongaiyosyo_amn_Enabled(Nothing, Nothing)
        ' These service checks run after SetTemplatePageData, so each one evaluates the control
        ' values the template has just loaded.
        service.MotochakuCheck()
        service.YubinCheck()
        service.SetMailEnable()
        service.SetPrintNoCheck()
        'データ変更検知用に「極」が選択された状態にしておく
        ' FOR 標準化
        Ucl420107H02P01V01_Value_04_011.CheckKyokudome()
        service.ShiteibasyoCheck()
        ' Temporary data is cleared after the checks, and SetLabelEnabled then walks the whole
        ' Controls collection of the form.
        service.ClearTempData()
        service.SetLabelEnabled(Me.Controls)

        ' 2017/11/20 Adds Start FOR 不具合No.739
        If ProcessMode = 1 Then
            ' Only in ProcessMode 1 is the ship date set to the current date and time; other modes
            ' keep the value the template loaded.
            Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.Value = DateTime.Now
        End If
        ' 2017/11/20 Adds End
    End Sub

    ''' <summary>
    ''' 「次へ」ボタンのクリックイベントへの処理です
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベント引数</param>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        'ページャー更新判定
        Dim bolDataClear As Boolean
        '次へボタンクリック結果
        Dim nextButtonRes As Boolean

        ' A Nothing sender marks a programmatic call rather than a click, and only then is
        ' SetPageData told to clear data.
        If sender Is Nothing Then
            bolDataClear = True
        Else
            bolDataClear = False
        End If

        ' NowPage advances only when SetPageData returns True, so a rejected move leaves the page
        ' counter unchanged. nextButtonRes is read afterwards as the outcome that decides whether
        ' the form closes.
        If service.SetPageData(fnc, NowPage + 1, "2", nextButtonRes, bolDataClear) = True Then
            NowPage = NowPage + 1
        End If
        ' 郵便物種別が「01:郵便」契約外の場合、メール便マークアラートを出力
        If nextButtonRes = False _
            AndAlso Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt1.Checked = True _
            AndAlso Me.YuuMailKikakugaiFlag = "1" Then
            ' The alert appears only when the form is staying open, radio 1 of the mail type is
            ' selected and YuuMailKikakugaiFlag is "1"; the previous-page handler and the Shown
            ' handler use the same condition.
            Dim meslabel As String = MessageManger.GetMessage("I0742010050")
            MessageBox.Show(meslabel, "情報", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If

        '登録処理実行後戻るボタンがクリックされた場合
        If nextButtonRes = True Then
            'DialogResultを作成する
            Me.DialogResult = DialogResult.OK
            'フォームが閉じられる
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' 「前へ」ボタンのクリックイベントへの処理です
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベント引数</param>
    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        'ページャー更新判定
        Dim bolDataClear As Boolean
        '戻るボタンクリック結果
        Dim previousButtonRes As Boolean

        ' Same rule as in btnNext_Click: a Nothing sender asks SetPageData to clear data.
        If sender Is Nothing Then
            bolDataClear = True
        Else
            bolDataClear = False
        End If

        ' This mirrors btnNext_Click with target page NowPage - 1; the counter drops only when the
        ' service accepts the move.
        If service.SetPageData(fnc, NowPage - 1, "2", previousButtonRes, bolDataClear) = True Then
            NowPage = NowPage - 1
        End If
        ' 郵便物種別が「01:郵便」契約外の場合、メール便マークアラートを出力
        If previousButtonRes = False _
            AndAlso Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt1.Checked = True _
            AndAlso Me.YuuMailKikakugaiFlag = "1" Then
            ' Same alert condition as after a forward move, skipped when the form is about to
            ' close.
            Dim meslabel As String = MessageManger.GetMessage("I0742010050")
            MessageBox.Show(meslabel, "情報", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
        '登録処理実行後戻るボタンがクリックされた場合
        If previousButtonRes = True Then
            'DialogResultを作成する
            Me.DialogResult = DialogResult.OK
            'フォームが閉じられる
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' 「クリア」ボタンのクリックイベントへの処理です
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベント引数</param>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        'テンプレート名
        Dim intTemplateBk As Object
        Dim table As DataTable
        '前テンプレート参照退避
        intTemplateBk = Me.cmbTemplate.SelectedValue

        ' データ再取得時も初期化処理であることを通知する
        service.InitFlg = True
        'クリア
        MyBase.ClearControlsValue()
        ' データ再取得後の初期化処理
        service.InitFlg = False
        ' InitFlg is raised only around ClearControlsValue, so any data reload that clearing
        ' triggers is treated as initialization; ClearView runs after the flag is lowered again.
        service.ClearView()

        ' Clearing returns to group 1, unlike SetDefaultDetailData, which uses group 2, and here
        ' the status is pushed to fnc in every mode.
        NowGroup = 1
        fnc.SetGroupStatus(NowGroup)

        'テンプレートコンボリスト設定
        table = Entity.T070DTplpcPlnTrxHer.GetTemplateList("2", "02")
        ' Rebinding DataSource resets the combo's selection, which is why SelectedValue was saved
        ' before the controls were cleared.
        Me.cmbTemplate.DataSource = table

        ' The saved template is restored only when the reloaded list has rows.
        If table.Rows.Count > 0 Then
            Me.cmbTemplate.SelectedValue = intTemplateBk
        End If
    End Sub

    ''' <summary>
    ''' モード変更ボタンのクリックイベントへの処理です
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベント引数</param>
    Private Sub BtnModeChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnModeChange.Click
        ' The Hashtable returned through RetVal tells the caller which entry type to open ("04")
        ' and which page to resume at.
        Dim endmode As New Hashtable
        endmode.Item("EntryType") = "04"
        '現在のPageをModeチェンジするPageに受渡し
        endmode.Item("NowPage") = NowPage
        ' Template data is included only from group 2; leaving from group 1 passes no tmpData key.
        If NowGroup = 2 Then
            endmode.Item("tmpData") = service.GetTemplateData
        End If
        '作成した変数をRetValに代入してフォームを閉じる
        RetVal = endmode
        ' SaveClosedForm receives the same "04" entry type before the form closes.
        service.SaveClosedForm("04")

        'DialogResultを作成する
        Me.DialogResult = DialogResult.OK
        'フォームが閉じられる
        Me.Close()
    End Sub

    ''' <summary>
    ''' Computes the expected delivery date and shows it in LabelEx2. Every path returns True,
    ''' including a failed calculation, so callers can't use the result to block input.
    ''' </summary>
    Private Function checkSoutatsuDate() As Boolean
        Dim ret As Boolean = True

        Dim moto_zip As String = String.Empty
        ' The origin postal code and the sending office name come from the first row only. With no
        ' rows, moto_zip stays empty, the office label is left untouched, and the method later
        ' blanks LabelEx2 and returns.
        Dim ss_table As DataTable = T021Office.SelectUserPostalCode()
        If ss_table IsNot Nothing AndAlso ss_table.Rows.Count > 0 Then
            moto_zip = Utility.Core.ReplaceNullValueAsString(ss_table.Rows(0)("postalcode"), String.Empty).Trim()
            Me.Ucl420107H02P01V01_Value_05_011.lblSashidashiten_nm.Text = Utility.Core.ReplaceNullValueAsString(ss_table.Rows(0)("sashidasiten"), String.Empty).Trim()
        End If

        Dim saki_zip As String = String.Empty
        If Me.Ucl420107H02P01V01_Value_04_011.chkTodoke_kyokudome_kbn.Checked = True Then
            If Not String.IsNullOrEmpty(Me.Ucl420107H02P01V01_Value_04_011.todoke_kyokudome_zip) Then
                saki_zip = Me.Ucl420107H02P01V01_Value_04_011.todoke_kyokudome_zip.Replace("-", String.Empty).Replace("_", String.Empty)
            End If
        Else
            saki_zip = Me.Ucl420107H02P01V01_Value_04_011.txtTodoke_kokyaku_zip.Text.Replace("-", String.Empty).Replace("_", String.Empty)
        End If

        ' Slashes are removed, so a yyyy/MM/dd entry becomes yyyyMMdd before it is passed on.
        Dim hasso_ymd As String = Me.Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.Text.Trim.Replace("/", String.Empty)

        ' With no ship date the label is blanked and no calculation runs.
        If String.IsNullOrEmpty(hasso_ymd) = True Then
            Me.Ucl420107H02P01V01_Value_08_011.LabelEx2.Text = String.Empty
            Return ret
        End If

        ' Both zips are required; if either is empty the label is blanked instead of calling the
        ' calculation.
        If String.IsNullOrEmpty(moto_zip) = True OrElse String.IsNullOrEmpty(saki_zip) = True Then
            Me.Ucl420107H02P01V01_Value_08_011.LabelEx2.Text = String.Empty
            Return ret
        End If

        Dim haisoshudo_kbn As String = String.Empty
        ' Radio kbn1 maps to "01"; any other state, including nothing checked, maps to "02".
        If Me.Ucl420107H02P01V01_Value_011.rdoHaisoyoteitime_kbn1.Checked = True Then
            haisoshudo_kbn = "01"
        Else
            haisoshudo_kbn = "02"
        End If

        Dim mercd As String = "0"

        Dim addservice As String
        addservice = "0"
        ' Order matters: the checkbox wins over the zone combo being enabled, which wins over
        ' CmbAddService values 6, 7 and 8. CreateUnchinParameter uses the same precedence for
        ' haitatsushitei_sbt.
        If Me.Ucl420107H02P01V01_Value_08_011.chkHaitatsushitei_sbt.Checked = True Then
            addservice = "1"    '配達指定
        ElseIf Me.Ucl420107H02P01V01_Value_08_011.cmbHaitatsushitei_zon_kbn.Enabled = True Then
            addservice = "3"    '日付・時刻指定
        ElseIf DBHelper.GetString(Me.Ucl420107H02P01V01_Value_08_011.CmbAddService.SelectedValue).Trim() = "6" Then
            addservice = "6"    '局留め(代理人有)
        ElseIf DBHelper.GetString(Me.Ucl420107H02P01V01_Value_08_011.CmbAddService.SelectedValue).Trim() = "7" Then
            addservice = "7"    '店舗受取り
        ElseIf DBHelper.GetString(Me.Ucl420107H02P01V01_Value_08_011.CmbAddService.SelectedValue).Trim() = "8" Then
            addservice = "8"    '局留め(代理人無)
        Else
            addservice = "0"
        End If

        ' Codes follow the radio-button suffixes; with none checked the value stays "0".
        Dim yubin_sbt As String = "0"
        If Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt1.Checked = True Then
            yubin_sbt = "1"
        ElseIf Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt2.Checked = True Then
            yubin_sbt = "2"
        ElseIf Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt3.Checked = True Then
            yubin_sbt = "3"
        ElseIf Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt5.Checked = True Then
            yubin_sbt = "5"
        ElseIf Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt6.Checked = True Then
            yubin_sbt = "6"
        ElseIf Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt7.Checked = True Then
            yubin_sbt = "7"
        ElseIf Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt8.Checked = True Then
            yubin_sbt = "8"
        ElseIf Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt9.Checked = True Then
            yubin_sbt = "9"
        End If

        ' Same mapping as kakitome_security_sbt in CreateUnchinParameter; with none checked the
        ' code is "0".
        Dim enclosedesctypcd As String = "0"
        If Me.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt0.Checked = True Then
            enclosedesctypcd = "0"
        ElseIf Me.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt1.Checked = True Then
            enclosedesctypcd = "1"
        ElseIf Me.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt2.Checked = True Then
            enclosedesctypcd = "2"
        ElseIf Me.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt3.Checked = True Then
            enclosedesctypcd = "3"
        Else
            enclosedesctypcd = "0"
        End If

        ' ymd starts at the current time and is passed with errwd1, errwd2 and errdtl; the date
        ' shown afterwards is whatever ymd holds after the call.
        Dim ymd = DateTime.Now

        Dim errwd1 As String = String.Empty
        Dim errwd2 As String = String.Empty

        Dim errdtl As New Dictionary(Of String, Boolean)

        ret = ServiceBase.calculateSoutatsuDate(moto_zip, saki_zip, haisoshudo_kbn, "0", "0", hasso_ymd, mercd, addservice,
                                    yubin_sbt, enclosedesctypcd, ymd, errwd1, errwd2, errdtl)

        ' A False result from calculateSoutatsuDate only blanks the label; no message is shown for
        ' it.
        If ret = True Then

            If String.IsNullOrEmpty(errwd2) = False Then
                ' errwd2 holds comma-separated items, each shown on its own line in one
                ' exclamation box before the date is displayed.
                MessageBox.Show(errwd2.Replace(",", ControlChars.CrLf), "情報", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            Me.Ucl420107H02P01V01_Value_08_011.LabelEx2.Text = String.Empty

            If ymd.Equals(String.Empty) = False Then
                ' The label reads the date as yyyy/MM/dd, then a space, then errwd1.
                Me.Ucl420107H02P01V01_Value_08_011.LabelEx2.Text = String.Format("{0:yyyy/MM/dd} {1}", ymd, errwd1)
            End If
        Else
            Me.Ucl420107H02P01V01_Value_08_011.LabelEx2.Text = String.Empty
            ' The failure is swallowed by forcing ret back to True.
            ret = True
        End If
        Return ret
    End Function

    Private Sub Frm420107H02P01V01_2_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Releases the SearchJisBridge lookups when the form closes, in the order FinZip, FinJis,
        ' then EndZip.
        SearchJisBridge.ShrJIS_FinZip()
        SearchJisBridge.ShrJIS_FinJis()
        SearchJisBridge.ShrJIS_EndZip()
    End Sub

    ''' <summary>
    ''' The template data held by service serves as the form's data; the IEntryForm implementation
    ''' below just forwards here.
    ''' </summary>
    Friend Function GetFormData() As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
        Return service.GetTemplateData()
    End Function

    Private Function IEntryForm_GetFormData() As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData Implements IEntryForm.GetFormData
        Return GetFormData()
    End Function

    ''' <summary>
    ''' Has an event-handler signature so it can be attached to control events. The wait cursor is
    ''' restored in Finally even on failure, and exceptions are logged, not rethrown.
    ''' </summary>
    Private Sub CalculateUnchinAction(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Try
            CalculateUnchin()
        Catch ex As Exception
            Utility.WriteErrLog.Write(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Friend Sub CalculateUnchin()

        ' Commas are stripped before parsing, so "1,250" becomes 1250, and unreadable text becomes
        ' 0. A zero weight short-circuits unless radio 9 is selected: all three amounts show "0"
        ' and the service is marked NG.
        Dim shuyoryokinkei As Long = Utility.Core.ReplaceNullValueAsLong(Me.Ucl420107H02P01V01_Value_07_011.txtShohin_jyuryo_amn.Text.Replace(",", String.Empty), 0)
        If shuyoryokinkei = 0 AndAlso Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt9.Checked = False Then
            Me.Ucl420107H02P01V01_Value_09_011.ryokin_unchin_amt.Text = "0"
            Me.Ucl420107H02P01V01_Value_09_011.tokushu_ryokin_amt.Text = "0"
            Me.Ucl420107H02P01V01_Value_09_011.unchin_total_amt.Text = "0"
            service.SetUnchinResultNG()
            Exit Sub
        End If

        Dim unchinResult As Utility.IUnchinResult

        unchinResult = ServiceBase.CalculateUnchin(Me)

        ' A result counts only when Result is True and it is a YubinUnchinResult; any other
        ' outcome zeroes the amounts and calls SetUnchinResultNG.
        If unchinResult.Result = True AndAlso TypeOf (unchinResult) Is Utility.YubinUnchinResult Then
            Dim yubinUnchinResult = CType(unchinResult, Utility.YubinUnchinResult)
            Dim kihonryokin As Long = yubinUnchinResult.kihonryokin_amn
            ' Surcharges add up and the discount is taken away: warimashi 100 + kakitome 480 +
            ' daibiki 260 - waribiki 50 gives 790.
            Dim tokushuryokin As Long = _
                             yubinUnchinResult.warimashi_amn + _
                             yubinUnchinResult.kakitome_amn + _
                             yubinUnchinResult.daibiki_hikikae_amn - _
                             yubinUnchinResult.waribiki_amn
            ' The total is taken from ryosyu_amn instead of being summed here, so it need not
            ' equal the basic charge plus the special charges.
            Dim unchingoukei As Long = yubinUnchinResult.ryosyu_amn
            ' "#,##0" inserts thousands separators and never shows decimals, so 1234 displays as
            ' "1,234".
            Me.Ucl420107H02P01V01_Value_09_011.ryokin_unchin_amt.Text = kihonryokin.ToString("#,##0")
            Me.Ucl420107H02P01V01_Value_09_011.tokushu_ryokin_amt.Text = tokushuryokin.ToString("#,##0")
            Me.Ucl420107H02P01V01_Value_09_011.unchin_total_amt.Text = unchingoukei.ToString("#,##0")
            service.SetUnchinResult(yubinUnchinResult)
        Else
            Me.Ucl420107H02P01V01_Value_09_011.ryokin_unchin_amt.Text = "0"
            Me.Ucl420107H02P01V01_Value_09_011.tokushu_ryokin_amt.Text = "0"
            Me.Ucl420107H02P01V01_Value_09_011.unchin_total_amt.Text = "0"
            service.SetUnchinResultNG()
        End If

    End Sub

    ''' <summary>
    ''' Builds a YubinUnchinParameter from the form's controls and from SystemContext login
    ''' identifiers.
    ''' </summary>
    Friend Function CreateUnchinParameter(ByVal data As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData) As Utility.IUnchinParameter

        Dim param As New Utility.YubinUnchinParameter()

        Dim songaiyosyo_amn As Integer

        Dim daibiki_shinadai_kingaku As Integer

        Dim shohin_jyuryo_amn As String
        Dim daibiki_shinadai As String

        '発送予定日
        param.hassou_ymd = Me.Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.Text.Trim.Replace("/", String.Empty)
        'カスタマID
        param.com_member_id = SystemContext.ComMemberID
        'PCID
        param.com_pc_id = SystemContext.ComPcID
        'ログイングループID
        param.login_group_id = SystemContext.LoginGroupID
        'ログインユーザーID
        param.login_user_id = SystemContext.LoginUserID
        '郵便物区分
        If Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt1.Checked = True Then
            ' Same radio-to-code mapping as in checkSoutatsuDate; with none checked, yubin_sbt is
            ' never assigned here, so every weight rule below falls to its last branch.
            param.yubin_sbt = "1"
        ElseIf Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt2.Checked = True Then
            param.yubin_sbt = "2"
        ElseIf Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt3.Checked = True Then
            param.yubin_sbt = "3"
        ElseIf Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt5.Checked = True Then
            param.yubin_sbt = "5"
        ElseIf Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt6.Checked = True Then
            param.yubin_sbt = "6"
        ElseIf Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt7.Checked = True Then
            param.yubin_sbt = "7"
        ElseIf Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt8.Checked = True Then
            param.yubin_sbt = "8"
        ElseIf Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt9.Checked = True Then
            param.yubin_sbt = "9"
        End If
        '郵便物種別（メール便の場合）
        param.yumail_spsiyo_kbn = "0"
        '書留等・表記別種類
        If Me.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt0.Checked = True Then
            param.kakitome_security_sbt = "0"
        ElseIf Me.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt1.Checked = True Then
            param.kakitome_security_sbt = "1"
        ElseIf Me.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt2.Checked = True Then
            param.kakitome_security_sbt = "2"
        ElseIf Me.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt3.Checked = True Then
            param.kakitome_security_sbt = "3"
        Else
            param.kakitome_security_sbt = "0"
        End If
        '宅配特有商品種別
        If Me.Ucl420107H02P01V01_Value_08_011.chkHaitatsushitei_sbt.Checked = True Then
            ' Same precedence as the addservice code in checkSoutatsuDate, so both calculations
            ' see the same service type.
            param.haitatsushitei_sbt = "1"
        ElseIf Me.Ucl420107H02P01V01_Value_08_011.cmbHaitatsushitei_zon_kbn.Enabled = True Then
            param.haitatsushitei_sbt = "3"
        ElseIf DBHelper.GetString(Me.Ucl420107H02P01V01_Value_08_011.CmbAddService.SelectedValue).Trim() = "6" Then
            param.haitatsushitei_sbt = "6"
        ElseIf DBHelper.GetString(Me.Ucl420107H02P01V01_Value_08_011.CmbAddService.SelectedValue).Trim() = "7" Then
            param.haitatsushitei_sbt = "7"
        ElseIf DBHelper.GetString(Me.Ucl420107H02P01V01_Value_08_011.CmbAddService.SelectedValue).Trim() = "8" Then
            param.haitatsushitei_sbt = "8"
        Else
            param.haitatsushitei_sbt = "0"
        End If
        '代引区分
        If Me.Ucl420107H02P01V01_Value_02_011.rdoDaibiki_sbt1.Checked = True Then
            param.daibiki_sbt = "1"
        Else
            param.daibiki_sbt = "0"
        End If
        '配達地域
        param.haiten_area = "0"
        '配達指定予備種別
        param.haitatsushitei_yobi_sbt = "0"

        '届先郵便番号
        Dim todokesakikokyaku_zip As String = Me.Ucl420107H02P01V01_Value_04_011.txtTodoke_kokyaku_zip.Value.ToString().Trim().Replace("-", String.Empty)

        '支店機械処理対象小零細区分
        Dim dtPostalCode As DataTable = Entity.T021PostalCodeList.SelectDataFromPostalCode(todokesakikokyaku_zip)
        ' jigyoshoshishobako_kbn is set only when the destination zip finds a row. This zip strips
        ' only hyphens and always reads the text box, unlike checkSoutatsuDate, which also strips
        ' underscores and uses the kyokudome zip.
        If dtPostalCode.Rows.Count > 0 Then
            param.jigyoshoshishobako_kbn = Utility.Core.ReplaceNullValueAsString(dtPostalCode.Rows(0)("BEsPrvMilBoxDiv"), String.Empty).Trim()
        End If

        '送り状枚数
        Dim sodefaultValue As String = Me.Ucl420107H02P01V01_Value_02_011.txtSongaiyosyo_amn.Text.Trim()
        songaiyosyo_amn = 0
        ' NumberStyles.Any with the current culture accepts grouped input such as "1,000";
        ' anything unparseable sends 0.
        If Integer.TryParse(sodefaultValue, NumberStyles.Any, CultureInfo.CurrentCulture, songaiyosyo_amn) Then
            param.songaiyosyo_amn = songaiyosyo_amn
        Else
            param.songaiyosyo_amn = 0
        End If

        '商品重量（標準外規格）
        shohin_jyuryo_amn = Me.Ucl420107H02P01V01_Value_07_011.txtShohin_jyuryo_amn.Text.Trim()
        Dim shohin_jyuryo_int As Integer = 0
        If Integer.TryParse(shohin_jyuryo_amn, NumberStyles.Any, CultureInfo.CurrentCulture, shohin_jyuryo_int) Then
            ' Over-limit weights are sent as 0. With the flag set, code 1 always gets 0 and codes
            ' 3 and 8 get 0 above 4000. Without it, codes 1, 3 and 8 get 0 above 1000, and codes 2
            ' and 7 get 0 above 50. Example: code 3 with 1200 sends 0 without the flag and 1200
            ' with it.
            If Me.Ucl420107H02P01V01_Value_07_011.chkTeikeigaiKikakugai_Flg.Checked = True Then
                '定形外郵便規格外
                If param.yubin_sbt = "1" Then
                    '手紙の場合、重量0gとする
                    param.shohin_jyuryo_amn = 0
                ElseIf param.yubin_sbt = "3" Or param.yubin_sbt = "8" Then
                    '定形外の場合、4KG超過はエラー扱い
                    If shohin_jyuryo_int > 4000 Then
                        '規格外
                        param.shohin_jyuryo_amn = 0
                    Else
                        param.shohin_jyuryo_amn = shohin_jyuryo_int
                    End If
                Else
                    param.shohin_jyuryo_amn = shohin_jyuryo_int
                End If
            Else
                If param.yubin_sbt = "1" Or param.yubin_sbt = "3" Or param.yubin_sbt = "8" Then
                    ' 2019/09/01 Adds Start FOR 拡充19-014
                    '手紙、定形外郵便、クリックポストの場合、1kg超過はエラー扱い
                    ' 2019/09/01 Adds End
                    If shohin_jyuryo_int > 1000 Then
                        '規格外
                        param.shohin_jyuryo_amn = 0
                    Else
                        param.shohin_jyuryo_amn = shohin_jyuryo_int
                    End If
                ElseIf param.yubin_sbt = "2" Or param.yubin_sbt = "7" Then
                    ' 2018/07/12 Changes Start FOR 拡充18-03
                    'ゆうメール、ゆうメール冊子小包の場合、50g超過はエラー扱い
                    If shohin_jyuryo_int > 50 Then
                        '規格外
                        param.shohin_jyuryo_amn = 0
                    Else
                        param.shohin_jyuryo_amn = shohin_jyuryo_int
                    End If
                    ' 2018/07/12 Changes End
                Else
                    param.shohin_jyuryo_amn = shohin_jyuryo_int
                End If
            End If
        Else
            ' Unparseable weight text also sends 0.
            param.shohin_jyuryo_amn = 0
        End If

        '代引品代金額
        daibiki_shinadai = Me.Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Text.Trim()
        daibiki_shinadai_kingaku = 0
        ' Parsed with the same rules as the sheet count; failure sends 0.
        If Integer.TryParse(daibiki_shinadai, NumberStyles.Any, CultureInfo.CurrentCulture, daibiki_shinadai_kingaku) Then
            param.daibiki_shinadai_kingaku = daibiki_shinadai_kingaku
        Else
            param.daibiki_shinadai_kingaku = 0
        End If

        '圧差区分
        If Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt9.Checked = True Then
            ' For radio 9 the atsusa combo code is looked up in T070SigStgMst under key "65", and
            ' its CONSTANT01 value is sent. A missing row sends an empty string, and other mail
            ' types always send "".
            Dim atsusaCode As String = DBHelper.GetString(Me.Ucl420107H02P01V01_Value_07_011.cmbAtsusa_kbn.SelectedValue).Trim()
            Dim atsusaCodeValue As String = ""
            Dim dr As DataRow = Entity.T070SigStgMst.FindByPrimaryKey("65", atsusaCode)
            If dr IsNot Nothing Then
                atsusaCodeValue = DBHelper.GetString(dr("CONSTANT01")).Trim
            End If
            param.atsusa_sbt = atsusaCodeValue
        Else
            param.atsusa_sbt = ""
        End If

        ' The same checkbox that changes the weight caps above is also passed on as "1" or "0".
        If Me.Ucl420107H02P01V01_Value_07_011.chkTeikeigaiKikakugai_Flg.Checked = True Then
            '定形外郵便規格外
            param.teikeigaikikakugai_flg = "1"
        Else
            param.teikeigaikikakugai_flg = "0"
        End If

        Return param
    End Function

    Private Function IEntryForm_CreateUnchinParameter(ByVal data As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData) As Utility.IUnchinParameter Implements IEntryForm.CreateUnchinParameter
        Return CreateUnchinParameter(data)
    End Function

    Private Sub BtnTplSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTplSet.Click
        ' On success the Set and Clear buttons swap their enabled state, SetDefaultDetailData
        ' reruns, and focus moves to the ship date so its display is refreshed as on first load.
        Dim ret As Boolean = service.SetDefaultData("02", Me.cmbTemplate.SelectedValue.ToString(), Me.cmbTemplate.Text)
        If ret Then
            Dim meslabel As String = Me.cmbTemplate.Text & "をデフォルトテンプレートとして設定しました。"
            MessageBox.Show(meslabel, "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.BtnTplSet.Enabled = False
            Me.BtnTplClr.Enabled = True
            ' =====< 2016/01/25 標準化対応 >=====
            Call SetDefaultDetailData()
            'デフォルトテンプレート設定時に配達予定日を確実に表示更新するため、初期表示時同様の処理に組み換えます#3760
            Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.SetFocus()
        End If
    End Sub

    Private Sub BtnTplClr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTplClr.Click
        ' On success this reuses btnClear_Click with the original, non-Nothing sender to reset the
        ' form, then swaps the button states and focuses the template combo.
        Dim ret As Boolean = service.ClearDefaultData("02", Me.cmbTemplate.SelectedValue.ToString(), Me.cmbTemplate.Text)
        If ret Then
            btnClear_Click(sender, e)
            Me.BtnTplClr.Enabled = False
            Me.BtnTplSet.Enabled = True
            Me.cmbTemplate.SetFocus()
        End If
    End Sub

    Public Sub ChkZipChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The delivery date is recomputed before the designated-place check; the return value is
        ' ignored.
        checkSoutatsuDate()
        service.ShiteibasyoCheck()
    End Sub

    Public Sub txtYmdChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' sender must implement IControlEx. Only the ship-date control with IsTextChange set
        ' triggers CheckItem, and the flag is reset first so one change is checked once.
        Dim senderName As String = CType(sender, IControlEx).Id

        If senderName = Me.Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.Id AndAlso Me.Ucl420107H02P01V01_Value_011.IsTextChange Then
            Me.Ucl420107H02P01V01_Value_011.IsTextChange = False
            Call CheckItem(sender)
        End If
    End Sub

    Public Sub RadioPrintNoCheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        service.SetPrintNoCheck()
    End Sub

    Private Sub Frm420107H02P01V01_2_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        '物流郵便「郵便物種別が契約ない場合」
        If Me.YuuMailKikakugaiFlag = "1" AndAlso Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt1.Checked = True Then
            Dim meslabel As String = MessageManger.GetMessage("I0742010050")
            MessageBox.Show(meslabel, "情報", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    ' 2013/12/11 Adds Start Ver9.09.00
    ''' <summary>支店配達指定チェック</summary>
    Public Sub chkShiteibasyo_FlgChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' ShiteibasyoCheck always runs first; cvs_hanbetsu_changed follows only when the box has
        ' just been unchecked.
        service.ShiteibasyoCheck()

        If Ucl420107H02P01V01_Value_08_011.chkShiteibasyo_Flg.Checked = False Then
            service.cvs_hanbetsu_changed()
        End If

    End Sub
    ' 2013/12/11 Adds End Ver9.09.00

    Public Sub cmbAtsusa_kbnChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Any change to the atsusa combo is handed straight to service.AtsusaCheck.
        service.AtsusaCheck()
    End Sub
End Class
