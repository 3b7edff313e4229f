' Runs an entry screen for shipment schedule input data in either entry or modify mode, and
' submits it. InitializeForm resets the controls and sets header and group state. In modify mode
' it loads the current page's data; otherwise it loads template data and may apply a default
' template. Only after that does it attach the radio, checkbox and button handlers, which pass
' changes on to the shared service object. btnSubmit_Click validates the form, recalculates the
' freight, asks for confirmation and inserts or updates through the service. It then resets or
' closes the form according to the button's Parameter. Around the write it uses
' SubKanshiMsgForm.ExecuteExists as a shared busy flag, and in modify mode a record lock that is
' released in Finally.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Const.CommonConst
Imports Byd.Connection


Partial Public Class Frm420107H02P01V01_6
    Inherits BaseEntryForm

    Implements IEntryForm

    ''' <summary>
    ''' Order matters: the base form is initialised and its values cleared before the header is set
    ''' up and data is loaded, so loaded values are not wiped by a later clear.
    ''' </summary>
    Protected Overrides Sub InitializeForm()

        Call MyBase.InitializeForm()

        Call MyBase.ClearControlsValue()
        Call service.ClearView()

        Call fnc.SetControlStatus(MyBase.ProcessMode)
        Call fnc.SetLoginButtonDefault()
        Call service.SetHeadData()

        ' Modify mode starts at group 2 and does not call SetGroupStatus; only the entry path
        ' applies group 1's enable state here.
        If MyBase.ProcessMode = ProcessModeConst.Modify_Mode Then
            MyBase.NowGroup = 2
        Else
            MyBase.NowGroup = 1
            Call fnc.SetGroupStatus(MyBase.NowGroup)
        End If

        ' In modify mode the existing record is shown, and the template combo with its set and
        ' clear buttons is disabled, so no template can be applied over the loaded values.
        If ProcessMode = ProcessModeConst.Modify_Mode Then
            btnClear.Enabled = False
            Call service.SetPageData(fnc, MyBase.NowPage, "1")


            Me.cmbTemplate.Enabled = False
            Me.BtnTplSet.Enabled = False
            Me.BtnTplClr.Enabled = False

            Call Ucl420107H02P01V01_Value_151.SetView()
            ' Called directly with Nothing arguments so the damage amount field's enabled state
            ' matches the loaded security selection; the CheckedChanged handlers that normally do
            ' this are attached further down.
            Call SettxtSongaiyosyo_amn_Enabled(Nothing, Nothing)

            Me.Ucl420107H02P01V01_Value_101.cmbMoto_commember_id.Focus()


        Else
            ' The new instance is discarded at once; GetTemplateData's return value is what gets
            ' displayed.
            Dim obj As New T070DpcPlnTrxHer.T070DpcPlnTrxData
            obj = service.GetTemplateData()
            Me.Ucl420107H02P01V01_Value_031.SetView(obj)
            If Me.cmbTemplate.Items.Count > 0 Then
                cmbTemplate.SelectedIndex = 0
            End If
            'デフォルトテンプレートがあれば選択して適用する（テンプレート選択のチェックと同じ処理）
            Dim defaultTemplateNo As String = String.Empty
            ' When this call leaves defaultTemplateNo non-empty, CheckItem runs on cmbTemplate
            ' just as a user selection would, applying that template.
            service.InitializeDefaultTemplateNo(Me.cmbTemplate, "06", defaultTemplateNo)
            If Not String.IsNullOrEmpty(defaultTemplateNo) Then CheckItem(cmbTemplate)

        End If

        '郵便物種別
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt1.CheckedChanged, AddressOf Me.RadioCheckChanged
        ' Handlers are attached only after the data load above, so values set programmatically
        ' during load fire none of them. Each mail type radio ends up with three handlers, run in
        ' the order attached: RadioCheckChanged, RadioYubinChanged, ChkZipChanged.
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt2.CheckedChanged, AddressOf Me.RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt3.CheckedChanged, AddressOf Me.RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt5.CheckedChanged, AddressOf Me.RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt6.CheckedChanged, AddressOf Me.RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt7.CheckedChanged, AddressOf Me.RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt8.CheckedChanged, AddressOf Me.RadioCheckChanged
        '代引き
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoDaibiki_sbt0.CheckedChanged, AddressOf Me.RadioCheckChanged
        ' Each cash-on-delivery radio runs RadioCheckChanged first and then
        ' RadioMotochakuCheckChanged.
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoDaibiki_sbt1.CheckedChanged, AddressOf Me.RadioCheckChanged
        '書留セキュリティー
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt0.CheckedChanged, AddressOf Me.RadioCheckChanged
        ' Each registered-security radio runs RadioCheckChanged first and then
        ' SettxtSongaiyosyo_amn_Enabled.
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt1.CheckedChanged, AddressOf Me.RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt2.CheckedChanged, AddressOf Me.RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt3.CheckedChanged, AddressOf Me.RadioCheckChanged

        '配達指定
        AddHandler Ucl420107H02P01V01_Value_08_021.chkHaitatsushitei_sbt.CheckedChanged, AddressOf Me.RadioCheckChanged
        ' 商品データ取得
        AddHandler Ucl420107H02P01V01_Value_151.btnSetshohin_cd.Click, AddressOf Me.btnSetshohin_cd_Click
        ' お届け先グループ取得
        AddHandler Ucl420107H02P01V01_Value_141.btnTodoke_group_cd.Click, AddressOf Me.btnTodoke_group_cd_Click
        ' お届け先顧客取得
        AddHandler Ucl420107H02P01V01_Value_041.btnTodoke_kokyaku.Click, AddressOf Me.btnTodoke_kokyaku_Click
        ' Both customer lookup buttons read the same cmbSaki_com_member_id selection to scope the
        ' customer search.
        AddHandler Ucl420107H02P01V01_Value_05_031.btnGoirai_kokyaku.Click, AddressOf Me.btnGoirai_kokyaku_Click

        AddHandler Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt0.CheckedChanged, AddressOf Me.SettxtSongaiyosyo_amn_Enabled
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt1.CheckedChanged, AddressOf Me.SettxtSongaiyosyo_amn_Enabled
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt2.CheckedChanged, AddressOf Me.SettxtSongaiyosyo_amn_Enabled
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt3.CheckedChanged, AddressOf Me.SettxtSongaiyosyo_amn_Enabled

        AddHandler Ucl420107H02P01V01_Value_02_031.rdoDaibiki_sbt0.CheckedChanged, AddressOf Me.RadioMotochakuCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoDaibiki_sbt1.CheckedChanged, AddressOf Me.RadioMotochakuCheckChanged
        '郵便物種別クリック時制御判定
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt1.CheckedChanged, AddressOf Me.RadioYubinChanged
        ' RadioYubinChanged is attached after RadioCheckChanged, so service.YubinCheck sees
        ' whatever state RadioCheckChanged has already set.
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt2.CheckedChanged, AddressOf Me.RadioYubinChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt3.CheckedChanged, AddressOf Me.RadioYubinChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt5.CheckedChanged, AddressOf Me.RadioYubinChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt6.CheckedChanged, AddressOf Me.RadioYubinChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt7.CheckedChanged, AddressOf Me.RadioYubinChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt8.CheckedChanged, AddressOf Me.RadioYubinChanged
        '差出年月日チェック()
        checkSoutatsuDate()

        AddHandler Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.TextChanged, AddressOf Me.ChkZipChanged
        ' The zip check reruns when the recipient zip text changes, when any mail type radio
        ' changes, and when the delivery designation checkbox changes.
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt1.CheckedChanged, AddressOf Me.ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt2.CheckedChanged, AddressOf Me.ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt3.CheckedChanged, AddressOf Me.ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt5.CheckedChanged, AddressOf Me.ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt6.CheckedChanged, AddressOf Me.ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt7.CheckedChanged, AddressOf Me.ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt8.CheckedChanged, AddressOf Me.ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_08_021.chkHaitatsushitei_sbt.CheckedChanged, AddressOf Me.ChkZipChanged

        ' InitFlg is left False once setup ends; btnSubmit_Click sets it True only around its own
        ' ClearControlsValue call.
        service.InitFlg = False

    End Sub

#Region "IEntryForm 実装"
    ''' <summary>
    ''' Has an event handler signature; fetches data from the service and fills the print number
    ''' combo from it. The New instance is replaced by the service's return value.
    ''' </summary>
    Public Sub SetPrintNoControl(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim objData As New T070DpcPlnTrxHer.T070DpcPlnTrxData
        objData = service.GetDataForPrintNo()
        service.SetPrintNoControl(objData, Ucl420107H02P01V01_Value_02_031.cmbPrint_no)
    End Sub

#End Region


    ''' <summary>
    ''' On OK the chosen product code and name are copied in and the weight section is reset;
    ''' SetView on the product control runs whether or not the dialog was confirmed.
    ''' </summary>
    Private Sub btnSetshohin_cd_Click(ByVal sender As Object, ByVal e As EventArgs)

        'サブウィンドウ表示
        Using subform As New SubNameSelForm(SubNameSelForm.DIALOG_TYPE.SHOHIN)
        'サブウィンドウから戻った時
        With Ucl420107H02P01V01_Value_151
            If subform.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                .txtSetshohin_cd.Text = subform.RecodeData.code
                .lblSetshohin_nm.Text = subform.RecodeData.name
                '重量情報のクリア処理
                Call Ucl420107H02P01V01_Value_07_031.SetView(False)
                Call Ucl420107H02P01V01_Value_07_031.ClearView()
            End If
            Call .SetView()
        End With
        End Using

    End Sub


    ''' <summary>
    ''' Choosing a delivery group disables the recipient customer controls and warns that freight
    ''' cannot be calculated while a group code is entered; Cancel changes nothing.
    ''' </summary>
    Private Sub btnTodoke_group_cd_Click(ByVal sender As Object, ByVal e As EventArgs)

        With Ucl420107H02P01V01_Value_141
            Using subform As New SubNameSelForm(SubNameSelForm.DIALOG_TYPE.TODOKESAKI_GROUP)
            If subform.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                .txtTodoke_group_cd.Text = subform.RecodeData.code
                .lblTodoke_group_nm.Text = subform.RecodeData.name
                Me.Ucl420107H02P01V01_Value_041.SetControls(False)
                System.Windows.Forms.MessageBox.Show("お届け先グループコード入力時は運賃計算できません。", "確認", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            End If
            End Using
        End With

    End Sub


    '------------------------------------------------
    ' ボタン押下時処理
    '------------------------------------------------
    'お届け先顧客コード
    Private Sub btnTodoke_kokyaku_Click(ByVal sender As Object, ByVal e As EventArgs)


        'サブウィンドウ表示
        Dim subform As New SubCliMstForm("2")

        '顧客リスト検索用IDセット
        Dim com_pc_id As String = DBHelper.GetString(Ucl420107H02P01V01_Value_11_011.cmbSaki_com_member_id.SelectedValue)
        ' SelectedValue is expected to be comma separated, e.g. "A,B,C" gives member id A, PC id B
        ' and login user id C. An empty value leaves the dialog unscoped, and fewer than three
        ' parts raises IndexOutOfRangeException.
        If Not com_pc_id.Equals(String.Empty) Then
            Dim ids As String() = com_pc_id.Split(","c)
            subform.saki_com_member_id = ids(0)
            subform.saki_com_pc_id = ids(1)
            subform.saki_login_user_id = ids(2)
        End If

        Dim productRow As T070CliMst.ProductRow = Nothing
        ' showSubDialog fills productRow when it returns OK; only then are the customer data and
        ' articles 1 and 2 applied.
        If subform.showSubDialog(productRow) = System.Windows.Forms.DialogResult.OK Then
            'サブウィンドウから戻った時
            Ucl420107H02P01V01_Value_041.SetKokyakuData(productRow)
            'キー項目に自動でFocusをセットする 2014/8/5 add start
            Me.service.SetKiji(productRow.kiji1, productRow.kiji2) '記事1,2の設定
            Dim control_drRow As DataRow
            control_drRow = T070SysControl.FindByPrimaryKey()
            If Not control_drRow Is Nothing Then
                ' field7 of the system control row picks the next focus: any value other than "1"
                ' goes to the requester key code field, "1" goes to the recipient phone. With no
                ' control row, focus is left where it is.
                If DBHelper.GetString(control_drRow.Item("field7")) <> "1" Then
                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_05_031.txtGoirai_kokyaku_key_cd, 1)
                Else
                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_tel, 2)
                End If
            End If
            'キー項目に自動でFocusをセットする 2014/8/5 add end
        End If

    End Sub

    'ご依頼者顧客コード
    Private Sub btnGoirai_kokyaku_Click(ByVal sender As Object, ByVal e As EventArgs)


        'サブウィンドウ表示
        Dim subform As New SubCliMstForm("1")

        '顧客リスト検索用IDセット
        Dim com_pc_id As String = DBHelper.GetString(Ucl420107H02P01V01_Value_11_011.cmbSaki_com_member_id.SelectedValue)
        ' Same id parsing and failure cases as the recipient lookup above.
        If Not com_pc_id.Equals(String.Empty) Then
            Dim ids As String() = com_pc_id.Split(","c)
            subform.saki_com_member_id = ids(0)
            subform.saki_com_pc_id = ids(1)
            subform.saki_login_user_id = ids(2)
        End If
        Dim productRow As T070CliMst.ProductRow = Nothing
        If subform.showSubDialog(productRow) = System.Windows.Forms.DialogResult.OK Then
            'サブウィンドウから戻った時
            Ucl420107H02P01V01_Value_05_031.SetKokyakuData(productRow)
            'キー項目に自動でFocusをセットする 2014/8/5 add start
            Me.service.SetKiji(productRow.kiji1, productRow.kiji2)
            Dim control_drRow As DataRow
            control_drRow = T070SysControl.FindByPrimaryKey()
            If Not control_drRow Is Nothing Then
                ' Same pattern as the recipient lookup, but keyed on field4: values other than "1"
                ' move focus to article 1, "1" moves it to the requester phone.
                If DBHelper.GetString(control_drRow.Item("field4")) <> "1" Then
                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_061.txtKiji1_nm, 1) '記事１
                Else
                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_05_031.txtGoirai_kokyaku_tel, 2)
                End If
            End If
            'キー項目に自動でFocusをセットする 2014/8/5 add end
        End If

    End Sub

    '代引きラジオボタン変更時イベント
    Private Sub RadioMotochakuCheckChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Runs after RadioCheckChanged for the cash-on-delivery radios.
        service.MotochakuCheck()
    End Sub

    '郵便物イベント
    Private Sub RadioYubinChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Attached to every mail type radio; CheckedChanged fires on both the radio being cleared
        ' and the one being set, so this can run twice per click.
        service.YubinCheck()
    End Sub

    '------------------------------------------------
    ' 登録ボタン押下時処理
    '------------------------------------------------
    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click

        ' The template data is reloaded and redisplayed before validating, so the checks below use
        ' the service's current data.
        Dim obj As New T070DpcPlnTrxHer.T070DpcPlnTrxData
        obj = service.GetTemplateData()
        Me.Ucl420107H02P01V01_Value_031.SetView(obj)
        ' A non-empty syuyaku_kanri_no blocks the submit; ReplaceNullValueAsString makes a null
        ' count as empty.
        If Not ReplaceNullValueAsString(obj.Head.syuyaku_kanri_no, String.Empty).Equals(String.Empty) Then
            'エラーメッセージ表示(E0742019061)
            System.Windows.Forms.MessageBox.Show(MessageManger.GetMessage("E0742019061"), "エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Exit Sub
        End If

        ' CheckGroup returning False stops the submit; its messages and focus are left to
        ' CheckGroup.
        If Not CheckGroup() Then
            Exit Sub
        End If

        With Ucl420107H02P01V01_Value_02_031
            ' Mail type 5 is rejected here even when other validation passed, and focus returns to
            ' that radio.
            If .rdoYubin_sbt5.Checked Then
                'E0742019109：ポストインは選択できないファンクションです。
                MessageBox.Show(MessageManger.GetMessage("E0742019109"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                .rdoYubin_sbt5.Focus()
                Exit Sub
            End If
        End With

        '運賃計算*************
        Call CalculateUnchin()

        Dim soushinYoteiMsg As String = String.Empty

        ' Chooses the confirmation text. An empty product name, or a name found in the product
        ' master, gives I0742010009 in entry mode and I0742010010 in modify mode. A name that
        ' matches no master row gives I0742010207 in either mode. Other modes leave the message
        ' empty.
        If Ucl420107H02P01V01_Value_07_031.txtShohin_nm.Text = "" Then
            Select Case ProcessMode
                Case ProcessModeConst.Entry_Mode
                    soushinYoteiMsg = MessageManger.GetMessage("I0742010009", _
                    "発送予定入力データ")
                Case ProcessModeConst.Modify_Mode
                    soushinYoteiMsg = MessageManger.GetMessage("I0742010010", _
                    "発送予定入力データ")
            End Select
        Else
            '商品マスタ取得
            Dim shohinDt As DataTable = T070PdtMst.GetShohinDataFromName(Ucl420107H02P01V01_Value_07_031.txtShohin_nm.Text)
            If shohinDt.Rows.Count <= 0 Then
                Select Case ProcessMode
                    Case ProcessModeConst.Entry_Mode
                        soushinYoteiMsg = MessageManger.GetMessage("I0742010207")
                    Case ProcessModeConst.Modify_Mode
                        soushinYoteiMsg = MessageManger.GetMessage("I0742010207")
                End Select
            Else
                Select Case ProcessMode
                    Case ProcessModeConst.Entry_Mode
                        soushinYoteiMsg = MessageManger.GetMessage("I0742010009" _
                            , "発送予定入力データ")
                    Case ProcessModeConst.Modify_Mode
                        soushinYoteiMsg = MessageManger.GetMessage("I0742010010" _
                            , "発送予定入力データ")

                End Select
            End If

        End If

        ': 入力パラメータ．処理中フラグ＝”1”ならば処理を終了する
        If SubKanshiMsgForm.ExecuteExists Then
            MessageBox.Show(MessageManger.GetMessage("E0742019093"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        SubKanshiMsgForm.ExecuteExists = True

        ' Every Exit Sub inside this Try still runs Finally, so a lock failure or a cancelled
        ' confirmation still clears the busy flag and calls UnLockRec.
        Try
            'データのロック状態をチェックする ver1.4 2013/7/10
            If ProcessMode = ProcessModeConst.Modify_Mode Then
                Dim message As String = String.Empty
                ' kanri_no is passed as both range bounds, so only this one record is locked. On
                ' failure the lock message is shown and nothing is written.
                Dim ret As Boolean = T070XclCtl.LockRec("420107H02P01V01", "06", "2", obj.Head.kanri_no, obj.Head.kanri_no, message)

                If Not ret Then
                    '対象データがロック中
                    System.Windows.Forms.MessageBox.Show(message, "エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If

            '発送予定情報へのデータ書き込み
            Dim result As Boolean = False
            Dim AgreeFlg As Boolean = False

            'メッセージ表示 2014/9/25 add start
            If Configuration.SystemContext.AllowConfirmMsg() Then
                Select Case ProcessMode
                    Case ProcessModeConst.Entry_Mode
                        AgreeFlg = (MessageBox.Show(soushinYoteiMsg, "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK)
                    Case ProcessModeConst.Modify_Mode
                        AgreeFlg = (MessageBox.Show(soushinYoteiMsg, "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK)
                End Select
            Else
                AgreeFlg = True
            End If
            If AgreeFlg Then
                ' Entry mode inserts and modify mode updates; any other mode leaves result False
                ' and skips the follow-up steps.
                Select Case ProcessMode
                    Case ProcessModeConst.Entry_Mode
                        result = service.InsertData()
                    Case ProcessModeConst.Modify_Mode
                        result = service.UpdateData()
                End Select
                If result Then

                    ' After a successful entry submitted with the Login parameter, the form resets
                    ' for the next record: values cleared with InitFlg True, login fields cleared,
                    ' header status reapplied, group 1 enabled and header data cleared.
                    If Me.btnSubmit.Parameter = DBHelper.GetString(BaseEntryForm.ButtonParameter.Login) AndAlso ProcessMode = ProcessModeConst.Entry_Mode Then

                        '画面クリア
                        service.InitFlg = True
                        MyBase.ClearControlsValue()
                        service.InitFlg = False

                        '業務利用者の項目をクリア
                        service.ClearLoginView()

                        'ヘッダ項目の制御
                        Call fnc.SetControlStatus(Me.ProcessMode)

                        '項目の活性制御
                        MyBase.NowGroup = 1
                        Call fnc.SetGroupStatus(MyBase.NowGroup)

                        'ヘッダのデータクリア (ProcessModeで判定)
                        Call service.ClearHeadData(Me)

                        '送り状ひな形の取得
                        Dim dt As DataTable = T070DTplpcPlnTrxHer.GetTemplateList("2", "06")

                        '送り状ひな形表示
                        Me.cmbTemplate.DataSource = dt
                        If dt.Rows.Count > 0 Then
                            cmbTemplate.SelectedIndex = 0
                        End If

                        Me.ScrollToControl(Ucl420107H02P01V01_Value_01_021)

                    End If

                    'ログインボタンの押下後修正モード時にフォームを閉じる
                    If Me.btnSubmit.Parameter = DBHelper.GetString(BaseEntryForm.ButtonParameter.LoginAndClose) Then
                        Me.Close()
                    End If

                End If
            End If
        Catch ex As Exception
            ' Exceptions propagate to the caller, but only after Finally has cleared the busy flag
            ' and released the lock.
            Throw ex
        Finally
            SubKanshiMsgForm.ExecuteExists = False
            'データのロックを解除する
            Dim message As String = String.Empty
            ' Unlocks by screen id and "06" in every mode, including entry mode and after a failed
            ' lock; a failed unlock only shows the message.
            Dim ret As Boolean = T070XclCtl.UnLockRec("420107H02P01V01", "06", message)
            If Not ret Then
                '対象データがロック中
                System.Windows.Forms.MessageBox.Show(message, "エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            End If
        End Try


    End Sub

End Class
