' Handles the submit, continuous-entry and cancel buttons of the shipment-schedule entry form.
' Both save handlers run the same gates in turn: block when an aggregation number is set, check
' the group and delivery address, check the designated place, warn on a missing product name,
' recalculate freight, and guard against a second concurrent save. Only then does the record get
' locked in edit mode, confirmed by the user and saved through service.
' SubKanshiMsgForm.ExecuteExists is the shared flag that keeps saves from overlapping. The record
' lock is released in a Finally block, so it is released on every exit once the guarded section
' starts. After a successful save, submit clears or closes the form, while continuous entry steps
' through template rows using ProcessMode and NowPage.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.UserControl
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z02I01V01

Partial Public Class Frm420107H02P01V01_1
    Inherits BaseEntryForm
    Implements IEntryForm

#Region "Click"

    ''' <summary>
    ''' Any validation failure exits before ExecuteExists is set and before the Try, so none of
    ''' those early exits reaches the unlock in Finally. After a successful save, the button's
    ''' Parameter decides the follow-up. Login in add mode resets the form for the next entry, and
    ''' LoginAndClose closes it.
    ''' </summary>
    Private Sub btnSubmit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        Dim Templatedata As New T070DpcPlnTrxHer.T070DpcPlnTrxData

        '集約計に値があるとき押下不可
        Templatedata = service.GetTemplateData()
        ' The template data from service goes to control 031's SetView before the aggregation
        ' check, so the check and the view work from the same object.
        Ucl420107H02P01V01_Value_031.SetView(Templatedata)
        ' A null syuyaku_kanri_no is mapped to an empty string and passes. Only a non-blank value,
        ' for example "A1", blocks the save with message E0742019061.
        If Not Core.ReplaceNullValueAsString(Templatedata.Head.syuyaku_kanri_no, String.Empty).Equals(String.Empty) Then
            MessageBox.Show(MessageManger.GetMessage("E0742019061"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        '宛先変更チェック
        If Not CheckGroup() Then
            Exit Sub
        End If
        ' On failure, focus moves to the delivery zip box so the user can correct the address
        ' straight away.
        If Not IsAvailableTodokeAddress(Templatedata) Then
            Me.Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.Focus()
            Exit Sub
        End If

        '郵便局指定場所の設定チェック
        service.ShiteibasyoCheck()
        ' The save is blocked only when the designated-place flag is checked and the first-choice
        ' combo has an empty SelectedValue. An unchecked flag skips the combo test entirely.
        If Me.Ucl420107H02P01V01_Value_081.chkShiteibasyo_Flg.Checked AndAlso Me.Ucl420107H02P01V01_Value_081.cmbShiteibasyo_kibou1.SelectedValue = "" Then
            MessageBox.Show(MessageManger.GetMessage("E0742019009", "指定場所ダイレクトの第1希望"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        '商品名が入っていない場合は警告を表示
        Dim existsShohin_nm As Boolean = False
        ' Trim makes a whitespace-only name count as missing. Answering Yes to I0742010052
        ' continues without a product name, and No stops the save.
        If Me.Ucl420107H02P01V01_Value_071.txtShohin_nm.Text.Trim() = String.Empty Then
            existsShohin_nm = False
        Else
            existsShohin_nm = True
        End If
        If Not existsShohin_nm Then
            Dim result = MessageBox.Show(MessageManger.GetMessage("I0742010052"), "情報", _
                                     MessageBoxButtons.YesNo, MessageBoxIcon.Information)
            If result = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If

        '計算項目計算
        Call CalculateUnchin()

        ' This test does not trim the name, unlike the warning above. A whitespace-only name
        ' therefore goes to the product lookup. An empty name gets I0742010009 in add mode or
        ' I0742010010 in edit mode.
        Dim confirmMessage As String = String.Empty

        If Me.Ucl420107H02P01V01_Value_071.txtShohin_nm.Text = "" Then
            Select Case ProcessMode
                Case MODE_ADD    '登録モードの時
                    confirmMessage = MessageManger.GetMessage("I0742010009", "発送予定入力データ")
                Case MODE_EDIT   '更新モードの時
                    confirmMessage = MessageManger.GetMessage("I0742010010", "発送予定入力データ")
            End Select
        Else
            '実在する商品名だけに限定するならif文の条件記述を以下のif文に変更
            Dim dt As DataTable = T070PdtMst.GetShohinDataFromName(Me.Ucl420107H02P01V01_Value_071.txtShohin_nm.Text)
            ' When the lookup returns zero rows, the name is not in the product master. Both modes
            ' then use I0742010207. A matching row falls back to the same add/edit messages used
            ' for an empty name.
            If dt.Rows.Count <= 0 Then
                Select Case ProcessMode
                    Case MODE_ADD    '登録モードの時
                        confirmMessage = MessageManger.GetMessage("I0742010207")
                    Case MODE_EDIT   '更新モードの時
                        confirmMessage = MessageManger.GetMessage("I0742010207")
                End Select
            Else
                Select Case ProcessMode
                    Case MODE_ADD    '登録モードの時
                        confirmMessage = MessageManger.GetMessage("I0742010009", "発送予定入力データ")
                    Case MODE_EDIT   '更新モードの時
                        confirmMessage = MessageManger.GetMessage("I0742010010", "発送予定入力データ")
                End Select
            End If
        End If

        '確認が閉じられた後の排他キーのチェックに対応
        If SubKanshiMsgForm.ExecuteExists Then
            ' Another save already holds the flag, so this one is refused rather than run
            ' alongside it.
            MessageBox.Show(MessageManger.GetMessage("E0742019093"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The flag is set just before the Try so the Finally block always clears it, including
        ' after the lock-failure Exit Sub or an exception from the save.
        SubKanshiMsgForm.ExecuteExists = True
        Try
            '登録・更新可能なレコードかチェックする　※登録時は実行しない
            If Me.ProcessMode = BaseEntryForm.MODE_EDIT Then
                Dim msg As String = String.Empty
                ' Only edit mode locks the record. kanri_no is passed as both key arguments, and
                ' on failure the message returned in msg is shown. The Exit Sub still runs
                ' Finally, which calls UnLockRec.
                If Not T070XclCtl.LockRec("420107H02P01V01", "01", "2", Templatedata.Head.kanri_no, Templatedata.Head.kanri_no, msg) Then
                    MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If

            Dim isAllow As Boolean = False

            ' When AllowConfirmMsg returns False, the OK/Cancel dialog is skipped and the save
            ' goes ahead as if OK had been pressed.
            If SystemContext.AllowConfirmMsg() Then
                Select Case ProcessMode
                    Case BaseEntryForm.MODE_ADD
                        isAllow = (MessageBox.Show(confirmMessage, "情報", _
                                   MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK)
                    Case BaseEntryForm.MODE_EDIT
                        isAllow = (MessageBox.Show(confirmMessage, "情報", _
                                   MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK)
                End Select
            Else
                isAllow = True
            End If

            If isAllow Then
                Dim isSuccess As Boolean = False
                Dim printData As String = String.Empty

                '入力印刷Noを保持
                printData = DBHelper.GetString(Me.Ucl420107H02P01V01_Value_021.cmbPrint_no.SelectedValue).Trim()

                Select Case ProcessMode
                    Case BaseEntryForm.MODE_ADD
                        isSuccess = service.InsertData()

                        '入力確認時に自動印刷フラグが印刷するになっている場合(NULLの場合も位置ずれの可能性あり)
                        If isSuccess AndAlso service.IsAutoPrint AndAlso Not printData.Equals(String.Empty) Then
                            '印刷実行
                            Dim prtCtrlId As String = "420107H02P01V01_prt"
                            ' Auto print runs only when the insert succeeded, IsAutoPrint is True
                            ' and a print number was chosen. Otherwise the completion message
                            ' appears only on a successful insert, so a failed insert shows
                            ' nothing here.
                            AutoPrint(prtCtrlId, StartMode.Normal)
                        Else
                            'ラベルの場合にはオートプリントが動かないのでここで完了メッセージを表示させる
                            If isSuccess Then
                                MessageBox.Show(MessageManger.GetMessage("I0742010013", "発送予定入力データ"), "情報", _
                                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If

                    Case BaseEntryForm.MODE_EDIT
                        ' Edit mode never auto prints. It only shows the completion message on
                        ' success.
                        isSuccess = service.UpdateData()
                        If isSuccess Then
                            MessageBox.Show(MessageManger.GetMessage("I0742010013", "発送予定入力データ"), "情報", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                End Select

                If isSuccess Then
                    ' This reset runs only for a successful add whose button parameter is Login.
                    ' An update with the same parameter leaves the form as it is.
                    If Me.btnSubmit.Parameter = DBHelper.GetString(BaseEntryForm.ButtonParameter.Login) AndAlso ProcessMode = BaseEntryForm.MODE_ADD Then

                        ' InitFlg is True only while ClearControlsValue runs and is reset before
                        ' ClearLoginView and the later service calls.
                        service.InitFlg = True

                        MyBase.ClearControlsValue()

                        service.InitFlg = False

                        service.ClearLoginView()

                        fnc.SetControlStatus(ProcessMode)

                        ' After the reset, group 1 becomes the active group so entry restarts at
                        ' the top.
                        NowGroup = 1
                        fnc.SetGroupStatus(NowGroup)
                        service.ClearHeadData(Me)

                        '登録後にテンプレート情報を更新する
                        Dim templateList As DataTable = T070DTplpcPlnTrxHer.GetTemplateList("2", "01")
                        ' The template list is reloaded after the insert, and the default template
                        ' is initialized only when the list has at least one row.
                        Me.cmbTemplate.DataSource = templateList
                        '登録時の初期テンプレートの指定
                        If templateList.Rows.Count > 0 Then
                            service.InitializeDefaultTemplateNo(Me.cmbTemplate, "01", String.Empty)
                        End If

                        Me.ScrollToControl(Me.Ucl420107H02P01V01_Value_011)

                        'デフォルトテンプレートNO.が設定されているかを確認
                        Dim strDefaultTemplateNo As String = String.Empty
                        ' Details are prefilled and the date box focused only when
                        ' strDefaultTemplateNo is non-empty after this call. If it is still empty,
                        ' the cleared form is left as it is.
                        service.InitializeDefaultTemplateNo(cmbTemplate, "01", strDefaultTemplateNo)

                        If Not String.IsNullOrEmpty(strDefaultTemplateNo) Then
                            'テンプレートによる初期表示をする
                            SetDefaultDetailData()

                            Me.Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.SetFocus()
                        End If
                    End If

                    ' LoginAndClose closes the form after any successful save, whether add or
                    ' edit.
                    If Me.btnSubmit.Parameter = DBHelper.GetString(BaseEntryForm.ButtonParameter.LoginAndClose) Then
                        Me.Close()
                    End If

                End If
            End If
        Catch ex As Exception
            ' The exception propagates to the caller after Finally has cleared the flag and
            ' attempted the unlock.
            Throw ex
        Finally
            ' Finally runs on every exit from the Try. It calls UnLockRec even in add mode, where
            ' no lock was taken, and shows any failure message it returns.
            SubKanshiMsgForm.ExecuteExists = False

            Dim msg As String = String.Empty
            If Not T070XclCtl.UnLockRec("420107H02P01V01", "01", msg) Then
                MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same gates as submit, but confirmMessage is chosen before the designated-place and
    ''' product-name checks. After a save it stays on the form to continue or page through template
    ''' rows instead of clearing for login or closing.
    ''' </summary>
    Private Sub btnContinuous_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnContinuous.Click
        Dim Templatedata As New T070DpcPlnTrxHer.T070DpcPlnTrxData

        '集約計に値があるとき押下不可
        Templatedata = service.GetTemplateData()
        Ucl420107H02P01V01_Value_031.SetView(Templatedata)
        If Not Core.ReplaceNullValueAsString(Templatedata.Head.syuyaku_kanri_no, String.Empty).Equals(String.Empty) Then
            MessageBox.Show(MessageManger.GetMessage("E0742019061"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        '宛先変更チェック
        If Not CheckGroup() Then
            Exit Sub
        End If
        If Not IsAvailableTodokeAddress(Templatedata) Then
            Me.Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.Focus()
            Exit Sub
        End If

        ' The message selection is identical to submit: empty or known names get I0742010009 or
        ' I0742010010 by mode, and unknown names get I0742010207.
        Dim confirmMessage As String = String.Empty

        If Me.Ucl420107H02P01V01_Value_071.txtShohin_nm.Text = "" Then
            Select Case ProcessMode
                Case MODE_ADD    '登録モードの時
                    confirmMessage = MessageManger.GetMessage("I0742010009", "発送予定入力データ")
                Case MODE_EDIT   '更新モードの時
                    confirmMessage = MessageManger.GetMessage("I0742010010", "発送予定入力データ")
            End Select
        Else
            '実在する商品名だけに限定するならif文の条件記述を以下のif文に変更
            Dim dt As DataTable = T070PdtMst.GetShohinDataFromName(Me.Ucl420107H02P01V01_Value_071.txtShohin_nm.Text)
            If dt.Rows.Count <= 0 Then
                Select Case ProcessMode
                    Case MODE_ADD    '登録モードの時
                        confirmMessage = MessageManger.GetMessage("I0742010207")
                    Case MODE_EDIT   '更新モードの時
                        confirmMessage = MessageManger.GetMessage("I0742010207")
                End Select
            Else
                Select Case ProcessMode
                    Case MODE_ADD    '登録モードの時
                        confirmMessage = MessageManger.GetMessage("I0742010009", "発送予定入力データ")
                    Case MODE_EDIT   '更新モードの時
                        confirmMessage = MessageManger.GetMessage("I0742010010", "発送予定入力データ")
                End Select
            End If
        End If

        '郵便局指定場所の設定チェック
        service.ShiteibasyoCheck()
        If Me.Ucl420107H02P01V01_Value_081.chkShiteibasyo_Flg.Checked AndAlso Me.Ucl420107H02P01V01_Value_081.cmbShiteibasyo_kibou1.SelectedValue = "" Then
            MessageBox.Show(MessageManger.GetMessage("E0742019009", "指定場所ダイレクトの第1希望"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        '商品名が入っていない場合は警告を表示
        Dim existsShohin_nm As Boolean = False
        If Me.Ucl420107H02P01V01_Value_071.txtShohin_nm.Text.Trim() = String.Empty Then
            existsShohin_nm = False
        Else
            existsShohin_nm = True
        End If
        If Not existsShohin_nm Then
            Dim result = MessageBox.Show(MessageManger.GetMessage("I0742010052"), "情報", _
                                     MessageBoxButtons.YesNo, MessageBoxIcon.Information)
            If result = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If

        '計算項目計算
        Call CalculateUnchin()

        '確認が閉じられた後の排他キーのチェックに対応
        If SubKanshiMsgForm.ExecuteExists Then
            MessageBox.Show(MessageManger.GetMessage("E0742019093"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        SubKanshiMsgForm.ExecuteExists = True
        Try
            '登録 or 更新可能なレコードかチェックする　※登録時は実行しない
            If Me.ProcessMode = BaseEntryForm.MODE_EDIT Then
                Dim msg As String = String.Empty
                ' This is the same edit-only lock as in submit, and failure still passes through
                ' Finally's unlock.
                If Not T070XclCtl.LockRec("420107H02P01V01", "01", "2", Templatedata.Head.kanri_no, Templatedata.Head.kanri_no, msg) Then
                    MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
            Dim isAllow As Boolean = False

            If SystemContext.AllowConfirmMsg() Then
                Select Case ProcessMode
                    Case BaseEntryForm.MODE_ADD
                        isAllow = (MessageBox.Show(confirmMessage, "情報", _
                                   MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK)
                    Case BaseEntryForm.MODE_EDIT
                        isAllow = (MessageBox.Show(confirmMessage, "情報", _
                                   MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK)
                End Select
            Else
                isAllow = True
            End If

            If isAllow Then
                Dim isSuccess As Boolean = False

                '入力印刷Noを保持
                Dim printData As String = DBHelper.GetString(Me.Ucl420107H02P01V01_Value_021.cmbPrint_no.SelectedValue).Trim()

                ' The save runs first, and every post-save branch below depends only on
                ' ProcessMode and on isSuccess being True.
                Select Case ProcessMode
                    Case BaseEntryForm.MODE_ADD
                        isSuccess = service.InsertData()
                    Case BaseEntryForm.MODE_EDIT
                        isSuccess = service.UpdateData()
                End Select

                If isSuccess Then
                    Select Case ProcessMode
                        Case BaseEntryForm.MODE_ADD
                            ' Continuous prints or shows completion, then clears the view for the
                            ' next record. ContinuousAndNext shows completion, loads the next rows
                            ' through btnNext_Click and switches to edit mode, so the next press
                            ' updates instead of inserting.
                            If Me.btnContinuous.Parameter = DBHelper.GetString(BaseEntryForm.ButtonParameter.Continuous) Then '続けて入力する場合
                                If service.IsAutoPrint AndAlso Not printData.Equals(String.Empty) Then
                                    '印刷実行
                                    Dim prtCtrlId As String = "420107H02P01V01_prt"
                                    AutoPrint(prtCtrlId, StartMode.Normal)
                                Else
                                    'ラベルの場合にはオートプリントが動かないのでここで完了メッセージを表示させる
                                    MessageBox.Show(MessageManger.GetMessage("I0742010013", "発送予定入力データ"), "情報", _
                                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                                '送信後にコントロールをクリア
                                service.ClearContinuousView()
                            ElseIf Me.btnContinuous.Parameter = DBHelper.GetString(BaseEntryForm.ButtonParameter.ContinuousAndNext) Then  '２件目以降入力する次へボタンの処理をトリガ
                                '登録完了メッセージの表示
                                MessageBox.Show(MessageManger.GetMessage("I0742010013", "発送予定入力データ"), "情報", _
                                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                                '次5件を検索して表示
                                btnNext_Click(Nothing, Nothing)
                                '2件目以降入力する次へを登録から修正に切り替え
                                ProcessMode = BaseEntryForm.MODE_EDIT
                            End If

                        Case BaseEntryForm.MODE_EDIT

                            ' This compares the current row against the template row count for
                            ' this machine. For example, with NowPage 4 and 5 rows, nowNumber is
                            ' 5, so the last row triggers print or completion and a reset to add
                            ' mode. With NowPage 2, nowNumber is 3, so the handler only shows
                            ' completion and moves to the next rows.
                            Dim templateMaxRows As Integer = EntTemplate.SelectDataCnt(SystemContext.MachineId)
                            Dim nowNumber As Integer = NowPage + 1

                            If nowNumber = templateMaxRows Then  'テンプレートの一番下の行にいる場合
                                '印刷実行
                                If ProcessModeDefault = BaseEntryForm.MODE_ADD And service.IsAutoPrint AndAlso Not printData.Equals(String.Empty) Then
                                    Dim prtCtrlId As String = "420107H02P01V01_prt"
                                    AutoPrint(prtCtrlId, StartMode.Normal)
                                Else
                                    'ラベルの場合にはオートプリントが動かないのでここで完了メッセージを表示させる
                                    MessageBox.Show(MessageManger.GetMessage("I0742010013", "発送予定入力データ"), "情報", _
                                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                                ' Returning to add mode with NowPage reset to 0 starts a new batch
                                ' from the first template row.
                                ProcessMode = BaseEntryForm.MODE_ADD

                                ' When templates exist but none is selected, the first one is
                                ' selected before the head data and continuous view are cleared.
                                If Me.cmbTemplate.Items.Count > 0 AndAlso Me.cmbTemplate.SelectedIndex = -1 Then
                                    Me.cmbTemplate.SelectedIndex = 0
                                End If
                                service.ClearHeadData(Me)
                                service.ClearContinuousView()
                                fnc.SetLoginButtonDefault()
                                NowPage = 0
                            Else
                                '登録完了メッセージの表示
                                MessageBox.Show(MessageManger.GetMessage("I0742010013", "発送予定入力データ"), "情報", _
                                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                                '次5件を検索して表示
                                btnNext_Click(Nothing, Nothing)
                            End If
                    End Select

                    ' Focus returns to the shipping date after every successful save in either
                    ' mode.
                    Me.Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.SetFocus()
                End If
            End If

            ' The last delivery and requester keys are cleared on every path that reaches the end
            ' of the Try, including a cancelled confirmation or a failed save. The lock-failure
            ' Exit Sub and exceptions skip this.
            Me.LastTodoke_kokyaku_key_cd = String.Empty
            Me.LastGoirai_kokyaku_key_cd = String.Empty

        Catch ex As Exception
            Throw ex
        Finally
            ' As in submit, this always clears the overlap flag and attempts the unlock, whether
            ' or not a lock was taken.
            SubKanshiMsgForm.ExecuteExists = False

            Dim msg As String = String.Empty
            If Not T070XclCtl.UnLockRec("420107H02P01V01", "01", msg) Then
                MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Cancel closes the form without saving and touches neither the overlap flag nor the record
    ''' lock.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

#End Region

End Class
