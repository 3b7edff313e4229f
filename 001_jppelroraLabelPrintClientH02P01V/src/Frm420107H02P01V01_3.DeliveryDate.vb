' Checks the dates entered on this entry form and shows the date on which delivery is possible; it
' also handles cleanup when the form closes, returns the form data and shows the calculated fare.
' checkSoutatsuDate reads the origin postal code from T021Office and the destination postal code
' from the destination page. The calling control decides which of the delivery-wish date and the
' play/boarding date are checked. With no ship date, the checks compare against the reception
' date. With a postal code missing, they compare against the ship date. Otherwise ServiceBase
' computes the deliverable date and checks the specified dates. CalculateUnchinAction guards and
' wraps CalculateUnchin, which writes the fare fields and hands the result to the form's service.
Imports Byd.Connection
Imports System.Text
Imports jp.pelrora.LabelPrintClient.H02P01V01.Entity


Partial Public Class Frm420107H02P01V01_3
    Inherits BaseEntryForm
    Implements IEntryForm

#Region "メンバー"

#End Region

    ''' <summary>
    ''' Returns False when any check it runs fails. Each failing check shows its own error box and
    ''' moves focus to the field in question, so one call can show more than one message.
    ''' argControl.Id is compared with the Ids of individual controls, so only the checks tied to
    ''' the control being edited are run.
    ''' </summary>
    Private Function checkSoutatsuDate(ByVal argControl As Z01I01V01.Controls.IControlEx) As Boolean
        Dim hantei_result As Boolean = True

        '①入力された「発送予定日」<エディット変数．「業務集約．局コード」から取得した郵便番号>とする
        Dim haisou_zip As String = String.Empty
        ' Only the first row is used. A null or empty table leaves haisou_zip empty, and that
        ' sends the method into the second branch, which compares with the ship date only.
        Dim office As DataTable = Z01I01V01.Entity.T021Office.SelectUserPostalCode()
        If (Not office Is Nothing) AndAlso (office.Rows.Count > 0) Then
            ' A database null becomes an empty string before trimming, so a missing postal code
            ' also counts as not entered.
            haisou_zip = Z01I01V01.Utility.Core.ReplaceNullValueAsString(office.Rows(0)("postalcode"), String.Empty).Trim
        End If

        '②【お届け先指定】のページが入力済みなとき
        Dim todo_zip As String = String.Empty

        ' The checkbox decides where the destination postal code comes from. In both cases hyphens
        ' and underscores are removed, so "123-4567" becomes "1234567".
        If (Ucl420107H02P01V01_Value_041.chkTodoke_kyokudome_kbn.Checked) Then

            '②-３「局留めチェック0」がｵﾝの場合
            '-----------------------------------------------------------
            '「局留めチェック0」がｵﾝの場合、お届け先局留め郵便番号コントロールの値とする
            '「局留めチェック0」がｵﾌの場合、お届け先郵便番号コントロールの値とする
            If (Not String.IsNullOrEmpty(Ucl420107H02P01V01_Value_041.todoke_kyokudome_zip)) Then
                todo_zip = _
                    Ucl420107H02P01V01_Value_041.todoke_kyokudome_zip.Replace("-", String.Empty).Replace("_", String.Empty)
            End If
            '-----------------------------------------------------------
        Else

            '②-４「局留めチェック0」がｵﾌの場合
            '-----------------------------------------------------------
            '「局留めチェック0」がｵﾌの場合、お届け先郵便番号コントロールの値とする
            todo_zip = _
                Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.Text.Replace("-", String.Empty).Replace("_", String.Empty)
            '-----------------------------------------------------------
        End If

        '①入力された「発送予定日」
        Dim haisou_date As String = _
            Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Text.Trim.Replace("/", String.Empty)

        ' All dates are compared as slash-free strings, so text in yyyy/MM/dd form becomes
        ' yyyyMMdd before it reaches ServiceBase.
        If String.IsNullOrEmpty(haisou_date) Then
            '発送予定日未入力の場合
            '----------------------------------------------------------
            Ucl420107H02P01V01_Value_081.LabelEx2.Text = String.Empty

            ' With no ship date, the reception date is the lower bound for both dependent dates.
            Dim tyaku_kanou_date As String = _
                Ucl420107H02P01V01_Value_01_011.txtUketsuke_ymd.Text.Trim.Replace("/", String.Empty)

            ' In this branch, editing the ship date triggers no check, because its control Id is
            ' not in either condition.
            If argControl.Id = Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Id _
            OrElse argControl.Id = Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.Id Then
                '「配達希望日」項目

                Dim hai_kibou_date As String = _
                    Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Value.ToString().Replace("/", String.Empty)

                ' The pair passed is (lower bound, wished date). When
                ' ServiceBase.isAvailableInputDateFromTo rejects it, message E0742019205 is filled
                ' with the field name and the name of the bound date.
                If Not ServiceBase.isAvailableInputDateFromTo(tyaku_kanou_date, hai_kibou_date) Then
                    Dim args() As String = {"配達希望日", "受付日"}
                    MessageBox.Show(Z01I01V01.Utility.MessageManger.GetMessage("E0742019205", args), _
                                    "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' Focus returns to the rejected field so the user can correct it right after
                    ' dismissing the box.
                    Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Focus()
                    hantei_result = False
                End If
            End If

            If argControl.Id = Ucl420107H02P01V01_Value_131.txtPlay_ymd.Id _
            OrElse argControl.Id = Ucl420107H02P01V01_Value_131.cmbPlay_hh.Id Then
                'プレー・搭乗日の場合
                Dim play_date As String = _
                    Ucl420107H02P01V01_Value_131.txtPlay_ymd.Value.ToString().Replace("/", String.Empty)
                If Not ServiceBase.isAvailableInputDateFromTo(tyaku_kanou_date, play_date) Then
                    Dim args() As String = {"プレー・搭乗日", "受付日"}
                    MessageBox.Show(Z01I01V01.Utility.MessageManger.GetMessage("E0742019205", args), _
                                    "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Ucl420107H02P01V01_Value_131.txtPlay_ymd.Focus()
                    hantei_result = False
                End If
            End If
            '----------------------------------------------------------
        ElseIf String.IsNullOrEmpty(haisou_zip) OrElse String.IsNullOrEmpty(todo_zip) Then
            '発送郵便番号未入力または、お届け先郵便番号未入力の場合
            '----------------------------------------------------------
            Ucl420107H02P01V01_Value_081.LabelEx2.Text = String.Empty
            ' The ship date is the bound in this branch, so the message always names it.
            Dim label As String = ""

            ' A string shorter than eight characters is zero-padded on the left, so a 7-digit
            ' value gains one leading zero. ParseExact throws FormatException if the padded text
            ' is not a valid yyyyMMdd date.
            Dim hasou_kibou_date As String = haisou_date.PadLeft(8, "0"c)
            Dim hasou_kibou_date_time As DateTime = _
                DateTime.ParseExact(hasou_kibou_date, "yyyyMMdd", System.Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.AssumeLocal)

            label = "発送予定日"

            ' The ship-date control is included here, so changing the ship date re-checks both the
            ' delivery-wish date and the play date against it.
            If (argControl.Id = Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Id) OrElse _
               (argControl.Id = Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Id) OrElse _
               (argControl.Id = Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.Id) Then
                '「配達希望日」項目

                Dim hai_kibou_date As String = _
                    Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Value.ToString().Replace("/", String.Empty)
                If Not ServiceBase.isAvailableInputDateFromTo(haisou_date, hai_kibou_date) Then
                    Dim args() As String = {"配達希望日", label}
                    MessageBox.Show(Z01I01V01.Utility.MessageManger.GetMessage("E0742019205", args), _
                                    "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Focus()
                    hantei_result = False
                End If
            End If

            If (argControl.Id = Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Id) OrElse _
               (argControl.Id = Ucl420107H02P01V01_Value_131.txtPlay_ymd.Id) OrElse _
               (argControl.Id = Ucl420107H02P01V01_Value_131.cmbPlay_hh.Id) Then
                'プレー・搭乗日
                Dim play_date As String = _
                Ucl420107H02P01V01_Value_131.txtPlay_ymd.Value.ToString().Replace("/", String.Empty)
                If Not ServiceBase.isAvailableInputDateFromTo(haisou_date, play_date) Then
                    Dim args() As String = {"プレー・搭乗日", label}
                    MessageBox.Show(Z01I01V01.Utility.MessageManger.GetMessage("E0742019205", args), _
                                    "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Ucl420107H02P01V01_Value_131.txtPlay_ymd.Focus()
                    hantei_result = False
                End If
            End If
            '----------------------------------------------------------
        Else
            '発送予定日入力済み、発送郵便番号入力済、お届け先郵便番号入力済みの場合
            '----------------------------------------------------------
            Dim haisoyoteibi_time_kbn As String = String.Empty '発送予定時刻区分
            ' "01" only when rdoHaisoyoteitime_kbn1 is checked. Any other state, including no
            ' selection, gives "02".
            If Ucl420107H02P01V01_Value_01_011.rdoHaisoyoteitime_kbn1.Checked Then
                haisoyoteibi_time_kbn = "01"
            Else
                haisoyoteibi_time_kbn = "02"
            End If

            Dim jyuryo_sbt As String = String.Empty '需要種別

            ' "2" is the fallback for any state in which neither rdoHorei_sbt0 nor rdoHorei_sbt1
            ' is checked.
            With Ucl420107H02P01V01_Value_07_021
                If .rdoHorei_sbt0.Checked Then
                    jyuryo_sbt = "0"
                ElseIf .rdoHorei_sbt1.Checked Then
                    jyuryo_sbt = "1"
                Else
                    jyuryo_sbt = "2"
                End If
            End With

            Dim plan_leisure_time As String = "0" '所要時間
            With Ucl420107H02P01V01_Value_131
                ' SelectedIndex -1 means nothing is chosen, and the default "0" is sent as the
                ' duration.
                If .cmbLeisure_kbn.SelectedIndex <> -1 Then
                    plan_leisure_time = .cmbLeisure_kbn.SelectedValue.ToString().Trim()
                End If
            End With

            Dim kukoriyo_kbn As String = "0" '空港利用区分
            ' The result is "1" only when rdoKukoriyo_kbn1 is checked. Every other state gives
            ' "0".
            If Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.Checked Then
                kukoriyo_kbn = "0"
            ElseIf Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.Checked Then
                kukoriyo_kbn = "1"
            Else
                kukoriyo_kbn = "0"
            End If

            ' kakitome_free and kakitome_general are always passed as "0" from this form.
            Dim kakitome_free As String = "0" '書留フリー

            Dim kakitome_general As String = "0" '書留一般

            Dim kakitome_security_sbt As String = "0" '書留セキュリティ種別
            ' Only rdoKakitome_security_sbt2 yields "2". Every other state, including no
            ' selection, yields "0".
            If Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt0.Checked Then
                kakitome_security_sbt = "0"
            ElseIf Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2.Checked Then
                kakitome_security_sbt = "2"
            Else
                kakitome_security_sbt = "0"
            End If

            ' The code after calculateSoutatsuDate reads arg_soutatsu_kanouDate, argAlertMsg and
            ' argHaisou_sitei_kahi_daho. DateTime.Now is only their starting value. The Boolean
            ' that is returned picks the branch below.
            Dim argNoDeliveryDay_flg As Boolean = False
            Dim arg_soutatsu_kanouDate As Date = DateTime.Now
            Dim argAlertMsg As String = String.Empty
            Dim argHaisou_sitei_kahi_daho As String = String.Empty
            Dim hantei As New Dictionary(Of String, Boolean)

            'call dll to calculate "send date".
            argNoDeliveryDay_flg = ServiceBase.calculateSoutatsuDate(haisou_zip, todo_zip, haisoyoteibi_time_kbn, jyuryo_sbt, plan_leisure_time, _
                                            haisou_date, kukoriyo_kbn, kakitome_free, kakitome_general, kakitome_security_sbt, arg_soutatsu_kanouDate, argAlertMsg, argHaisou_sitei_kahi_daho, hantei)

            ' The extra day is added after the service has calculated the date, so only the
            ' displayed date moves. For example, a computed 30th of a 30-day month is shown as the
            ' 1st of the next month.
            If Ucl420107H02P01V01_Value_02_021.rdo_Jyuryo_sbt1.Checked Then
                arg_soutatsu_kanouDate = arg_soutatsu_kanouDate.AddDays(1)
            End If

            ' When the calculation returns False, the Else branch clears the label and sets the
            ' result to True. After that, only the ship-date order checks can still fail.
            If argNoDeliveryDay_flg Then
                If Not String.IsNullOrEmpty(argHaisou_sitei_kahi_daho) Then
                    ' The service message is comma-separated. Each comma becomes a line break, and
                    ' the box is only a warning that does not fail the check.
                    MessageBox.Show(argHaisou_sitei_kahi_daho.Replace(",", vbNewLine), _
                                             "情報", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                Ucl420107H02P01V01_Value_081.LabelEx2.Text = String.Empty

                If Not arg_soutatsu_kanouDate.Equals(String.Empty) Then
                    ' The label shows the date as yyyy/MM/dd followed by a space and the alert
                    ' text.
                    Ucl420107H02P01V01_Value_081.LabelEx2.Text = String.Format("{0:yyyy/MM/dd} {1}", arg_soutatsu_kanouDate, argAlertMsg)
                End If

                If (argControl.Id = Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Id) OrElse _
                   (argControl.Id = Ucl420107H02P01V01_Value_131.txtPlay_ymd.Id) OrElse _
                   (argControl.Id = Ucl420107H02P01V01_Value_131.cmbPlay_hh.Id) Then
                    ' If the play date was cleared, the hour selection is reset too, so no stale
                    ' hour is sent to isAvailableShiteiDate below.
                    If Ucl420107H02P01V01_Value_131.txtPlay_ymd.Text = String.Empty Then
                        Ucl420107H02P01V01_Value_131.cmbPlay_hh.SelectedIndex = -1
                    End If
                End If

                '配達指定チェック
                Dim strBf As String = Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Text.Trim()
                Dim hiduke As String = String.Empty

                ' The time-zone value stays empty when no item is selected.
                If Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.SelectedIndex <> -1 Then
                    hiduke = Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.SelectedValue.ToString().Trim()
                End If

                Dim strMsg As String
                Dim strAf As String = Ucl420107H02P01V01_Value_131.txtPlay_ymd.Text.Trim()
                Dim strAfHh As String = DBHelper.GetString(Ucl420107H02P01V01_Value_131.cmbPlay_hh.SelectedValue)
                ' If all four values are empty, the second service call is skipped and the result
                ' stays True from the calculation above.
                If Not String.IsNullOrEmpty(strBf) _
                OrElse Not String.IsNullOrEmpty(hiduke) _
                OrElse Not String.IsNullOrEmpty(strAf) _
                OrElse Not String.IsNullOrEmpty(strAfHh) Then

                    ' hantei is read with key "1" only when the call returns False and the
                    ' triggering control is neither delivery-wish field.
                    hantei = Nothing
                    '箇所数の分だけ繰り返す
                    argNoDeliveryDay_flg = ServiceBase.isAvailableShiteiDate(haisou_zip, todo_zip, haisou_date, haisoyoteibi_time_kbn, strBf, hiduke, strAf, strAfHh,
                                                                         jyuryo_sbt,
                                                                         plan_leisure_time,
                                                                         kukoriyo_kbn,
                                                                         kakitome_free,
                                                                         kakitome_general,
                                                                         kakitome_security_sbt,
                                                                         hantei)

                    ' A False result is reported (E0742019045 for the play date) only when the
                    ' triggering control is not a delivery-wish field and hantei("1") is False. In
                    ' every other False case, the result is forced back to True.
                    If Not argNoDeliveryDay_flg Then
                        If argControl.Id <> Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Id AndAlso _
                           argControl.Id <> Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.Id AndAlso _
                           Not hantei("1") Then

                            Dim args() As String = {"プレー・搭乗日", "送達可能日時"}
                            strMsg = Z01I01V01.Utility.MessageManger.GetMessage("E0742019045", args)
                            MessageBox.Show(strMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Ucl420107H02P01V01_Value_131.txtPlay_ymd.Focus()
                        Else
                            argNoDeliveryDay_flg = True
                        End If
                    End If

                    ' This check runs after the service check and can still turn a passing result
                    ' into False.
                    If (argControl.Id = Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Id) OrElse _
                       (argControl.Id = Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Id) OrElse _
                       (argControl.Id = Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.Id) Then
                        '「配達希望日」項目

                        Dim hai_kibou_date As String = _
                            Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Value.ToString().Replace("/", String.Empty)
                        If Not ServiceBase.isAvailableInputDateFromTo(haisou_date, hai_kibou_date) Then
                            Dim args() As String = {"配達希望日", "発送予定日"}
                            MessageBox.Show(Z01I01V01.Utility.MessageManger.GetMessage("E0742019205", args), _
                                            "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Focus()
                            argNoDeliveryDay_flg = False
                        End If
                    End If
                End If
            Else
                ' The label is cleared because there is no computed deliverable date to show.
                Ucl420107H02P01V01_Value_081.LabelEx2.Text = String.Empty
                argNoDeliveryDay_flg = True

                If (argControl.Id = Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Id) OrElse _
                   (argControl.Id = Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Id) OrElse _
                   (argControl.Id = Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.Id) Then
                    '配達日時
                    Dim hai_kibou_date As String = _
                        Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Value.ToString().Replace("/", String.Empty)
                    If Not ServiceBase.isAvailableInputDateFromTo(haisou_date, hai_kibou_date) Then
                        Dim args() As String = {"配達希望日", "発送予定日"}
                        MessageBox.Show(Z01I01V01.Utility.MessageManger.GetMessage("E0742019205", args), _
                                        "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Focus()
                        argNoDeliveryDay_flg = False
                    End If
                End If

                If (argControl.Id = Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Id) OrElse _
                   (argControl.Id = Ucl420107H02P01V01_Value_131.txtPlay_ymd.Id) OrElse _
                   (argControl.Id = Ucl420107H02P01V01_Value_131.cmbPlay_hh.Id) Then
                    'プレー・搭乗日
                    Dim play_date As String = _
                    Ucl420107H02P01V01_Value_131.txtPlay_ymd.Value.ToString().Replace("/", String.Empty)
                    If Not ServiceBase.isAvailableInputDateFromTo(haisou_date, play_date) Then
                        Dim args() As String = {"プレー・搭乗日", "発送予定日"}
                        MessageBox.Show(Z01I01V01.Utility.MessageManger.GetMessage("E0742019205", args), _
                                        "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Ucl420107H02P01V01_Value_131.txtPlay_ymd.Focus()
                        argNoDeliveryDay_flg = False
                    End If
                End If
            End If
            '----------------------------------------------------------

            hantei_result = argNoDeliveryDay_flg
        End If

        Return hantei_result
    End Function

#Region "インタフェース用実装"

    ''' <summary>
    ''' Runs when the form closes. The two Fin calls are made before ShrJIS_EndZip.
    ''' </summary>
    Private Sub Frm420107H02P01V01_3_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Z01I01V01.SearchJisBridge.ShrJIS_FinZip()  'SearchJisBridge.JIS_FinZipをCallする
        Z01I01V01.SearchJisBridge.ShrJIS_FinJis()
        Z01I01V01.SearchJisBridge.ShrJIS_EndZip()  'SearchJisBridge.JIS_EndZipをCallする SearchJisBridge.JIS_EndJisはCallしない
    End Sub

    ''' <summary>
    ''' Returns whatever service.GetTemplateData() returns. No control values are read in this
    ''' method.
    ''' </summary>
    Friend Function GetFormData() As Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData Implements IEntryForm.GetFormData
        Dim data As Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData = service.GetTemplateData()
        Return data
    End Function

    ''' <summary>
    ''' Fare calculation is refused while a destination group code is entered. The wait cursor is
    ''' shown during the calculation. Any exception is written to the error log and not rethrown,
    ''' and the Finally block restores the cursor even on that early Return.
    ''' </summary>
    Private Sub CalculateUnchinAction(ByVal sender As Object, ByVal e As System.EventArgs)
        If Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Text <> String.Empty Then

            MessageBox.Show("お届け先グループコード入力時は運賃計算できません。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return

        End If

        Me.Cursor = Cursors.WaitCursor
        Try
            CalculateUnchin()
        Catch ex As Exception
            Z01I01V01.Utility.WriteErrLog.Write(ex)
            Return
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' ServiceBase.CalculateUnchin receives the whole form, so it reads the entered values
    ''' directly. This method only displays and stores the result.
    ''' </summary>
    Friend Sub CalculateUnchin()

        '運賃計算のロジックを共通部品に独立で作成した場合は、各帳票用EntryFormから呼ばれる関数は全て当関数に集める
        Dim unchinResult As Z01I01V01.Utility.IUnchinResult = ServiceBase.CalculateUnchin(Me)

        ' Fares are shown only for a successful YuPackUnchinResult. A failure or any other result
        ' type zeroes the three fields and marks the result as NG.
        If unchinResult.Result AndAlso TypeOf unchinResult Is Z01I01V01.Utility.YuPackUnchinResult Then
            ' The local variable service hides the form's field of the same name, so the form's
            ' service is reached through Me.service below.
            Dim service As Z01I01V01.Utility.YuPackUnchinResult = CType(unchinResult, Z01I01V01.Utility.YuPackUnchinResult)

            ' Example: Unchin_amn 1000, fukurounchin_amn 200 and Waribiki_amn 100 give 1100, which
            ' the "#,##0" format shows as "1,100".
            Dim ryokin As Int64 = service.Unchin_amn + service.fukurounchin_amn - service.Waribiki_amn
            Dim tokushu As Int64 = service.Warimashi_amn + service.Daibiki_hikikae_amn
            ' The total shown is Ryosyu_amn as returned. It is not recomputed from ryokin and
            ' tokushu.
            Dim total As Int64 = service.Ryosyu_amn

            Ucl420107H02P01V01_Value_091.ryokin_unchin_amt.Text = ryokin.ToString("#,##0")
            Ucl420107H02P01V01_Value_091.tokushu_ryokin_amt.Text = tokushu.ToString("#,##0")
            Ucl420107H02P01V01_Value_091.unchin_total_amt.Text = total.ToString("#,##0")

            ' The result is handed to the form's service so that later processing can use it.
            Me.service.SetUnchinResult(service)
        Else
            Ucl420107H02P01V01_Value_091.ryokin_unchin_amt.Text = "0"
            Ucl420107H02P01V01_Value_091.tokushu_ryokin_amt.Text = "0"
            Ucl420107H02P01V01_Value_091.unchin_total_amt.Text = "0"
            Me.service.SetUnchinResultNG()
        End If

    End Sub

#End Region

End Class
