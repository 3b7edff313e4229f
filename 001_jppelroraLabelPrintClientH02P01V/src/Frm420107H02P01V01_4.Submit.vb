' Handles the Submit and Continuous buttons of a shipping-plan entry form, plus a Cancel button
' that closes it. Both save handlers run the same checks in turn: the template data from the
' service, the group checks, the mail-type rules, the address check, the designated-place rules
' and the non-standard-size rules. They then recalculate charges, build a confirmation message and
' save through service.InsertData or service.UpdateData, depending on ProcessMode (1 inserts, 2
' updates). A shared ExecuteExists flag on SubKanshiMsgForm blocks a second save while one is
' running. The record lock taken in update mode is released in a Finally block on every exit from
' the save section.
Imports Byd.Connection

Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Exceptions
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility.MessageManger
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

Partial Public Class Frm420107H02P01V01_4
    Inherits BaseEntryForm
    Implements IEntryForm

    ''' <summary>
    ''' Validates and saves the current entry, then resets or closes the form according to
    ''' btnSubmit.Parameter. Any failed check shows a message or moves focus, then returns before
    ''' the re-entry guard is set and before any save or lock happens.
    ''' </summary>
    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click

        Dim _ent As T070DpcPlnTrxHer.T070DpcPlnTrxData
        _ent = New T070DpcPlnTrxHer.T070DpcPlnTrxData
        '↓↓2014/07/14 ADD BEGIN
        _ent = service.GetTemplateData()
        '↑↑2014/07/14 ADD END
        Ucl420107H02P01V01_Value_031.SetView(_ent)

        ' ReplaceNullValueAsString maps a null syuyaku_kanri_no to empty, so only a real non-empty
        ' value blocks the save.
        If Not ReplaceNullValueAsString(_ent.Head.syuyaku_kanri_no, String.Empty).Equals(String.Empty) Then
            MessageBox.Show(MessageManger.GetMessage("E0742019061"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'physical/logical error check 
        If Not Me.CheckGroup() Then
            Exit Sub
        End If

        ' The registered-mail check applies only when tsuiseki_no_torikomi_flg is exactly "1".
        ' rdoYubin_sbt1 together with rdoKakitome_security_sbt2 is then refused, and focus moves
        ' to the option that must change.
        If (tsuiseki_no_torikomi_flg.Equals("1")) Then
            With Ucl420107H02P01V01_Value_02_031
                If .rdoYubin_sbt1.Checked AndAlso _
                   .rdoKakitome_security_sbt2.Checked Then

                    MessageBox.Show("書留・お問い合わせ番号付きゆうメールは登録できません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    .rdoKakitome_security_sbt2.Focus()
                    Exit Sub
                End If
            End With
        End If

        '配送指定期間外の発送予定日
        With Ucl420107H02P01V01_Value_02_031
            ' rdoYubin_sbt5 being checked always blocks the save, whatever the other settings.
            If .rdoYubin_sbt5.Checked Then

                MessageBox.Show(MessageManger.GetMessage("E0742019109"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                .rdoYubin_sbt5.Focus()
                Exit Sub
            End If
        End With
        '++ 住所簿用 2013.10.054 S ADD
        'テンプレート反映時チェック
        If BaseEntryForm.IsAvailableTodokeAddress(_ent) = False Then
            ' No message box is shown here. The handler only moves focus to the delivery zip field
            ' and stops.
            Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.Focus()
            Exit Sub
        End If
        '++ 住所簿用 2013.10.054 E ADD

        service.ShiteibasyoCheck()
        '指定場所ダイレクトの場合に第一希望が入力されていない場合エラー
        If Ucl420107H02P01V01_Value_08_021.chkShiteibasyo_Flg.Checked = True Then
            ' The first designated-place choice is required only while chkShiteibasyo_Flg is
            ' ticked. With the box unticked, this check is skipped entirely.
            If Ucl420107H02P01V01_Value_08_021.cmbShiteibasyo_kibou1.SelectedValue = "" Then
                Dim _msg As String = MessageManger.GetMessage("E0742019009", "指定場所ダイレクトの第1希望")
                MessageBox.Show(_msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        '定形外発送可の判定
        If _ent.Head.yubin_sbt = "9" Then
            ' For yubin_sbt "9", a trimmed size_kbn of "99" is refused unless the designated-place
            ' box is ticked. For example, with the box unticked and size_kbn "99 ", the trim gives
            ' "99" and the save stops.
            If Ucl420107H02P01V01_Value_08_021.chkShiteibasyo_Flg.Checked = False And _ent.Head.size_kbn.Trim = "99" Then
                Dim _msg As String = MessageManger.GetMessage("E0742019120")
                MessageBox.Show(_msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            Dim reg_flag As Boolean = False
            If Ucl420107H02P01V01_Value_07_031.txtShohin_nm.Text.Trim() = String.Empty Then
                reg_flag = False
            Else
                reg_flag = True
            End If
            ' A blank or whitespace-only product name on a yubin_sbt "9" entry is not an error.
            ' The user is asked Yes/No, and only No cancels the save.
            If reg_flag = False Then
                Dim result1 As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010052"), "情報", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                If result1 = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If
        End If

        '料金の再計算
        CalculateUnchin()

        ' Msg_shinki becomes the text of the final confirmation dialog. If ProcessMode is neither
        ' 1 nor 2, it stays empty.
        Dim Msg_shinki As String = String.Empty
        '""の場合Mstに存在しない場合の処理へ
        If Ucl420107H02P01V01_Value_07_031.txtShohin_nm.Text = "" Then
            Select Case ProcessMode
                Case 1
                    Msg_shinki = MessageManger.GetMessage("I0742010009", "発送予定入力データ")
                Case 2
                    Msg_shinki = MessageManger.GetMessage("I0742010010", "発送予定入力データ")
            End Select
        Else
            'Lbl_shohin_nmからMstの存在確認
            With Ucl420107H02P01V01_Value_07_031
                Dim Sho_tbl As DataTable = T070PdtMst.GetShohinDataFromName(.txtShohin_nm.Text)
                ' With no product-master row for the name, both modes show the same message,
                ' I0742010207. With a match, the message depends on the mode, as in the blank-name
                ' case.
                If Sho_tbl.Rows.Count <= 0 Then
                    '商品情報テーブル（新規)
                    Select Case ProcessMode
                        Case 1
                            Msg_shinki = MessageManger.GetMessage("I0742010207")
                        Case 2
                            Msg_shinki = MessageManger.GetMessage("I0742010207")
                    End Select
                Else
                    '2014/02/17 商品情報テーブル（新規)の追加
                    Select Case ProcessMode
                        Case 1
                            Msg_shinki = MessageManger.GetMessage("I0742010009", "発送予定入力データ")
                        Case 2
                            Msg_shinki = MessageManger.GetMessage("I0742010010", "発送予定入力データ")
                    End Select
                End If
            End With
        End If

        '2012/08/10 notes#2831対応 チェック追加
        If SubKanshiMsgForm.ExecuteExists Then
            ' ExecuteExists is a shared flag on SubKanshiMsgForm. If it is already set, another
            ' save is in progress, so this one is refused before taking a lock.
            Dim _msg As String = MessageManger.GetMessage("E0742019093")
            MessageBox.Show(_msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The flag is set before entering Try, so the Finally block clears it on every exit path
        ' below, including the early Exit Sub after a lock failure.
        SubKanshiMsgForm.ExecuteExists = True
        Try
            '2012/08/10 notes#2831対応 排他処理追加

            If ProcessMode = 2 Then
                Dim msgFromLock As String = String.Empty
                ' Only update mode locks the record, passing kanri_no as both key arguments. New
                ' entries have no existing record to lock.
                Dim lock_ret As Boolean = T070XclCtl.LockRec("420107H02P01V01", "04", "2", _ent.Head.kanri_no, _ent.Head.kanri_no, msgFromLock)
                If Not lock_ret Then
                    '排他に失敗した場合はエラーメッセージ
                    MessageBox.Show(msgFromLock, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' Exiting here still runs the Finally block, so the flag is cleared and
                    ' UnLockRec is called even though the lock was not obtained.
                    Exit Sub
                End If
            End If

            Dim DoContinue As Boolean = False
            ' When AllowConfirmMsg returns False, the OK/Cancel dialog is skipped and the save
            ' proceeds as if OK had been pressed.
            If SystemContext.AllowConfirmMsg() Then

                Select Case ProcessMode
                    Case 1
                        DoContinue = MessageBox.Show(Msg_shinki, "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK
                    Case 2
                        DoContinue = MessageBox.Show(Msg_shinki, "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK
                End Select
            Else
                DoContinue = True
            End If
            If DoContinue Then

                Dim insert_result As Boolean = False
                ' An empty print selection, after trimming, disables auto printing even when
                ' service.IsAutoPrint is True.
                Dim auto_print_flag As String = DBHelper.GetString(Ucl420107H02P01V01_Value_02_031.cmbPrint_no.SelectedValue).Trim

                Select Case ProcessMode
                    Case 1
                        ' In insert mode, a successful insert either starts auto printing or shows
                        ' the completion message, never both. A failed insert shows nothing here.
                        insert_result = service.InsertData()

                        'Insertに成功していれば自動発行を実行
                        If insert_result AndAlso _
                            service.IsAutoPrint AndAlso _
                            (Not auto_print_flag.Equals(String.Empty)) Then
                            AutoPrint("420107H02P01V01_prt", Z02I01V01.StartMode.Normal)
                        ElseIf insert_result Then
                            Dim MsgStr As String = MessageManger.GetMessage("I0742010013", "発送予定入力データ")
                            MessageBox.Show(MsgStr, "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                    Case 2
                        ' In update mode there is no auto print. Success only shows the completion
                        ' message.
                        insert_result = service.UpdateData()
                        If insert_result Then
                            'メッセージ内容に変数を含む。
                            Dim MsgStr As String = MessageManger.GetMessage("I0742010013", "発送予定入力データ")
                            MessageBox.Show(MsgStr, "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                End Select

                If insert_result Then
                    ' The full reset below runs only for the Login parameter in insert mode. In
                    ' update mode with Login, the form keeps its contents after saving.
                    If btnSubmit.Parameter = DBHelper.GetString(ButtonParameter.Login) Then
                        '新規モードの場合、ログインはクリアを行う
                        If ProcessMode = 1 Then
                            '全体のクリア
                            service.InitFlg = True
                            ' InitFlg is True only while ClearControlsValue runs, and is reset
                            ' immediately afterwards, before the login view is cleared and control
                            ' states are reapplied.
                            MyBase.ClearControlsValue()
                            service.InitFlg = False
                            service.ClearLoginView()
                            fnc.SetControlStatus(ProcessMode)

                            If ProcessMode = 2 Then
                                BtnModeChange.Enabled = False                                     '8.メニュー＞モード変更ボタン (ID: N0103)
                            End If

                            'ログインの場合の処理
                            NowGroup = 1
                            '選択したタブを元に選択不可のタブを非表示にする
                            fnc.SetGroupStatus(NowGroup)

                            ' After clearing the header, the template list is re-read and rebound
                            ' to cmbTemplate, so the combo reflects the current templates for the
                            ' next entry.
                            service.ClearHeadData(Me)
                            'テンプレート再検索
                            Dim template_list As DataTable = T070DTplpcPlnTrxHer.GetTemplateList("2", "04")
                            cmbTemplate.DataSource = template_list
                            '初期データの取得
                            If template_list.Rows.Count > 0 Then
                                ' The default template is initialised only when the re-read list
                                ' has at least one row.
                                service.InitializeDefaultTemplateNo(cmbTemplate, "04", String.Empty)
                            End If
                            ScrollToControl(Ucl420107H02P01V01_Value_01_021)
                            'テンプレートデフォルト値の取得
                            Dim defTemplateNo As String = String.Empty
                            ' SetDefaultDetailData and the focus move run only when defTemplateNo
                            ' is non-empty after InitializeDefaultTemplateNo.
                            service.InitializeDefaultTemplateNo(cmbTemplate, "04", defTemplateNo)
                            If Not String.IsNullOrEmpty(defTemplateNo) Then
                                SetDefaultDetailData()
                                Ucl420107H02P01V01_Value_01_021.txtHaisoyoteidd_ymd.SetFocus()
                            End If
                        End If
                    End If

                    ' LoginAndClose closes the form after any successful save, in either mode. The
                    ' Finally block still runs as the handler leaves.
                    If btnSubmit.Parameter = DBHelper.GetString(ButtonParameter.LoginAndClose) Then
                        Me.Close()
                    End If
                Else
                    'Insertに失敗している場合
                    Return
                End If
            End If
        Catch ex As Exception
            ' The exception is rethrown to the caller. The Finally block below still clears the
            ' flag and releases the lock first.
            Throw ex
        Finally
            ' Runs on every exit from the Try, including early exits and exceptions. It calls
            ' UnLockRec in both modes, although only update mode took a lock.
            SubKanshiMsgForm.ExecuteExists = False

            '2012/08/10 notes#2831対応 排他解除
            Dim msgFromUnlock As String = String.Empty
            Dim unlock_ret As Boolean = T070XclCtl.UnLockRec("420107H02P01V01", "04", msgFromUnlock)
            If Not unlock_ret Then
                '排他解除に失敗した場合はエラーメッセージ
                MessageBox.Show(msgFromUnlock, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Saves the entry for continuous input. The checks are the same as btnSubmit_Click, except
    ''' that the confirmation message is built before the designated-place and size checks. After
    ''' saving, the form moves to the next page or clears for another entry instead of resetting or
    ''' closing.
    ''' </summary>
    Private Sub btnContinuous_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinuous.Click

        Dim _ent As T070DpcPlnTrxHer.T070DpcPlnTrxData
        _ent = New T070DpcPlnTrxHer.T070DpcPlnTrxData
        '↓↓2014/07/14 ADD BEGIN
        _ent = service.GetTemplateData()
        '↑↑2014/07/14 ADD END
        Ucl420107H02P01V01_Value_031.SetView(_ent)

        ' Same rule as in btnSubmit_Click: a non-empty syuyaku_kanri_no, after mapping null to
        ' empty, stops the save.
        If Not ReplaceNullValueAsString(_ent.Head.syuyaku_kanri_no, String.Empty).Equals(String.Empty) Then
            MessageBox.Show(MessageManger.GetMessage("E0742019061"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'physical/logical error check 
        If Not Me.CheckGroup() Then
            Exit Sub
        End If

        If (tsuiseki_no_torikomi_flg.Equals("1")) Then
            With Ucl420107H02P01V01_Value_02_031
                If .rdoYubin_sbt1.Checked AndAlso _
                   .rdoKakitome_security_sbt2.Checked Then

                    MessageBox.Show("書留・お問い合わせ番号付きゆうメールは登録できません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    .rdoKakitome_security_sbt2.Focus()
                    Exit Sub
                End If
            End With
        End If

        '配送指定期間外の発送予定日
        With Ucl420107H02P01V01_Value_02_031
            If .rdoYubin_sbt5.Checked Then

                MessageBox.Show(MessageManger.GetMessage("E0742019109"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                .rdoYubin_sbt5.Focus()
                Exit Sub
            End If
        End With
        '++ 住所簿用 2013.10.054 S ADD
        'テンプレート反映時チェック
        If BaseEntryForm.IsAvailableTodokeAddress(_ent) = False Then
            Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.Focus()
            Exit Sub
        End If
        '++ 住所簿用 2013.10.054 E ADD
        Dim Msg_shinki As String = String.Empty
        '""の場合Mstに存在しない場合の処理へ
        If Ucl420107H02P01V01_Value_07_031.txtShohin_nm.Text = "" Then
            ' The confirmation text is chosen here, earlier than in btnSubmit_Click. A later check
            ' can still cancel the save after this product-master lookup has run.
            Select Case ProcessMode
                Case 1
                    Msg_shinki = MessageManger.GetMessage("I0742010009", "発送予定入力データ")
                Case 2
                    Msg_shinki = MessageManger.GetMessage("I0742010010", "発送予定入力データ")
            End Select
        Else
            'Lbl_shohin_nmからMstの存在確認
            With Ucl420107H02P01V01_Value_07_031
                Dim Sho_tbl As DataTable = T070PdtMst.GetShohinDataFromName(.txtShohin_nm.Text)
                If Sho_tbl.Rows.Count <= 0 Then
                    '商品情報テーブル（新規)
                    Select Case ProcessMode
                        Case 1
                            Msg_shinki = MessageManger.GetMessage("I0742010207")
                        Case 2
                            Msg_shinki = MessageManger.GetMessage("I0742010207")
                    End Select
                Else
                    '2014/02/17 商品情報テーブル（新規)の追加
                    Select Case ProcessMode
                        Case 1
                            Msg_shinki = MessageManger.GetMessage("I0742010009", "発送予定入力データ")
                        Case 2
                            Msg_shinki = MessageManger.GetMessage("I0742010010", "発送予定入力データ")
                    End Select
                End If
            End With
        End If

        service.ShiteibasyoCheck()
        '指定場所ダイレクトの場合に第一希望が入力されていない場合エラー
        If Ucl420107H02P01V01_Value_08_021.chkShiteibasyo_Flg.Checked = True Then
            If Ucl420107H02P01V01_Value_08_021.cmbShiteibasyo_kibou1.SelectedValue = "" Then
                Dim _msg As String = MessageManger.GetMessage("E0742019009", "指定場所ダイレクトの第1希望")
                MessageBox.Show(_msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        '定形外発送可の判定
        If _ent.Head.yubin_sbt = "9" Then
            ' Same rule as in btnSubmit_Click: yubin_sbt "9" with size_kbn "99" needs the
            ' designated-place box ticked.
            If Ucl420107H02P01V01_Value_08_021.chkShiteibasyo_Flg.Checked = False And _ent.Head.size_kbn.Trim = "99" Then
                Dim _msg As String = MessageManger.GetMessage("E0742019120")
                MessageBox.Show(_msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            Dim reg_flag As Boolean = False
            If Ucl420107H02P01V01_Value_07_031.txtShohin_nm.Text.Trim() = String.Empty Then
                reg_flag = False
            Else
                reg_flag = True
            End If
            If reg_flag = False Then
                Dim result1 As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010052"), "情報", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                If result1 = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If
        End If

        '料金の再計算
        CalculateUnchin()

        '2012/08/10 notes#2831対応
        If SubKanshiMsgForm.ExecuteExists Then
            ' Same re-entry guard as btnSubmit_Click. Both handlers share the single ExecuteExists
            ' flag, so neither can start while the other is saving.
            Dim _msg As String = MessageManger.GetMessage("E0742019093")
            MessageBox.Show(_msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        SubKanshiMsgForm.ExecuteExists = True
        Try
            '2012/08/10 notes#2831対応 排他処理追加

            If ProcessMode = 2 Then
                Dim msgFromLock As String = String.Empty
                ' Only update mode locks the record, with the same arguments as btnSubmit_Click.
                ' The Finally block releases it.
                Dim lock_ret As Boolean = T070XclCtl.LockRec("420107H02P01V01", "04", "2", _ent.Head.kanri_no, _ent.Head.kanri_no, msgFromLock)
                If Not lock_ret Then
                    '排他に失敗した場合はエラーメッセージ
                    MessageBox.Show(msgFromLock, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If

            Dim DoContinue As Boolean = False
            If SystemContext.AllowConfirmMsg() Then

                Select Case ProcessMode
                    Case 1
                        DoContinue = MessageBox.Show(Msg_shinki, "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK
                    Case 2
                        DoContinue = MessageBox.Show(Msg_shinki, "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK
                End Select
            Else
                DoContinue = True
            End If
            If DoContinue Then

                Dim insert_result As Boolean = False
                Dim auto_print_flag As String = DBHelper.GetString(Ucl420107H02P01V01_Value_02_031.cmbPrint_no.SelectedValue).Trim

                Select Case ProcessMode
                    Case 1
                        ' Unlike btnSubmit_Click, the insert and update calls only record success
                        ' here. All messages and printing are decided by mode in the block below.
                        insert_result = service.InsertData()

                    Case 2
                        insert_result = service.UpdateData()

                End Select

                ' A failed save skips every follow-up action. Control falls through to clearing
                ' the last customer keys and the Finally block.
                If insert_result Then
                    Select Case ProcessMode
                        Case 1
                            'ほかのデータも入力したい
                            If btnContinuous.Parameter = DBHelper.GetString(ButtonParameter.Continuous) Then
                                'Insertに成功していれば自動発行を実行
                                If service.IsAutoPrint AndAlso _
                                    (Not auto_print_flag.Equals(String.Empty)) Then
                                    ' With the Continuous parameter, a successful insert either
                                    ' auto prints or shows the completion message. Either way,
                                    ' ClearContinuousView then prepares the form for the next
                                    ' entry.
                                    AutoPrint("420107H02P01V01_prt", Z02I01V01.StartMode.Normal)
                                Else
                                    Dim MsgStr As String = MessageManger.GetMessage("I0742010013", "発送予定入力データ")
                                    MessageBox.Show(MsgStr, "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If

                                service.ClearContinuousView()
                                '2014/07/08 Mod Start
                                '連続モードかつEnterキー押下時の動作として、
                                '次画面も移行するよう変更
                            ElseIf btnContinuous.Parameter = DBHelper.GetString(ButtonParameter.ContinuousAndNext) Then
                                ' ContinuousAndNext always shows the completion message and never
                                ' auto prints. btnNext_Click runs while ProcessMode is still 1,
                                ' and only afterwards is the mode switched to 2.
                                Dim MsgStr As String = MessageManger.GetMessage("I0742010013", "発送予定入力データ")
                                MessageBox.Show(MsgStr, "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                '状態遷移して次画面情報を表示する
                                btnNext_Click(Nothing, Nothing)
                                'Continueモードから作成となるようコードを調整する
                                ProcessMode = 2
                                '2014/07/08 Mod End
                            End If

                        Case 2
                            ' This branch is taken when the current page is the last one in the
                            ' template data for this machine. For example, with 3 rows and NowPage
                            ' = 2, 2 + 1 = 3 matches, so the form returns to insert mode. With
                            ' NowPage = 1, it moves on to the next page instead.
                            If EntTemplate.SelectDataCnt(SystemContext.MachineId) = NowPage + 1 Then
                                '印刷
                                '2013.11.08 BEGIN----------
                                '連続モードだけでなく新規モードも次へ進めるように変更
                                If ProcessModeDefault = 1 And service.IsAutoPrint AndAlso _
                                    (Not auto_print_flag.Equals(String.Empty)) Then
                                    '2013.11.08 END------------- 
                                    'Insertに成功していれば自動発行を実行

                                    AutoPrint("420107H02P01V01_prt", Z02I01V01.StartMode.Normal)
                                Else
                                    ' Auto printing here also requires ProcessModeDefault = 1. And
                                    ' binds tighter than AndAlso, so all three conditions must
                                    ' hold, otherwise the completion message is shown.
                                    Dim MsgStr As String = MessageManger.GetMessage("I0742010013", "発送予定入力データ")
                                    MessageBox.Show(MsgStr, "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If

                                '2013/12/30 ゆうメールの規格外の警告処理追加
                                If Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt1.Checked = True _
                                    AndAlso YuuMailKikakugaiFlag = "1" Then

                                    ' This extra notice appears only on the last page, when
                                    ' rdoYubin_sbt1 is checked and YuuMailKikakugaiFlag is "1". It
                                    ' follows the print or completion step.
                                    Dim _sMsg As String
                                    Dim sMsgTitle As String
                                    _sMsg = MessageManger.GetMessage("I0742010050")
                                    sMsgTitle = "情報"
                                    MessageBox.Show(_sMsg, sMsgTitle, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                                End If

                                '新規モードに変更
                                ProcessMode = 1
                                'コンボボックスの１番目のテンプレートによる
                                If cmbTemplate.Items.Count > 0 Then
                                    ' If the combo has items but nothing is selected, the first
                                    ' template is selected before the header is cleared. An empty
                                    ' combo is left as it is.
                                    If cmbTemplate.SelectedIndex = -1 Then
                                        cmbTemplate.SelectedIndex = 0
                                    End If
                                End If
                                ' Header, continuous view and login button are reset, and NowPage
                                ' goes back to 0, so the next save starts again from the first
                                ' page.
                                service.ClearHeadData(Me)
                                service.ClearContinuousView()
                                'ログインボタンのデフォルト化
                                fnc.SetLoginButtonDefault()
                                '前の画面情報を表示（連続登録データ数と前画面のデータ数が一致するため）
                                NowPage = 0
                            Else
                                'メッセージ内容に変数を含む。
                                Dim MsgStr As String = MessageManger.GetMessage("I0742010013", "発送予定入力データ")
                                ' Not the last page yet, so after the message, btnNext_Click loads
                                ' the next page while the form stays in update mode.
                                MessageBox.Show(MsgStr, "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                '状態遷移して次画面情報を表示する
                                btnNext_Click(Nothing, Nothing)
                            End If
                    End Select
                    ' Focus returns to the scheduled shipping date after any successful save,
                    ' whatever branch ran above.
                    Ucl420107H02P01V01_Value_01_021.txtHaisoyoteidd_ymd.SetFocus()
                End If
            End If
            ' The last delivery and requester customer keys are cleared whenever the Try block
            ' reaches this point, including after a cancelled confirmation or a failed save. A
            ' lock failure exits earlier and skips this.
            LastTodoke_kokyaku_key_cd = String.Empty
            LastGoirai_kokyaku_key_cd = String.Empty
            ' Return still runs the Finally block, which clears the flag and releases the lock.
            Return
        Catch e1 As Exception
            Throw e1
        Finally
            ' Same cleanup as in btnSubmit_Click: the guard flag is cleared and UnLockRec is
            ' called on every exit, whether or not a lock was taken.
            SubKanshiMsgForm.ExecuteExists = False

            '2012/08/10 notes#2831対応 排他解除
            Dim msgFromUnlock As String = String.Empty
            Dim unlock_ret As Boolean = T070XclCtl.UnLockRec("420107H02P01V01", "04", msgFromUnlock)
            If Not unlock_ret Then
                '排他解除に失敗した場合はエラーメッセージ
                MessageBox.Show(msgFromUnlock, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        ' Closes the form without saving and without touching the guard flag or the record lock.
        Me.Close()
    End Sub

End Class
