' Checks the date fields of a label-entry form against the planned ship date, shows a computed
' date, and fills the charge fields from a fare calculation. checkSoutatsuDate gathers postal
' codes and option choices from several user controls and passes them to ServiceBase date
' routines. It reports failures by message box and moves focus to the failing field, and it
' returns False only when a date-order comparison fails. CalculateUnchinAction guards the fare run
' with a group-code check and a wait cursor, then CalculateUnchin writes three amounts and hands
' the result to the service object. GetFormData returns the service's template data, and closing
' the form runs the JIS bridge shutdown calls.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01

Partial Public Class Frm420107H02P01V01_7
    Inherits BaseEntryForm
    Implements IEntryForm

#Region " コントロール定義 "

#End Region

#Region " 変数定義 "

    ' サービスクラス

#End Region

#Region " フォーム固有の処理 "

#Region " 入力チェック処理 "

    ''' <summary>
    ''' 発送予定日/プレー・搭乗日/配達希望日検証処理
    ''' </summary>
    ''' <param name="argControl">コントロール</param>
    ''' <returns>検証結果True:OK、False:NG</returns>
    ''' <remarks></remarks>
    Private Function checkSoutatsuDate(ByVal argControl As IControlEx) As Boolean

        ' Starts True, so an empty ship date, or a run where no gated check applies, passes; when
        ' both postal codes are present it is replaced by bret at the end.
        Dim result As Boolean = True

        '2016/11/23・2021/02/17
        '郵便物の場合、発送予定日>>プレー・搭乗日>>配達希望日のような関係になっていて前者月日が不正（月日が過去月日）で
        '更に後者の相関チェックのエラーが発生した場合、後者の相関チェックのエラーとなるべき

        '差出人郵便番号
        '2024/02修正-start
        Dim strSasidasinin_zip_cd As String = Ucl420107H02P01V01_Value_05_021.SashidashiZip.Replace("-", String.Empty).Replace("_", String.Empty)
        '2024/02修正-end

        'お届け先郵便番号
        Dim todokesaki_zip_cd As String = String.Empty
        ' When the hold box is ticked, the destination code comes from the post-office-hold field;
        ' otherwise it comes from the customer postal code. A ticked box with an empty hold code
        ' leaves the code empty, which leads to the plain date checks below.
        If CType(Ucl420107H02P01V01_Value_041.chkTodoke_kyokudome_kbn, CheckBox).Checked Then
            ' 「局留」が選択されている場合
            If Not String.IsNullOrEmpty(Ucl420107H02P01V01_Value_041.todoke_kyokudome_zip) Then
                ' お届け先 01-郵便番号
                todokesaki_zip_cd = Ucl420107H02P01V01_Value_041.todoke_kyokudome_zip.Replace("-", String.Empty).Replace("_", String.Empty)
            End If
        Else
            ' それ以外 ＝ 個人宛地番を選択している場合
            ' お届け先 01-郵便番号
            todokesaki_zip_cd = Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.Text.Replace("-", String.Empty).Replace("_", String.Empty)
        End If

        ' Slashes are removed, so a typed 2024/03/05 becomes 20240305, the form that every
        ' ServiceBase date call below receives.
        Dim dd_ymd As String = Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Text.Trim.Replace("/", String.Empty)

        ' With no ship date nothing is compared: the computed-date label is cleared and the method
        ' returns True.
        If String.IsNullOrEmpty(dd_ymd) Then
            Ucl420107H02P01V01_Value_081.LabelEx2.Text = String.Empty
        Else

            'チェックする場合
            If String.IsNullOrEmpty(strSasidasinin_zip_cd) OrElse String.IsNullOrEmpty(todokesaki_zip_cd) Then

                ' Without both postal codes the delivery-day calculation cannot run, so only the
                ' order of the entered dates is checked and the label stays empty.
                Ucl420107H02P01V01_Value_081.LabelEx2.Text = String.Empty

                Dim msgName As String = ""

                '発送予定日
                Dim ddDate As DateTime
                ' ParseExact throws a FormatException if the zero-padded text is not a valid
                ' yyyyMMdd date, and that exception leaves this method unhandled.
                Dim ddDateStr As String = dd_ymd.PadLeft(8, "0"c)
                ddDate = DateTime.ParseExact(ddDateStr, "yyyyMMdd", System.Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.AssumeLocal)

                ' Used as the second message argument, the field the later dates are measured
                ' against.
                msgName = "発送予定日"

                'プレー・搭乗日
                If argControl.Id = Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Id OrElse
                   argControl.Id = Ucl420107H02P01V01_Value_131.txtPlay_ymd.Id OrElse
                   argControl.Id = Ucl420107H02P01V01_Value_131.cmbPlay_hh.Id Then
                    ' This comparison runs only when validation was triggered by the ship date,
                    ' the play date or the play hour, so editing an unrelated field never raises
                    ' it.
                    Dim playDate As String
                    playDate = Ucl420107H02P01V01_Value_131.txtPlay_ymd.Value.ToString.Replace("/", String.Empty)

                    '検証処理
                    If ServiceBase.isAvailableInputDateFromTo(dd_ymd, playDate) = False Then

                        ' The same message id serves every date-order error; the first argument
                        ' names the later field and the second names the ship date.
                        Dim msgId As String = "E0742019205"
                        Dim args() As String = {"プレー・搭乗日", msgName}
                        MessageBox.Show(MessageManger.GetMessage(msgId, args), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' When the ship date itself triggered validation, both gated checks can
                        ' fail in turn, showing two messages and leaving focus on the delivery
                        ' date.
                        Ucl420107H02P01V01_Value_131.txtPlay_ymd.Focus()
                        result = False
                    End If
                End If

                '配達希望日
                If argControl.Id = Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Id OrElse
                   argControl.Id = Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Id OrElse
                   argControl.Id = Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.Id Then
                    ' Gated the same way, this check runs for the ship date, the delivery date or
                    ' the delivery time zone.
                    Dim haitatuDate As String
                    haitatuDate = Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Value.ToString.Replace("/", String.Empty)

                    '検証処理
                    If ServiceBase.isAvailableInputDateFromTo(dd_ymd, haitatuDate) = False Then

                        Dim msgId As String = "E0742019205"
                        Dim args() As String = {"配達希望日", msgName}
                        MessageBox.Show(MessageManger.GetMessage(msgId, args), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Focus()
                        result = False
                    End If
                End If
                '日付検証（ここまで）

            Else

                '相関チェックに必要な変数の取得（画面から）

                'サービス
                Dim sServiceCd As String = String.Empty
                ' The service code is "01" when the first time-class option is chosen and "02" in
                ' every other state, including none checked.
                If Ucl420107H02P01V01_Value_01_011.rdoHaisoyoteitime_kbn1.Checked Then
                    sServiceCd = "01"
                Else
                    sServiceCd = "02"
                End If

                '配達希望日時指定区分（送信項目）と発送予定日の区分を考慮する必要がある

                '保冷剤区分
                Dim sHorei_sbt As String = String.Empty
                ' The cold-pack kind is "0" or "1" for the first two options and falls back to "2"
                ' otherwise.
                With Ucl420107H02P01V01_Value_07_021
                    If .rdoHorei_sbt0.Checked Then
                        sHorei_sbt = "0"
                    ElseIf .rdoHorei_sbt1.Checked Then
                        sHorei_sbt = "1"
                    Else
                        sHorei_sbt = "2"
                    End If

                End With

                'レジャー区分
                Dim Leisure_kbn As String = "0"

                '選択されているインデックスが「-1」の場合は、
                '選択されている項目はありません。
                If CType(Ucl420107H02P01V01_Value_131.cmbLeisure_kbn, ComboBox).SelectedIndex <> -1 Then
                    '選択されている項目があれば、
                    '選択されているインデックスに設定されている値を取得しています。
                    Leisure_kbn = CType(Ucl420107H02P01V01_Value_131.cmbLeisure_kbn, ComboBox).SelectedValue.ToString.Trim
                End If

                '空港利用区分
                Dim Kukoriyo_kbn As String = "0"

                ' Airport use is "1" only when its second option is checked; every other state
                ' yields "0".
                If Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.Checked Then
                    Kukoriyo_kbn = "0"
                ElseIf Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.Checked Then
                    Kukoriyo_kbn = "1"
                Else
                    Kukoriyo_kbn = "0"
                End If

                'デフォルト ダミー
                Dim sEz_renkei As String = "0"
                ' These two codes stay fixed at "0" and go unchanged to both ServiceBase calls
                ' below.
                Dim p_unso_form As String = "0"

                Dim sKakitome_security_sbt As String = "0"
                ' The registered/security kind is "2" only when that option is checked, otherwise
                ' "0".
                With Ucl420107H02P01V01_Value_02_021
                    If .rdoKakitome_security_sbt0.Checked Then
                        sKakitome_security_sbt = "0"
                    ElseIf .rdoKakitome_security_sbt2.Checked Then
                        sKakitome_security_sbt = "2"
                    Else
                        sKakitome_security_sbt = "0"
                    End If
                End With

                '出力項目
                Dim bret As Boolean = False

                '発送予定日出力用
                Dim dtHssyoteiDate As DateTime = DateTime.Now
                Dim bunsyoGoyoninFlagStr As String = String.Empty
                Dim message As String = String.Empty
                ' These four variables follow the inputs in the call's argument list; the date,
                ' the flag text and the message are read afterwards as its results.
                Dim maxDate As Dictionary(Of String, Boolean) = New Dictionary(Of String, Boolean)

                '発送出力の場合  簡易相関チェック

                bret = ServiceBase.calculateSoutatsuDate(
                            strSasidasinin_zip_cd,      '差出人郵便番号
                            todokesaki_zip_cd,          '送信項目のお届け先郵便番号を設定
                            sServiceCd,                 'サービスコード
                            sHorei_sbt,                 '保冷剤
                            Leisure_kbn,                'レジャー区分
                            dd_ymd,                     '発送予定日を設定
                            Kukoriyo_kbn,               '空港利用区分
                            sEz_renkei,                 'EZ連携を設定
                            p_unso_form,                'デフォルト
                            sKakitome_security_sbt,     '書留・セキュリティ
                            dtHssyoteiDate,
                            bunsyoGoyoninFlagStr,
                            message,
                            maxDate)

                ' True takes the computed-date path; False falls to the same control-gated order
                ' checks used when a postal code is missing.
                If bret Then

                    '可配郵便物の場合
                    'メッセージ出力
                    If String.IsNullOrEmpty(message) = False Then       '2016/11/23
                        ' Commas in the returned message become line breaks, so "A,B" shows as two
                        ' lines.
                        MessageBox.Show(message.Replace(",", vbCrLf), "情報", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                    '発送日
                    Ucl420107H02P01V01_Value_081.LabelEx2.Text = String.Empty
                    If Not dtHssyoteiDate.Equals(String.Empty) Then
                        ' The label shows the computed date, then the flag text; for example, 5
                        ' March 2024 with flag X gives "2024/03/05 X".
                        Ucl420107H02P01V01_Value_081.LabelEx2.Text = String.Format("{0:yyyy/MM/dd} {1}", dtHssyoteiDate, bunsyoGoyoninFlagStr)
                    End If

                    'プレー・搭乗日チェック
                    If argControl.Id = Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Id OrElse
                       argControl.Id = Ucl420107H02P01V01_Value_131.txtPlay_ymd.Id OrElse
                       argControl.Id = Ucl420107H02P01V01_Value_131.cmbPlay_hh.Id Then
                        ' An empty play date clears the play-hour selection, so no hour is left
                        ' standing without a date.
                        If Ucl420107H02P01V01_Value_131.txtPlay_ymd.Text = String.Empty Then
                            Ucl420107H02P01V01_Value_131.cmbPlay_hh.SelectedIndex = -1
                        End If
                    End If

                    Dim Haitatsushitei_ymdStr As String = Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Text.Trim
                    Dim Haitatsushitei_zon_kbnStr As String = String.Empty
                    If Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.SelectedIndex <> -1 Then
                        Haitatsushitei_zon_kbnStr = CType(Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn, ComboBox).SelectedValue.ToString.Trim
                    End If

                    Dim sPlayTimeDate As String = Ucl420107H02P01V01_Value_131.txtPlay_ymd.Text.Trim
                    Dim sPlayTime As String = Byd.Connection.DBHelper.GetString(CType(Ucl420107H02P01V01_Value_131.cmbPlay_hh, ComboBox).SelectedValue)

                    '配達希望指定日がある場合か、配達希望指定時間帯がある場合には、
                    '配達指定日・時間帯区分を設定し、その他の区分を設定しない

                    If String.IsNullOrEmpty(Haitatsushitei_ymdStr) AndAlso
                       String.IsNullOrEmpty(Haitatsushitei_zon_kbnStr) AndAlso
                       String.IsNullOrEmpty(sPlayTimeDate) AndAlso
                       String.IsNullOrEmpty(sPlayTime) Then

                    Else

                        '相関チェック

                        maxDate = Nothing
                        ' The detailed check runs only when at least one of the four delivery or
                        ' play values is filled, and maxDate is reset to Nothing before the call.
                        bret = ServiceBase.isAvailableShiteiDate(
                            strSasidasinin_zip_cd,      '差出人郵便番号を設定
                            todokesaki_zip_cd,          '送信項目のお届け先郵便番号を設定
                            dd_ymd,                     '発送日
                            sServiceCd,                 'サービスコード
                            Haitatsushitei_ymdStr,      '配達指定日
                            Haitatsushitei_zon_kbnStr,  '配達指定時間帯
                            sPlayTimeDate,              'プレー・搭乗日付
                            sPlayTime,                  'プレー・搭乗時間
                            sHorei_sbt,                 '保冷剤
                            Leisure_kbn,                'レジャー区分
                            Kukoriyo_kbn,               '空港利用区分
                            sEz_renkei,                 'EZ連携を設定
                            p_unso_form,                'デフォルト
                            sKakitome_security_sbt,     '書留・セキュリティ
                            maxDate)

                        ' A False answer is turned into True, so this check never fails validation
                        ' on its own; only the date comparison below decides bret.
                        If bret = False Then

                            'エラーなしの相関チェックエラーであれば処理続行
                            bret = True

                        End If

                    End If

                    '日付検証
                    Dim haitatuDate As String
                    ' This comparison runs whichever control triggered validation, and its outcome
                    ' replaces bret either way; the play date is not compared against the ship
                    ' date on this path.
                    haitatuDate = Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Value.ToString.Replace("/", String.Empty)

                    '検証処理
                    If ServiceBase.isAvailableInputDateFromTo(dd_ymd, haitatuDate) = False Then

                        Dim msgId As String = "E0742019205"
                        Dim args() As String = {"配達希望日", "発送予定日"}
                        MessageBox.Show(MessageManger.GetMessage(msgId, args), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Focus()
                        bret = False
                    Else
                        bret = True
                    End If

                Else

                    '郵便物の場合
                    Ucl420107H02P01V01_Value_081.LabelEx2.Text = String.Empty

                    'プレー・搭乗日チェック
                    bret = True
                    ' bret starts True here and drops only on a failed comparison; these two
                    ' checks mirror the missing-postal-code branch but name the ship date
                    ' literally.
                    If argControl.Id = Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Id OrElse
                       argControl.Id = Ucl420107H02P01V01_Value_131.txtPlay_ymd.Id OrElse
                       argControl.Id = Ucl420107H02P01V01_Value_131.cmbPlay_hh.Id Then
                        Dim playDate As String
                        playDate = Ucl420107H02P01V01_Value_131.txtPlay_ymd.Value.ToString.Replace("/", String.Empty)

                        '検証処理
                        If ServiceBase.isAvailableInputDateFromTo(dd_ymd, playDate) = False Then

                            Dim msgId As String = "E0742019205"
                            Dim args() As String = {"プレー・搭乗日", "発送予定日"}
                            MessageBox.Show(MessageManger.GetMessage(msgId, args), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Ucl420107H02P01V01_Value_131.txtPlay_ymd.Focus()
                            bret = False
                        End If
                    End If

                    '配達希望日
                    If argControl.Id = Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Id OrElse
                       argControl.Id = Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Id OrElse
                       argControl.Id = Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.Id Then

                        Dim haitatuDate As String
                        haitatuDate = Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Value.ToString.Replace("/", String.Empty)

                        '検証処理
                        If ServiceBase.isAvailableInputDateFromTo(dd_ymd, haitatuDate) = False Then

                            Dim msgId As String = "E0742019205"
                            Dim args() As String = {"配達希望日", "発送予定日"}
                            MessageBox.Show(MessageManger.GetMessage(msgId, args), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Focus()
                            bret = False
                        End If
                    End If

                End If

                ' The outcome of whichever branch ran becomes the method's result.
                result = bret

            End If
        End If

        Return result

    End Function

#End Region

#Region " 閉じる処理 "

    ''' <summary>
    ''' The three bridge shutdown calls run in this fixed order each time the form closes, with no
    ''' error handling around them.
    ''' </summary>
    Private Sub Frm420107H02P01V01_7_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        'JIS変換をクローズ
        SearchJisBridge.ShrJIS_FinZip()
        SearchJisBridge.ShrJIS_FinJis()
        SearchJisBridge.ShrJIS_EndZip()
    End Sub

#End Region

#Region " フォーム項目の内容を取得する処理"

    ''' <summary>
    ''' フォームに表示されている項目値を取得します
    ''' </summary>
    ''' <remarks></remarks>
    Friend Function GetFormData() As T070DpcPlnTrxHer.T070DpcPlnTrxData Implements IEntryForm.GetFormData
        ' The values come from the service object's template data, which CalculateUnchin updates
        ' with fare results, rather than being read from the controls here.
        Return service.GetTemplateData()
    End Function

#End Region

#Region " 運賃計算 "

    ''' <summary>
    ''' After the group-code warning, the charge calculation does not run.
    ''' </summary>
    Private Sub CalculateUnchinAction(ByVal sender As Object, ByVal e As EventArgs)
        ' Any non-empty group code blocks the calculation, and a code of only spaces counts too,
        ' because the text is not trimmed.
        If Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Text <> String.Empty Then
            MessageBox.Show("お届け先グループコード入力時は運賃計算できません。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        ' Exceptions from the fare calculation are logged and swallowed, so the shown amounts may
        ' keep their earlier values; Finally restores the cursor on every path.
        Try
            CalculateUnchin()
        Catch ex As Exception
            WriteErrLog.Write(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Being Friend, it can be called directly, which skips the group-code guard and cursor
    ''' handling in CalculateUnchinAction.
    ''' </summary>
    Friend Sub CalculateUnchin()

        '運賃計算
        Dim uc As IUnchinResult = ServiceBase.CalculateUnchin(Me)

        ' Amounts are shown only for a successful YuPack result; a failed result or any other
        ' result type sets the three fields to zero and tells the service the result is NG.
        If uc.Result AndAlso TypeOf uc Is YuPackUnchinResult Then

            Dim iRyokinUnchinAmt As Long = 0        '料金相当額
            Dim iTokushuRyokinAmt As Long = 0       '特殊料金
            Dim iUnchinTotalAmt As Long = 0         '運賃相当額計

            Dim yuPackUC As YuPackUnchinResult = CType(uc, YuPackUnchinResult)

            ' The charge-equivalent amount is base fare plus bag fare minus discount; for example,
            ' 1,000 + 200 - 100 = 1,100.
            iRyokinUnchinAmt =
                yuPackUC.Unchin_amn _
                + yuPackUC.fukurounchin_amn _
                - yuPackUC.Waribiki_amn

            ' Special charges add the surcharge and the cash-on-delivery amount; for example, 300
            ' + 260 = 560.
            iTokushuRyokinAmt =
                yuPackUC.Warimashi_amn _
                + yuPackUC.Daibiki_hikikae_amn

            ' The total is taken straight from Ryosyu_amn, not recomputed from the two amounts
            ' above.
            iUnchinTotalAmt = yuPackUC.Ryosyu_amn

            ' The "#,##0" format adds thousands separators and shows zero as "0"; for example,
            ' 12345 gives "12,345".
            Ucl420107H02P01V01_Value_091.ryokin_unchin_amt.Text = iRyokinUnchinAmt.ToString("#,##0")
            Ucl420107H02P01V01_Value_091.tokushu_ryokin_amt.Text = iTokushuRyokinAmt.ToString("#,##0")
            Ucl420107H02P01V01_Value_091.unchin_total_amt.Text = iUnchinTotalAmt.ToString("#,##0")

            ' The service receives the full result object only after the three fields have been
            ' updated.
            service.SetUnchinResult(yuPackUC)

        Else
            Ucl420107H02P01V01_Value_091.ryokin_unchin_amt.Text = "0"
            Ucl420107H02P01V01_Value_091.tokushu_ryokin_amt.Text = "0"
            Ucl420107H02P01V01_Value_091.unchin_total_amt.Text = "0"
            service.SetUnchinResultNG()
        End If

    End Sub

#End Region

#End Region

End Class
