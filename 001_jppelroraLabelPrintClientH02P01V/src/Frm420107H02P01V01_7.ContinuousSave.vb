' Validates the entry data and saves it by insert or update for the continuous-print screen, and
' also handles closing the form. The save handler pulls the template data from the service, shows
' it, runs its checks and calculates the freight charge. It sets a shared busy flag so the save
' cannot run twice at once, locks the record in update mode and asks for confirmation before
' saving. After a successful save it decides what the screen shows next: a cleared view, the next
' page, or, after the last temporarily saved page, a return to insert mode. The Finally block
' always clears the busy flag and releases the lock.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z02I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z02I01V01
Imports jp.pelrora.LabelPrintClient.Z02I01V01.Common.LabelConst
Imports jp.pelrora.LabelPrintClient.H02P01V01.Common
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Partial Public Class Frm420107H02P01V01_7
    Inherits BaseEntryForm
    Implements IEntryForm

#Region "一時保存用データ"
    '一時保存用データ Svc層（継続用）で使用するため・・・
#End Region


#Region "画面制御処理"
    Private Sub btnContinuous_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinuous.Click

        ' The same data object is shown on screen, checked and then used for locking, so every
        ' check below reads what the service held at the moment of the click.
        Dim datas As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData = Nothing

        '入力チェック
        datas = service.GetTemplateData()
        Ucl420107H02P01V01_Value_031.SetView(datas)

        '出荷管理Noのチェック
        If Not Core.ReplaceNullValueAsString(datas.Head.syuyaku_kanri_no, String.Empty).Equals(String.Empty) Then
            MessageBox.Show(MessageManger.GetMessage("E0742019061"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        If Not CheckGroup() Then
            Return
        End If
        '代引き取扱い種別＝'1'（代引き）でない場合、代引き一括区分<>'2'(個別)
        If datas.Head.daibiki_sbt.Equals("1") AndAlso Not datas.Head.daibiki_matome_kbn.Equals("2") Then
            MessageBox.Show(MessageManger.GetMessage("E0742019084"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        '必須チェック_依頼主情報
        If (Not IsAvailableSyukaAddress(datas)) Then
            ' Focus goes to the first field of the section that failed, so the user lands where
            ' the correction is needed.
            Ucl420107H02P01V01_Value_121.txtSyuka_kokyaku_zip.Focus()
            Exit Sub
        End If

        '必須チェック_届け先情報
        If (Not IsAvailableTodokeAddress(datas)) Then
            Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.Focus()
            Exit Sub
        End If

        '運賃計算
        CalculateUnchin()

        ' These early exits come before the Try, so the Finally does not run and the busy flag is
        ' left as it was.
        If SubKanshiMsgForm.ExecuteExists Then
            MessageBox.Show(MessageManger.GetMessage("E0742019093"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub

        End If
        SubKanshiMsgForm.ExecuteExists = True


        '一括・連印処理 START *************************************************
        '一括・連印処理 START *************************************************
        Try

            '更新モードの場合は、レコードをロック
            Dim errMsg As String
            ' Mode 2 is update and mode 1 is insert, as the later Select blocks show; only an
            ' update locks the existing record by its management number.
            If ProcessMode = 2 Then
                errMsg = String.Empty
                Dim lock As Boolean = T070XclCtl.LockRec("420107H02P01V01", "07", "2", datas.Head.kanri_no, datas.Head.kanri_no, errMsg)
                If Not lock Then
                    MessageBox.Show(errMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    ' This exit is inside the Try, so the Finally still clears the busy flag and
                    ' calls the unlock.
                    Exit Sub
                End If

            End If

            '確認メッセージ
            Dim ret As Boolean = False
            ' When confirmation messages are turned off, the save goes ahead directly; any mode
            ' other than 1 or 2 leaves ret False, so nothing is saved.
            If SystemContext.AllowConfirmMsg() Then
                Select Case ProcessMode

                    'Insertの場合
                    Case 1
                        ret = MessageBox.Show(MessageManger.GetMessage("I0742010009", "発送予定入力データ"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.OK
                        'Updateの場合
                    Case 2
                        ret = MessageBox.Show(MessageManger.GetMessage("I0742010010", "発送予定入力データ"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.OK

                    Case Else

                End Select
            Else
                ret = True
            End If

            If ret Then

                Dim processret As Boolean = False
                'Insertの場合
                Select Case ProcessMode
                    Case 1
                        processret = service.InsertData()


                        'Updateの場合
                    Case 2
                        processret = service.UpdateData()


                End Select

                ' A failed insert or update shows no message here and leaves the mode and page as
                ' they were.
                If processret Then

                    '登録されたメッセージ
                    MessageBox.Show(MessageManger.GetMessage("I0742010013", "発送予定入力データ"), "情報", MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)

                    '連印モードの処理
                    Select Case ProcessMode
                        'Insertの場合
                        Case 1
                            ' The button's parameter is compared with the string form of the enum
                            ' value and chooses between a cleared view and moving to the next
                            ' entry.
                            If btnContinuous.Parameter = Byd.Connection.DBHelper.GetString(BaseEntryForm.ButtonParameter.Continuous) Then
                                'クリアボタン押下
                                service.ClearContinuousView()

                            ElseIf btnContinuous.Parameter = Byd.Connection.DBHelper.GetString(BaseEntryForm.ButtonParameter.ContinuousAndNext) Then
                                'つづけて押下
                                btnNext_Click(Nothing, Nothing)
                                ' After moving on with the continue button, the form stays in
                                ' update mode for the next record.
                                ProcessMode = 2
                            End If


                        Case 2
                            '一時保存より内容を取得する(取得データは連番の昇順)
                            Dim cnt As Integer = EntTemplate.SelectDataCnt(Configuration.SystemContext.MachineId)

                            ' NowPage counts from zero, so with 3 saved records, page 2 is the
                            ' last one; that returns the form to insert mode, and any earlier page
                            ' moves on to the next record.
                            If NowPage + 1 = cnt Then

                                ProcessMode = 1

                                'テンプレートコンボが空なら０番目を設定する。
                                If cmbTemplate.Items.Count > 0 Then
                                    If cmbTemplate.SelectedIndex = -1 Then
                                        cmbTemplate.SelectedIndex = 0
                                    End If
                                End If

                                '数量フラグのチェック
                                If Not Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Enabled Then
                                    ' A quantity box left disabled by the previous record is
                                    ' emptied and enabled again for new input.
                                    Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Text = String.Empty
                                    Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Enabled = True
                                End If


                                service.ClearHeadData(Me)

                                '継続クリア
                                service.ClearContinuousView()

                                '初期表示を、クリア・つづけてボタンに切り替える
                                fnc.SetLoginButtonDefault()
                                '一時保存から戻る(表示しているデータは影響ない）
                                NowPage = 0

                            Else

                                btnNext_Click(Nothing, Nothing)


                            End If
                    End Select

                    ' 出荷期限にフォーカスを設定する。
                    Ucl420107H02P01V01_Value_01_011.txtSyukka_kigen_ymd.SetFocus()

                End If

            End If

            ' The remembered customer keys are cleared only when no exception occurred.
            LastTodoke_kokyaku_key_cd = String.Empty
            LastGoirai_kokyaku_key_cd = String.Empty
        Catch ex As Exception
            Throw ex
        Finally
            ' This runs on every exit from the Try, including an insert, a failed lock or a
            ' rethrown exception, so the unlock is called every time.
            SubKanshiMsgForm.ExecuteExists = False

            Dim errMsg As String = String.Empty
            Dim rt As Boolean = T070XclCtl.UnLockRec("420107H02P01V01", "07", errMsg)
            If Not rt Then
                MessageBox.Show(errMsg, "エラー", MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            End If

        End Try

        '一括・連印処理 END *************************************************
        '一括・連印処理 END *************************************************

    End Sub

    ''' <summary>
    ''' Closes the form without saving.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
#End Region


End Class
