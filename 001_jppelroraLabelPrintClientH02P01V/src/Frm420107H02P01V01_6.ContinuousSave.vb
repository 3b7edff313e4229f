' Handles the continuous-save button: it loads template data into the view, runs several checks
' that can end the handler early, asks for confirmation, and then inserts or updates through
' service depending on ProcessMode. SubKanshiMsgForm.ExecuteExists acts as a shared busy flag: it
' is set just before the Try and cleared in the Finally, so a second run is refused while one is
' in progress. After a successful save, register mode either clears the view or moves to the next
' page and switches to update mode. Update mode either wraps to a fresh registration on page 0 or
' advances a page.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports System.Text
Imports Byd.Connection

Partial Public Class Frm420107H02P01V01_6
    Inherits BaseEntryForm
    Implements IEntryForm

    ''' <summary>
    ''' The order of exits matters. Checks that fail before the busy flag is set leave no state to
    ''' undo. Exits after it rely on the Finally to clear the flag and release the lock.
    ''' </summary>
    Private Sub btnContinuous_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnContinuous.Click

        Dim data As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
        data = Nothing

        ' 画面を置き換え
        data = service.GetTemplateData()
        ' The template data is both shown on screen and kept in data. Its Head supplies the
        ' aggregation number checked below and the kanri_no used as the lock key.
        Me.Ucl420107H02P01V01_Value_031.SetView(data)

        ' 一括処理集約チェック
        If ReplaceNullValueAsString(data.Head.syuyaku_kanri_no, String.Empty).Equals(String.Empty) = False Then
            ' エラー発生。処理を終了する。
            MessageBox.Show(MessageManger.GetMessage("E0742019061"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' ReplaceNullValueAsString maps a null syuyaku_kanri_no to an empty string, so null
            ' and empty both pass. Any other value stops the save.
            Exit Sub
        End If

        ' グループチェック
        If Not CheckGroup() Then Exit Sub
        ' 受付郵便物にチェックがない場合、エラーとする
        With Ucl420107H02P01V01_Value_02_031
            ' A checked rdoYubin_sbt5 counts as no received-mail type being chosen. Focus is moved
            ' to it so the user can correct it.
            If CType(.rdoYubin_sbt5, RadioButton).Checked Then
                MessageBox.Show(MessageManger.GetMessage("E0742019109"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                .rdoYubin_sbt5.Focus()
                Exit Sub
            End If
        End With

        Dim msg As String = String.Empty

        '商品名が記入されていない場合
        If DirectCast(Ucl420107H02P01V01_Value_07_031.txtShohin_nm, TextBox).Text = "" Then
            ' Mode 1 is registration and mode 2 is update. Any other mode leaves msg empty.
            Select Case Me.ProcessMode
                Case 1
                    ' データの登録
                    msg = MessageManger.GetMessage("I0742010009", "発送予定入力データ")
                Case 2
                    ' データの更新 
                    msg = MessageManger.GetMessage("I0742010010", "発送予定入力データ")
            End Select
        Else
            ' 商品名からデータを取得する
            Dim dt As DataTable = T070PdtMst.GetShohinDataFromName(DirectCast(Ucl420107H02P01V01_Value_07_031.txtShohin_nm, TextBox).Text)

            '取得できない場合は、取得した値を利用する
            If dt.Rows.Count <= 0 Then
                ' When no product matches the entered name, both modes show the same
                ' product-master message instead of the save message.
                Select Case Me.ProcessMode
                    Case 1
                        ' 商品マスタへの登録
                        msg = MessageManger.GetMessage("I0742010207")
                    Case 2
                        ' 商品マスタへの登録
                        msg = MessageManger.GetMessage("I0742010207")
                End Select
            Else
                Select Case Me.ProcessMode
                    Case 1
                        ' データの登録
                        msg = MessageManger.GetMessage("I0742010009", "発送予定入力データ")
                    Case 2
                        ' データの更新 
                        msg = MessageManger.GetMessage("I0742010010", "発送予定入力データ")
                End Select
            End If

        End If

        Dim blnRet As Boolean

        ' 隠しメッセージフォームを起動中の場合は登録処理を行わない
        If SubKanshiMsgForm.ExecuteExists Then
            MessageBox.Show(MessageManger.GetMessage("E0742019093"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The handler returns before the Try here, so the flag owned by the run already in
            ' progress is not cleared by the Finally.
            Exit Sub
        End If

        ' 隠しメッセージフォームが起動中でない場合、起動中にする
        SubKanshiMsgForm.ExecuteExists = True

        Try

            If ProcessMode = 2 Then

                ' 排他制御を実行
                Dim strErrMsg As String = String.Empty
                ' kanri_no is passed as both the start and end key, so the lock covers that single
                ' record. strErrMsg receives the text shown when locking fails.
                blnRet = T070XclCtl.LockRec("420107H02P01V01", "06", "2", data.Head.kanri_no, data.Head.kanri_no, strErrMsg)

                ' 実行エラーの場合はエラーメッセージを表示終了
                If blnRet = False Then
                    MessageBox.Show(strErrMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' This Exit Sub is inside the Try, so the Finally still runs: the busy flag is
                    ' cleared and UnLockRec is called.
                    Exit Sub
                End If

            End If

            Dim ret As DialogResult
            Dim IsExecute As Boolean = False
            ' When AllowConfirmMsg is off, the save proceeds without a prompt. Cancel at the
            ' prompt skips the save but still reaches the cleanup below.
            If SystemContext.AllowConfirmMsg Then
                Select Case Me.ProcessMode
                    Case 1
                        ' データの登録
                        ret = MessageBox.Show(msg, "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
                        If ret = DialogResult.OK Then
                            IsExecute = True
                        End If
                    Case 2
                        ' データの更新
                        ret = MessageBox.Show(msg, "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
                        If ret = DialogResult.OK Then
                            IsExecute = True
                        End If
                End Select
            Else
                IsExecute = True
            End If

            If IsExecute Then

                ' Holds the result of InsertData or UpdateData. False skips all page navigation
                ' and the focus change.
                Dim OldIsSuccessed As Boolean = False
                ' The operation the Insert or Update the data
                Select Case Me.ProcessMode
                    Case 1
                        ' データの登録
                        OldIsSuccessed = service.InsertData()
                    Case 2
                        ' データの更新
                        OldIsSuccessed = service.UpdateData()
                End Select

                ' データの登録処理が完了した場合
                If OldIsSuccessed Then

                    ' 継続処理(データの登録)かつ、
                    ' 継続ボタンが押された場合
                    ' 継続入力ボタンが押された場合
                    ' ③　継続して入力ボタン押下時の処理を以下の通り実施する。
                    ' （３）入力済みに存在する宛先の場合以下を実行する。　⇒ 3-2  の処理　（　文字変換処理は　なし）

                    Select Case ProcessMode
                        Case 1
                            ' The button's Parameter is compared with the string form of a
                            ' ButtonParameter value. Continuous clears the view, while
                            ' ContinuousAndNext moves on and turns the screen into update mode.
                            If btnContinuous.Parameter = DBHelper.GetString(ButtonParameter.Continuous) Then
                                ' （１）初期化
                                service.ClearContinuousView()
                            ElseIf btnContinuous.Parameter = DBHelper.GetString(ButtonParameter.ContinuousAndNext) Then
                                ' （２）継続入力
                                ' 　　　 Page：１　入力抽出条件に合致するページへ移動
                                btnNext_Click(Nothing, Nothing)

                                ProcessMode = 2
                            End If
                        ' NowPage is zero-based. With 5 templates, NowPage 4 gives 4 + 1 = 5, so
                        ' the screen wraps to registration at page 0. NowPage 2 instead calls
                        ' btnNext_Click to advance.
                        Case 2

                            '入力可能テンプレート件数を取得
                            Dim intDataCnt As Integer = EntTemplate.SelectDataCnt(SystemContext.MachineId)

                            ' 現在表示しているページが、最後のデータの場合
                            If (Me.NowPage + 1) = intDataCnt Then

                                ' 　　　　　　　入力モードを登録に変更
                                ProcessMode = 1

                                ' 　　　　テンプレート名をＰ１～最終Pまでの先頭の項目を選択
                                If cmbTemplate.Items.Count > 0 Then
                                    ' The guard avoids setting an index on an empty list.
                                    ' CheckItem and SetControlStatus run either way.
                                    cmbTemplate.SelectedIndex = 0
                                End If
                                ' テンプレートが選択された時の項目チェック
                                CheckItem(cmbTemplate)

                                'テンプレートを選択した時と同じ処理
                                fnc.SetControlStatus(ProcessMode)

                                ' 　　入力済みが最終ページの場合
                                ' 　　　　新規入力とし、Page:1とする。
                                NowPage = 0
                                ' ・・・ △が入力されている前提。通常ありえないことのため参考。

                            Else
                                ' 　　入力済みが最終ページでない場合
                                ' 　　　Page：現在表示されているページ＋１　入力抽出条件に合致するページへ移動
                                btnNext_Click(Nothing, Nothing)
                                ' → 「新規」の場合は１ページ上がる
                                ' ・・・ △が入力されている前提
                            End If
                    End Select

                    ' Focus returns to the reception date so the next entry starts there.
                    Me.Ucl420107H02P01V01_Value_01_021.txtUketsuke_ymd.SetFocus()

                End If

            End If

            ' These keys are reset on every pass that raises no exception, including a cancelled
            ' or failed save.
            LastTodoke_kokyaku_key_cd = String.Empty
            LastGoirai_kokyaku_key_cd = String.Empty

        Catch ex As Exception
            ' The exception propagates to the caller, and the Finally below runs first.
            Throw ex
        Finally
            '隠しメッセージフォームの起動中を解除する
            SubKanshiMsgForm.ExecuteExists = False

            Dim errMsg As String = String.Empty
            ' UnLockRec is called on every exit from the Try, in both modes, using only the form
            ' id and "06". Its failure is reported but not rethrown.
            Dim ret As Boolean = T070XclCtl.UnLockRec("420107H02P01V01", "06", errMsg)

            If ret = False Then
                ' エラーメッセージ表示
                MessageBox.Show(errMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Closes the form without saving or unlocking.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
