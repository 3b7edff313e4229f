' Handles the continuous-registration button. It reads the current entry into a template record
' and runs a chain of checks and prompts. It then saves the record as an insert or an update
' through the service, and afterwards either clears the screen for another entry or moves on to
' another page. A shared running flag on SubKanshiMsgForm and a record lock guard the save, and
' once the flag is set the Finally block clears it and calls the unlock on every way out. The
' cancel button only closes the form.
Imports C1.Win.C1FlexGrid
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z02I01V01
Imports jp.pelrora.LabelPrintClient.M11P01V01
Imports jp.pelrora.LabelPrintClient.M08P01V01
Imports Byd.Connection

Partial Public Class Frm420107H02P01V01_5
    Inherits BaseEntryForm
    Implements IEntryForm

#Region "定数・変数"

#End Region

#Region "イベントメソッド"

    Private Sub btnContinuous_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinuous.Click

        Dim DData As T070DpcPlnTrxHer.T070DpcPlnTrxData = Nothing
        ' DData is the service's template data, and the checks below read it.
        DData = service.GetTemplateData
        Ucl420107H02P01V01_Value_031.SetView(DData)
        ' A null management number counts as empty; any non-empty value rejects the whole
        ' registration with an error.
        Dim syuyaku_kanri_no As String = Core.ReplaceNullValueAsString(DData.Head.syuyaku_kanri_no, String.Empty)
        If Not syuyaku_kanri_no.Equals(String.Empty) Then
            MessageBox.Show(MessageManger.GetMessage("E0742019061"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not CheckGroup() Then
            Return
        End If
        ' When the delivery address check fails, focus goes to the delivery zip code box so the
        ' user can correct it.
        If Not IsAvailableTodokeAddress(DData) Then
            Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.Focus()
            Exit Sub
        End If

        '指定場所ダイレクト登録チェック
        service.ShiteibasyoCheck()

        '指定場所チェックボックスチェックしているとき指定場所ダーレクトの第1希望必須
        If Ucl420107H02P01V01_Value_081.chkShiteibasyo_Flg.Checked = True AndAlso Ucl420107H02P01V01_Value_081.cmbShiteibasyo_kibou1.SelectedValue = "" Then
            MessageBox.Show(MessageManger.GetMessage("E0742019009", "指定場所ダイレクトの第1希望"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        '詳細データ入力情報内に品名の入力がない場合警告メッセージを表示する
        Dim msgFlg As Boolean = False
        ' msgFlg turns True at the first detail that has a product name. For example, names "",
        ' "", "X" stop at the third row; if all names are blank, or Detail is Nothing or empty, it
        ' stays False.
        If Not DData.Detail Is Nothing AndAlso DData.Detail.Count > 0 Then
            For Each dl As T070DpcPlnTrxBDw In DData.Detail
                If DBHelper.GetString(dl.m_Detail.shohin_nm) = String.Empty Then
                    msgFlg = False
                Else
                    msgFlg = True
                    Exit For
                End If
            Next
        End If
        ' With no product name anywhere, the user must confirm with Yes before going on; No
        ' abandons the save.
        If msgFlg = False Then
            Select Case MessageBox.Show(MessageManger.GetMessage("I0742010052"), "情報", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                Case System.Windows.Forms.DialogResult.No
                    Exit Sub
            End Select
        End If

        '発送予定入力データ費用計算処理実施
        CalculateUnchin()

        '監視メッセージフォーム実行中チェック
        If Z01I01V01.SubKanshiMsgForm.ExecuteExists Then
            ' When the flag is already set, a monitoring-message run is active, so this save is
            ' refused before the flag or lock is touched.
            MessageBox.Show(MessageManger.GetMessage("E0742019093"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            ' The flag is set just before Try so the Finally block is sure to reset it.
            Z01I01V01.SubKanshiMsgForm.ExecuteExists = True
        End If

        Try
            '処理区分が更新処理の場合
            If ProcessMode = FORM_PROC_MODE.Update Then
                'ロック処理
                Dim errMsg As String = String.Empty
                ' Only update mode locks the record, keyed by kanri_no. A failure shows the
                ' returned message and leaves through Finally.
                If Not T070XclCtl.LockRec("420107H02P01V01", "05", "2",
                                          DData.Head.kanri_no, DData.Head.kanri_no, errMsg) Then
                    MessageBox.Show(errMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If


            Dim DLMsg As Boolean = False
            ' When confirmation prompts are disabled, the save goes ahead without asking. Cancel
            ' leaves DLMsg False, so nothing is saved.
            If SystemContext.AllowConfirmMsg() Then
                Select Case Me.ProcessMode
                    Case FORM_PROC_MODE.Insert
                        DLMsg = MessageBox.Show(MessageManger.GetMessage("I0742010009", "発送予定入力データ"), "情報",
                                                   MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.OK
                    Case FORM_PROC_MODE.Update
                        DLMsg = MessageBox.Show(MessageManger.GetMessage("I0742010010", "発送予定入力データ"), "情報",
                                                   MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.OK
                End Select
            Else
                DLMsg = True
            End If

            If DLMsg = True Then

                Dim tresult As Boolean = False
                ' Any mode other than Insert or Update leaves tresult False, so no success
                ' handling runs.
                Select Case Me.ProcessMode
                    Case FORM_PROC_MODE.Insert
                        tresult = service.InsertData()
                    Case FORM_PROC_MODE.Update
                        tresult = service.UpdateData()
                End Select

                If tresult Then
                    MessageBox.Show(MessageManger.GetMessage("I0742010013", "発送予定入力データ"), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Select Case Me.ProcessMode
                        Case FORM_PROC_MODE.Insert
                            ' 連続登録ボタンのパラメータにより処理を切り替える
                            If btnContinuous.Parameter = Byd.Connection.DBHelper.GetString(BaseEntryForm.ButtonParameter.Continuous) Then
                                service.ClearContinuousView()
                            ElseIf btnContinuous.Parameter = Byd.Connection.DBHelper.GetString(BaseEntryForm.ButtonParameter.ContinuousAndNext) Then
                                btnNext_Click(Nothing, Nothing)
                                Me.ProcessMode = FORM_PROC_MODE.Update

                            End If
                        Case FORM_PROC_MODE.Update
                            'カウントを取得
                            Dim count As Integer = EntTemplate.SelectDataCnt(SystemContext.MachineId)
                            If NowPage + 1 = count Then
                                Me.ProcessMode = FORM_PROC_MODE.Insert
                                If cmbTemplate.Items.Count > 0 Then
                                    If cmbTemplate.SelectedIndex = -1 Then
                                        cmbTemplate.SelectedIndex = 0
                                    End If
                                End If
                                ' A disabled transport quantity box is emptied and re-enabled so
                                ' the new entry starts editable.
                                If Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Enabled = False Then
                                    Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Text = String.Empty
                                    Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Enabled = True
                                End If
                                service.ClearHeadData(Me)
                                service.ClearContinuousView()
                                fnc.SetLoginButtonDefault()
                                ' The page pointer restarts at 0 for the new insert cycle.
                                NowPage = 0
                            Else
                                btnNext_Click(Nothing, Nothing)
                            End If
                    End Select
                    Ucl420107H02P01V01_Value_01_011.txtSyukka_kigen_ymd.SetFocus()
                End If
            End If
            ' The remembered customer keys are cleared whether or not the user confirmed or the
            ' save succeeded, but not after a lock failure.
            LastTodoke_kokyaku_key_cd = String.Empty
            LastGoirai_kokyaku_key_cd = String.Empty
        Catch ex As Exception
            Throw ex
        Finally
            '監視メッセージフォームの実行中フラグを無効にする
            Z01I01V01.SubKanshiMsgForm.ExecuteExists = False
            'アンロック処理
            Dim unlokcErrMsg As String = String.Empty
            ' An unlock failure only shows its message and does not stop the form.
            If T070XclCtl.UnLockRec("420107H02P01V01", "05", unlokcErrMsg) = False Then
                MessageBox.Show(unlokcErrMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes the form with no save or confirmation.
        Me.Close()
    End Sub

#End Region

#Region "画面項目定義"

#End Region

End Class
