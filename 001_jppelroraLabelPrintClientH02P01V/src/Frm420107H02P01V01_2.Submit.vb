' Handles the save, continuous-save and close buttons of the shipment-plan entry form (発送予定入力データ).
' Both save handlers follow one pipeline: they read the current entry from
' service.GetTemplateData, run a fixed series of checks that each stop with a message or a focus
' move, call CalculateUnchin and build a confirmation text. Then, guarded by the shared
' SubKanshiMsgForm.ExecuteExists flag, they lock the record in update mode and insert (ProcessMode
' 1) or update (ProcessMode 2) through service. Afterwards they reset or advance the form. A
' Finally block always clears the flag and calls T070XclCtl.UnLockRec, whichever way the Try is
' left.
Imports System.Windows.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Imports jp.pelrora.LabelPrintClient.Z02I01V01

Imports Byd.Connection
Imports Byd.Connection.DBHelper

Partial Public Class Frm420107H02P01V01_2
    Inherits BaseEntryForm

    '----------------------------------------------------------------------
    ' メンバー変数
    '----------------------------------------------------------------------

#Region "イベント"

    ''' <summary>発送予定入力データ</summary>
    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnSubmit.Click

        ' The new instance is replaced at once by the service's current entry, and that fetched
        ' data drives every check below.
        Dim EntTrx As New T070DpcPlnTrxHer.T070DpcPlnTrxData

        EntTrx = service.GetTemplateData()

        ' The fetched data is handed to this view before any check runs, so it happens even when
        ' the save is rejected further down.
        Me.Ucl420107H02P01V01_Value_031.SetView(EntTrx)

        ' ReplaceNullValueAsString turns Nothing into an empty string, so Nothing or "" lets the
        ' save continue. Any other value, e.g. "X", shows E0742019061 and stops.
        If Core.ReplaceNullValueAsString(EntTrx.Head.syuyaku_kanri_no, String.Empty).Equals(String.Empty) = False Then

            MessageBox.Show( _
                  MessageManger.GetMessage("E0742019061"), _
                  "エラー", _
                  MessageBoxButtons.OK, _
                  MessageBoxIcon.Error)

            Exit Sub

        End If
        ' When CheckGroup returns False, this method leaves without showing any message of its
        ' own.
        If Me.CheckGroup() = False Then
            Exit Sub
        End If

        'チェック

        '対象者が書留・お問い合わせ番号付き郵便の場合、書留区分を書留・お問い合わせ番号付き郵便
        If tsuiseki_no_torikomi_flg.Equals("1") Then
            ' This combination is rejected only when tsuiseki_no_torikomi_flg is "1". Focus goes
            ' to the kakitome radio so the user can change the choice that caused the error.
            With Me.Ucl420107H02P01V01_Value_02_011
                '対象者が書留・お問い合わせ番号付き郵便の場合、書留区分を書留・お問い合わせ番号付き郵便
                If .rdoYubin_sbt1.Checked = True AndAlso .rdoKakitome_security_sbt2.Checked = True Then
                    MessageBox.Show( _
                                  "書留・お問い合わせ番号付きゆうメールは登録できません。", _
                                  "エラー", _
                                  MessageBoxButtons.OK, _
                                  MessageBoxIcon.Error)
                    .rdoKakitome_security_sbt2.Focus()
                    Exit Sub
                End If
            End With
        End If

        ' rdoYubin_sbt5 is rejected whatever tsuiseki_no_torikomi_flg holds.
        With Me.Ucl420107H02P01V01_Value_02_011
            '窓口ゆうメールとの組合せの場合エラーとする
            If .rdoYubin_sbt5.Checked = True Then
                MessageBox.Show( _
                              MessageManger.GetMessage("E0742019109"), _
                              "エラー", _
                              MessageBoxButtons.OK, _
                              MessageBoxIcon.Error)
                .rdoYubin_sbt5.Focus()
                Exit Sub
            End If
        End With

        ' A False result moves focus to the delivery zip box and stops, with no message from this
        ' method.
        If BaseEntryForm.IsAvailableTodokeAddress(EntTrx) = False Then
            Me.Ucl420107H02P01V01_Value_04_011.txtTodoke_kokyaku_zip.Focus()
            Exit Sub
        End If
        ' 指定場所隊ダイレクト購入のチェック
        service.ShiteibasyoCheck()

        ' This runs after service.ShiteibasyoCheck. With the checkbox ticked, an empty first
        ' choice stops the save with E0742019009, filled with the field label.
        If Me.Ucl420107H02P01V01_Value_08_011.chkShiteibasyo_Flg.Checked = True Then
            If Me.Ucl420107H02P01V01_Value_08_011.cmbShiteibasyo_kibou1.SelectedValue = "" Then
                MessageBox.Show( _
                  MessageManger.GetMessage("E0742019009", New String() {"指定場所ダイレクトの第1希望"}), _
                  "エラー", _
                  MessageBoxButtons.OK, _
                  MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        ' The next two checks apply only when the entry's yubin_sbt is "9".
        If EntTrx.Head.yubin_sbt = "9" Then
            ' And (not AndAlso) evaluates both sides, so size_kbn is trimmed even when the
            ' checkbox is ticked. Example: unticked and size_kbn "99 " trims to "99", which shows
            ' E0742019120 and returns.
            If Not Me.Ucl420107H02P01V01_Value_08_011.chkShiteibasyo_Flg.Checked And EntTrx.Head.size_kbn.Trim() = "99" Then
                MessageBox.Show( _
                                MessageManger.GetMessage("E0742019120"), _
                                "エラー", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
                Return
            End If

            '商品名が設定されていない場合は、確認メッセージを返す
            Dim aryBoolVal As New Boolean
            ' aryBoolVal ends up True only when the product name holds something other than
            ' whitespace.
            aryBoolVal = False

            Dim msg As DialogResult

            If Me.Ucl420107H02P01V01_Value_07_011.txtShohin_nm.Text.Trim = String.Empty Then
                aryBoolVal = False
            Else
                aryBoolVal = True
            End If

            If aryBoolVal = False Then
                ' Yes continues with the save and No aborts. The question is asked only in the
                ' yubin_sbt "9" branch.
                msg = MessageBox.Show( _
                                MessageManger.GetMessage("I0742010052"), _
                                "情報", _
                                MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Information)

                If msg = DialogResult.No Then
                    Exit Sub
                End If

            End If

        End If

        ' The charge calculation runs only after every check has passed, and before the
        ' confirmation text, the lock and the save.
        Me.CalculateUnchin()

        Dim msgStr As String = String.Empty
        ' This test uses the untrimmed text, unlike the trimmed test above. A name of only spaces
        ' therefore goes to the product lookup branch. A ProcessMode other than 1 or 2 leaves
        ' msgStr empty.
        If Me.Ucl420107H02P01V01_Value_07_011.txtShohin_nm.Text = "" Then

            Select Case Me.ProcessMode

                ' 新規
                Case 1
                    msgStr = MessageManger.GetMessage("I0742010009", New String() {"発送予定入力データ"})

                ' 更新
                Case 2
                    msgStr = MessageManger.GetMessage("I0742010010", New String() {"発送予定入力データ"})

            End Select

        Else

            Dim tbl As DataTable

            ' A name with no matching product gives I0742010207 in both modes. A match gives the
            ' same insert or update text as an empty name.
            tbl = T070PdtMst.GetShohinDataFromName(Me.Ucl420107H02P01V01_Value_07_011.txtShohin_nm.Text)

            If tbl.Rows.Count <= 0 Then

                Select Case Me.ProcessMode

                    ' 新規
                    Case 1
                        msgStr = MessageManger.GetMessage("I0742010207")

                    ' 更新
                    Case 2
                        msgStr = MessageManger.GetMessage("I0742010207")

                End Select

            Else

                Select Case Me.ProcessMode

                    ' 新規
                    Case 1
                        msgStr = MessageManger.GetMessage("I0742010009", New String() {"発送予定入力データ"})

                        ' 更新
                    Case 2
                        msgStr = MessageManger.GetMessage("I0742010010", New String() {"発送予定入力データ"})

                End Select

            End If

        End If

        '監視メッセージが登録、更新、コピーなら警告を発生させる
        If SubKanshiMsgForm.ExecuteExists Then
            '同じ端末が操作中のため、この操作を無視

            MessageBox.Show( _
                          MessageManger.GetMessage("E0742019093"), _
                          "エラー", _
                          MessageBoxButtons.OK, _
                          MessageBoxIcon.Error)
            ' The flag is already set, meaning a save is still running. Leaving here touches
            ' neither the flag nor the lock, because the Try has not started.
            Exit Sub
        End If

        'Lock処理に成功したら、監視メッセージが表示されるので直前にフラグを立てる
        SubKanshiMsgForm.ExecuteExists = True
        '自動グループデータ(row_no:1)の追加・更新
        Try
            '更新時は更新対象データをロック
            If ProcessMode = 2 Then
                ' ExecuteExists was set just before the Try. Every exit from here on, including
                ' this lock-failure Exit Sub and any exception, passes through Finally, which
                ' clears it and unlocks.
                Dim strErr As String = String.Empty
                Dim ret As Boolean
                ' Only update mode takes a lock, passing the same kanri_no as both bounds. A False
                ' result shows the returned strErr and aborts.
                ret = T070XclCtl.LockRec("420107H02P01V01", "02", "2", EntTrx.Head.kanri_no, EntTrx.Head.kanri_no, strErr)
                If ret = False Then
                    MessageBox.Show(strErr, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If

            Dim doProc As Boolean = False

            ' When AllowConfirmMsg is off, the save proceeds without asking. Otherwise OK saves
            ' and Cancel falls through to Finally with nothing saved.
            If SystemContext.AllowConfirmMsg Then
                Select Case Me.ProcessMode
                    Case 1
                        doProc = MessageBox.Show(msgStr, "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK
                    Case 2
                        doProc = MessageBox.Show(msgStr, "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK
                End Select
            Else
                doProc = True
            End If


            If doProc Then

                Dim ret As Boolean = False

                '印字予定ラジオを取得
                Dim printno As String = GetString(Me.Ucl420107H02P01V01_Value_02_011.cmbPrint_no.SelectedValue).Trim

                Select Case Me.ProcessMode
                    Case 1
                        ' Auto-print runs only when the insert succeeded, service.IsAutoPrint is
                        ' set and printno is not empty. Otherwise a successful insert shows
                        ' I0742010013. A failed insert shows nothing here.
                        ret = service.InsertData
                        If ret = True AndAlso service.IsAutoPrint AndAlso Not printno.Equals(String.Empty) Then ' 自動印字有り
                            AutoPrint("420107H02P01V01_prt", StartMode._Auto) ' 自動印字
                        ElseIf ret = True Then ' 自動印字無し
                            MessageBox.Show( _
                                MessageManger.GetMessage("I0742010013", New String() {"発送予定入力データ"}), _
                                "情報", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                        End If
                    Case 2
                        ' In this handler an update never auto-prints. It only reports success.
                        ret = service.UpdateData
                        If ret = True Then
                            MessageBox.Show( _
                                   MessageManger.GetMessage("I0742010013", New String() {"発送予定入力データ"}), _
                                   "情報", _
                                   MessageBoxButtons.OK, _
                                   MessageBoxIcon.Information)

                        End If
                End Select

                If ret = True Then

                    'ログインモードの場合
                    If Me.btnSubmit.Parameter = GetString(ButtonParameter.Login) Then
                        If Me.ProcessMode = 1 Then
                            '新規追加モードの場合
                            service.InitFlg = True
                            MyBase.ClearControlsValue()
                            service.InitFlg = False

                            '表示項目前処理
                            service.ClearLoginView()

                            '初期表示
                            fnc.SetControlStatus(Me.ProcessMode)
                            Me.NowGroup = 1
                            Call fnc.SetGroupStatus(NowGroup)
                            service.ClearHeadData(Me)

                            'テンプレートコンボボックスの中身を再設定する
                            Dim tbl As DataTable = T070DTplpcPlnTrxHer.GetTemplateList("2", "02")
                            ' The template list is re-read and rebound. A default template is
                            ' chosen only when the list has rows.
                            cmbTemplate.DataSource = tbl

                            If tbl.Rows.Count > 0 Then
                                service.InitializeDefaultTemplateNo(Me.cmbTemplate, "02", String.Empty)
                            End If

                            '初期フォーカス設定
                            Me.ScrollToControl(Me.Ucl420107H02P01V01_Value_011)

                            Dim msgid As String = String.Empty
                            ' msgid starts empty. The default detail data and the date focus are
                            ' applied only if this call leaves a non-empty value in it.
                            service.InitializeDefaultTemplateNo(Me.cmbTemplate, "02", msgid)
                            If String.IsNullOrEmpty(msgid) = False Then
                                '当日日付の場合
                                SetDefaultDetailData()
                                Me.Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.SetFocus()
                            End If

                        End If

                    End If

                    ' 締めて入力を終了するボタンの場合
                    If Me.btnSubmit.Parameter = GetString(ButtonParameter.LoginAndClose) Then
                        ' This check is separate from the Login check, so a successful save with
                        ' LoginAndClose closes the form, in either mode.
                        Me.Close()
                    End If

                End If

            End If
        Catch ex As Exception
            Throw ex
        Finally
            ' Finally runs on every path out of the Try, so the flag is always cleared. UnLockRec
            ' is called even in insert mode, where no lock was taken. An unlock failure shows
            ' strErr but does not throw.
            SubKanshiMsgForm.ExecuteExists = False
            '処理後は必ずデータロック解除
            Dim strErr As String = String.Empty
            Dim ret As Boolean
            ret = T070XclCtl.UnLockRec("420107H02P01V01", "02", strErr)
            If ret = False Then
                MessageBox.Show(strErr, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Sub

    ''' <summary>連続確定ボタン押下</summary>
    Private Sub btnContinuous_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinuous.Click

        ' The steps up to the address check are the same as in btnSubmit_Click, in the same order.
        Dim EntTrx As New T070DpcPlnTrxHer.T070DpcPlnTrxData

        EntTrx = service.GetTemplateData()

        Me.Ucl420107H02P01V01_Value_031.SetView(EntTrx)

        If Core.ReplaceNullValueAsString(EntTrx.Head.syuyaku_kanri_no, String.Empty).Equals(String.Empty) = False Then

            MessageBox.Show( _
                  MessageManger.GetMessage("E0742019061"), _
                  "エラー", _
                  MessageBoxButtons.OK, _
                  MessageBoxIcon.Error)

            Exit Sub

        End If

        If Me.CheckGroup() = False Then
            Exit Sub
        End If

        'チェック
        '対象者が書留・お問い合わせ番号付き郵便の場合、書留区分を書留・お問い合わせ番号付き郵便
        If tsuiseki_no_torikomi_flg.Equals("1") Then
            With Me.Ucl420107H02P01V01_Value_02_011
                '対象者が書留・お問い合わせ番号付き郵便の場合、書留区分を書留・お問い合わせ番号付き郵便
                If .rdoYubin_sbt1.Checked = True AndAlso .rdoKakitome_security_sbt2.Checked = True Then
                    MessageBox.Show( _
                                  "書留・お問い合わせ番号付きゆうメールは登録できません。", _
                                  "エラー", _
                                  MessageBoxButtons.OK, _
                                  MessageBoxIcon.Error)
                    .rdoKakitome_security_sbt2.Focus()
                    Exit Sub
                End If
            End With
        End If

        With Me.Ucl420107H02P01V01_Value_02_011
            '窓口ゆうメールとの組合せの場合エラーとする
            If .rdoYubin_sbt5.Checked = True Then
                MessageBox.Show( _
                              MessageManger.GetMessage("E0742019109"), _
                              "エラー", _
                              MessageBoxButtons.OK, _
                              MessageBoxIcon.Error)
                .rdoYubin_sbt5.Focus()
                Exit Sub
            End If
        End With

        If BaseEntryForm.IsAvailableTodokeAddress(EntTrx) = False Then
            Me.Ucl420107H02P01V01_Value_04_011.txtTodoke_kokyaku_zip.Focus()
            Exit Sub
        End If

        ' Here the confirmation text is built before ShiteibasyoCheck and the yubin_sbt checks,
        ' the reverse of btnSubmit_Click. The text depends only on the product name and
        ' ProcessMode.
        Dim MsgStr As String = String.Empty
        If Me.Ucl420107H02P01V01_Value_07_011.txtShohin_nm.Text = "" Then

            Select Case Me.ProcessMode

                ' 新規
                Case 1
                    MsgStr = MessageManger.GetMessage("I0742010009", New String() {"発送予定入力データ"})

                ' 更新
                Case 2
                    MsgStr = MessageManger.GetMessage("I0742010010", New String() {"発送予定入力データ"})

            End Select

        Else

            Dim tbl As DataTable

            tbl = T070PdtMst.GetShohinDataFromName(Me.Ucl420107H02P01V01_Value_07_011.txtShohin_nm.Text)

            If tbl.Rows.Count <= 0 Then

                Select Case Me.ProcessMode

                    ' 新規
                    Case 1
                        MsgStr = MessageManger.GetMessage("I0742010207")

                    ' 更新
                    Case 2
                        MsgStr = MessageManger.GetMessage("I0742010207")

                End Select

            Else

                Select Case Me.ProcessMode

                    ' 新規
                    Case 1
                        MsgStr = MessageManger.GetMessage("I0742010009", New String() {"発送予定入力データ"})

                    ' 更新
                    Case 2
                        MsgStr = MessageManger.GetMessage("I0742010010", New String() {"発送予定入力データ"})

                End Select

            End If


        End If

        ' 指定場所隊ダイレクト購入のチェック
        service.ShiteibasyoCheck()

        If Me.Ucl420107H02P01V01_Value_08_011.chkShiteibasyo_Flg.Checked = True Then
            If Me.Ucl420107H02P01V01_Value_08_011.cmbShiteibasyo_kibou1.SelectedValue = "" Then
                MessageBox.Show( _
                  MessageManger.GetMessage("E0742019009", New String() {"指定場所ダイレクトの第1希望"}), _
                  "エラー", _
                  MessageBoxButtons.OK, _
                  MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        If EntTrx.Head.yubin_sbt = "9" Then
            If Not Me.Ucl420107H02P01V01_Value_08_011.chkShiteibasyo_Flg.Checked And EntTrx.Head.size_kbn.Trim() = "99" Then
                MessageBox.Show( _
                                MessageManger.GetMessage("E0742019120"), _
                                "エラー", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
                Return
            End If

            '商品名が設定されていない場合は、確認メッセージを返す
            Dim aryBoolVal As New Boolean
            aryBoolVal = False

            Dim msg As DialogResult

            If Me.Ucl420107H02P01V01_Value_07_011.txtShohin_nm.Text.Trim = String.Empty Then
                aryBoolVal = False
            Else
                aryBoolVal = True
            End If

            If aryBoolVal = False Then
                msg = MessageBox.Show( _
                                MessageManger.GetMessage("I0742010052"), _
                                "情報", _
                                MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Information)

                If msg = DialogResult.No Then
                    Exit Sub
                End If

            End If

        End If

        Me.CalculateUnchin()

        ' Both are declared outside the Try so they stay in scope across the whole save block.
        Dim boolVal As Boolean
        Dim ret As Boolean

        '監視メッセージが登録、更新、コピーなら警告を発生させる
        If SubKanshiMsgForm.ExecuteExists Then
            '同じ端末が操作中のため、この操作を無視

            MessageBox.Show( _
                          MessageManger.GetMessage("E0742019093"), _
                          "エラー", _
                          MessageBoxButtons.OK, _
                          MessageBoxIcon.Error)
            Exit Sub
        End If

        'Lock処理に成功したら、監視メッセージが表示されるので直前にフラグを立てる
        SubKanshiMsgForm.ExecuteExists = True
        '自動グループデータ(row_no:1)の追加・更新
        Try
            '更新時は更新対象データをロック
            If ProcessMode = 2 Then
                Dim strErr As String = String.Empty
                Dim ret1 As Boolean
                ' This is the same single-record lock as in btnSubmit_Click. ret1 keeps the outer
                ' ret free for the save result.
                ret1 = T070XclCtl.LockRec("420107H02P01V01", "02", "2", EntTrx.Head.kanri_no, EntTrx.Head.kanri_no, strErr)
                If ret1 = False Then
                    MessageBox.Show(strErr, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If

            boolVal = False

            If SystemContext.AllowConfirmMsg Then
                Select Case Me.ProcessMode
                    Case 1
                        boolVal = MessageBox.Show(MsgStr, "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK
                    Case 2
                        boolVal = MessageBox.Show(MsgStr, "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK
                End Select
            Else
                boolVal = True
            End If

            If boolVal = True Then

                ret = False

                '印字予定ラジオを取得
                Dim printno As String = GetString(Me.Ucl420107H02P01V01_Value_02_011.cmbPrint_no.SelectedValue).Trim

                Select Case Me.ProcessMode

                    Case 1

                        ' Unlike btnSubmit_Click, printing and messages are decided after the
                        ' save, from the mode and the button's Parameter.
                        ret = service.InsertData

                    Case 2

                        ret = service.UpdateData

                End Select

                If ret = True Then

                    If Me.ProcessMode = 1 Then
                        ' Continuous prints or reports, then clears the continuous view for
                        ' another entry. ContinuousAndNext reports, moves on and switches to
                        ' update mode. Any other parameter only sets the focus below.
                        If Me.btnContinuous.Parameter = GetString(ButtonParameter.Continuous) Then
                            '連続確定の場合
                            If service.IsAutoPrint AndAlso Not printno.Equals(String.Empty) Then ' 自動印字有り
                                AutoPrint("420107H02P01V01_prt", StartMode._Auto) ' 自動印字
                            Else ' 自動印字無し
                                MessageBox.Show( _
                                             MessageManger.GetMessage("I0742010013", New String() {"発送予定入力データ"}), _
                                             "情報", _
                                             MessageBoxButtons.OK, _
                                             MessageBoxIcon.Information)
                            End If


                            service.ClearContinuousView()
                        ElseIf Me.btnContinuous.Parameter = GetString(ButtonParameter.ContinuousAndNext) Then

                            MessageBox.Show( _
                                       MessageManger.GetMessage("I0742010013", New String() {"発送予定入力データ"}), _
                                       "情報", _
                                       MessageBoxButtons.OK, _
                                       MessageBoxIcon.Information)
                            ' btnNext_Click is called directly with Nothing for sender and e. It
                            ' runs while ProcessMode is still 1, and the switch to 2 follows it.
                            btnNext_Click(Nothing, Nothing)
                            Me.ProcessMode = 2

                        End If

                        '更新モードの場合
                    ElseIf Me.ProcessMode = 2 Then

                        '次の頁
                        Dim LastPage As Integer = EntTemplate.SelectDataCnt(SystemContext.MachineId)
                        ' SelectDataCnt gives the page count for this machine, so NowPage + 1 =
                        ' LastPage means the last page. Example: NowPage 2 with a count of 3
                        ' finishes the batch and returns to insert mode. NowPage 1 reports and
                        ' moves on.
                        If NowPage + 1 = LastPage Then
                            ' And and AndAlso share precedence and are read left to right.
                            ' Auto-print needs all three of: the form's default mode is insert,
                            ' IsAutoPrint is set, and printno is not empty.
                            If ProcessModeDefault = 1 And service.IsAutoPrint AndAlso Not printno.Equals(String.Empty) Then ' 自動印字有り
                                AutoPrint("420107H02P01V01_prt", StartMode._Auto) ' 自動印字
                            Else ' 自動印字無し
                                MessageBox.Show( _
                                             MessageManger.GetMessage("I0742010013", New String() {"発送予定入力データ"}), _
                                             "情報", _
                                             MessageBoxButtons.OK, _
                                             MessageBoxIcon.Information)
                            End If

                            ' The extra I0742010050 notice appears only when rdoYubin_sbt1 is
                            ' checked and YuuMailKikakugaiFlag is "1".
                            If (Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt1.Checked AndAlso YuuMailKikakugaiFlag = "1") Then
                                Dim msgid = MessageManger.GetMessage("I0742010050")

                                MessageBox.Show( _
                                                msgid, _
                                                "情報", _
                                                MessageBoxButtons.OK, _
                                                MessageBoxIcon.Information, _
                                                MessageBoxDefaultButton.Button1)

                            End If

                            ' The form returns to insert mode. The first template is selected if
                            ' none is, the header and continuous view are cleared, the login
                            ' button is reset and the page counter goes back to 0.
                            Me.ProcessMode = 1
                            If Me.cmbTemplate.Items.Count > 0 Then
                                If Me.cmbTemplate.SelectedIndex = -1 Then
                                    Me.cmbTemplate.SelectedIndex = 0
                                End If

                            End If
                            service.ClearHeadData(Me)
                            service.ClearContinuousView()
                            fnc.SetLoginButtonDefault()
                            Me.NowPage = 0
                        Else

                            MessageBox.Show( _
                                       MessageManger.GetMessage("I0742010013", New String() {"発送予定入力データ"}), _
                                       "情報", _
                                       MessageBoxButtons.OK, _
                                       MessageBoxIcon.Information)
                            ' On any page before the last, the success message is followed by a
                            ' direct jump to the next page.
                            btnNext_Click(Nothing, Nothing)

                        End If
                    End If

                    '初期フォーカス設定
                    Me.Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.SetFocus()

                End If


            End If
            ' Both stored customer keys are cleared whenever the Try body runs to its end, saved
            ' or cancelled. A lock-failure exit or an exception skips this.
            LastTodoke_kokyaku_key_cd = String.Empty
            LastGoirai_kokyaku_key_cd = String.Empty

        Catch ex As Exception
            Throw ex
        Finally
            ' This is the same unconditional cleanup as in btnSubmit_Click: clear the flag and
            ' unlock, even after an insert.
            SubKanshiMsgForm.ExecuteExists = False
            '処理後は必ずデータロック解除
            Dim strErr As String = String.Empty
            Dim ret1 As Boolean
            ret1 = T070XclCtl.UnLockRec("420107H02P01V01", "02", strErr)
            If ret1 = False Then
                MessageBox.Show(strErr, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Sub

    ''' <summary>閉じるボタン押下</summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' The form closes with no check for unsaved input in this handler.
        Me.Close()

    End Sub

#End Region

End Class
