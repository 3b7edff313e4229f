' Sets up an entry form and wires its event handlers, then supplies the handlers that react to
' radio buttons, combo boxes and lookup buttons. InitializeForm clears the screen and sets control
' and group status from ProcessMode, then takes one of two paths. When ProcessMode is 2, it locks
' the template and detail-adding controls and fills a page through service.SetPageData. Otherwise
' it loads tmpData into the form, or builds template data from the screen, and passes tmpData to
' each section's SetInitData. It attaches the CheckedChanged, Click, Leave and
' SelectedIndexChanged handlers only after all values are set, so setup changes do not raise them;
' where a refresh is needed, it calls the handlers directly. The lookup handlers open a modal
' selection form, copy the chosen code, name or master row into the matching section on OK, and
' then adjust enabling or cursor position.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports Byd.Connection

Partial Public Class Frm420107H02P01V01_4
    Inherits BaseEntryForm
    Implements IEntryForm

#Region "基本処理オーバーライド"

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <remarks>フォーム初期処理</remarks>
    Protected Overrides Sub InitializeForm()
        ' Base initialisation runs first, so the clearing and status calls below act on controls
        ' the base form has already prepared.
        MyBase.InitializeForm()
        '画面クリア
        MyBase.ClearControlsValue()
        ' The service view is cleared before control status is set from ProcessMode, so the status
        ' calls start from an empty screen rather than from leftover values.
        service.ClearView()
        fnc.SetControlStatus(ProcessMode)     ' コントロールの状態設定
        fnc.SetLoginButtonDefault()           ' メニューのログインボタン設定

        ' Runs before NowGroup is chosen below, so head data is already in place when
        ' SetGroupStatus runs.
        service.SetHeadData()                 '入力・訂正・削除でのボタン状態設定

        '入力・訂正・削除共通処理　20100427
        If ProcessMode = 2 Then
            ' In mode 2 NowGroup is always 2, and SetGroupStatus is not called on this path; group
            ' status then stays as SetControlStatus and SetHeadData left it.
            NowGroup = 2
        Else
            '入力・訂正・削除（テンプレート取得）
            If T070DpcPlnTrxHer.isNothing(tmpData) Then
                ' With no template data the form starts in group 1; with tmpData it starts in
                ' group 2, the same group that mode 2 uses.
                NowGroup = 1
                fnc.SetGroupStatus(NowGroup)
            Else
                NowGroup = 2
                fnc.SetGroupStatus(NowGroup)
            End If
        End If

        '削除の場合　20100427
        If ProcessMode = 2 Then
            '明細の追加を行わせないようにする
            BtnModeChange.Enabled = False
        End If

        '追跡番号取込区分取得
        GetTsuisekiNoTorikomiFlg()

        ' Must come after GetTsuisekiNoTorikomiFlg, because the flag it fills decides below
        ' whether the postal-type radio buttons can be changed.
        If ProcessMode = 2 Then
            btnClear.Enabled = False
            ' Fills the page numbered by NowPage with the literal "1" as the last argument; the
            ' template controls are disabled right after, so a template cannot replace this data.
            service.SetPageData(fnc, NowPage, "1")
            cmbTemplate.Enabled = False
            '画面の値を編集
            BtnTplSet.Enabled = False
            ' SetView and the insurance-amount enabling run here directly, because the handlers
            ' that would normally refresh them are not attached until later in this method.
            BtnTplClr.Enabled = False
            Ucl420107H02P01V01_Value_151.SetView()
            ' Passing Nothing for sender and e works because the handler's result does not depend
            ' on its arguments here; the same call appears with Me and an empty EventArgs further
            ' down.
            SettxtSongaiyosyo_amn_Enabled(Nothing, Nothing)

            '追跡番号取込の場合　20101018
            If tsuiseki_no_torikomi_flg.Equals("1") Then
                ' When the flag is exactly "1", all fourteen postal, cash-on-delivery and
                ' registered-mail radio buttons are locked; any other value unlocks the same
                ' fourteen buttons. No other mode changes these buttons here.
                With Ucl420107H02P01V01_Value_02_031
                    .rdoYubin_sbt1.Enabled = False
                    .rdoYubin_sbt2.Enabled = False
                    .rdoYubin_sbt3.Enabled = False
                    .rdoYubin_sbt5.Enabled = False
                    .rdoYubin_sbt6.Enabled = False
                    .rdoYubin_sbt7.Enabled = False
                    .rdoYubin_sbt8.Enabled = False
                    .rdoYubin_sbt9.Enabled = False
                    .rdoDaibiki_sbt0.Enabled = False
                    .rdoDaibiki_sbt1.Enabled = False
                    .rdoKakitome_security_sbt0.Enabled = False
                    .rdoKakitome_security_sbt1.Enabled = False
                    .rdoKakitome_security_sbt2.Enabled = False
                    .rdoKakitome_security_sbt3.Enabled = False
                End With
            Else
                With Ucl420107H02P01V01_Value_02_031
                    .rdoYubin_sbt1.Enabled = True
                    .rdoYubin_sbt2.Enabled = True
                    .rdoYubin_sbt3.Enabled = True
                    .rdoYubin_sbt5.Enabled = True
                    .rdoYubin_sbt6.Enabled = True
                    .rdoYubin_sbt7.Enabled = True
                    .rdoYubin_sbt8.Enabled = True
                    .rdoYubin_sbt9.Enabled = True
                    .rdoDaibiki_sbt0.Enabled = True
                    .rdoDaibiki_sbt1.Enabled = True
                    .rdoKakitome_security_sbt0.Enabled = True
                    .rdoKakitome_security_sbt1.Enabled = True
                    .rdoKakitome_security_sbt2.Enabled = True
                    .rdoKakitome_security_sbt3.Enabled = True
                End With
            End If
            ' Focus goes to the order-number box only after every enabling change, so the cursor
            ' does not land on a control that is disabled afterwards.
            Ucl420107H02P01V01_Value_01_021.txtJyuchu_no.Focus()
        Else
            ' form_data is read later by the ruled-line SetView call in both branches, so it must
            ' hold either fresh template data from the screen or tmpData.
            Dim form_data As T070DpcPlnTrxHer.T070DpcPlnTrxData = New T070DpcPlnTrxHer.T070DpcPlnTrxData
            If T070DpcPlnTrxHer.isNothing(tmpData) Then
                ' With no template, the data comes from the current screen state through
                ' GetTemplateData, and the template-specific setup below is skipped.
                form_data = service.GetTemplateData()
            Else
                form_data = tmpData
                ' The template is written to the screen first, so the checks below
                ' (MotochakuCheck, YubinCheck and the rest) read the loaded values rather than
                ' blank fields.
                service.SetFormData(form_data)
                service.InsertMathItem(cmbTemplate)
                If ProcessMode = 1 Then
                    ' Only mode 1 clears the tracking number; other modes keep the value loaded
                    ' from the template.
                    Ucl420107H02P01V01_Value_01_021.txtTsuiseki_no.Text = ""
                End If

                ' The set-item view and insurance-amount enabling are refreshed by hand after
                ' loading, because their change handlers are not yet attached.
                Ucl420107H02P01V01_Value_151.SetView()
                SettxtSongaiyosyo_amn_Enabled(Nothing, Nothing)
                '元着チェック
                service.MotochakuCheck()
                '郵便種別チェック
                service.YubinCheck()

                ' These three calls run after the postal and cash-on-delivery checks, so they see
                ' the enabling those checks have already applied.
                service.SetSetShohin()     ' セットアイテムコード表示設定
                service.SetMailEnable()    ' DM便行追加設定
                service.SetPrintNoCheck()  ' 印刷　入力制御

                ' お届け先グループコードの状態により、出力側の入力可制御
                service.SetTodokeGroup()                '出力管理の入力制御

                '料金通知書送付・発行・局留チェック
                Ucl420107H02P01V01_Value_041.CheckKyokudome()

                ' じぶん宛てチェック
                service.SetLabelEnabled(Controls)

                ' 郵便種別がnullの場合一般小包にする
                If form_data.Head.yubin_sbt Is Nothing Then
                    ' Only a Nothing postal type is replaced with "2"; an empty string is left as
                    ' it is. The value must be set before SetPrintNoControl reads form_data on the
                    ' next step.
                    form_data.Head.yubin_sbt = "2"
                End If

                ' The print-number combo is set up from form_data after the postal-type default,
                ' so a template without a postal type still gets a print-number list.
                service.SetPrintNoControl(form_data, Ucl420107H02P01V01_Value_02_031.cmbPrint_no)
                ' Focus is placed last in the template branch, after all enabling changes,
                ' matching the mode 2 path above.
                Ucl420107H02P01V01_Value_01_021.txtJyuchu_no.Focus()
            End If

            ' Selects the first template when the list has any entries; with an empty list,
            ' nothing is selected and the combo stays unset.
            If cmbTemplate.Items.Count > 0 Then
                cmbTemplate.SelectedIndex = 0
            End If

            ' 横罫線の表示制御
            Ucl420107H02P01V01_Value_031.SetView(form_data)

            'テンプレート初期値設定
            Dim defaultTemplateNo As String = String.Empty
            ' defaultTemplateNo is read right after this call, so the call is expected to fill it;
            ' if it stays empty, the default detail data is not applied.
            service.InitializeDefaultTemplateNo(cmbTemplate, "04", defaultTemplateNo) '「04:国際小包郵便物発送依頼書」無条件で設定

            ' IsNullOrEmpty covers both a Nothing and an empty result, so only a real template
            ' number triggers SetDefaultDetailData.
            If Not String.IsNullOrEmpty(defaultTemplateNo) Then
                ' Default detail rows are applied before the per-section SetInitData calls, so
                ' values from tmpData can overwrite them.
                SetDefaultDetailData()
            End If

            ' 画面初期値設定
            '１．郵便料金
            If Ucl420107H02P01V01_Value_02_031.SetInitData(tmpData) Then
                ' Each section's SetInitData returns True when it changed something; this block
                ' then replays the affected handlers by hand, with Me and an empty EventArgs,
                ' because they are not attached yet.
                Dim cleargroup As New System.EventArgs
                RadioCheckChanged(Me, cleargroup)
                RadioMotochakuCheckChanged(Me, cleargroup)
                SettxtSongaiyosyo_amn_Enabled(Me, cleargroup)
            End If

            '出力管理テンプレート情報
            If Ucl420107H02P01V01_Value_041.SetInitData(tmpData) Then
                'お届け先グループコードに値が入っている || お届け先コードに値が入っている
                Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Text = String.Empty
                ' When the output-management section was filled, the delivery group code and its
                ' name are cleared and the fare controls are enabled. A group code and fare
                ' calculation are never left active together here.
                Ucl420107H02P01V01_Value_141.lblTodoke_group_nm.Text = String.Empty
                Ucl420107H02P01V01_Value_041.SetControls(True)
            End If

            '荷主
            Ucl420107H02P01V01_Value_05_031.SetInitData(tmpData)
            '料金
            Ucl420107H02P01V01_Value_061.SetInitData(tmpData)
            '料金記事欄
            Ucl420107H02P01V01_Value_161.SetInitData(tmpData)
            '品名
            Ucl420107H02P01V01_Value_07_031.SetInitData(tmpData)
            'セットアイテム
            Ucl420107H02P01V01_Value_151.SetInitData(tmpData)
            'お届け先グループコード
            If Ucl420107H02P01V01_Value_141.SetInitData(tmpData) Then
                '料金計算項目制御
                Ucl420107H02P01V01_Value_041.SetControls(False)
            End If
        End If

        '郵便種別に合わせたラベル表示
        Dim cleargr As New System.EventArgs
        ' Runs YubinCheck once for both paths so the address labels match the postal type. In the
        ' template path it already ran above, so it runs twice there.
        RadioYubinChanged(Me, cleargr)

        ' イベント追加
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt1.CheckedChanged, AddressOf RadioCheckChanged
        ' Handlers are attached only here, after all initial values are in place. Handlers on one
        ' event run in the order added, so a postal-type change runs RadioCheckChanged, then
        ' RadioYubinChanged, then ChkZipChanged.
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt2.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt3.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt5.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt6.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt7.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt8.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt9.CheckedChanged, AddressOf RadioCheckChanged

        ' The cash-on-delivery radios raise both RadioCheckChanged and, from the later
        ' registration, RadioMotochakuCheckChanged.
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoDaibiki_sbt0.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoDaibiki_sbt1.CheckedChanged, AddressOf RadioCheckChanged

        ' The registered-mail radios also get SettxtSongaiyosyo_amn_Enabled further down, which
        ' runs after RadioCheckChanged on each change.
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt0.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt1.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt2.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt3.CheckedChanged, AddressOf RadioCheckChanged

        ' 配達指定有
        AddHandler Ucl420107H02P01V01_Value_08_021.chkHaitatsushitei_sbt.CheckedChanged, AddressOf RadioCheckChanged

        ' セットアイテムコード
        AddHandler Ucl420107H02P01V01_Value_151.btnSetshohin_cd.Click, AddressOf btnSetshohin_cd_Click
        ' お届け先グループ
        AddHandler Ucl420107H02P01V01_Value_141.btnTodoke_group_cd.Click, AddressOf btnTodoke_group_cd_Click
        ' お届け先販売先コード
        ' 販売先マスタ呼び出し
        AddHandler Ucl420107H02P01V01_Value_041.btnTodoke_kokyaku.Click, AddressOf btnTodoke_kokyaku_Click
        ' 依頼主販売先コード
        ' 依頼主マスタ呼び出し
        AddHandler Ucl420107H02P01V01_Value_05_031.btnGoirai_kokyaku.Click, AddressOf btnGoirai_kokyaku_Click

        ' Insurance-amount enabling follows each registered-mail choice; this is the live form of
        ' the direct calls made during setup.
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt0.CheckedChanged, AddressOf SettxtSongaiyosyo_amn_Enabled
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt1.CheckedChanged, AddressOf SettxtSongaiyosyo_amn_Enabled
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt2.CheckedChanged, AddressOf SettxtSongaiyosyo_amn_Enabled
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt3.CheckedChanged, AddressOf SettxtSongaiyosyo_amn_Enabled

        ' 元着チェック
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoDaibiki_sbt0.CheckedChanged, AddressOf RadioMotochakuCheckChanged
        ' After RadioCheckChanged has refreshed the ruled lines, the cash-on-delivery change
        ' reruns MotochakuCheck.
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoDaibiki_sbt1.CheckedChanged, AddressOf RadioMotochakuCheckChanged

        ' ラベルの表示切り替え
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt1.CheckedChanged, AddressOf RadioYubinChanged
        ' Label switching is tied to the same eight postal-type radios as RadioCheckChanged and
        ' ChkZipChanged.
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt2.CheckedChanged, AddressOf RadioYubinChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt3.CheckedChanged, AddressOf RadioYubinChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt5.CheckedChanged, AddressOf RadioYubinChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt6.CheckedChanged, AddressOf RadioYubinChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt7.CheckedChanged, AddressOf RadioYubinChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt8.CheckedChanged, AddressOf RadioYubinChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt9.CheckedChanged, AddressOf RadioYubinChanged

        '品名
        AddHandler Ucl420107H02P01V01_Value_07_031.btnShohin_nm.Click, AddressOf btnShohin_nm_Click

        'お届け先グループコード
        AddHandler Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Leave, AddressOf Ucl420107H02P01V01_Value_14_txtTodoke_group_cd_Leave

        ' Runs between handler registrations, so any change it makes to the postal-code box or
        ' postal-type radios does not yet raise ChkZipChanged.
        checkSoutatsuDate()

        '郵便番号・料金
        AddHandler Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.TextChanged, AddressOf ChkZipChanged
        ' The zip check listens to the delivery postal code, every postal-type radio and the
        ' delivery-designation checkbox, so a change to any of them reruns it.
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt1.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt2.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt3.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt5.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt6.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt7.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt8.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt9.CheckedChanged, AddressOf ChkZipChanged
        ' The delivery-designation checkbox runs both RadioCheckChanged and ChkZipChanged.
        AddHandler Ucl420107H02P01V01_Value_08_021.chkHaitatsushitei_sbt.CheckedChanged, AddressOf ChkZipChanged

        '印刷ボタン更新時
        AddHandler Ucl420107H02P01V01_Value_02_031.cmbPrint_no.SelectedIndexChanged, AddressOf RadioPrintNoCheckChanged

        '保険金額
        AddHandler Ucl420107H02P01V01_Value_07_031.cmbAtsusa_kbn.SelectedIndexChanged, AddressOf cmbAtsusa_kbnChanged

        '指定場所
        AddHandler Ucl420107H02P01V01_Value_08_021.chkShiteibasyo_Flg.CheckedChanged, AddressOf chkShiteibasyo_FlgChanged

        '初期起動時 20111129
        service.ShiteibasyoCheck()

        '初期処理実行後変更
        service.InitFlg = False

        '国外においては船便は不可の為条件を書く必要あり
        If Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt5.Checked = True Then
            ' Handlers are attached by this point, so checking option 2 here raises
            ' RadioCheckChanged, RadioYubinChanged and ChkZipChanged for it, which refreshes the
            ' screen for the new postal type.
            Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt2.Checked = True
        End If
    End Sub


#End Region

#Region "画面項目変更によるイベント"

    ''' <summary>
    ''' ラジオボタン操作
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadioCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' sender and e are ignored, so the method can be called directly during setup. Each call
        ' rebuilds template data from the current screen, so the ruled lines always follow the
        ' latest input.
        Dim form_data As T070DpcPlnTrxHer.T070DpcPlnTrxData = New T070DpcPlnTrxHer.T070DpcPlnTrxData

        '横罫線の表示設定
        form_data = service.GetTemplateData
        ' The ruled-line section gets a fresh snapshot each time; no form data is kept between
        ' calls.
        Ucl420107H02P01V01_Value_031.SetView(form_data)
    End Sub

    ''' <summary>
    ''' 印刷ボタン更新時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub SetPrintNoControl(ByVal sender As Object, ByVal e As System.EventArgs)
        ' GetDataForPrintNo supplies the data here instead of GetTemplateData, then
        ' service.SetPrintNoControl rebuilds the print-number combo from it.
        Dim form_data As T070DpcPlnTrxHer.T070DpcPlnTrxData = New T070DpcPlnTrxHer.T070DpcPlnTrxData
        form_data = service.GetDataForPrintNo
        service.SetPrintNoControl(form_data, Ucl420107H02P01V01_Value_02_031.cmbPrint_no)
    End Sub

#End Region

#Region "名称サブ呼び出し"
    ''' <summary>
    ''' ボタン操作：セットアイテムコード呼び出し処理
    ''' </summary>
    ''' <param name="sender">イベント引数</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks>ボタン操作：セットアイテムコード呼び出し処理</remarks>
    Private Sub btnSetshohin_cd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The set-item dialog is modal. On OK its code and name are copied in, and the
        ' product-name section is hidden and cleared.
        Dim sub_form As New SubNameSelForm(SubNameSelForm.DIALOG_TYPE.SETSHOHIN)
        Dim dialog_result As System.Windows.Forms.DialogResult
        With Ucl420107H02P01V01_Value_151
            dialog_result = sub_form.ShowDialog()
            If dialog_result = System.Windows.Forms.DialogResult.OK Then
                .txtSetshohin_cd.Text = sub_form.RecodeData.code
                .lblSetshohin_nm.Text = sub_form.RecodeData.name
                'セットアイテムコードを含む品名制御
                Ucl420107H02P01V01_Value_07_031.SetView(False)
                ' Cleared after SetView(False), so a new set item leaves no old product-name
                ' values behind.
                Ucl420107H02P01V01_Value_07_031.ClearView()
            End If
            ' Runs whatever the dialog result, so Cancel still refreshes the set-item view.
            .SetView()
        End With
        ' Disposed only after RecodeData has been read, which the copy above needs.
        sub_form.Dispose()
    End Sub

    ''' <summary>
    ''' ボタン操作：お届け先グループコード呼び出し処理
    ''' </summary>
    ''' <param name="sender">イベント引数</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks>ボタン操作：お届け先グループコード呼び出し処理</remarks>
    Private Sub btnTodoke_group_cd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Choosing a group code on OK turns off the fare controls and shows a notice that fares
        ' cannot be calculated, the same rule InitializeForm applies when tmpData has a group
        ' code.
        Dim sub_form As New SubNameSelForm(SubNameSelForm.DIALOG_TYPE.TODOKEGROUP)
        Dim dialog_result As System.Windows.Forms.DialogResult
        With Ucl420107H02P01V01_Value_141
            dialog_result = sub_form.ShowDialog()
            If dialog_result = System.Windows.Forms.DialogResult.OK Then
                .txtTodoke_group_cd.Text = sub_form.RecodeData.code
                .lblTodoke_group_nm.Text = sub_form.RecodeData.name
                '出力管理の料金計算項目制限 20100315
                Ucl420107H02P01V01_Value_041.SetControls(False)
                MessageBox.Show("お届け先グループコード入力時は運賃計算できません。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End With
        sub_form.Dispose()
    End Sub

#End Region


#Region "マスタサブ呼び出し"

    ''' <summary>
    ''' ボタン操作：お届け先マスタ呼び出し処理
    ''' </summary>
    ''' <param name="sender">イベント引数</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks>ボタン操作：お届け先マスタ呼び出し処理</remarks>
    Private Sub btnTodoke_kokyaku_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' "2" opens the customer master for the delivery side; btnGoirai_kokyaku_Click passes "1"
        ' for the requester side.
        Dim sub_form As New SubCliMstForm("2")
        Dim clidata As T070CliMst.ProductRow = Nothing
        Dim dialog_result As System.Windows.Forms.DialogResult
        With Ucl420107H02P01V01_Value_041
            ' clidata starts as Nothing and is only read after an OK result, so the dialog is
            ' expected to fill it on OK.
            dialog_result = sub_form.showSubDialog(clidata)
            If dialog_result = System.Windows.Forms.DialogResult.OK Then
                .SetKokyakuData(clidata)
                ' The customer row's two note fields go to service.SetKiji right after the section
                ' is filled, so the notes follow the chosen customer.
                service.SetKiji(clidata.kiji1, clidata.kiji2)
                Dim drSysCon As DataRow
                ' If there is no system control row, the cursor is not moved at all.
                drSysCon = T070SysControl.FindByPrimaryKey
                If Not drSysCon Is Nothing Then
                    ' Any field7 value other than "1", including empty, sends the cursor to the
                    ' requester key code with 1; only "1" keeps it on the delivery phone with 2.
                    If DBHelper.GetString(drSysCon.Item("field7")) <> "1" Then
                        '出荷予定時間を含まない場合
                        ServiceBase.SetCursor(Ucl420107H02P01V01_Value_05_031.txtGoirai_kokyaku_key_cd, 1)
                    Else
                        '出荷予定時間を含む場合
                        ServiceBase.SetCursor(.txtTodoke_kokyaku_tel, 2)
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' ボタン操作：依頼主マスタ呼び出し処理
    ''' </summary>
    ''' <param name="sender">イベント引数</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks>ボタン操作：依頼主マスタ呼び出し処理</remarks>
    Private Sub btnGoirai_kokyaku_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Same flow as the delivery lookup, but it fills the requester section and checks field4
        ' instead of field7.
        Dim sub_form As New SubCliMstForm("1")
        Dim clidata As T070CliMst.ProductRow = Nothing
        Dim dialog_result As System.Windows.Forms.DialogResult
        dialog_result = sub_form.showSubDialog(clidata)
        If dialog_result = System.Windows.Forms.DialogResult.OK Then
            Ucl420107H02P01V01_Value_05_031.SetKokyakuData(clidata)
            service.SetKiji(clidata.kiji1, clidata.kiji2)
            Dim drSysCon As DataRow
            drSysCon = T070SysControl.FindByPrimaryKey
            If Not drSysCon Is Nothing Then
                ' A field4 value other than "1" moves the cursor to the first note field of the
                ' fee section; "1" moves it to the requester phone.
                If DBHelper.GetString(drSysCon.Item("field4")) <> "1" Then
                    '出荷予定時間を含まない場合
                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_061.txtKiji1_nm, 1)
                Else
                    '出荷予定時間を含む場合
                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_05_031.txtGoirai_kokyaku_tel, 2)
                End If
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' ラジオボタン操作
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadioMotochakuCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Wraps MotochakuCheck so it can be attached to the cash-on-delivery radios and also
        ' called directly during setup.
        service.MotochakuCheck()
    End Sub

    ''' <summary>
    ''' 郵便種別（EMS,書留・特定記録,代引き等）による住所表記ラベル文字表示変更
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadioYubinChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Wraps YubinCheck so the same label update runs from the postal-type radios and from
        ' InitializeForm.
        service.YubinCheck()
    End Sub

    ''' <summary>
    ''' Opens the product master. On OK the chosen row fills the product-name section, then
    ''' InitShohinNm gets the same row; on Cancel nothing changes.
    ''' </summary>
    Private Sub btnShohin_nm_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim sub_form As New SubPdtMstForm()
        Dim pdtdata As T070PdtMst.ProductRow = Nothing
        Dim dialog_result As System.Windows.Forms.DialogResult
        dialog_result = sub_form.showSubDialog(pdtdata)
        If dialog_result = System.Windows.Forms.DialogResult.OK Then
            ' SetValue runs before InitShohinNm, so the service step sees the section already
            ' holding the chosen product.
            Ucl420107H02P01V01_Value_07_031.SetValue(pdtdata)
            service.InitShohinNm(pdtdata)
        End If
    End Sub
End Class
