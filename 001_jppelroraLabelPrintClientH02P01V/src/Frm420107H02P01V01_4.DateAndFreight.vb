' Drives the fourth page of the invoice-slip entry form: it loads a template onto the screen,
' moves between pages, sets or clears the default template, shows an estimated delivery date and
' computes the freight charge. Most of the work is handed to the shared `service` and `fnc`
' objects, while this class reads the radio buttons, check boxes and text boxes of its embedded
' panels and turns them into code strings. `NowPage`, `NowGroup`, `ProcessMode` and
' `IsEnterAction` are state shared with the base form and the service. `SetDefaultDetailData` must
' run after a template is applied, because its checks read the values the template just placed on
' screen. Freight runs through `CalculateUnchin` and `ServiceBase.CalculateUnchin(Me)`, and
' `CreateUnchinParameter` builds the postal freight parameter from the current control state for
' the `IEntryForm` contract.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Business.MasterData
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports Byd.Connection

Imports C1.Win.C1FlexGrid
Imports System.Globalization

Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

''' --------------------------------------------------
''' <summary>
'''    送り状伝票作成（４）
''' </summary>
''' --------------------------------------------------
Partial Public Class Frm420107H02P01V01_4
    Inherits BaseEntryForm
    Implements IEntryForm

#Region "イベントハンドラー"

    ''' --------------------------------------------------
    ''' <summary>
    '''     キー押下時の処理を行います。
    ''' </summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Protected Overrides Sub Control_KeyDown(ByVal sender As System.Object, _
                                                   ByVal e As System.Windows.Forms.KeyEventArgs)

        ' Only the delivery-group code box raises `IsEnterAction`, so the base key handling sees
        ' the flag set for that box alone.
        If sender Is Ucl420107H02P01V01_Value_141.txtTodoke_group_cd Then

            IsEnterAction = True

        End If

        ' The base handler runs while the flag is set; keystrokes from every other control reach
        ' it with the flag False.
        MyBase.Control_KeyDown(sender, e)

        ' The flag is reset right after the base call so it never carries over to the next
        ' keystroke or another control.
        IsEnterAction = False

    End Sub

    ''' --------------------------------------------------
    ''' <summary>
    '''     お届け先グループコードテキストボックスの値の変更を反映します
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Private Sub Ucl420107H02P01V01_Value_14_txtTodoke_group_cd_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)

        'フォーカス長押し時の多重起動を防ぐために戻り値なしで実行
        Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf CheckTodokeGroupCd))
    End Sub

#End Region

#Region "イベントハンドラー"

    ''' --------------------------------------------------
    ''' <summary>
    '''     画面情報を初期化します
    ''' </summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Public Sub SetDefaultDetailData()
        ' The remembered recipient and requester customer key codes are cleared before the
        ' template is reapplied, so later comparisons start from empty.
        LastTodoke_kokyaku_key_cd = String.Empty
        LastGoirai_kokyaku_key_cd = String.Empty

        'テンプレートから画面に展開する
        service.SetTemplatePageData(fnc, ProcessMode)
        ' Initialisation always starts at group 2, but the group status is applied through `fnc`
        ' only when `ProcessMode` is not 2.
        NowGroup = 2

        If ProcessMode <> 2 Then
            fnc.SetGroupStatus(NowGroup)

        End If

        '20140422 初期化時にクリアボタン時には表示をクリアするように修正
        If ProcessMode = 1 Then
            ' The tracking number is blanked only in process mode 1; other modes keep whatever the
            ' template or data put there.
            Ucl420107H02P01V01_Value_01_021.txtTsuiseki_no.Text = ""
        End If

        ' From here on, each refresh reads values that `SetTemplatePageData` has just written, so
        ' these calls must stay after the template load.
        Ucl420107H02P01V01_Value_151.SetView()
        SettxtSongaiyosyo_amn_Enabled(Nothing, Nothing)
        service.MotochakuCheck()
        service.YubinCheck()
        service.SetSetShohin()
        service.SetMailEnable()
        service.SetPrintNoCheck()
        service.SetTodokeGroup()
        Ucl420107H02P01V01_Value_041.CheckKyokudome()
        service.ShiteibasyoCheck()

        ' Temporary data is cleared only after all dependent checks have run against the template
        ' values.
        service.ClearTempData()

        'START 要望No.14
        '初期表示時に現在日付を表示
        If ProcessMode = 1 Then
            ' In process mode 1 the shipment date box gets the current date and time, overwriting
            ' any template value for that field.
            Ucl420107H02P01V01_Value_01_021.txtHaisoyoteidd_ymd.Value = System.DateTime.Now
        End If
        'END 要望No.14

        'グループロック設定
        service.SetLabelEnabled(Me.Controls)

    End Sub

    ''' <summary>
    ''' A `Nothing` sender marks a programmatic call, which is passed to `SetPageData` as `isInit =
    ''' True`. `NowPage` advances only when `SetPageData` reports success, and `FormClosed`, which
    ''' starts False, is checked afterwards to decide whether the form closes with OK.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click

        Dim FormClosed As Boolean
        Dim isInit As Boolean

        If sender Is Nothing Then
            isInit = True
        Else
            isInit = False
        End If

        If service.SetPageData(fnc, NowPage + 1, "2", FormClosed, isInit) Then
            NowPage += 1
        End If

        'START 要望No.14
        If FormClosed = False AndAlso _
            Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt1.Checked AndAlso YuuMailKikakugaiFlag = "1" Then

            ' The information message appears only when the form stays open, the first mail-type
            ' radio is checked and `YuuMailKikakugaiFlag` is "1".
            Dim infoMessage As String = MessageManger.GetMessage("I0742010050")
            MessageBox.Show(infoMessage, "情報", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
        'END 要望No.14

        If FormClosed = True Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Mirrors `btnNext_Click` but asks `SetPageData` for the previous page and decrements
    ''' `NowPage` only when that call succeeds.
    ''' </summary>
    Private Sub btnPrevious_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrevious.Click

        Dim FormClosed As Boolean
        Dim isInit As Boolean

        If sender Is Nothing Then
            isInit = True
        Else
            isInit = False
        End If

        If service.SetPageData(fnc, NowPage - 1, "2", FormClosed, isInit) Then
            NowPage -= 1
        End If

        'START 要望No.14
        If FormClosed = False AndAlso _
                Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt1.Checked AndAlso YuuMailKikakugaiFlag = "1" Then

            Dim infoMessage As String = MessageManger.GetMessage("I0742010050")
            MessageBox.Show(infoMessage, "情報", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
        'END 要望No.14

        If FormClosed = True Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' The selected template value is saved first because clearing the controls and rebinding the
    ''' combo's `DataSource` would lose the current selection.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click

        Dim selectValue As Object = Me.cmbTemplate.SelectedValue

        'デフォルト値をクリア
        service.InitFlg = True
        'テンプレートをクリア
        MyBase.ClearControlsValue()
        ' `InitFlg` is True only while `ClearControlsValue` runs, so the service can tell a full
        ' clear apart from ordinary edits.
        service.InitFlg = False
        service.ClearView()
        ' A clear goes back to group 1, whereas `SetDefaultDetailData` uses group 2.
        Me.NowGroup = 1
        fnc.SetGroupStatus(Me.NowGroup)

        Dim dt As DataTable

        'テンプレート一覧を取得する
        dt = T070DTplpcPlnTrxHer.GetTemplateList("2", "04")
        'テンプレートデータを設定
        Me.cmbTemplate.DataSource = dt
        ' The earlier selection is restored only when the reloaded template list has at least one
        ' row.
        If dt.Rows.Count > 0 Then
            Me.cmbTemplate.SelectedValue = selectValue
        End If

    End Sub

    ''' <summary>
    ''' Returns to the list screen by placing a hashtable in `RetVal` with the entry type "02" and
    ''' the current page. The form state is then saved through `SaveClosedForm` before the form
    ''' closes with OK.
    ''' </summary>
    Private Sub BtnModeChange_Click(sender As Object, e As System.EventArgs) Handles BtnModeChange.Click
        '一覧画面に戻る(入力モード別）
        Dim retHash As New Hashtable
        retHash("EntryType") = "02"
        retHash("NowPage") = NowPage
        RetVal = retHash

        service.SaveClosedForm("02")
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' --------------------------------------------------
    ''' <summary>
    '''      送達予定日算出表示
    ''' </summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Private Function checkSoutatsuDate() As Boolean
        ' Computes the estimated arrival text shown in `LabelEx2` and returns True in every branch
        ' except when the calculation succeeds and passes back False. The sender postal code and
        ' the sending office name come from the first row of the user's office lookup; if no row
        ' is found, the sender code stays empty.
        Dim rtn As Boolean = True

        Dim sZip As String = String.Empty
        Dim rZip As String
        Dim hUketori_nengappi As String
        Dim sdt As DataTable
        sdt = T021Office.SelectUserPostalCode()
        If sdt IsNot Nothing AndAlso sdt.Rows.Count > 0 Then
            sZip = ReplaceNullValueAsString(sdt.Rows(0)("postalcode"), String.Empty).Trim
            Ucl420107H02P01V01_Value_05_031.lblSashidashiten_nm.Text = ReplaceNullValueAsString(sdt.Rows(0)("sashidasiten"), String.Empty).Trim
        End If

        ' The recipient code comes from the post-office-hold zip when that box is checked,
        ' otherwise from the recipient zip box. Hyphens and underscore mask placeholders are
        ' removed, leaving digits only.
        rZip = String.Empty
        If Ucl420107H02P01V01_Value_041.chkTodoke_kyokudome_kbn.Checked Then
            If Not String.IsNullOrEmpty(Ucl420107H02P01V01_Value_041.todoke_kyokudome_zip) Then
                rZip = Ucl420107H02P01V01_Value_041.todoke_kyokudome_zip.Replace("-", String.Empty).Replace("_", String.Empty)
            End If
        Else
            rZip = Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.Text.Replace("-", String.Empty).Replace("_", String.Empty)
        End If

        ' Slashes are stripped from the shipment date, so a "yyyy/MM/dd" entry becomes an
        ' eight-digit string.
        hUketori_nengappi = Ucl420107H02P01V01_Value_01_021.txtHaisoyoteidd_ymd.Text.Trim.Replace("/", String.Empty)
        ' With no shipment date, the label is cleared and the method returns True without calling
        ' the calculator.
        If String.IsNullOrEmpty(hUketori_nengappi) Then
            Ucl420107H02P01V01_Value_08_021.LabelEx2.Text = String.Empty
        Else

            ' A missing sender or recipient code also clears the label and skips the calculation.
            If String.IsNullOrEmpty(sZip) OrElse String.IsNullOrEmpty(rZip) Then
                Ucl420107H02P01V01_Value_08_021.LabelEx2.Text = String.Empty
            Else
                Dim hUketori_jikan_kbn As String = String.Empty
                ' The first delivery-time radio maps to "01"; any other state, including none
                ' checked, maps to "02".
                If Ucl420107H02P01V01_Value_01_021.rdoHaisoyoteitime_kbn1.Checked Then
                    hUketori_jikan_kbn = "01"
                Else
                    hUketori_jikan_kbn = "02"
                End If

                ' Both area codes are always passed as "0".
                Dim del_area As String = "0"
                Dim area_ex As String = "0"

                ' Precedence is the checkbox, then an enabled zone combo, then add-service values
                ' 6, 7 and 8. For example, with the box unchecked, the combo disabled and
                ' add-service "7", the result is "7". `CreateUnchinParameter` uses the same rule
                ' for `haitatsushitei_sbt`.
                Dim ket_type As String = "0"
                If Ucl420107H02P01V01_Value_08_021.chkHaitatsushitei_sbt.Checked = True Then
                    ket_type = "1"
                ElseIf Ucl420107H02P01V01_Value_08_021.cmbHaitatsushitei_zon_kbn.Enabled = True Then
                    ket_type = "3"
                ElseIf DBHelper.GetString(Ucl420107H02P01V01_Value_08_021.CmbAddService.SelectedValue).Trim() = "6" Then
                    ket_type = "6"
                ElseIf DBHelper.GetString(Ucl420107H02P01V01_Value_08_021.CmbAddService.SelectedValue).Trim() = "7" Then
                    ket_type = "7"
                ElseIf DBHelper.GetString(Ucl420107H02P01V01_Value_08_021.CmbAddService.SelectedValue).Trim() = "8" Then
                    ket_type = "8"
                Else
                    ket_type = "0"
                End If

                ' The first checked mail-type radio wins; when none is checked, the value stays
                ' "0". The same mapping appears in `CreateUnchinParameter`.
                Dim yubin_sbt As String = "0"
                If Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt1.Checked Then
                    yubin_sbt = "1"
                ElseIf Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt2.Checked Then
                    yubin_sbt = "2"
                ElseIf Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt3.Checked Then
                    yubin_sbt = "3"
                ElseIf Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt5.Checked Then
                    yubin_sbt = "5"
                ElseIf Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt6.Checked Then
                    yubin_sbt = "6"
                ElseIf Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt7.Checked Then
                    yubin_sbt = "7"
                ElseIf Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt8.Checked Then
                    yubin_sbt = "8"
                ElseIf Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt9.Checked Then
                    yubin_sbt = "9"
                End If

                ' Registered-mail type follows radio order 0 to 3, and "0" is used when none is
                ' checked.
                Dim kakitome_security_sbt As String = "0"
                If Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt0.Checked Then
                    kakitome_security_sbt = "0"
                ElseIf Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt1.Checked Then
                    kakitome_security_sbt = "1"
                ElseIf Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt2.Checked Then
                    kakitome_security_sbt = "2"
                ElseIf Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt3.Checked Then
                    kakitome_security_sbt = "3"
                Else
                    kakitome_security_sbt = "0"
                End If

                Dim returnFlg As Boolean = False
                Dim rHassou_ymd As DateTime = DateTime.Now
                Dim ConfirmMessage As String = String.Empty
                Dim yoteiDate As String = String.Empty
                Dim messageView As Dictionary(Of String, Boolean) = New Dictionary(Of String, Boolean)

                ' The shipment date, the arrival text and a confirmation message come back through
                ' `rHassou_ymd`, `yoteiDate` and `ConfirmMessage`; `messageView` is created empty
                ' for the call.
                returnFlg = ServiceBase.calculateSoutatsuDate(sZip, rZip, hUketori_jikan_kbn, del_area, area_ex, hUketori_nengappi, "0", ket_type, yubin_sbt, kakitome_security_sbt, rHassou_ymd, yoteiDate, ConfirmMessage, messageView)
                ' 計算成功
                If returnFlg Then
                    If Not String.IsNullOrEmpty(ConfirmMessage) Then
                        ' Commas in the confirmation message are turned into line breaks, so each
                        ' comma-separated item shows on its own line.
                        MessageBox.Show(ConfirmMessage.Replace(",", vbNewLine), _
                                        "情報", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                    Ucl420107H02P01V01_Value_08_021.LabelEx2.Text = String.Empty
                    If rHassou_ymd.Equals(String.Empty) = False Then
                        ' The label combines the returned shipment date, formatted as yyyy/MM/dd,
                        ' with the arrival text, separated by a space.
                        Ucl420107H02P01V01_Value_08_021.LabelEx2.Text = String.Format("{0:yyyy/MM/dd} {1}", rHassou_ymd, yoteiDate)
                    End If

                Else
                    ' When the calculation fails, the label is cleared and the method still
                    ' reports True.
                    Ucl420107H02P01V01_Value_08_021.LabelEx2.Text = String.Empty
                    returnFlg = True

                End If

                rtn = returnFlg
            End If

        End If

        Return rtn

    End Function

    ''' <summary>
    ''' Whenever the form closes, whatever its `DialogResult`, the three `SearchJisBridge` routines
    ''' are called in this order.
    ''' </summary>
    Private Sub Frm420107H02P01V01_4_FormClosed(ByVal sender As Object, _
                                         ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        SearchJisBridge.ShrJIS_FinZip()
        SearchJisBridge.ShrJIS_FinJis()
        SearchJisBridge.ShrJIS_EndZip()
    End Sub

    ''' <summary>
    ''' The form data is whatever the service holds as template data; this page adds nothing of its
    ''' own.
    ''' </summary>
    Friend Function GetFormData() As T070DpcPlnTrxHer.T070DpcPlnTrxData Implements IEntryForm.GetFormData
        Return service.GetTemplateData()
    End Function

    ''' <summary>
    ''' Freight is refused while a delivery-group code is entered. Otherwise the wait cursor is
    ''' shown, any exception is logged and not rethrown, and the cursor is restored in `Finally`.
    ''' </summary>
    Private Sub CalculateUnchinAction(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If String.Equals(Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Text, String.Empty) <> True Then
            MessageBox.Show("お届け先グループコード入力時は運賃計算できません。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        Try
            CalculateUnchin()
        Catch ex As Exception
            WriteErrLog.Write(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Friend Sub CalculateUnchin()
        ' Commas are removed before conversion, so "1,200" becomes 1200, and an empty or null
        ' value falls back to 0.
        Dim shohin_jyuryo_amn As Long = ReplaceNullValueAsLong(Ucl420107H02P01V01_Value_07_031.txtShohin_jyuryo_amn.Text.Replace(",", String.Empty), 0)

        ' A zero weight skips the calculation and records a failed result, except for the ninth
        ' mail type, which is calculated even at zero weight.
        If shohin_jyuryo_amn = 0 AndAlso Not Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt9.Checked Then
            Ucl420107H02P01V01_Value_09_011.ryokin_unchin_amt.Text = "0"
            Ucl420107H02P01V01_Value_09_011.tokushu_ryokin_amt.Text = "0"
            Ucl420107H02P01V01_Value_09_011.unchin_total_amt.Text = "0"

            service.SetUnchinResultNG()
        Else
            ' Amounts are filled in only when the calculation succeeds and returns a
            ' `YubinUnchinResult`; any other result goes to the zero branch.
            Dim unchinResult As IUnchinResult = ServiceBase.CalculateUnchin(Me)
            If unchinResult.Result AndAlso TypeOf unchinResult Is YubinUnchinResult Then
                Dim yubinUnchinResult As YubinUnchinResult = CType(unchinResult, YubinUnchinResult)
                Dim ryokin_unchin_amount As Long = yubinUnchinResult.kihonryokin_amn
                ' The special charge is surcharge plus registered fee plus cash-on-delivery fee,
                ' minus discount; for example, 100 + 300 + 0 − 50 = 350. The total is taken as
                ' given from `ryosyu_amn`, not summed here.
                Dim tokushu_ryokin As Long = yubinUnchinResult.warimashi_amn + yubinUnchinResult.kakitome_amn + yubinUnchinResult.daibiki_hikikae_amn - yubinUnchinResult.waribiki_amn
                Dim unchin_total As Long = yubinUnchinResult.ryosyu_amn

                ' The "#,##0" format adds group separators, so 12345 shows as "12,345".
                Ucl420107H02P01V01_Value_09_011.ryokin_unchin_amt.Text = ryokin_unchin_amount.ToString("#,##0")
                Ucl420107H02P01V01_Value_09_011.tokushu_ryokin_amt.Text = tokushu_ryokin.ToString("#,##0")
                Ucl420107H02P01V01_Value_09_011.unchin_total_amt.Text = unchin_total.ToString("#,##0")

                service.SetUnchinResult(yubinUnchinResult)
            Else
                ' When the calculation fails, all three amount boxes are reset to "0" and the
                ' service records the failure.
                Ucl420107H02P01V01_Value_09_011.ryokin_unchin_amt.Text = "0"
                Ucl420107H02P01V01_Value_09_011.tokushu_ryokin_amt.Text = "0"
                Ucl420107H02P01V01_Value_09_011.unchin_total_amt.Text = "0"

                service.SetUnchinResultNG()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the postal freight parameter from the current screen values, adding the login and PC
    ''' identifiers taken from `SystemContext`.
    ''' </summary>
    Friend Function CreateUnchinParameter(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData) As IUnchinParameter Implements IEntryForm.CreateUnchinParameter
        Dim Songaiyosyo_amn_str As String
        'START 要望No.16
        Dim keikokuResultsp As Integer
        Dim shohin_jyuryo_amn_str As String
        'END 要望No.16
        Dim address_zip_cd As String
        Dim intSongaiyosyo_amn As Integer

        Dim result As New YubinUnchinParameter

        ' The shipment date is passed without slashes, in the same eight-digit form that
        ' `checkSoutatsuDate` uses.
        result.hassou_ymd = Ucl420107H02P01V01_Value_01_021.txtHaisoyoteidd_ymd.Text.Trim.Replace("/", String.Empty)
        result.com_member_id = SystemContext.ComMemberID
        result.com_pc_id = SystemContext.ComPcID
        result.login_group_id = SystemContext.LoginGroupID
        result.login_user_id = SystemContext.LoginUserID

        ' 郵便物区分
        If Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt1.Checked Then
            ' Radios are tested in order and the first checked one sets `yubin_sbt`; when no radio
            ' is checked, this branch assigns nothing.
            result.yubin_sbt = "1"
        ElseIf Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt2.Checked Then
            result.yubin_sbt = "2"
        ElseIf Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt3.Checked Then
            result.yubin_sbt = "3"
        ElseIf Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt5.Checked Then
            result.yubin_sbt = "5"
        ElseIf Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt6.Checked Then
            result.yubin_sbt = "6"
        ElseIf Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt7.Checked Then
            result.yubin_sbt = "7"
        ElseIf Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt8.Checked Then
            result.yubin_sbt = "8"
        ElseIf Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt9.Checked Then
            result.yubin_sbt = "9"
        End If

        ' The special-spec flag is always "0" from this form.
        result.yumail_spsiyo_kbn = "0"

        ' 書留扱い区分
        If Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt0.Checked Then
            result.kakitome_security_sbt = "0"
        ElseIf Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt1.Checked Then
            result.kakitome_security_sbt = "1"
        ElseIf Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt2.Checked Then
            result.kakitome_security_sbt = "2"
        ElseIf Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt3.Checked Then
            result.kakitome_security_sbt = "3"
        Else
            result.kakitome_security_sbt = "0"
        End If

        ' 配達指定区分
        If Ucl420107H02P01V01_Value_08_021.chkHaitatsushitei_sbt.Checked Then
            ' Uses the same precedence as `ket_type` in `checkSoutatsuDate`: checkbox, enabled
            ' zone combo, then add-service 6, 7 or 8.
            result.haitatsushitei_sbt = "1"
        ElseIf Ucl420107H02P01V01_Value_08_021.cmbHaitatsushitei_zon_kbn.Enabled = True Then
            result.haitatsushitei_sbt = "3"
        ElseIf DBHelper.GetString(Ucl420107H02P01V01_Value_08_021.CmbAddService.SelectedValue).Trim() = "6" Then
            result.haitatsushitei_sbt = "6"
        ElseIf DBHelper.GetString(Ucl420107H02P01V01_Value_08_021.CmbAddService.SelectedValue).Trim() = "7" Then
            result.haitatsushitei_sbt = "7"
        ElseIf DBHelper.GetString(Ucl420107H02P01V01_Value_08_021.CmbAddService.SelectedValue).Trim() = "8" Then
            result.haitatsushitei_sbt = "8"
        Else
            result.haitatsushitei_sbt = "0"
        End If

        ' 代引き区分
        If Ucl420107H02P01V01_Value_02_031.rdoDaibiki_sbt1.Checked Then
            result.daibiki_sbt = "1"
        Else
            result.daibiki_sbt = "0"
        End If

        ' The delivery-office area and delivery-day type are always "0".
        result.haiten_area = "0"
        result.haitatsushitei_yobi_sbt = "0"

        ' The recipient zip, without hyphens, is looked up in the postal code list. The
        ' private-box flag is set from the first matching row only, and stays unset when no row
        ' matches.
        address_zip_cd = Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.Value.ToString.Trim.Replace("-", String.Empty)
        Dim dt As DataTable = T021PostalCodeList.SelectDataFromPostalCode(address_zip_cd)
        If dt.Rows.Count > 0 Then
            result.jigyoshoshishobako_kbn = ReplaceNullValueAsString(dt.Rows(0)("BEsPrvMilBoxDiv"), String.Empty).Trim
        End If

        ' 書留金額
        '20120409 要望015対応 START
        Songaiyosyo_amn_str = Ucl420107H02P01V01_Value_02_031.txtSongaiyosyo_amn.Text.Trim
        ' `NumberStyles.Any` with the current culture accepts group separators, so "1,000" parses
        ' to 1000; anything unparsable gives 0.
        intSongaiyosyo_amn = 0
        If Integer.TryParse(Songaiyosyo_amn_str, NumberStyles.Any, CultureInfo.CurrentCulture, intSongaiyosyo_amn) = True Then
            result.songaiyosyo_amn = intSongaiyosyo_amn
        Else
            result.songaiyosyo_amn = 0
        End If
        '20120409 要望015対応 END

        ' 商品重量
        shohin_jyuryo_amn_str = Ucl420107H02P01V01_Value_07_031.txtShohin_jyuryo_amn.Text.Trim
        ' Weight limits depend on the mail type and the non-standard flag, and a value over the
        ' limit is sent as 0. With the flag checked, type 1 is always 0, types 3 and 8 allow up to
        ' 4000 (4500 → 0, 3500 → 3500), and other types pass through unchanged. With the flag
        ' unchecked, types 1, 3 and 8 allow up to 1000, types 2 and 7 allow up to 50, and other
        ' types pass through unchanged.
        keikokuResultsp = 0
        Dim intShohin_jyuryo_amn As Integer = 0
        'START 要望No.16
        If Integer.TryParse(shohin_jyuryo_amn_str, NumberStyles.Any, CultureInfo.CurrentCulture, intShohin_jyuryo_amn) = True Then
            'END 要望No.16

            keikokuResultsp = intShohin_jyuryo_amn

            '定形外郵便出力の場合に統制チェック
            If Ucl420107H02P01V01_Value_07_031.chkTeikeigaiKikakugai_Flg.Checked Then
                If result.yubin_sbt = "1" Then
                    result.shohin_jyuryo_amn = 0
                ElseIf result.yubin_sbt = "3" Or result.yubin_sbt = "8" Then
                    If keikokuResultsp > 4000 Then
                        result.shohin_jyuryo_amn = 0
                    Else
                        result.shohin_jyuryo_amn = keikokuResultsp
                    End If
                Else
                    result.shohin_jyuryo_amn = keikokuResultsp
                End If
            Else
                'ゆうメールの場合、商品重量が1kg超ならば0をセット
                If result.yubin_sbt = "1" Or result.yubin_sbt = "3" Or result.yubin_sbt = "8" Then
                    If keikokuResultsp > 1000 Then
                        result.shohin_jyuryo_amn = 0
                    Else
                        result.shohin_jyuryo_amn = keikokuResultsp
                    End If
                ElseIf result.yubin_sbt = "2" Or result.yubin_sbt = "7" Then
                    If keikokuResultsp > 50 Then
                        result.shohin_jyuryo_amn = 0
                    Else
                        result.shohin_jyuryo_amn = keikokuResultsp
                    End If
                Else
                    '他のものは1kg超でも制限は掛けない
                    result.shohin_jyuryo_amn = keikokuResultsp
                End If
            End If
        'START 要望No.16
        Else
            ' An unparsable weight is sent as 0.
            result.shohin_jyuryo_amn = 0
        End If
        'END 要望No.16

        ' 代引品代金
        Dim daibiki_shinadai_kingaku_str As String = Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Text.Trim
        Dim intDaibiki_shinadai_kingaku As Integer = 0

        ' The cash-on-delivery goods amount uses the same culture-aware parse and falls back to 0.
        If Integer.TryParse(daibiki_shinadai_kingaku_str, NumberStyles.Any, CultureInfo.CurrentCulture, intDaibiki_shinadai_kingaku) = True Then
            result.daibiki_shinadai_kingaku = intDaibiki_shinadai_kingaku

        Else
            result.daibiki_shinadai_kingaku = 0
        End If

        ' Thickness is used only for the ninth mail type: the selected thickness code is looked up
        ' under key "65" and `CONSTANT01` is taken, giving an empty string when no row is found.
        ' Other mail types send an empty thickness.
        If Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt9.Checked Then
            Dim atsusaKbn As String = DBHelper.GetString(Ucl420107H02P01V01_Value_07_031.cmbAtsusa_kbn.SelectedValue).Trim()
            Dim atsusa As String = ""
            Dim sig_stg_mst As DataRow = T070SigStgMst.FindByPrimaryKey("65", atsusaKbn)
            If Not sig_stg_mst Is Nothing Then
                atsusa = DBHelper.GetString(sig_stg_mst("CONSTANT01")).Trim()
            End If
            result.atsusa_sbt = atsusa
        Else
            result.atsusa_sbt = ""
        End If

        ' The non-standard flag is sent as "1" or "0"; the same checkbox also selects which weight
        ' limits apply above.
        If Ucl420107H02P01V01_Value_07_031.chkTeikeigaiKikakugai_Flg.Checked Then
            result.teikeigaikikakugai_flg = "1"
        Else
            result.teikeigaikikakugai_flg = "0"
        End If

        Return result
    End Function

    ''' <summary>
    ''' Stores the selected template as the default for template type "04". On success it confirms
    ''' to the user, swaps which template button is enabled, re-initialises the screen from the
    ''' template and focuses the shipment date.
    ''' </summary>
    Private Sub BtnTplSet_Click(sender As Object, e As System.EventArgs) Handles BtnTplSet.Click
        Dim ret As Boolean

        ret = service.SetDefaultData("04", Me.cmbTemplate.SelectedValue.ToString(), Me.cmbTemplate.Text)

        If ret Then

            MessageBox.Show(Me.cmbTemplate.Text + "をデフォルトテンプレートとして設定しました。", "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Me.BtnTplSet.Enabled = False
            Me.BtnTplClr.Enabled = True

            'データをクリア
            '初期化する
            Me.SetDefaultDetailData()
            ' 最初の配達予定日にフォーカスをあわせる
            Ucl420107H02P01V01_Value_01_021.txtHaisoyoteidd_ymd.SetFocus()

        End If

    End Sub

    ''' <summary>
    ''' Removes the default template. On success it reuses `btnClear_Click` to reset the screen,
    ''' swaps the button states back and focuses the template combo.
    ''' </summary>
    Private Sub BtnTplClr_Click(sender As Object, e As System.EventArgs) Handles BtnTplClr.Click
        Dim ret As Boolean

        ret = service.ClearDefaultData("04", Me.cmbTemplate.SelectedValue.ToString(), Me.cmbTemplate.Text)
        If ret Then

            '初期化する
            Me.btnClear_Click(sender, e)

            Me.BtnTplClr.Enabled = False
            Me.BtnTplSet.Enabled = True
            ' テンプレート選択にフォーカスをあわせる
            cmbTemplate.SetFocus()

        End If
    End Sub


    ''' --------------------------------------------------
    ''' <summary>
    '''      郵便番号テキストでエンター時の処理
    ''' </summary>
    ''' --------------------------------------------------
    Public Sub ChkZipChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '送達予定日算出表示
        checkSoutatsuDate()
        '指定場所
        service.ShiteibasyoCheck()
    End Sub
    ''' --------------------------------------------------
    ''' <summary>
    '''     テキストの値の変更を反映します
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Public Sub txtYmdChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The sender must implement `IControlEx`. Only the shipment date box is handled, and only
        ' while `IsTextChange` is set; the flag is cleared before `CheckItem`, so a repeated event
        ' with no new change does nothing.
        Dim strID As String = CType(sender, IControlEx).Id

        Select Case strID
            Case Ucl420107H02P01V01_Value_01_021.txtHaisoyoteidd_ymd.Id
                If Ucl420107H02P01V01_Value_01_021.IsTextChange Then
                    Ucl420107H02P01V01_Value_01_021.IsTextChange = False
                    Me.CheckItem(CType(sender, IControlEx))
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Radio changes only make the service re-evaluate the print-number check state.
    ''' </summary>
    Public Sub RadioPrintNoCheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        service.SetPrintNoCheck()
    End Sub
#End Region

End Class
