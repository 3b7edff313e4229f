' Validates shipping-related dates, computes freight amounts and runs three shared shutdown calls
' when the form closes. Freight comes from ServiceBase.CalculateUnchin. It is written into three
' amount text boxes and handed to the form's service object, which GetFormData reads through
' GetTemplateData. checkSoutatsuDate compares the Id of the control that triggered validation with
' specific date and combo controls to decide which checks to run. It turns zip codes and option
' states into code strings and asks ServiceBase for a delivery-possible date, which it shows in a
' label. It returns False when a check fails, after focusing the offending field.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.SearchJisBridge
Imports Byd.Connection

Partial Public Class Frm420107H02P01V01_5
    Inherits BaseEntryForm
    Implements IEntryForm

    ''' <summary>
    ''' フォームClosedイベント.接続を切る
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Frm420107H02P01V01_5_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Called in this order on close; there is no Try here, so an exception from one call skips
        ' the calls after it.
        ShrJIS_FinZip()
        ShrJIS_FinJis()
        ShrJIS_EndZip()
    End Sub

    ''' <summary>
    ''' フォームへ入力されたデータを返す
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function GetFormData() As jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' Reads from the form's service object rather than from the controls, so the result
        ' depends on what has been pushed into that service.
        Return Me.service.GetTemplateData()
    End Function
    ''' <summary>
    ''' Private explicit implementation, so callers through IEntryForm and through the Friend method
    ''' reach the same service call.
    ''' </summary>
    Private Function GetFormData_IEntryForm() As jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData Implements IEntryForm.GetFormData
        Return GetFormData()
    End Function

    ''' <summary>
    ''' 運賃計算する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CalculateUnchinAction(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A non-empty delivery-group code blocks the calculation entirely: the user is warned and
        ' no amount field or service state is touched.
        If Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Text <> String.Empty Then
            MessageBox.Show("お届け先グループコード入力時は運賃計算できません。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        ' The cursor is reset in Finally even when CalculateUnchin throws; the exception is only
        ' written to the error log and is not shown to the user.
        Try
            CalculateUnchin()
        Catch ex As System.Exception
            WriteErrLog.Write(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Friend, so other code can recompute freight without the group-code guard in
    ''' CalculateUnchinAction. Only a successful result of type YuPackUnchinResult fills the
    ''' amounts; a failed result or any other result type zeroes all three fields and marks the
    ''' service NG.
    ''' </summary>
    Friend Sub CalculateUnchin()
        Dim nResult As IUnchinResult = ServiceBase.CalculateUnchin(Me)
        If nResult.Result = True AndAlso TypeOf (nResult) Is YuPackUnchinResult Then
            'ゆうパックの場合
            Dim nResultValue As YuPackUnchinResult = DirectCast(nResult, YuPackUnchinResult)
            'ベア　※フォーム側で計算する
            Dim nRyokin_unchin As Long = nResultValue.Unchin_amn + nResultValue.fukurounchin_amn - nResultValue.Waribiki_amn
            ' Special charges are Warimashi_amn plus Daibiki_hikikae_amn; the total is taken
            ' directly from Ryosyu_amn, not summed from the two figures above.
            Dim nTokushu_Ryokin As Long = nResultValue.Warimashi_amn + nResultValue.Daibiki_hikikae_amn
            Dim nTotal As Long = nResultValue.Ryosyu_amn
            ' The "#,##0" format inserts group separators and drops decimals; a negative value
            ' keeps its minus sign.
            Me.Ucl420107H02P01V01_Value_091.ryokin_unchin_amt.Text = nRyokin_unchin.ToString("#,##0")
            Me.Ucl420107H02P01V01_Value_091.tokushu_ryokin_amt.Text = nTokushu_Ryokin.ToString("#,##0")
            Me.Ucl420107H02P01V01_Value_091.unchin_total_amt.Text = nTotal.ToString("#,##0")
            ' The success branch hands the full result to the service; the other branch calls
            ' SetUnchinResultNG instead, so the service is told the outcome either way.
            Me.service.SetUnchinResult(nResultValue)
        Else
            ' Fallback text is a plain "0", which matches what the "#,##0" pattern would produce
            ' for zero.
            Me.Ucl420107H02P01V01_Value_091.ryokin_unchin_amt.Text = "0"
            Me.Ucl420107H02P01V01_Value_091.tokushu_ryokin_amt.Text = "0"
            Me.Ucl420107H02P01V01_Value_091.unchin_total_amt.Text = "0"
            Me.service.SetUnchinResultNG()
        End If
    End Sub

    '2013/5/23 7332ADD_s
    ''' <summary>
    ''' 送達可能日時チェック処理
    ''' </summary>
    ''' <param name="argControl"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function checkSoutatsuDate(ByVal argControl As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.IControlEx) _
       As Boolean
        ' Starts True and is only cleared by failing checks, except in the computed-date branch,
        ' which assigns it wholesale at the end; every path reaches the single Return.
        Dim date_Check As Boolean = True
        ' Hyphens and underscores are stripped from the zip text, e.g. "123-4567" becomes
        ' "1234567".
        Dim todouke_shikuchouson_zip_code As String = Me.Ucl420107H02P01V01_Value_051.SashidashiZip.Replace("-", String.Empty).Replace("_", String.Empty)
        Dim haitatsutodoke_shikuchouson_zip_code As String = String.Empty
        If Me.Ucl420107H02P01V01_Value_041.chkTodoke_kyokudome_kbn.Checked Then
            If Not String.IsNullOrEmpty(Me.Ucl420107H02P01V01_Value_041.todoke_kyokudome_zip) Then
                haitatsutodoke_shikuchouson_zip_code = Me.Ucl420107H02P01V01_Value_041.todoke_kyokudome_zip.Replace("-", String.Empty).Replace("_", String.Empty)
            End If
        Else
            haitatsutodoke_shikuchouson_zip_code = Me.Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.Text.Replace("-", String.Empty).Replace("_", String.Empty)
        End If
        ' Slashes are removed, so text in yyyy/MM/dd form becomes yyyyMMdd for the ServiceBase
        ' comparisons.
        Dim nHaisoyoteidd_ymd As String = Me.Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Text.Trim.Replace("/", String.Empty) 'ベア02015_発送予定日
        Dim sErrorCode As String
        'ベア02015_発送予定日がブランク場合
        If String.IsNullOrEmpty(nHaisoyoteidd_ymd) Then
            ' With no dispatch date, no delivery date is computed: the label is cleared and
            ' requested dates are checked against the receipt date instead.
            Me.Ucl420107H02P01V01_Value_081.LabelEx2.Text = String.Empty
            Dim sUkeTukeDt As String = Me.Ucl420107H02P01V01_Value_01_011.txtUketsuke_ymd.Text.Trim.Replace("/", String.Empty) '受付日
            ' Runs only when the trigger is the requested-date box or its zon_kbn combo, so edits
            ' to unrelated fields do not raise this error.
            If argControl.Id = Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Id OrElse argControl.Id = Me.Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.Id Then
                'ベア配達希望日
                Dim sHaitatsuKibouDt As String = Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Value.ToString().Replace("/", String.Empty)
                ' On a failed from/to check, message E0742019205 is filled with the two field
                ' names and focus moves to the date box.
                If ServiceBase.isAvailableInputDateFromTo(sUkeTukeDt, sHaitatsuKibouDt) = False Then
                    sErrorCode = "E0742019205"
                    Dim ErrorMsg As String() = New String() {"配達希望日", "受付日"}
                    MessageBox.Show(MessageManger.GetMessage(sErrorCode, ErrorMsg), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Focus()
                    date_Check = False
                End If
            End If
            ' The same receipt-date check, for the play date or its hour combo.
            If argControl.Id = Me.Ucl420107H02P01V01_Value_131.txtPlay_ymd.Id OrElse argControl.Id = Me.Ucl420107H02P01V01_Value_131.cmbPlay_hh.Id Then
                'プレー・搭乗日
                Dim sPlayTourokuDt As String = Me.Ucl420107H02P01V01_Value_131.txtPlay_ymd.Value.ToString().Replace("/", String.Empty)
                If ServiceBase.isAvailableInputDateFromTo(sUkeTukeDt, sPlayTourokuDt) = False Then
                    sErrorCode = "E0742019205"
                    Dim ErrorMsg As String() = New String() {"プレー・搭乗日", "受付日"}
                    MessageBox.Show(MessageManger.GetMessage(sErrorCode, ErrorMsg), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.Ucl420107H02P01V01_Value_131.txtPlay_ymd.Focus()
                    date_Check = False
                End If
            End If
        Else
            'ベア受付郵便番号と持出し郵便番号が入ってない場合
            If String.IsNullOrEmpty(todouke_shikuchouson_zip_code) OrElse String.IsNullOrEmpty(haitatsutodoke_shikuchouson_zip_code) Then
                ' A dispatch date exists but one of the zip codes is empty, so no delivery date
                ' can be computed. Requested dates are compared with the dispatch date instead of
                ' the receipt date.
                Me.Ucl420107H02P01V01_Value_081.LabelEx2.Text = String.Empty
                Dim sHaisoyoteiMsg As String = String.Empty
                Dim dtHaisoyoteidd_ymd As DateTime
                ' PadLeft widens shorter text to eight characters with leading zeros, e.g. "2301"
                ' becomes "00002301". ParseExact then throws if the padded text is not a valid
                ' yyyyMMdd value.
                Dim sHaisoyoteidd_ymd As String = nHaisoyoteidd_ymd.PadLeft(8, "0"c)
                dtHaisoyoteidd_ymd = Date.ParseExact(sHaisoyoteidd_ymd, "yyyyMMdd", System.Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.AssumeLocal)
                sHaisoyoteiMsg = "発送予定日"
                ' Unlike the receipt-date branch, a change to the dispatch date itself also
                ' triggers this check.
                If argControl.Id = Me.Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Id OrElse _
                   argControl.Id = Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Id OrElse _
                   argControl.Id = Me.Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.Id Then
                    '配達希望日に関する項目処理
                    Dim sHaitatsuKibouDt As String = Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Value.ToString().Replace("/", String.Empty)
                    If ServiceBase.isAvailableInputDateFromTo(nHaisoyoteidd_ymd, sHaitatsuKibouDt) = False Then
                        sErrorCode = "E0742019205"
                        Dim ErrorMsg As String() = New String() {"配達希望日", sHaisoyoteiMsg}
                        MessageBox.Show(MessageManger.GetMessage(sErrorCode, ErrorMsg), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Focus()
                        date_Check = False
                    End If
                End If
                'プレー搭乗処理
                If argControl.Id = Me.Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Id OrElse _
                   argControl.Id = Me.Ucl420107H02P01V01_Value_131.txtPlay_ymd.Id OrElse _
                   argControl.Id = Me.Ucl420107H02P01V01_Value_131.cmbPlay_hh.Id Then
                    Dim sPlayTourokuDt As String = Me.Ucl420107H02P01V01_Value_131.txtPlay_ymd.Value.ToString().Replace("/", String.Empty)
                    If ServiceBase.isAvailableInputDateFromTo(nHaisoyoteidd_ymd, sPlayTourokuDt) = False Then
                        sErrorCode = "E0742019205"
                        Dim ErrorMsg As String() = New String() {"プレー・搭乗日", sHaisoyoteiMsg}
                        MessageBox.Show(MessageManger.GetMessage(sErrorCode, ErrorMsg), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.Ucl420107H02P01V01_Value_131.txtPlay_ymd.Focus()
                        date_Check = False
                    End If
                End If
            Else
                ' Both zip codes and a dispatch date are present. Each option control is reduced
                ' to a code string for ServiceBase.calculateSoutatsuDate and, later,
                ' isAvailableShiteiDate.
                Dim sJyuryoSd As String = String.Empty
                '受領サインゆうメールラジオボタン判定処理
                If Me.Ucl420107H02P01V01_Value_01_011.rdoHaisoyoteitime_kbn1.Checked Then
                    sJyuryoSd = "01"
                Else
                    sJyuryoSd = "02"
                End If
                '蓋然性ラジオボタン判定処理
                Dim sProbability As String = String.Empty
                With Me.Ucl420107H02P01V01_Value_07_021
                    ' rdoHorei_sbt0 gives "0" and rdoHorei_sbt1 gives "1"; anything else,
                    ' including no selection, gives "2".
                    If .rdoHorei_sbt0.Checked Then
                        sProbability = "0"
                    ElseIf .rdoHorei_sbt1.Checked Then
                        sProbability = "1"
                    Else
                        sProbability = "2"
                    End If
                End With
                'プレー対応便区分処理
                Dim sLeisure_kbn As String = "0"
                With Me.Ucl420107H02P01V01_Value_131
                    ' The code stays "0" when nothing is selected; otherwise the trimmed
                    ' SelectedValue is used.
                    If Me.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.SelectedIndex <> -1 Then
                        sLeisure_kbn = .cmbLeisure_kbn.SelectedValue.ToString.Trim
                    End If
                End With
                'プレー区配処理
                Dim sKukouriyo_kbn As String = "0"
                ' Only rdoKukoriyo_kbn1 yields "1"; both other paths give "0".
                If Me.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.Checked Then
                    sKukouriyo_kbn = "0"
                ElseIf Me.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.Checked Then
                    sKukouriyo_kbn = "1"
                Else
                    sKukouriyo_kbn = "0"
                End If
                ' sKoubetu and sRentori_kbn stay fixed at "0" and are passed unchanged to both
                ' ServiceBase calls.
                Dim sKoubetu As String = "0"
                Dim sRentori_kbn As String = "0"
                'セキュリティサービスラジオボタン判定処理
                Dim sSecurity_Service As String = "0"
                ' Only rdoKakitome_security_sbt2 yields "2"; every other state gives "0", so the
                ' code "1" is never produced here.
                If Me.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt0.Checked Then
                    sSecurity_Service = "0"
                ElseIf Me.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2.Checked Then
                    sSecurity_Service = "2"
                Else
                    sSecurity_Service = "0"
                End If
                Dim boolsan As Boolean = False
                ' These four values are passed into calculateSoutatsuDate after being initialised;
                ' the code below reads them as its outputs (date, process text, warning text and
                ' per-process flags).
                Dim dtSoutatshoudate As DateTime = DateTime.Now
                Dim sProcess As String = String.Empty
                Dim chkHaisoType As String = String.Empty
                'ベア処理方式配列
                Dim sProcessChecks As New Dictionary(Of String, Boolean)()
                boolsan = ServiceBase.calculateSoutatsuDate(todouke_shikuchouson_zip_code, haitatsutodoke_shikuchouson_zip_code, sJyuryoSd, sProbability, sLeisure_kbn, nHaisoyoteidd_ymd, sKukouriyo_kbn, _
                                                            sKoubetu, sRentori_kbn, sSecurity_Service, dtSoutatshoudate, sProcess, chkHaisoType, sProcessChecks)
                '受領サイン処理
                If Me.Ucl420107H02P01V01_Value_02_021.rdo_Jyuryo_sbt1.Checked = True Then
                    ' When rdo_Jyuryo_sbt1 is checked, the date is moved one day later before
                    ' display, e.g. a computed 10th is shown as the 11th.
                    dtSoutatshoudate = dtSoutatshoudate.AddDays(1)
                End If
                If boolsan = True Then
                    If String.IsNullOrEmpty(chkHaisoType) = False Then
                        ' Any warning text is shown with each comma turned into a line break, e.g.
                        ' "A,B" is shown on two lines. It does not affect the result.
                        MessageBox.Show(chkHaisoType.Replace(",", vbNewLine), "情報", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    Me.Ucl420107H02P01V01_Value_081.LabelEx2.Text = String.Empty
                    If Not dtSoutatshoudate.Equals(String.Empty) Then
                        ' The label shows the date as yyyy/MM/dd, then a space, then sProcess.
                        Me.Ucl420107H02P01V01_Value_081.LabelEx2.Text = String.Format("{0:yyyy/MM/dd} {1}", dtSoutatshoudate, sProcess)
                    End If
                    'プレー・搭乗日
                    If argControl.Id = Me.Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Id OrElse _
                       argControl.Id = Me.Ucl420107H02P01V01_Value_131.txtPlay_ymd.Id OrElse _
                       argControl.Id = Me.Ucl420107H02P01V01_Value_131.cmbPlay_hh.Id Then
                        ' A blank play date clears the hour combo, so no hour remains selected
                        ' without a date.
                        If Me.Ucl420107H02P01V01_Value_131.txtPlay_ymd.Text = String.Empty Then
                            Me.Ucl420107H02P01V01_Value_131.cmbPlay_hh.SelectedIndex = -1
                        End If
                    End If

                    Dim sHaisoyoteidd_ymd As String = Me.Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Text.Trim
                    Dim sHaitatsu_kibo_ymd As String = Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Text.Trim
                    Dim sHaitatsu_kibo_huteibasho_kbn As String = String.Empty
                    ' With no selection, the zon code stays empty and therefore does not count as
                    ' filled in the condition below.
                    If Me.Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.SelectedIndex <> -1 Then
                        sHaitatsu_kibo_huteibasho_kbn = Me.Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.SelectedValue.ToString.Trim
                    End If
                    Dim sPlay_ymd As String = Me.Ucl420107H02P01V01_Value_131.txtPlay_ymd.Text.Trim
                    Dim sPlay_hh_kbn As String = DBHelper.GetString(Me.Ucl420107H02P01V01_Value_131.cmbPlay_hh.SelectedValue)
                    'プレー・搭乗処理
                    If String.IsNullOrEmpty(sHaitatsu_kibo_ymd) = False OrElse String.IsNullOrEmpty(sHaitatsu_kibo_huteibasho_kbn) = False _
                        OrElse String.IsNullOrEmpty(sPlay_ymd) = False OrElse String.IsNullOrEmpty(sPlay_hh_kbn) = False Then
                        sProcessChecks = Nothing
                        boolsan = ServiceBase.isAvailableShiteiDate(todouke_shikuchouson_zip_code, haitatsutodoke_shikuchouson_zip_code, nHaisoyoteidd_ymd, sJyuryoSd, sHaitatsu_kibo_ymd, sHaitatsu_kibo_huteibasho_kbn, sPlay_ymd, sPlay_hh_kbn, sProbability, sLeisure_kbn, sKukouriyo_kbn, sKoubetu, sRentori_kbn, sSecurity_Service, sProcessChecks)
                        If boolsan = False Then
                            ' A failure is reported only when the trigger is neither the
                            ' requested-date box nor its combo and the "1" entry is False.
                            ' Otherwise the failure is overridden to True, leaving requested-date
                            ' edits to the dispatch-date comparison that follows.
                            If Not argControl.Id = Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Id _
                    AndAlso Not argControl.Id = Me.Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.Id _
                    AndAlso sProcessChecks("1") = False Then
                                sErrorCode = "E0742019045"
                                Dim ErrorMsg As String() = New String() {"プレー・搭乗日", "送達可能日時"}
                                Dim clsMsg As String = MessageManger.GetMessage(sErrorCode, ErrorMsg)
                                MessageBox.Show(clsMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                boolsan = True
                            End If
                        End If
                    End If
                    '配達希望日処理
                    If argControl.Id = Me.Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Id OrElse _
                                       argControl.Id = Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Id OrElse _
                                       argControl.Id = Me.Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.Id Then
                        ' This check runs after the availability check and can still turn the
                        ' result False when the requested date fails the from/to check against the
                        ' dispatch date.
                        Dim sHaisoyoteiKibouDt As String = Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Value.ToString().Replace("/", String.Empty)
                        If ServiceBase.isAvailableInputDateFromTo(nHaisoyoteidd_ymd, sHaisoyoteiKibouDt) = False Then
                            sErrorCode = "E0742019205"
                            Dim ErrorMsg As String() = New String() {"配達希望日", "発送予定日"}
                            MessageBox.Show(MessageManger.GetMessage(sErrorCode, ErrorMsg), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Focus()
                            boolsan = False
                        End If
                    End If
                Else
                    ' calculateSoutatsuDate returned False: the label is cleared and the result is
                    ' reset to True, so only the two from/to checks below can make it fail.
                    Me.Ucl420107H02P01V01_Value_081.LabelEx2.Text = String.Empty
                    boolsan = True
                    If argControl.Id = Me.Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Id OrElse _
                       argControl.Id = Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Id OrElse _
                       argControl.Id = Me.Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.Id Then
                        Dim sHaisoyoteiKibouDt As String = Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Value.ToString().Replace("/", String.Empty)
                        If ServiceBase.isAvailableInputDateFromTo(nHaisoyoteidd_ymd, sHaisoyoteiKibouDt) = False Then
                            sErrorCode = "E0742019205"
                            Dim ErrorMsg As String() = New String() {"配達希望日", "発送予定日"}
                            MessageBox.Show(MessageManger.GetMessage(sErrorCode, ErrorMsg), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Focus()
                            boolsan = False
                        End If
                    End If
                    If argControl.Id = Me.Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Id OrElse _
                       argControl.Id = Me.Ucl420107H02P01V01_Value_131.txtPlay_ymd.Id OrElse _
                       argControl.Id = Me.Ucl420107H02P01V01_Value_131.cmbPlay_hh.Id Then
                        Dim sPlayTourokuDt As String = Me.Ucl420107H02P01V01_Value_131.txtPlay_ymd.Value.ToString().Replace("/", String.Empty)
                        If ServiceBase.isAvailableInputDateFromTo(nHaisoyoteidd_ymd, sPlayTourokuDt) = False Then
                            sErrorCode = "E0742019205"
                            Dim ErrorMsg As String() = New String() {"プレー・搭乗日", "発送予定日"}
                            MessageBox.Show(MessageManger.GetMessage(sErrorCode, ErrorMsg), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Me.Ucl420107H02P01V01_Value_131.txtPlay_ymd.Focus()
                            boolsan = False
                        End If
                    End If
                End If
                ' This branch's outcome replaces date_Check outright, whereas the other branches
                ' only clear it on failure.
                date_Check = boolsan
            End If

        End If
        Return date_Check
    End Function
    '2013/5/23 7332ADD_e
End Class
