' Implements the entry form's behaviour: it sets up a new or edited record, moves between pages,
' clears the form, switches input mode, checks dispatch and requested delivery dates, and computes
' the fare. Most of the work goes to the shared service object and the fnc group helper. The form
' keeps NowPage and NowGroup as its own state and passes them into those calls.
' SetDefaultDetailData loads template data first and then runs the service checks in a fixed order
' before it sets dates and focus. The page buttons close the dialog with OK when the service
' reports moveNext, and closing the form shuts down three SearchJisBridge calls in order.
Imports jp.pelrora.LabelPrintClient.T021DTplpcOffice.HanyoDefaultHer
Imports jp.pelrora.LabelPrintClient.T021DTplpcOffice.T021DpcPlnOfficeHer
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Odbc.GroupMeisyo
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Fnc.FncUtl
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Fnc.FncCom
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility.DateUtil
Imports jp.pelrora.LabelPrintClient.H02P01V01.ServiceBase
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Fnc.FncFre

Partial Public Class Frm420107H02P01V01_1
    Inherits BaseEntryForm
    Implements IEntryForm

#Region "初期表示処理"

    ''' <summary>
    ''' デフォルトデータ設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetDefaultDetailData()

        ' Empties both Last…key_cd fields, so no customer key remembered from an earlier record is
        ' carried into this one.
        LastTodoke_kokyaku_key_cd = String.Empty
        LastGoirai_kokyaku_key_cd = String.Empty

        '共通項目はデフォルト設定
        '随時ここでフォームデータの値を初期化する
        service.SetTemplatePageData(fnc, ProcessMode)

        ' Group 2 is always set here, but SetGroupStatus is skipped in Modify mode, so fnc keeps
        ' whatever group status it already holds for the loaded record.
        NowGroup = 2

        If ProcessMode <> ProcessModeKbn.Modify Then
            Me.fnc.SetGroupStatus(Me.NowGroup)
        End If

        ' These checks run after SetTemplatePageData, so each one works on the template values
        ' that were just loaded rather than on empty controls.
        service.MotochakuCheck()

        '機密区分チェック
        service.SecurityCheck()

        '出荷票記載年月日、印刷有チェック
        service.SetPrintNoCheck(True)

        ' メール送信有無の初期化
        service.SetMailEnable()

        Ucl420107H02P01V01_Value_041.CheckKyokudome()

        ' ShiteibasyoCheck runs after the control's CheckKyokudome, so it sees the state that
        ' check left behind.
        service.ShiteibasyoCheck()

        '退避ロジック処理用ワークエリアをクリア
        service.ClearTempData()

        '郵便ラベル、短辺宛名ラベルの使用が未契約の場合、操作を不能にする
        service.SetLabelEnabled(Me.Controls)

        ' Only new entries get dates. The reception date is yyyyMMdd text from
        ' SqlHelper.GetNowDate, and the dispatch date field takes the same date.
        If ProcessMode = ProcessModeKbn.Create Then
            Dim nowDate As Date = SqlHelper.GetNowDate()
            Me.Ucl420107H02P01V01_Value_011.UketsukeDate = nowDate.ToString("yyyyMMdd")
            Me.Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.Value = nowDate
        End If
        ' Focus goes to the dispatch date field in every mode, not only when the dates were just
        ' filled in.
        Me.Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.SetFocus()

    End Sub


    ''' <summary>
    ''' 次頁に遷移するボタン押下イベント
    ''' </summary>
    ''' <param name="sender">イベント元</param>
    ''' <param name="e">イベント内容</param>
    ''' <remarks></remarks>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click

        ' visibled is True only when the handler is called from code with sender Nothing, not from
        ' a real click. moveNext starts False and is read after SetPageData.
        Dim moveNext As Boolean
        Dim visibled As Boolean
        visibled = False
        If sender Is Nothing Then
            visibled = True
        End If

        ' NowPage moves forward only when SetPageData returns True. For example, from page 3 it
        ' asks for page 4 and becomes 4 only on success. A True moveNext closes the dialog with OK
        ' whatever that return value was.
        If service.SetPageData(fnc, NowPage + 1, "2", moveNext, visibled) Then
            NowPage = NowPage + 1
        End If

        If moveNext Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' 前頁に遷移するボタン押下イベント
    ''' </summary>
    ''' <param name="sender">イベント元</param>
    ''' <param name="e">イベント内容</param>
    ''' <remarks></remarks>
    Private Sub btnPrevious_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrevious.Click


        Dim moveNext As Boolean
        Dim visibled As Boolean
        visibled = False
        If sender Is Nothing Then
            visibled = True
        End If

        ' Same flow as btnNext_Click but asks for NowPage - 1. From page 1 this requests page 0,
        ' and only the service's return decides whether NowPage changes.
        If service.SetPageData(fnc, NowPage - 1, "2", moveNext, visibled) Then
            NowPage = NowPage - 1
        End If

        If moveNext Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' クリアボタンを押下した時の処理を行います
    ''' </summary>
    ''' <param name="sender">イベント元</param>
    ''' <param name="e">イベント内容</param>
    ''' <remarks></remarks>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click

        ' The current template selection is saved first because the combo's DataSource is replaced
        ' below, which would otherwise drop the selection.
        Dim tmplId As Object = cmbTemplate.SelectedValue

        ' InitFlg is True only while the base class clears the control values and is reset right
        ' after, so service code that reads it during the clear sees True.
        service.InitFlg = True
        Call MyBase.ClearControlsValue()
        service.InitFlg = False
        service.ClearView()
        ' Clearing returns the form to group 1 and pushes that status to fnc, unlike the initial
        ' setup, which uses group 2.
        NowGroup = 1
        Me.fnc.SetGroupStatus(Me.NowGroup)
        Dim tmplDt As DataTable
        ' The template list is reloaded with the same "2" and "01" arguments. The saved selection
        ' is put back only when the new list has at least one row.
        tmplDt = T070DTplpcPlnTrxHer.GetTemplateList("2", "01")
        cmbTemplate.DataSource = tmplDt
        If tmplDt.Rows.Count > 0 Then
            cmbTemplate.SelectedValue = tmplId
        End If

    End Sub

    ''' <summary>
    ''' 入力モード変更ボタンを押下した時の処理を行います
    ''' 入力モード変更ダイアログで「はい」ボタンを押した場合の処理
    ''' </summary>
    ''' <param name="sender">イベント元</param>
    ''' <param name="e">イベント内容</param>
    ''' <remarks></remarks>
    Private Sub BtnModeChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnModeChange.Click

        ' The Hashtable handed back through RetVal carries EntryType "03" and the current page. It
        ' adds tmpData only when the form is in group 2.
        Dim retTable As Hashtable = New Hashtable()
        retTable("EntryType") = "03"
        retTable("NowPage") = Me.NowPage
        If Me.NowGroup = 2 Then
            retTable("tmpData") = service.GetTemplateData()
        End If

        Me.RetVal = retTable
        ' SaveClosedForm gets the same "03" code as EntryType, before the dialog closes with OK.
        service.SaveClosedForm("03")
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' 総合追跡統合導入前の発送予定日チェック
    ''' </summary>
    ''' <param name="argControl"></param>
    ''' <remarks>
    ''' </remarks>
    Private Function checkSoutatsuDate(ByVal argControl As IControlEx) As Boolean
        '結果
        checkSoutatsuDate = True
        ' The function has three paths: no dispatch date, a dispatch date with either postal code
        ' missing, and both postal codes present, where the arrival date is computed. The user's
        ' postal code comes from the first office row, trimmed, and stays empty when no row comes
        ' back.
        Dim postalcode As String = String.Empty
        Dim dtOffice As DataTable
        dtOffice = T021Office.SelectUserPostalCode()
        If Not dtOffice Is Nothing AndAlso dtOffice.Rows.Count > 0 Then
            postalcode = Core.ReplaceNullValueAsString(dtOffice.Rows(0)("postalcode"), String.Empty).Trim
        End If
        '相手宛連絡先（局止　郵便番号）
        Dim addressee_renrakusaki_kyokudome_zip As String = String.Empty
        If Me.Ucl420107H02P01V01_Value_041.chkTodoke_kyokudome_kbn.Checked Then
            If Not String.IsNullOrEmpty(Me.Ucl420107H02P01V01_Value_041.todoke_kyokudome_zip) Then
                addressee_renrakusaki_kyokudome_zip = Me.Ucl420107H02P01V01_Value_041.todoke_kyokudome_zip.Replace("-", String.Empty).Replace("_", String.Empty)
            End If
        Else
            addressee_renrakusaki_kyokudome_zip = Me.Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.Text.Replace("-", String.Empty).Replace("_", String.Empty)
        End If
        ' Slashes are removed, so yyyy/MM/dd text becomes yyyyMMdd to match the other date strings
        ' compared below.
        Dim Haisoyoteidd_ymd As String = Me.Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.Text.Trim().Replace("/", String.Empty)

        ' With no dispatch date, the arrival label is cleared and the requested delivery date is
        ' checked against UketsukeDate instead. This happens only when the delivery date box or
        ' its band combo triggered the check.
        If String.IsNullOrEmpty(Haisoyoteidd_ymd) Then
            Me.Ucl420107H02P01V01_Value_081.LabelEx2.Text = String.Empty
            Dim UketsukeDate As String = Me.Ucl420107H02P01V01_Value_011.UketsukeDate.Trim
            '配達希望日指定−日付　と　区分
            If argControl.Id = Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Id OrElse argControl.Id = Me.Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.Id Then
                Dim strHaitatsushiteiDate As String = Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Value.ToString().Replace("/", String.Empty)
                ' A False from isAvailableInputDateFromTo shows E0742019205 naming both fields,
                ' moves focus back to the delivery date box and makes the function return False.
                If (isAvailableInputDateFromTo(UketsukeDate, strHaitatsushiteiDate) = False) Then
                    Dim msg As String = MessageManger.GetMessage("E0742019205", New String() {"配達希望日", "受付日"})
                    MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Focus()
                    checkSoutatsuDate = False
                End If
            End If
        Else
            ' Without both postal codes no arrival date can be computed, so only the order of the
            ' dispatch date and the delivery date is checked.
            If String.IsNullOrEmpty(postalcode) OrElse String.IsNullOrEmpty(addressee_renrakusaki_kyokudome_zip) Then
                Me.Ucl420107H02P01V01_Value_081.LabelEx2.Text = String.Empty
                Dim Message As String = ""
                ' The date is padded to 8 digits before ParseExact. Text that is still not a valid
                ' yyyyMMdd date throws FormatException here, before any message is shown.
                Dim Haisoyoteidd As String = Haisoyoteidd_ymd.PadLeft(8, "0"c)
                Dim dttmHaisoyoteiDate As DateTime = DateTime.ParseExact(Haisoyoteidd, "yyyyMMdd", Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.AssumeLocal)
                Message = "発送予定日"

                '発送予定日
                If argControl.Id = Me.Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.Id OrElse
                    argControl.Id = Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Id OrElse
                    argControl.Id = Me.Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.Id Then
                    '発送予定日を変更した場合
                    Dim strHaitatsushiteiDate As String = Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Value.ToString().Replace("/", String.Empty)
                    If (isAvailableInputDateFromTo(Haisoyoteidd_ymd, strHaitatsushiteiDate) = False) Then
                        Dim msg As String = MessageManger.GetMessage("E0742019205", New String() {"配達希望日", Message})
                        MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                        Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Focus()
                        checkSoutatsuDate = False
                    End If
                End If
            Else '総合追跡統合導入後
                '発送予定日時　
                Dim Haisoyoteitime_kbn As String = String.Empty
                ' The time code is "01" only when the first radio is ticked, so an unticked pair
                ' also gives "02".
                If Me.Ucl420107H02P01V01_Value_011.rdoHaisoyoteitime_kbn1.Checked Then
                    Haisoyoteitime_kbn = "01"        '午前を設定
                Else
                    Haisoyoteitime_kbn = "02"        '午後を設定
                End If
                '保冷区分
                Dim horei_sbt As String = String.Empty
                With Me.Ucl420107H02P01V01_Value_071
                    ' horei_sbt falls back to "2" whenever neither of the first two radios is
                    ' ticked.
                    If .rdoHorei_sbt0.Checked Then
                        horei_sbt = "0"
                    ElseIf .rdoHorei_sbt1.Checked Then
                        horei_sbt = "1"
                    Else
                        horei_sbt = "2"
                    End If
                End With
                '大口
                Dim ookuti_kbn As String = "0"
                ''引受区分 
                Dim jyutyu_kbn As String = "0"
                ''荷物番号補正区分
                Dim nimotu_hosei_kbn As String = "0"
                Dim rtn As Boolean = False
                '配送予定日（総合追跡統合導入後）
                Dim calcHaisoyoteiDT As DateTime = DateTime.Now
                Dim soutatsu_biko As String = String.Empty
                Dim msgMaxTime As String = String.Empty
                Dim dt As Dictionary(Of String, Boolean) = Nothing
                ''書留セキュリティ区分
                Dim kakitome_security_sbt As String = "0"
                ' Only rdoKakitome_security_sbt2 gives "2". Every other state, including no
                ' selection, gives "0".
                If Me.Ucl420107H02P01V01_Value_021.rdoKakitome_security_sbt0.Checked Then
                    kakitome_security_sbt = "0"
                ElseIf Me.Ucl420107H02P01V01_Value_021.rdoKakitome_security_sbt2.Checked Then
                    kakitome_security_sbt = "2"
                Else
                    kakitome_security_sbt = "0"
                End If

                ' The arrival date, remark, max-time message and dt read after this call come back
                ' through these arguments. The literal "0" values are passed where no screen input
                ' is used.
                rtn = calculateSoutatsuDate(postalcode, addressee_renrakusaki_kyokudome_zip,
                                            Haisoyoteitime_kbn,
                                            horei_sbt, "0", Haisoyoteidd_ymd, ookuti_kbn, jyutyu_kbn, nimotu_hosei_kbn,
                                            kakitome_security_sbt,
                                            calcHaisoyoteiDT, soutatsu_biko, msgMaxTime, dt)
                '重量区分=1の場合、到達予定日＋1日
                If Me.Ucl420107H02P01V01_Value_021.rdo_Jyuryo_sbt1.Checked = True Then
                    ' The extra day is added before rtn is looked at. For example, a computed
                    ' arrival on day 12 is shown as day 13 when rdo_Jyuryo_sbt1 is ticked.
                    calcHaisoyoteiDT = calcHaisoyoteiDT.AddDays(1)
                End If
                If rtn = True Then
                    If Not String.IsNullOrEmpty(msgMaxTime) Then
                        ' Commas in msgMaxTime become line breaks, so each part shows on its own
                        ' line of the information box.
                        MessageBox.Show(msgMaxTime.Replace(",", vbCrLf),
                                             "情報", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    Me.Ucl420107H02P01V01_Value_081.LabelEx2.Text = String.Empty
                    If Not calcHaisoyoteiDT.Equals(String.Empty) Then
                        ' The label shows the computed date as yyyy/MM/dd, then a space, then
                        ' soutatsu_biko.
                        Me.Ucl420107H02P01V01_Value_081.LabelEx2.Text = _
                            String.Format("{0:yyyy/MM/dd} {1}", calcHaisoyoteiDT, soutatsu_biko)
                    End If

                    Dim HaisoyoteiDate As String = Me.Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.Text.Trim()
                    Dim HaitatsuDate As String = Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Text.Trim()
                    Dim HaitatsuKbn As String = String.Empty
                    ' SelectedValue is read only when an item is selected; with index -1
                    ' HaitatsuKbn stays empty.
                    If Me.Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.SelectedIndex <> -1 Then
                        HaitatsuKbn = Me.Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.SelectedValue.ToString().Trim
                    End If

                    Dim HaisoyoteiTime As String = String.Empty
                    Dim error_line As String = String.Empty
                    ' isAvailableShiteiDate runs only when both the dispatch date text and a band
                    ' value are present, and dt is reset to Nothing before the call.
                    If Not String.IsNullOrEmpty(HaisoyoteiDate) AndAlso Not String.IsNullOrEmpty(HaitatsuKbn) Then
                        dt = Nothing
                        rtn = isAvailableShiteiDate(postalcode, addressee_renrakusaki_kyokudome_zip,
                                                    Haisoyoteidd_ymd, Haisoyoteitime_kbn,
                                                    HaitatsuDate,
                                                    HaitatsuKbn,
                                                    String.Empty, String.Empty,
                                                    horei_sbt, "0",
                                                    ookuti_kbn, jyutyu_kbn, nimotu_hosei_kbn,
                                                    kakitome_security_sbt,
                                                    dt)
                        rtn = True
                    End If

                    ' After a successful calculation, the order check still runs for the same
                    ' three triggering controls, and a failure there sets rtn to False.
                    If argControl.Id = Me.Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.Id OrElse
                           argControl.Id = Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Id OrElse
                           argControl.Id = Me.Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.Id Then
                        '発送予定日を変更した場合
                        Dim strHaitatsu As String = Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Value.ToString().Replace("/", String.Empty)

                        If (isAvailableInputDateFromTo(Haisoyoteidd_ymd, strHaitatsu) = False) Then
                            Dim error_message As String = MessageManger.GetMessage("E0742019205", New String() {"配達希望日", "発送予定日"})
                            MessageBox.Show(error_message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                            Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Focus()
                            rtn = False
                        End If
                    End If
                Else
                    ' When the calculation fails, the arrival label is cleared so no earlier date
                    ' stays on screen, and only the date order check below can turn the result
                    ' False.
                    Me.Ucl420107H02P01V01_Value_081.LabelEx2.Text = String.Empty
                    rtn = True 'エラーメッセージはあれど現状は平日事務所の場合はスルー
                    If argControl.Id = Me.Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.Id OrElse
                           argControl.Id = Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Id OrElse
                           argControl.Id = Me.Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.Id Then
                        '発送予定日を変更した場合
                        Dim strHaitatsu As String = Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Value.ToString().Replace("/", String.Empty)

                        If (isAvailableInputDateFromTo(Haisoyoteidd_ymd, strHaitatsu) = False) Then
                            Dim error_message As String = MessageManger.GetMessage("E0742019205", New String() {"配達希望日", "発送予定日"})
                            MessageBox.Show(error_message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                            Me.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Focus()
                            rtn = False
                        End If
                    End If
                End If
                ' Only this path copies rtn into the result; the other two paths set
                ' checkSoutatsuDate directly.
                checkSoutatsuDate = rtn
            End If
        End If
    End Function

#End Region

    ''' <summary>
    ''' 閉じるボタン押下時にログ出力処理を呼び出します
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Frm420107H02P01V01_1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' All three SearchJisBridge calls run on every close, in this order: FinZip, FinJis, then
        ' EndZip.
        SearchJisBridge.ShrJIS_FinZip()

        SearchJisBridge.ShrJIS_FinJis()

        SearchJisBridge.ShrJIS_EndZip()

    End Sub

#Region "IEntryFormインターフェイス"

    ''' <summary>
    ''' フォームデータ取得
    ''' </summary>
    ''' <returns>フォームデータ</returns>
    ''' <remarks></remarks>
    Friend Function GetFormData() As T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' Returns whatever service.GetTemplateData gives. This is the same call
        ' BtnModeChange_Click uses for tmpData.
        Return service.GetTemplateData()
    End Function

    ''' <summary>
    ''' フォームデータ取得
    ''' </summary>
    ''' <returns>フォームデータ</returns>
    ''' <remarks></remarks>
    Private Function IEntryForm_GetFormData() As T070DpcPlnTrxHer.T070DpcPlnTrxData Implements IEntryForm.GetFormData
        ' The interface member just forwards to GetFormData, so form code and IEntryForm callers
        ' go through one path.
        Return Me.GetFormData()
    End Function

#End Region

    ''' <summary>
    ''' Any exception from the fare calculation is written to the error log instead of being shown,
    ''' and Finally puts the cursor back even when it fails.
    ''' </summary>
    Private Sub CalculateUnchinAction(ByVal sender As Object, ByVal e As EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Try
            CalculateUnchin()
        Catch ex As Exception
            Call WriteErrLog.Write(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Friend Sub CalculateUnchin()
        '運賃取得処理呼出
        Dim ret As IUnchinResult = ServiceBase.CalculateUnchin(Me)
        ' Amounts are shown only for a successful YuPackUnchinResult. A failed result or any other
        ' IUnchinResult type shows zeros and calls SetUnchinResultNG.
        If ret.Result AndAlso TypeOf ret Is YuPackUnchinResult Then
            Dim uresult As YuPackUnchinResult = CType(ret, YuPackUnchinResult)
            ' The fare line is Unchin_amn + fukurounchin_amn - Waribiki_amn. For example, 1000 +
            ' 100 - 50 = 1050, which the #,##0 format shows as 1,050.
            Dim ryokin_unchin_amt As Long = uresult.Unchin_amn + uresult.fukurounchin_amn - uresult.Waribiki_amn
            ' The second line adds Warimashi_amn and Daibiki_hikikae_amn, kept apart from the fare
            ' line above.
            Dim tokushu_ryokin_amt As Long = uresult.Warimashi_amn + uresult.Daibiki_hikikae_amn
            ' The total is Ryosyu_amn as returned, not the sum of the two lines computed above.
            Dim unchin_total_amt As Long = uresult.Ryosyu_amn
            Me.Ucl420107H02P01V01_Value_091.ryokin_unchin_amt.Text = ryokin_unchin_amt.ToString("#,##0")
            Me.Ucl420107H02P01V01_Value_091.tokushu_ryokin_amt.Text = tokushu_ryokin_amt.ToString("#,##0")
            Me.Ucl420107H02P01V01_Value_091.unchin_total_amt.Text = unchin_total_amt.ToString("#,##0")
            ' The result is passed to the service only after the three amounts are shown, so the
            ' screen and service hold the same figures.
            service.SetUnchinResult(uresult)
        Else
            Me.Ucl420107H02P01V01_Value_091.ryokin_unchin_amt.Text = "0"
            Me.Ucl420107H02P01V01_Value_091.tokushu_ryokin_amt.Text = "0"
            Me.Ucl420107H02P01V01_Value_091.unchin_total_amt.Text = "0"
            service.SetUnchinResultNG()
        End If
    End Sub

End Class
