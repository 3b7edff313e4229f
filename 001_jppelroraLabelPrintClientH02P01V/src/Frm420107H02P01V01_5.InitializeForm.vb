' Sets up the label entry form when it opens and responds to changes in its radio buttons and
' combo boxes by calling the shared service and fnc helpers. InitializeForm resets the form and
' loads header data, then takes one of two paths by ProcessMode. Mode 2 loads an existing page and
' locks editing controls; every other mode fills each panel from template data and tmpData.
' Handlers are attached after that data load, except the two airport handlers attached first, so
' the load does not trigger most handlers and the needed ones are called directly. Several
' handlers end with service.ShiteibasyoCheck, and tsuiseki_no_torikomi_flg equal to "1" blocks or
' skips several edits.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports Byd.Connection
Partial Public Class Frm420107H02P01V01_5
    Inherits BaseEntryForm
    Implements IEntryForm

#Region "初期表示"
    ''' <summary>
    ''' 初期表示
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeForm()
        ' The base initialization runs first, so the clearing and status calls below act on a form
        ' the base class has already prepared.
        MyBase.InitializeForm()
        ' データのクリア
        MyBase.ClearControlsValue()
        ' ビュークリア
        service.ClearView()
        ''初期化
        fnc.SetControlStatus(Me.ProcessMode)
        ''初期化
        fnc.SetLoginButtonDefault()

        ' These two airport handlers are attached before any data is loaded, unlike the rest, so
        ' the SetInitData calls below can already fire them when they set the airport radio or
        ' combo.
        AddHandler Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.CheckedChanged, AddressOf rdoKukoriyoCheckedChanged
        AddHandler Ucl420107H02P01V01_Value_131.cmbKuko_delvrydaynumutlmapIds.SelectedIndexChanged, _
            AddressOf cmbKuko_delvrydaynumutlmapIds_SelectedIndexChanged

        ' ヘッダーデータ取得
        service.SetHeadData()
        ' Only in mode 2 does the group start at 2, and SetGroupStatus is skipped there; in every
        ' other mode group 1's buttons are enabled.
        If ProcessMode = 2 Then
            'リファレンス処理時
            '詳細初期フォーカス位置の設定
            NowGroup = 2
        Else
            '通常処理時
            NowGroup = 1
            ' 指定されたグループのボタンを有効にする
            fnc.SetGroupStatus(NowGroup)
        End If
        ' This call comes before tsuiseki_no_torikomi_flg is first read at the branches below and
        ' in the Horei handler.
        GetTsuisekiNoTorikomiFlg()
        ' Mode 2 loads page data and locks template selection; every other mode builds the screen
        ' from template defaults and tmpData.
        If Me.ProcessMode = 2 Then
            'リファレンス処理時

            ' 機能ボタンの制御
            btnClear.Enabled = False

            ' Loads the stored page into the panels, passing fnc and the current page with "1".
            service.SetPageData(fnc, NowPage, "1")
            ' Template choose, set and clear stay disabled so loaded page data cannot be
            ' overwritten by a template in this mode.
            cmbTemplate.Enabled = False
            BtnTplSet.Enabled = False
            BtnTplClr.Enabled = False

            '品証料金タブの設定
            Ucl420107H02P01V01_Value_151.SetView()

            ' Label enabling follows the recipient panel's controls as they stand after the page
            ' data load.
            service.SetLabelEnabled(Ucl420107H02P01V01_Value_041.Controls)

            ' With the flag "1", payment, security, print number, weight, request postcard,
            ' cooling and airport choices are all locked against editing.
            If tsuiseki_no_torikomi_flg.Equals("1") Then
                With Ucl420107H02P01V01_Value_02_021
                    .rdoMoto_sbt.Enabled = False
                    .rdoChaku_sbt.Enabled = False
                    .rdoDaibiki_sbt.Enabled = False
                    .rdoKakitome_security_sbt0.Enabled = False
                    .rdoKakitome_security_sbt2.Enabled = False
                    .cmbPrint_no.Enabled = False
                    .rdo_Jyuryo_sbt0.Enabled = False
                    .rdo_Jyuryo_sbt1.Enabled = False
                End With
                With Ucl420107H02P01V01_Value_051
                    .rdoGoirai_todokehagaki_kbn0.Enabled = False
                    .rdoGoirai_todokehagaki_kbn1.Enabled = False
                End With
                With Ucl420107H02P01V01_Value_07_021
                    .rdoHorei_sbt0.Enabled = False
                    .rdoHorei_sbt1.Enabled = False
                    .rdoHorei_sbt2.Enabled = False
                End With

                With Ucl420107H02P01V01_Value_131
                    .rdoKukoriyo_kbn0.Enabled = False
                    .rdoKukoriyo_kbn1.Enabled = False
                    .cmbLeisure_kbn.Enabled = False
                End With
            Else
                ' Without the flag the same choices are re-enabled, though the weight radios are
                ' not touched here; their state is decided later by service.CheckRadioButton.
                With Ucl420107H02P01V01_Value_02_021
                    .rdoMoto_sbt.Enabled = True
                    .rdoChaku_sbt.Enabled = True
                    .rdoDaibiki_sbt.Enabled = True
                    .rdoKakitome_security_sbt0.Enabled = True
                    .rdoKakitome_security_sbt2.Enabled = True
                    .cmbPrint_no.Enabled = True
                End With

                With Ucl420107H02P01V01_Value_07_021
                    .rdoHorei_sbt0.Enabled = True
                    .rdoHorei_sbt1.Enabled = True
                    .rdoHorei_sbt2.Enabled = True

                    ' The customer value comes from the member combo, which the page data load
                    ' above has already filled.
                    Dim CustomerNo As String = DBHelper.GetString(Ucl420107H02P01V01_Value_11_011.cmbSaki_com_member_id.SelectedValue)
                    ' The selected value must contain at least one comma. It is split into two
                    ' parts, for example "A,B" gives "A" and "B". A non-empty value with no
                    ' comma throws IndexOutOfRangeException; an empty one skips the lookup.
                    If Not CustomerNo.Equals(String.Empty) AndAlso T070MemberDic.GetFrzUtlPbyFlg(CustomerNo.Split(","c)(0), CustomerNo.Split(","c)(1)) = False Then
                        ' When the lookup returns False, cooling type 2 is unavailable, and a
                        ' checked type 2 falls back to type 0 so the form never keeps a choice the
                        ' user cannot select.
                        .rdoHorei_sbt2.Enabled = False
                        If .rdoHorei_sbt2.Checked = True Then
                            .rdoHorei_sbt0.Checked = True
                        End If
                    End If
                End With
                With Ucl420107H02P01V01_Value_131
                    .rdoKukoriyo_kbn0.Enabled = True
                    .rdoKukoriyo_kbn1.Enabled = True
                    .cmbLeisure_kbn.Enabled = True
                End With
                With Ucl420107H02P01V01_Value_081
                    .cmbHaitatsushitei_zon_kbn.Enabled = True
                End With
            End If
            ' フォーカス設定
            Me.Ucl420107H02P01V01_Value_11_011.cmbSaki_com_member_id.Focus()
        Else
            ' データの取得
            Dim templateData = New jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
            ' The instance created on the line above is replaced by the service's result, so all
            ' views below show the current template data.
            templateData = service.GetTemplateData()

            '標準フォーマット（発・着出し・滞留）の設定
            'データの設定
            Ucl420107H02P01V01_Value_031.SetView(templateData)

            '標準フォーマット（保冷）の設定
            'データの設定
            Ucl420107H02P01V01_Value_07_021.SetView(templateData)

            'データの設定
            With Ucl420107H02P01V01_Value_051
                ' The sender-office label is worked out from the template data and the panel's
                ' SashidashiZip value.
                .lblSashidashiten_nm.Text = ServiceBase.GetSashidashiten(templateData, .SashidashiZip)

            End With
            ' The first template is selected only when the list has items, since SelectedIndex 0
            ' on an empty combo would throw.
            If cmbTemplate.Items.Count > 0 Then
                cmbTemplate.SelectedIndex = 0
            End If

            ' sKohoCd starts empty, so detail defaults are applied only when the call below leaves
            ' it non-empty.
            Dim sKohoCd As String = String.Empty
            ' 鋳型情報を初期化します。
            service.InitializeDefaultTemplateNo(Me.cmbTemplate, "05", sKohoCd)
            If String.IsNullOrEmpty(sKohoCd) = False Then
                ' 詳細データを設定
                SetDefaultDetailData()
            End If

            ' The handlers are not attached yet, so when SetInitData returns True the three
            ' handlers are called directly with Me as sender to bring dependent fields up to date.
            If Ucl420107H02P01V01_Value_02_021.SetInitData(tmpData) Then
                Dim RadioChangedArgs As New System.EventArgs
                RadioCheckChanged(Me, RadioChangedArgs)
                RadioMotochakuCheckChanged(Me, RadioChangedArgs)
                RadioSecurityCheckChanged(Me, RadioChangedArgs)
            End If

            ' When the recipient panel accepts initial data, any delivery group code and name are
            ' cleared and recipient controls enabled, so a recipient and a group code never both
            ' start active.
            If Ucl420107H02P01V01_Value_041.SetInitData(tmpData) Then
                Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Text = String.Empty
                Ucl420107H02P01V01_Value_141.lblTodoke_group_nm.Text = String.Empty
                Ucl420107H02P01V01_Value_041.SetControls(True)
            End If

            'データの設定
            Ucl420107H02P01V01_Value_051.SetInitData(tmpData)
            'データの設定
            Ucl420107H02P01V01_Value_061.SetInitData(tmpData)
            'データの設定
            Ucl420107H02P01V01_Value_081.SetInitData(tmpData)
            'データの設定
            Ucl420107H02P01V01_Value_161.SetInitData(tmpData)
            'データの設定
            Ucl420107H02P01V01_Value_171.SetInitData(tmpData)
            'データの設定
            Ucl420107H02P01V01_Value_151.SetInitData(tmpData)

            'データの設定
            If Ucl420107H02P01V01_Value_141.SetInitData(tmpData) Then
                ' This runs after the recipient panel's setup, so a group code from tmpData wins
                ' and locks the recipient controls.
                Ucl420107H02P01V01_Value_041.SetControls(False)
            End If

            'データの設定
            Ucl420107H02P01V01_Value_11_011.SetInitData(tmpData)
        End If

        ' Handlers run in the order they are attached; for example, a cooling radio change runs
        ' RadioCheckChanged, then ChkZipChanged, then RadioHoreiCheckChanged.
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoMoto_sbt.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoChaku_sbt.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoDaibiki_sbt.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt0.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.SelectedIndexChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.CheckedChanged, AddressOf RadioCheckChanged

        ' Payment radios fire both RadioCheckChanged above and this handler, in that order.
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoMoto_sbt.CheckedChanged, AddressOf RadioMotochakuCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoChaku_sbt.CheckedChanged, AddressOf RadioMotochakuCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoDaibiki_sbt.CheckedChanged, AddressOf RadioMotochakuCheckChanged

        ''種別の処理追加
        AddHandler Ucl420107H02P01V01_Value_151.btnSetshohin_cd.Click, AddressOf btnSetshohin_cd_Click
        ''届け先営業所の処理追加
        AddHandler Ucl420107H02P01V01_Value_141.btnTodoke_group_cd.Click, AddressOf btnTodoke_group_cd_Click
        ''届け先顧客の処理追加
        AddHandler Ucl420107H02P01V01_Value_041.btnTodoke_kokyaku.Click, AddressOf btnTodoke_kokyaku_Click
        ''出し主顧客の処理追加
        AddHandler Ucl420107H02P01V01_Value_051.btnGoirai_kokyaku.Click, AddressOf btnGoirai_kokyaku_Click
        ''オール書留追加
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt0.CheckedChanged, AddressOf RadioSecurityCheckChanged
        ' Print-number changes go to RadioPrintNoCheckChanged, which also rechecks the delivery
        ' date.
        AddHandler Ucl420107H02P01V01_Value_02_021.cmbPrint_no.SelectedIndexChanged, AddressOf RadioPrintNoCheckChanged
        '合計個数
        AddHandler Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.LostFocus, AddressOf Yuso_kosu_LostFocus
        '発払人顧客コード 単価契約ID
        Ucl420107H02P01V01_Value_101.cmbMoto_commember_id.DropDownStyle = ComboBoxStyle.Simple
        ' The combo is set to the Simple style and disabled, so it shows its value but can't be
        ' changed here.
        Ucl420107H02P01V01_Value_101.cmbMoto_commember_id.Enabled = False
        AddHandler Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Leave, AddressOf Ucl420107H02P01V01_Value_14_txtTodoke_group_cd_Leave
        '郵便物プレ入力日チェック
        checkSoutatsuDate(Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip)
        ' ChkZipChanged is rerun on zip edits and on every cooling, airport, leisure and weight
        ' change, since each can change the zip-based result.
        AddHandler Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.TextChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.SelectedIndexChanged, AddressOf ChkZipChanged
        '重量種別ラジオボタン
        AddHandler Ucl420107H02P01V01_Value_02_021.rdo_Jyuryo_sbt0.CheckedChanged, AddressOf RadioJyuryoCheckChanged
        ' Weight radios run RadioJyuryoCheckChanged first and then ChkZipChanged, as attached.
        AddHandler Ucl420107H02P01V01_Value_02_021.rdo_Jyuryo_sbt1.CheckedChanged, AddressOf RadioJyuryoCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_021.rdo_Jyuryo_sbt0.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_02_021.rdo_Jyuryo_sbt1.CheckedChanged, AddressOf ChkZipChanged
        ' 保冷種別ラジオボタン
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.CheckedChanged, AddressOf RadioHoreiCheckChanged
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.CheckedChanged, AddressOf RadioHoreiCheckChanged
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.CheckedChanged, AddressOf RadioHoreiCheckChanged
        ' 指定場所チェックボックス
        AddHandler Ucl420107H02P01V01_Value_081.chkShiteibasyo_Flg.CheckedChanged, AddressOf chkShiteibasyo_FlgChanged

        ' Passes True here, while the print-number handler calls the same method with no argument.
        service.SetPrintNoCheck(True)

        ' In every mode the flag "1" locks the weight type label and radios; otherwise
        ' service.CheckRadioButton sets up the radios instead.
        If tsuiseki_no_torikomi_flg.Equals("1") Then
            With Ucl420107H02P01V01_Value_02_021
                .Lbl_Jyuryo_sbt.Enabled = False
                .rdo_Jyuryo_sbt0.Enabled = False
                .rdo_Jyuryo_sbt1.Enabled = False
            End With
        Else
            service.CheckRadioButton()
        End If

        ' The convenience and designated-place checks run last, after all data and handlers are in
        ' place.
        service.SetConveniEnabled()
        service.ShiteibasyoCheck()

        ' Cleared only as the very last step, so any service logic that tests InitFlg during the
        ' steps above sees the value it had before this line.
        service.InitFlg = False

    End Sub
#End Region

#Region "ラジオボタンチェック"
    ''' <summary>
    ''' ラジオボタンチェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadioCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' データの取得
        Dim templateData = New jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' The template data is fetched again from the current inputs, so the view reflects the
        ' radio or combo state at the moment of the change.
        templateData = service.GetTemplateData()
        'データの設定
        Ucl420107H02P01V01_Value_031.SetView(templateData)

    End Sub
#End Region
#Region "重量種別ラジオボタンチェック"
    ''' <summary>
    ''' 重量種別ラジオボタンチェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadioJyuryoCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'データの設定 
        service.JyuryoCheck()
        ' 指定場所の区分チェック
        service.ShiteibasyoCheck()

    End Sub
#End Region

#Region "保冷ラジオボタンチェック"
    ''' <summary>
    ''' 保冷ラジオボタンチェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadioHoreiCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' With the flag "1" the cooling rules are skipped, but the designated-place check still
        ' runs.
        If Not tsuiseki_no_torikomi_flg.Equals("1") Then
            service.HoreiCheck()
        End If

        ' 指定場所の区分チェック
        service.ShiteibasyoCheck()

    End Sub
#End Region

#Region "空港利用区分ラジオチェック"
    ''' <summary>
    ''' 空港利用区分ラジオチェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub rdoKukoriyoCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Only kbn0 is attached, and CheckedChanged also fires when kbn0 is unchecked, so choosing
        ' kbn1 also lands here; mode 1 also manages the delivery group controls.
        If Me.ProcessMode = 1 Then

            With Ucl420107H02P01V01_Value_141
                .txtTodoke_group_cd.Enabled = True
                .btnTodoke_group_cd.Enabled = True
                .lblTodoke_group_cd.Enabled = True
                .lblTodoke_group_nm.Enabled = True
                Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.Enabled = True
                Ucl420107H02P01V01_Value_131.lblLeisure_kbn.Enabled = True

                ' The prompt appears only for a real event (sender not Nothing) when a group code
                ' is already entered and airport use (kbn1) is chosen.
                If sender IsNot Nothing AndAlso _
                    (.txtTodoke_group_cd.Text.Trim() <> "" _
                    And Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.Checked) Then
                    ' OK drops the group code so the airport address can replace it; Cancel puts
                    ' kbn0 back, which fires this handler again, and then exits.
                    If MessageBox.Show(MessageManger.GetMessage("I0742010209"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                        .txtTodoke_group_cd.Text = String.Empty
                        .lblTodoke_group_nm.Text = String.Empty
                        Ucl420107H02P01V01_Value_041.SetControls(True)
                    Else
                        Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.Checked = True
                        Exit Sub
                    End If
                End If

                ' Recipient controls are re-enabled each time, and kbn0 may disable them again
                ' further down.
                Ucl420107H02P01V01_Value_041.SetControls(True)
                ' Airport use forces leisure to "0" and locks leisure and group entry; for
                ' example, leisure "2" with kbn1 becomes "0" and is disabled.
                If Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.Checked Then
                    If Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.SelectedValue <> "0" Then
                        Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.Value = "0"
                    End If

                    Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.Enabled = False
                    .lblTodoke_group_cd.Enabled = False
                    .txtTodoke_group_cd.Enabled = False
                    .btnTodoke_group_cd.Enabled = False
                    .lblTodoke_group_nm.Enabled = False
                End If
            End With
        Else
            ' Outside mode 1 only the leisure combo follows the airport choice; group controls are
            ' left alone.
            If Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.Checked Then
                If Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.SelectedValue <> "0" Then
                    Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.Value = "0"
                End If
                Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.Enabled = False
            Else
                Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.Enabled = True
                Ucl420107H02P01V01_Value_131.lblLeisure_kbn.Enabled = True
            End If
        End If
        ' The leisure state is reworked from the recipient and airport panels once the enabling
        ' above has settled.
        service.InitLeisure(Ucl420107H02P01V01_Value_041, Ucl420107H02P01V01_Value_131)
        If ProcessMode = 1 Then
            '新規・取込ﾊﾟﾀｰﾝ時に以下の処理を行なう。
            With Ucl420107H02P01V01_Value_141
                ' With kbn0, an empty group code frees the recipient fields and clears the group
                ' name, while a filled code keeps them locked.
                If Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.Checked Then
                    If .txtTodoke_group_cd.Text.Trim() = String.Empty Then

                        .lblTodoke_group_nm.Text = String.Empty

                        Ucl420107H02P01V01_Value_041.SetControls(True)
                    Else
                        Ucl420107H02P01V01_Value_041.SetControls(False)
                    End If
                End If
            End With
        End If

        'データの設定
        service.SetLabelEnabled(Ucl420107H02P01V01_Value_041.Controls)

        ' Focus goes to the first editable field for the choice made: the recipient address for
        ' kbn0, the airport combo otherwise.
        If Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.Checked Then
            Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_adr1.Focus()
        Else
            Ucl420107H02P01V01_Value_131.cmbKuko_delvrydaynumutlmapIds.Focus()
        End If

    End Sub
#End Region

#Region "元着払指定ラジオボタンチェック"
    ''' <summary>
    ''' 元着払指定ラジオボタンチェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadioMotochakuCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The payment rules run before the designated-place check, which depends on them.
        service.MotochakuCheck()
        ' 指定場所の区分チェック
        service.ShiteibasyoCheck()

    End Sub
#End Region

#Region "オール書留チェック"
    ''' <summary>
    ''' オール書留チェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadioSecurityCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' As with payment, the security rules run first and then the designated-place check.
        service.SecurityCheck()
        ' 指定場所の区分チェック
        service.ShiteibasyoCheck()

    End Sub
#End Region

#Region "印字ラジオボタンチェック"
    ''' <summary>
    ''' ラジオボタンチェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub RadioPrintNoCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The date check is skipped in the service's mail-batch mode.
        service.SetPrintNoCheck()
        '郵便物の場合にはチェックをしない
        If service.m_YuMailMatomeMode = False Then
            '郵便物プレ入力日チェック
            checkSoutatsuDate(Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd)
        End If

        '取込ボタン時は何もしない
        If printNoSourceChangeFlg = False Then

            ' データの取得
            Dim templateData = New jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
            ' The cooling view is rebuilt from fresh template data, since the print number can
            ' change what it shows.
            templateData = service.GetTemplateData()

            '標準フォーマット（保冷）の設定
            'データの設定
            Ucl420107H02P01V01_Value_07_021.SetView(templateData)

        End If

    End Sub
#End Region

#Region "合計個数チェック"

    ''' <summary>
    ''' 合計個数フォーカス喪失
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub Yuso_kosu_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The trimmed count text is turned into an integer by DBHelper.GetInt and passed with 1 to
        ' set the register button state.
        With Ucl420107H02P01V01_Value_07_021
            'ボタン制御
            fnc.SetLoginButton(DBHelper.GetInt(.txtYuso_kosu.Text.Trim()), 1)
        End With
    End Sub
#End Region

#Region "空港区分コンボボックスチェンジ"
    ''' <summary>
    ''' 空港区分コンボボックスチェンジ()
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmbKuko_delvrydaynumutlmapIds_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Row As DataRow = Nothing
        Dim entJisData As New jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T021PostalCodeList.PostalRow
        Dim jushoInput As String = String.Empty

        With Ucl420107H02P01V01_Value_041
            ' With no selection (index -1) nothing changes, so the recipient fields are cleared
            ' only when an item is selected.
            If Ucl420107H02P01V01_Value_131.cmbKuko_delvrydaynumutlmapIds.SelectedIndex < 0 Then
                Exit Sub
            End If
            ' The recipient key, phone, zip and all three address lines are cleared first, so
            ' index 0 leaves them blank and only a real airport refills them.
            .txtTodoke_kokyaku_key_cd.Text = String.Empty

            .txtTodoke_kokyaku_tel.Text = String.Empty
            .txtTodoke_kokyaku_zip.Text = String.Empty
            .txtTodoke_kokyaku_adr1.Text = String.Empty
            .txtTodoke_kokyaku_adr2.Text = String.Empty
            .txtTodoke_kokyaku_adr3.Text = String.Empty

            ' Index 0 is treated as no airport; only index 1 and above read a row.
            If Ucl420107H02P01V01_Value_131.cmbKuko_delvrydaynumutlmapIds.SelectedItem IsNot Nothing _
                And Ucl420107H02P01V01_Value_131.cmbKuko_delvrydaynumutlmapIds.SelectedIndex > 0 Then
                ' The combo is bound to a DataRowView list, so the airport's row is reached
                ' through its Row property.
                Row = DirectCast(Ucl420107H02P01V01_Value_131.cmbKuko_delvrydaynumutlmapIds.SelectedItem, DataRowView).Row

                If Row IsNot Nothing Then

                    '郵便番号
                    .txtTodoke_kokyaku_zip.Text = DBHelper.GetString(Row.Item("AirPrtPslNum")).Trim()
                    '都道府県市区町村を結合する。
                    '住所１（届け先・依頼人共通）50バイト
                    '都道府県
                    entJisData = JISUtility.ConvertZipToJis(DBHelper.GetString(Row.Item("AirPrtPslNum")))
                    ' The address is the JIS prefecture, city, local and aza names from the
                    ' airport's postal code, then a full-width space, then the airport's place
                    ' name.
                    jushoInput = entJisData.AllPfcNme _
                                & entJisData.D20CtyDivWadTwnVlgNme _
                                & entJisData.LclAdrNme _
                                & entJisData.D62AzaChoumeNme _
                                & "　" _
                                & DBHelper.GetString(Row.Item("AirPrtLggAcePleNme"))
                    ' Unicode encoding lets substringB cut the text by byte position.
                    Dim str As New jp.pelrora.LabelPrintClient.Z01I01V01.Utility.LpcStringBuilder(System.Text.Encoding.Unicode)
                    str.Append(jushoInput)
                    .txtTodoke_kokyaku_adr1.Text = str.substringB(0, 50)

                    ''住所２（届け先・依頼人共通）50バイト
                    If Core.LpcLengthB(jushoInput) > 50 Then
                        .txtTodoke_kokyaku_adr2.Text = str.substringB(50, 50)
                    End If

                    ''住所３（届け先・依頼人共通）50バイト
                    If Core.LpcLengthB(jushoInput) > 100 Then
                        .txtTodoke_kokyaku_adr3.Text = str.substringB(100, 50)
                    End If
                End If

            End If

            'クリア
            .txtTodoke_mail1_adr.Text = String.Empty
            ' Mail and post-office hold settings are reset on every airport change, index 0
            ' included, so old recipient options do not carry over.
            .chkTodoke_kyokudome_kbn.Checked = False
            .txtTodoke_kyokudome_zip.Text = String.Empty

            'Raido設定
            .rdoTodoke_kyokudomemail_kbn0.Checked = True
            ' Each notification radio goes back to kbn0, its first choice.
            .rdoTodoke_haitatsumail_kbn0.Checked = True
            .rdoTodoke_saihaitatsumail_kbn0.Checked = True

        End With
    End Sub
#End Region
End Class
