' Event handlers behind the entry form's controls and buttons: print-number refresh, pushing
' screen input into the template data, registering or updating a record, continuous registration,
' and lookup dialogs that fill screen fields. Both registration handlers take the same path: copy
' the screen into the object from service.GetTemplateData, validate, calculate freight, then save
' through service.InsertData or service.UpdateData depending on ProcessMode.
' SubKanshiMsgForm.ExecuteExists is a shared flag that keeps a second save from running while one
' is in progress. In update mode a record lock is taken before saving, and the Finally block
' always clears the flag and calls UnLockRec.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z02I01V01

Partial Public Class Frm420107H02P01V01_3
    Inherits BaseEntryForm
    Implements IEntryForm

    ''' <summary>
    ''' 印刷番号コントロールの設定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub SetPrintNoControl(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The sender is cast to IControlEx so its Id can be compared with the three radio buttons;
        ' a sender that does not implement it fails on this cast.
        Dim obj As Controls.IControlEx = sender

        ' The size and panel changes below run only when one of the three rdoHorei_sbt radio
        ' buttons raised the event. The print-number refresh after this block runs for every
        ' sender.
        If obj.Id = Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.Id OrElse obj.Id = Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.Id OrElse obj.Id = Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Id Then
            ' rdoHorei_sbt1 gives size "02", rdoHorei_sbt2 gives "03", and anything else gives
            ' "01". Only the first and last branches enable pnlKakitome_security_sbt and its
            ' label; the rdoHorei_sbt2 branch leaves their Enabled state as it was.
            If Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.Value = True Then
                Ucl420107H02P01V01_Value_07_021.setSize("02")
                Ucl420107H02P01V01_Value_02_021.pnlKakitome_security_sbt.Enabled = True
                Ucl420107H02P01V01_Value_02_021.lblKakitome_security_sbt.Enabled = True
            ElseIf Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Value = True Then
                Ucl420107H02P01V01_Value_07_021.setSize("03")
            Else
                Ucl420107H02P01V01_Value_07_021.setSize("01")
                Ucl420107H02P01V01_Value_02_021.pnlKakitome_security_sbt.Enabled = True
                Ucl420107H02P01V01_Value_02_021.lblKakitome_security_sbt.Enabled = True
            End If
        End If

        ' The flag is set before the combo box is rebuilt and is not reset in this method.
        Me.printNoSourceChangeFlg = True

        Dim dataHead As T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' The same dataHead is used both to refill cmbPrint_no and to work out the sender store
        ' name, so both follow the current print-number data.
        dataHead = Me.service.GetDataForPrintNo()

        'コンボボックスを設定
        Me.service.SetPrintNoControl(dataHead, Ucl420107H02P01V01_Value_02_021.cmbPrint_no)

        With Ucl420107H02P01V01_Value_051
            '差出人店名称
            .lblSashidashiten_nm.Text = ServiceBase.GetSashidashiten(dataHead, .SashidashiZip)
        End With

    End Sub

    ''' <summary>
    ''' Copies the screen values into the shared template data through the SetView of
    ''' Ucl420107H02P01V01_Value_07_021. The sender and event arguments are not used.
    ''' </summary>
    Public Sub SetHikikaekin_syuyaku_kbn(ByVal sender As System.Object, ByVal e As System.EventArgs)


        Dim dataHead As T070DpcPlnTrxHer.T070DpcPlnTrxData
        dataHead = Me.service.GetTemplateData()

        Ucl420107H02P01V01_Value_07_021.SetView(dataHead)


    End Sub
    ''' <summary>
    ''' Same as SetHikikaekin_syuyaku_kbn, but the values come from Ucl420107H02P01V01_Value_031.
    ''' </summary>
    Public Sub SetHikikaekin_syuyaku_kbn1(ByVal sender As System.Object, ByVal e As System.EventArgs)


        Dim dataHead As T070DpcPlnTrxHer.T070DpcPlnTrxData
        dataHead = Me.service.GetTemplateData()

        Ucl420107H02P01V01_Value_031.SetView(dataHead)


    End Sub

    ''' <summary>
    ''' 登録
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        ' 画面の入力データをテンプレートデータに反映
        Dim dataHead As T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' dataHead is the service's shared template object. The SetView call writes the screen
        ' values into it before any check reads dataHead.Head or dataHead.Detail.
        dataHead = Me.service.GetTemplateData()
        Ucl420107H02P01V01_Value_031.SetView(dataHead)

        '20190627 UC3に手入力データがある場合はチェックエラー BEGIN
        If Not Utility.Core.ReplaceNullValueAsString(dataHead.Head.syuyaku_kanri_no, String.Empty).Equals(String.Empty) Then
            ' A null syuyaku_kanri_no is treated as empty, so only a non-empty value blocks the
            ' save here.
            MessageBox.Show(MessageManger.GetMessage("E0742019061"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        '20190627 UC3に手入力データがある場合はチェックエラー END

        '必須チェック
        If Not CheckGroup() Then
            ' Every validation failure returns before the ExecuteExists flag is set or any lock is
            ' taken, so nothing needs to be cleaned up on these exits.
            Return
        End If
        'お届け先住所の出力チェック
        If Not IsAvailableTodokeAddress(dataHead) Then
            ' Focus moves to the delivery postal code so the user can correct the address that
            ' failed the check.
            Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.Focus()
            Return
        End If
        '指定場所チェック
        service.ShiteibasyoCheck()

        '指定場所ダイレクトなのに指定場所ダイレクトの第1希望が空の場合エラー
        If Ucl420107H02P01V01_Value_081.chkShiteibasyo_Flg.Checked AndAlso Ucl420107H02P01V01_Value_081.cmbShiteibasyo_kibou1.SelectedValue = "" Then
            ' This check applies only when chkShiteibasyo_Flg is checked. With the box unchecked,
            ' an empty first choice is allowed.
            MessageBox.Show(MessageManger.GetMessage("E0742019009", "指定場所ダイレクトの第1希望"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        '明細が１行も入力されていなかった場合に確認メッセージを表示する
        Dim okFlg As Boolean = False
        ' okFlg ends True as soon as any detail row has a non-empty shohin_nm. For example, with
        ' three rows named "", "" and "A", the loop stops at the third row and no prompt appears.
        ' A null or empty Detail leaves okFlg False, so the user is asked before saving.
        If dataHead.Detail IsNot Nothing AndAlso dataHead.Detail.Count > 0 Then
            For Each dtl As T070DpcPlnTrxBDw In dataHead.Detail
                If DBHelper.GetString(dtl.m_Detail.shohin_nm) = String.Empty Then
                    okFlg = False
                Else
                    okFlg = True
                    Exit For
                End If
            Next
        End If
        If Not okFlg Then
            Dim result As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010052"), "情報", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
            ' Answering No cancels the save. Answering Yes carries on with no detail rows.
            If result = DialogResult.No Then
                Return
            End If
        End If

        '運賃計算
        CalculateUnchin()


        ' The guard is checked and set outside the Try. Returning here leaves the flag as another
        ' run set it and skips the unlock in Finally.
        If SubKanshiMsgForm.ExecuteExists Then
            MessageBox.Show(MessageManger.GetMessage("E0742019093"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        Else
            SubKanshiMsgForm.ExecuteExists = True
        End If
        Try
            ' A lock is taken only in update mode (2), keyed on the record's kanri_no. A Return
            ' inside the Try still runs Finally, so UnLockRec is called even when LockRec failed
            ' and also in insert mode, where no lock was taken.
            If Me.ProcessMode = 2 Then
                Dim strMsg As String = String.Empty
                Dim wRet As Boolean = T070XclCtl.LockRec("420107H02P01V01", "03", "2", dataHead.Head.kanri_no, dataHead.Head.kanri_no, strMsg)
                If Not wRet Then
                    MessageBox.Show(strMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End If
            End If

            Dim result As Boolean = False
            ' When confirmation messages are turned off, the save goes ahead without asking. With
            ' them on, a ProcessMode other than 1 or 2 leaves result False, so nothing is saved.
            If jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.AllowConfirmMsg Then
                Select Case Me.ProcessMode
                    Case 1 '登録
                        result = (MessageBox.Show(MessageManger.GetMessage("I0742010009", "発送予定入力データ"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK)
                    Case 2
                        result = (MessageBox.Show(MessageManger.GetMessage("I0742010010", "発送予定入力データ"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK)
                End Select
            Else
                result = True
            End If

            If result Then
                Dim wResult As Boolean = False

                ' A null selected print number becomes an empty string. An empty value turns off
                ' auto-print and shows the completion message instead.
                Dim strPrintNo As String = DBHelper.GetString(Ucl420107H02P01V01_Value_02_021.cmbPrint_no.SelectedValue).Trim

                Select Case Me.ProcessMode
                    Case 1 '新規
                        wResult = service.InsertData()
                        If wResult Then
                            If service.IsAutoPrint AndAlso Not strPrintNo.Equals(String.Empty) Then
                                AutoPrint("420107H02P01V01_prt", StartMode.AUTO)
                            Else
                                MessageBox.Show(MessageManger.GetMessage("I0742010013", "発送予定入力データ"), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    Case 2 '変更
                        wResult = service.UpdateData()
                        If wResult Then
                            ' After an update, auto-print happens only if the form started in
                            ' insert mode (ProcessModeDefault = 1); otherwise only the completion
                            ' message is shown.
                            If Me.ProcessModeDefault = 1 AndAlso service.IsAutoPrint AndAlso Not strPrintNo.Equals(String.Empty) Then
                                AutoPrint("420107H02P01V01_prt", StartMode.AUTO)
                            Else
                                MessageBox.Show(MessageManger.GetMessage("I0742010013", "発送予定入力データ"), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                End Select
                If wResult Then
                    ' The reset to a fresh entry screen happens only when the button carries the
                    ' Login parameter and the form is in insert mode.
                    If Me.btnSubmit.Parameter = DBHelper.GetString(ButtonParameter.Login) AndAlso Me.ProcessMode = 1 Then
                        ' InitFlg stays True only while ClearControlsValue runs, so the service
                        ' can tell control changes caused by clearing apart from user edits.
                        Me.service.InitFlg = True
                        MyBase.ClearControlsValue()
                        Me.service.InitFlg = False
                        Me.service.ClearLoginView()
                        fnc.SetControlStatus(Me.ProcessMode)
                        If Me.ProcessMode = 2 Then
                            Me.BtnModeChange.Enabled = False
                        End If
                        Me.NowGroup = 1
                        fnc.SetGroupStatus(Me.NowGroup)
                        Me.service.ClearHeadData(Me)
                        ' The template list is reloaded from the data source after each save so
                        ' the combo box matches the current templates. The default template is
                        ' chosen only when the list has rows.
                        Dim dt As DataTable = T070DTplpcPlnTrxHer.GetTemplateList("2", "03")
                        Me.cmbTemplate.DataSource = dt

                        If dt.Rows.Count > 0 Then
                            Me.service.InitializeDefaultTemplateNo(Me.cmbTemplate, "03", String.Empty)
                        End If
                        Me.ScrollToControl(Ucl420107H02P01V01_Value_01_011)
                        Dim defaultTemplateNo As String = String.Empty
                        ' SetDefaultDetailData and the date focus run only if defaultTemplateNo is
                        ' non-empty after this call.
                        Me.service.InitializeDefaultTemplateNo(Me.cmbTemplate, "03", defaultTemplateNo)
                        If Not String.IsNullOrEmpty(defaultTemplateNo) Then

                            SetDefaultDetailData()
                            Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.SetFocus()
                        End If
                    End If
                    ' LoginAndClose closes the form after a successful save. This check is
                    ' separate from the Login reset above.
                    If Me.btnSubmit.Parameter = DBHelper.GetString(ButtonParameter.LoginAndClose) Then
                        Me.Close()
                    End If
                End If

            End If
        Catch ex As Exception
            Throw ex
        Finally
            'ロック解除処理
            SubKanshiMsgForm.ExecuteExists = False
            Dim strMsg As String = String.Empty
            Dim bRet As Boolean
            ' If unlocking fails, the error is only shown to the user; the method still finishes
            ' normally.
            bRet = T070XclCtl.UnLockRec("420107H02P01V01", "03", strMsg)
            If Not bRet Then
                MessageBox.Show(strMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 連続登録(新規時)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnContinuous_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinuous.Click
        '画面の入力データをテンプレートデータに反映
        Dim dataHead As T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' The steps before the ExecuteExists guard match the register button's validation step for
        ' step.
        dataHead = Me.service.GetTemplateData()
        Ucl420107H02P01V01_Value_031.SetView(dataHead)

        '20190627 UC3に手入力データがある場合はチェックエラー BEGIN
        If Not Utility.Core.ReplaceNullValueAsString(dataHead.Head.syuyaku_kanri_no, String.Empty).Equals(String.Empty) Then
            MessageBox.Show(MessageManger.GetMessage("E0742019061"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        '20190627 UC3に手入力データがある場合はチェックエラー END

        '必須チェック
        If Not CheckGroup() Then
            Return
        End If
        'お届け先住所の出力チェック
        If Not IsAvailableTodokeAddress(dataHead) Then
            Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.Focus()
            Return
        End If
        '指定場所チェック
        service.ShiteibasyoCheck()

        '指定場所ダイレクトなのに指定場所ダイレクトの第1希望が空の場合エラー
        If Ucl420107H02P01V01_Value_081.chkShiteibasyo_Flg.Checked AndAlso Ucl420107H02P01V01_Value_081.cmbShiteibasyo_kibou1.SelectedValue = "" Then
            MessageBox.Show(MessageManger.GetMessage("E0742019009", "指定場所ダイレクトの第1希望"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        '明細が１行も入力されていなかった場合に確認メッセージを表示する
        Dim okFlg As Boolean = False
        If dataHead.Detail IsNot Nothing AndAlso dataHead.Detail.Count > 0 Then
            For Each dtl As T070DpcPlnTrxBDw In dataHead.Detail
                If DBHelper.GetString(dtl.m_Detail.shohin_nm) = String.Empty Then
                    okFlg = False
                Else
                    okFlg = True
                    Exit For
                End If
            Next
        End If
        If Not okFlg Then
            Dim result As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010052"), "情報", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
            If result = DialogResult.No Then
                Return
            End If
        End If

        '運賃計算
        CalculateUnchin()

        If SubKanshiMsgForm.ExecuteExists Then
            MessageBox.Show(MessageManger.GetMessage("E0742019093"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        Else
            SubKanshiMsgForm.ExecuteExists = True
        End If
        Try

            ' In update mode the same kanri_no lock as in the register handler is taken, and
            ' Finally releases it.
            If Me.ProcessMode = 2 Then
                Dim strMsg As String = String.Empty
                Dim wRet As Boolean = T070XclCtl.LockRec("420107H02P01V01", "03", "2", dataHead.Head.kanri_no, dataHead.Head.kanri_no, strMsg)
                If Not wRet Then
                    MessageBox.Show(strMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End If
            End If
            Dim result As Boolean = False
            If jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.AllowConfirmMsg Then
                Select Case Me.ProcessMode
                    Case 1 '登録
                        result = (MessageBox.Show(MessageManger.GetMessage("I0742010009", "発送予定入力データ"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK)
                    Case 2
                        result = (MessageBox.Show(MessageManger.GetMessage("I0742010010", "発送予定入力データ"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK)
                End Select
            Else
                result = True
            End If

            If result Then
                Dim wResult As Boolean = False
                ' The print number is read before saving so that the auto-print decision uses the
                ' value that was on screen at save time.
                Dim strPrintNo As String = DBHelper.GetString(Ucl420107H02P01V01_Value_02_021.cmbPrint_no.SelectedValue).Trim
                Select Case Me.ProcessMode
                    Case 1 '新規
                        wResult = service.InsertData()
                    Case 2 '変更
                        wResult = service.UpdateData()
                End Select

                If wResult Then
                    Select Case Me.ProcessMode
                        Case 1
                            ' With the Continuous parameter, the record is saved, printed or
                            ' announced, and then the continuous-entry view is cleared while the
                            ' form stays in insert mode for the next record.
                            If Me.btnContinuous.Parameter = DBHelper.GetString(ButtonParameter.Continuous) Then
                                If service.IsAutoPrint AndAlso Not strPrintNo.Equals(String.Empty) Then
                                    AutoPrint("420107H02P01V01_prt", StartMode.AUTO)
                                Else
                                    MessageBox.Show(MessageManger.GetMessage("I0742010013", "発送予定入力データ"), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                                service.ClearContinuousView()
                            ElseIf Me.btnContinuous.Parameter = DBHelper.GetString(ButtonParameter.ContinuousAndNext) Then
                                MessageBox.Show(MessageManger.GetMessage("I0742010013", "発送予定入力データ"), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                ' With ContinuousAndNext, btnNext_Click runs first, and
                                ' ProcessMode is set to 2 afterwards, so that handler still sees
                                ' insert mode.
                                btnNext_Click(Nothing, Nothing)
                                Me.ProcessMode = 2

                            End If
                        Case 2
                            ' totalPage is the number of stored template rows for this machine.
                            ' NowPage is zero-based, so the last page is reached when NowPage + 1
                            ' equals totalPage. For example, with 3 rows, NowPage 2 is the last
                            ' page.
                            Dim totalPage As Integer = EntTemplate.SelectDataCnt(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.MachineId)

                            If Me.NowPage + 1 = totalPage Then

                                ' This line uses And instead of AndAlso for the first pair, so
                                ' service.IsAutoPrint is always evaluated, even when
                                ' ProcessModeDefault is not 1.
                                If Me.ProcessModeDefault = 1 And service.IsAutoPrint AndAlso Not strPrintNo.Equals(String.Empty) Then
                                    AutoPrint("420107H02P01V01_prt", StartMode.AUTO)
                                Else
                                    MessageBox.Show(MessageManger.GetMessage("I0742010013", "発送予定入力データ"), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                                ' After the last page the form goes back to insert mode, selects
                                ' the first template if none is selected, and sets NowPage back to
                                ' 0, so the next continuous run starts over.
                                Me.ProcessMode = 1
                                If cmbTemplate.Items.Count > 0 AndAlso cmbTemplate.SelectedIndex = -1 Then
                                    cmbTemplate.SelectedIndex = 0
                                End If
                                ' If txtYuso_kosu was disabled, it is cleared and enabled again so
                                ' the new record does not carry over the old count.
                                If Not Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Enabled Then
                                    Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Text = String.Empty
                                    Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Enabled = True
                                End If

                                Me.service.ClearHeadData(Me)
                                Me.service.ClearContinuousView()
                                Me.fnc.SetLoginButtonDefault()
                                Me.NowPage = 0
                            Else
                                MessageBox.Show(MessageManger.GetMessage("I0742010013", "発送予定入力データ"), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)

                                ' Pages before the last one show the message and move straight to
                                ' the next page, staying in update mode.
                                btnNext_Click(Nothing, Nothing)

                            End If
                    End Select
                    Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.SetFocus()
                End If
            End If

            ' Both remembered customer key codes are cleared whenever the Try gets past the lock
            ' step, including when the user cancels the confirmation. They are not cleared if the
            ' lock failed or an exception was raised.
            Me.LastTodoke_kokyaku_key_cd = String.Empty
            Me.LastGoirai_kokyaku_key_cd = String.Empty

        Catch ex As Exception
            Throw ex
        Finally
            'ロック解除処理
            SubKanshiMsgForm.ExecuteExists = False
            Dim strMsg As String = String.Empty
            Dim bRet As Boolean
            bRet = T070XclCtl.UnLockRec("420107H02P01V01", "03", strMsg)
            If Not bRet Then
                MessageBox.Show(strMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' キャンセル
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes the form without saving.
        Me.Close()
    End Sub

#Region "名称検索ボタン"
    ''' <summary>
    ''' 製品情報呼出し
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSetshohin_cd_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The dialog is disposed at the end of the method whether or not the user picked an item.
        Dim fmto As New SubNameSelForm(SubNameSelForm.DIALOG_TYPE.SHOHIN)

        With Ucl420107H02P01V01_Value_151
            If fmto.ShowDialog = Windows.Forms.DialogResult.OK Then
                .txtSetshohin_cd.Text = fmto.RecodeData.code
                .lblSetshohin_nm.Text = fmto.RecodeData.name
                ' SetView(False) on Ucl420107H02P01V01_Value_171 runs before the grid gets its new
                ' DataSource.
                Ucl420107H02P01V01_Value_171.SetView(False)
                'grd再表示処理
                Dim dt As DataTable = T070GrpPdtMst.GetSetShohinData(.txtSetshohin_cd.Text)
                ' Each row with a blank tax_rate_kbn gets the code_no from the first row of the
                ' sorted code list. For example, if that first row's code_no is "1", every blank
                ' row becomes "1".
                For Each dr As DataRow In dt.Rows
                    '消費税率未設定のとき初期値を設定
                    If DBHelper.GetString(dr("tax_rate_kbn")).Trim = "" Then
                        dr("tax_rate_kbn") = DBHelper.GetString(T070CodMst.GetCodeListSort("消費税率区分").Rows(0)("code_no")).Trim
                    End If
                Next
                Ucl420107H02P01V01_Value_171.frgGrid.DataSource = dt
            End If
            ' SetView on Ucl420107H02P01V01_Value_151 runs whether the dialog returned OK or not.
            .SetView()

        End With
        fmto.Dispose()

    End Sub

    ''' <summary>
    ''' お届け先グループ名称検索
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnTodoke_group_cd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Only the notice shown after a group is picked uses this icon.
        Const ICON As MessageBoxIcon = MessageBoxIcon.Exclamation
        With Ucl420107H02P01V01_Value_141
            Dim fmto As New SubNameSelForm(SubNameSelForm.DIALOG_TYPE.GROUP)
            If fmto.ShowDialog() = DialogResult.OK Then
                .txtTodoke_group_cd.Text = fmto.RecodeData.code
                .lblTodoke_group_nm.Text = fmto.RecodeData.name
                ' Once a delivery group code is chosen, SetControls(False) is called on the
                ' delivery-customer control, and the notice tells the user that freight cannot be
                ' calculated while a group code is entered.
                Ucl420107H02P01V01_Value_041.SetControls(False)
                MessageBox.Show("お届け先グループコード入力時は運賃計算できません。", "確認", MessageBoxButtons.OK, ICON)
            End If
            fmto.Dispose()
        End With

    End Sub

    ''' <summary>
    ''' お届け先顧客コード検索
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnTodoke_kokyaku_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The dialog fills the product row it is given. The row is read only when the dialog
        ' returns OK.
        Dim frm As New SubCliMstForm("2")
        Dim product As New T070CliMst.ProductRow

        If frm.showSubDialog(product) = DialogResult.OK Then

            Ucl420107H02P01V01_Value_041.SetKokyakuData(product)
            ' kiji1 and kiji2 from the chosen customer are passed to the service together with the
            ' customer data.
            service.SetKiji(product.kiji1, product.kiji2)
            ' Where the cursor goes depends on field7 of the system control row. "1" moves it to
            ' the delivery phone field; any other value, including empty, moves it to the
            ' requester key code field. If no row is found, the cursor does not move.
            Dim dtrSysCnt As DataRow = T070SysControl.FindByPrimaryKey()
            If Not dtrSysCnt Is Nothing Then

                If DBHelper.GetString(dtrSysCnt.Item("field7")) <> "1" Then
                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_key_cd, 1)
                Else
                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_tel, 2)
                End If
            End If

        End If
    End Sub
#End Region

End Class
