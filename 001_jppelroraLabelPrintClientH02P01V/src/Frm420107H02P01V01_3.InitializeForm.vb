' Prepares this entry form when it opens and wires the events that keep dependent controls in step
' afterwards. InitializeForm clears the form and service view, loads header data and picks the
' active group from ProcessMode and whether tmpData holds a record. It then either locks controls
' for mode 2 or loads the template or held record into the child user controls through SetView and
' SetInitData. Most change handlers are attached only after that loading, so values set while
' loading do not trigger them; service.InitFlg is cleared last. The handlers mostly delegate to
' service checks and rebind views from service.GetTemplateData(), and tsuiseki_no_torikomi_flg
' decides which radio buttons stay editable.
Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Partial Public Class Frm420107H02P01V01_3
    Inherits BaseEntryForm
    Implements IEntryForm

	''' <summary>
	''' Order matters: controls are cleared before data is loaded, data is loaded before most
	''' handlers are attached, and service.InitFlg is cleared only at the very end, after every
	''' check has run.
	''' </summary>
	Protected Overrides Sub InitializeForm()
		MyBase.InitializeForm()

		' Form controls are cleared before the service view so that both start empty before any
		' header or record data is written into them.
		MyBase.ClearControlsValue()
		Me.service.ClearView()
        ' Control status depends on ProcessMode; the branches below then enable or disable
        ' individual controls on top of this base state.
        Me.fnc.SetControlStatus(Me.ProcessMode)
        Me.fnc.SetLoginButtonDefault()
        ' Unlike the large batch further down, this handler is attached before loading, so
        ' checking rdoKukoriyo_kbn0 during SetInitData already runs rdoKukoriyoCheckedChanged.
        AddHandler Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.CheckedChanged, AddressOf rdoKukoriyoCheckedChanged

        AddHandler Ucl420107H02P01V01_Value_131.cmbKuko_delvrydaynumutlmapIds.SelectedIndexChanged, AddressOf cmbKuko_delvrydaynumutlmapIds_SelectedIndexChanged
		'UC分離
		Me.service.SetHeadData()

        ' Mode 2 always uses group 2 and skips SetGroupStatus here; other modes use group 1 when
        ' tmpData holds no record and group 2 when it does.
        If Me.ProcessMode = 2 Then
            Me.NowGroup = 2

        Else
            ' 伝票データがない時は、初期モードの設定
            If T070DpcPlnTrxHer.isNothing(tmpData) Then
                Me.NowGroup = 1
                ' グループコントロールはタブインデックスの関係で先に設定
                fnc.SetGroupStatus(Me.NowGroup)

            Else
                ' 初期値を設定する。
                Me.NowGroup = 2
                ' グループコントロールはタブインデックスの関係で先に設定
                fnc.SetGroupStatus(Me.NowGroup)

            End If
        End If

		' エントリモード選択ボタン
		If ProcessMode = 2 Then
			' In mode 2 the entry mode cannot be switched from this form.
			Me.BtnModeChange.Enabled = False
		End If

        '追跡No取込み可否を取得
        GetTsuisekiNoTorikomiFlg()

		'テンプレートセットボタン押下前の初期処理
		If ProcessMode = 2 Then
			' Mode 2 branch: page data is set with "1" and the template controls are locked. It
			' relies on tsuiseki_no_torikomi_flg, which GetTsuisekiNoTorikomiFlg has just loaded.
			Me.btnClear.Enabled = False
			service.SetPageData(fnc, NowPage, "1")
            Me.cmbTemplate.Enabled = False
            Me.BtnTplSet.Enabled = False
            Me.BtnTplClr.Enabled = False
            Ucl420107H02P01V01_Value_151.SetView()
            service.SetLabelEnabled(Ucl420107H02P01V01_Value_041.Controls)

            '追跡No取込みあり
            If Me.tsuiseki_no_torikomi_flg.Equals("1") Then
                '差出人情報_元着項目SET
                With Me.Ucl420107H02P01V01_Value_02_021
                    ' With the flag at "1", the payment type, security, print number and weight
                    ' radio buttons cannot be changed by the user.
                    .rdoMoto_sbt.Enabled = False
                    .rdoChaku_sbt.Enabled = False
                    .rdoDaibiki_sbt.Enabled = False
                    .rdoKakitome_security_sbt0.Enabled = False
                    .rdoKakitome_security_sbt2.Enabled = False
                    .cmbPrint_no.Enabled = False
                    .rdo_Jyuryo_sbt0.Enabled = False
                    .rdo_Jyuryo_sbt1.Enabled = False
                End With

                'UCL420107H02P01V01_Value_05
                With Me.Ucl420107H02P01V01_Value_051
                    .rdoGoirai_todokehagaki_kbn0.Enabled = False
                    .rdoGoirai_todokehagaki_kbn1.Enabled = False
                End With

                '料金関連_宛名符号化指定
                With Me.Ucl420107H02P01V01_Value_07_021
                    .rdoHorei_sbt0.Enabled = False
                    .rdoHorei_sbt1.Enabled = False
                    .rdoHorei_sbt2.Enabled = False
                End With

                '取扱条件
                With Me.Ucl420107H02P01V01_Value_131
                    .rdoKukoriyo_kbn0.Enabled = False
                    .rdoKukoriyo_kbn1.Enabled = False
                    .cmbLeisure_kbn.Enabled = False

                End With

                '追跡No取込みなし
            Else
                '料金関連_荷物種別有可否
                With Me.Ucl420107H02P01V01_Value_02_021
                    ' With any other flag value the same controls are re-enabled; the weight radio
                    ' buttons are not touched here but are handled after the handlers are
                    ' attached.
                    .rdoMoto_sbt.Enabled = True
                    .rdoChaku_sbt.Enabled = True
                    .rdoDaibiki_sbt.Enabled = True
                    .rdoKakitome_security_sbt0.Enabled = True
                    .rdoKakitome_security_sbt2.Enabled = True
                    .cmbPrint_no.Enabled = True
                End With
                With Me.Ucl420107H02P01V01_Value_07_021
                    .rdoHorei_sbt0.Enabled = True
                    .rdoHorei_sbt1.Enabled = True
                    .rdoHorei_sbt2.Enabled = True
                End With

                ' When FrzUtlPbyFlg is "0", rdoHorei_sbt2 is disabled, and if it was selected the
                ' choice moves to rdoHorei_sbt0 so that no disabled option stays selected.
                If jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.MemberDic.FrzUtlPbyFlg = "0" Then
                    Me.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False
                    If Me.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Checked Then
                        Me.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.Checked = True
                    End If
                End If

                ' 取扱条件
                With Me.Ucl420107H02P01V01_Value_131
                    .rdoKukoriyo_kbn0.Enabled = True
                    .rdoKukoriyo_kbn1.Enabled = True
                    .cmbLeisure_kbn.Enabled = True
                End With

                '配達指定帯
                With Me.Ucl420107H02P01V01_Value_081
                    ' Only this branch enables the delivery-zone combo; with the flag at "1" it
                    ' keeps whatever state SetControlStatus gave it.
                    .cmbHaitatsushitei_zon_kbn.Enabled = True
                End With
            End If

			' Input starts at the order number in mode 2.
			Ucl420107H02P01V01_Value_01_011.txtJyuchu_no.Focus()

		Else

			' 初期時の処理

			' 伝票データがない時は、初期モードの設定
			Dim data As T070DpcPlnTrxHer.T070DpcPlnTrxData = Nothing
			' Without a held record only template data is fetched and the whole record-loading
			' block is skipped; data is then still used for the sender-office label and the 031
			' and 07_021 views below.
			If T070DpcPlnTrxHer.isNothing(tmpData) Then
				data = service.GetTemplateData()
			Else
				' 伝票データの設定
				data = tmpData

                ' 印字データ項目を設定
                service.SetFormData(data)

                ' 和暦／年月日項目を設定
                service.InsertMathItem(Me.cmbTemplate)

                '元着払い変更
                service.MotochakuCheck()

				' In mode 1 the tracking-number fields start empty instead of showing the held
				' record's values.
				If ProcessMode = 1 Then
					Ucl420107H02P01V01_Value_01_011.txtTsuiseki_no.Text = ""
					Ucl420107H02P01V01_Value_01_011.txtDaihyo_tsuiseki_no.Text = ""
				End If

			    Ucl420107H02P01V01_Value_151.SetView()

                ' 画面初期化
                '-------------------------------------------------------
                ' セット商品コード設定
                '-------------------------------------------------------
                service.SetSetShohin()

                ' The set-product grid is bound only when the record has a non-empty set-product
                ' code; otherwise it is left unbound.
                If Not Byd.Connection.DBHelper.GetString(data.Head.setshohin_cd) = "" Then
                    Dim dt As DataTable = Entity.T070GrpPdtMst.GetSetShohinData(data.Head.setshohin_cd)
                    Ucl420107H02P01V01_Value_171.frgGrid.DataSource = dt

                End If

                service.SecurityCheck()

                ' Called with True here and again after the handlers are attached, whereas the
                ' print-number change handler calls it with no argument.
                service.SetPrintNoCheck(True)
                service.SetMailEnable()

                '通番郵便メールまとめの場合は郵送個数を入力可にする
                If ProcessMode = 1 Then
                    ' Only mode 1 allows the shipping-count field to be customised; every other
                    ' mode turns this off.
                    Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.CanCustomilze = True
                Else
                    Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.CanCustomilze = False
                End If

                ' 届け先グループ
                service.SetTodokeGroup()

                ' 局留め設定
                Ucl420107H02P01V01_Value_041.CheckKyokudome()
                ' Label enabling is applied to the whole form here, but only to the 041 control in
                ' mode 2 and in the Kukoriyo handler.
                service.SetLabelEnabled(Me.Controls)

                Ucl420107H02P01V01_Value_01_011.txtJyuchu_no.Focus()
            End If

            '32指定基本情報設定

            With Ucl420107H02P01V01_Value_051
                ' Runs for both the template and the held record, so data is never left as Nothing
                ' here.
                .lblSashidashiten_nm.Text = ServiceBase.GetSashidashiten(data, .SashidashiZip)
            End With


            ' ﾃﾝﾌﾟﾚｰﾄが指定されている時は、最初に指定されているテンプレート位置を選択する
            If Me.cmbTemplate.Items.Count > 0 Then
                ' The first template entry is selected whenever the list is not empty; an empty
                ' list leaves the selection unchanged.
                Me.cmbTemplate.SelectedIndex = 0
            End If

            ''************************************************************
            '' 取扱条件選択チェンジ
            ''************************************************************
            rdoKukoriyoCheckedChanged(Nothing, Nothing)

            '--------------------------------------------------------------------------
            ' 商品券金額ＵＣＬ データバインド
            '--------------------------------------------------------------------------
            Ucl420107H02P01V01_Value_031.SetView(data)

            '--------------------------------------------------------------------------
            ' 料金関連_荷物種別 データバインド
            '--------------------------------------------------------------------------
            Ucl420107H02P01V01_Value_07_021.SetView(data)

            '--------------------------------------------------------------------------
            ' 初期値をセットする。
            '--------------------------------------------------------------------------
            Dim hisDtlNo As String = String.Empty
            ' hisDtlNo starts empty, and SetDefaultDetailData runs only when this call leaves it
            ' non-empty. Before this call rdoKukoriyoCheckedChanged is run with a Nothing sender,
            ' which skips its confirmation dialog.
            service.InitializeDefaultTemplateNo(Me.cmbTemplate, "03", hisDtlNo)

            '--------------------------------------------------------------------------
            'ラベル印字
            '--------------------------------------------------------------------------

            If Not String.IsNullOrEmpty(hisDtlNo) Then
                '読込み処理
                Me.SetDefaultDetailData()
            End If

            ' The payment-type handlers are not attached yet, so when SetInitData returns True
            ' they are called directly with a fresh EventArgs to apply the loaded values.
            If Ucl420107H02P01V01_Value_02_021.SetInitData(Me.tmpData) Then
                Dim e As New EventArgs

                Me.RadioCheckChanged(Me, e)

                Me.RadioMotochakuCheckChanged(Me, e)

                '貴社お客様管理番号（TEXT生成）
                Me.RadioSecurityCheckChanged(Me, e)
            End If

            ' When the 041 control reports loaded data, any delivery group code is cleared and the
            ' 041 controls are enabled.
            If Me.Ucl420107H02P01V01_Value_041.SetInitData(Me.tmpData) Then
                Me.Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Text = String.Empty
                Me.Ucl420107H02P01V01_Value_141.lblTodoke_group_nm.Text = String.Empty
                Me.Ucl420107H02P01V01_Value_041.SetControls(True)
            End If

            ' These loaders run after 041 and before 141, so the 141 result below can override
            ' what was set at the 041 step.
            Me.Ucl420107H02P01V01_Value_051.SetInitData(Me.tmpData)
            Me.Ucl420107H02P01V01_Value_061.SetInitData(Me.tmpData)
            Me.Ucl420107H02P01V01_Value_07_021.SetInitData(Me.tmpData)
            Me.Ucl420107H02P01V01_Value_081.SetInitData(Me.tmpData)
            Me.Ucl420107H02P01V01_Value_161.SetInitData(Me.tmpData)
            Me.Ucl420107H02P01V01_Value_171.SetInitData(Me.tmpData)
            Me.Ucl420107H02P01V01_Value_151.SetInitData(Me.tmpData)

            ' Example: if both 041 and 141 return True, SetControls(True) runs first and
            ' SetControls(False) last, so the 041 controls end up in the False state.
            If Me.Ucl420107H02P01V01_Value_141.SetInitData(Me.tmpData) Then
                Me.Ucl420107H02P01V01_Value_041.SetControls(False)
            End If
        End If

        ' Several controls get more than one handler, and the handlers run in the order they were
        ' attached. For example, rdoHorei_sbt0 runs RadioCheckChanged, then ChkZipChanged, then
        ' RadioHoreiCheckChanged. rdoKukoriyo_kbn0 runs rdoKukoriyoCheckedChanged first, because
        ' that handler was attached at the top.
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
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoMoto_sbt.CheckedChanged, AddressOf RadioMotochakuCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoChaku_sbt.CheckedChanged, AddressOf RadioMotochakuCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoDaibiki_sbt.CheckedChanged, AddressOf RadioMotochakuCheckChanged
        AddHandler Ucl420107H02P01V01_Value_151.btnSetshohin_cd.Click, AddressOf btnSetshohin_cd_Click
        AddHandler Ucl420107H02P01V01_Value_141.btnTodoke_group_cd.Click, AddressOf btnTodoke_group_cd_Click
        AddHandler Ucl420107H02P01V01_Value_041.btnTodoke_kokyaku.Click, AddressOf btnTodoke_kokyaku_Click
        AddHandler Ucl420107H02P01V01_Value_051.btnGoirai_kokyaku.Click, AddressOf btnGoirai_kokyaku_Click
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt0.CheckedChanged, AddressOf RadioSecurityCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_021.cmbPrint_no.SelectedIndexChanged, AddressOf RadioPrintNoCheckChanged
        AddHandler Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.LostFocus, AddressOf Yuso_kosu_LostFocus
        AddHandler Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Leave, AddressOf Ucl420107H02P01V01_Value_14_txtTodoke_group_cd_Leave
        ' The delivery date is checked once against the current zip before the zip TextChanged
        ' handler is attached; later edits go through ChkZipChanged.
        checkSoutatsuDate(Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip)
        AddHandler Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.TextChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.SelectedIndexChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_02_021.rdo_Jyuryo_sbt0.CheckedChanged, AddressOf RadioJyuryoCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_021.rdo_Jyuryo_sbt1.CheckedChanged, AddressOf RadioJyuryoCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_021.rdo_Jyuryo_sbt0.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_02_021.rdo_Jyuryo_sbt1.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.CheckedChanged, AddressOf RadioHoreiCheckChanged
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.CheckedChanged, AddressOf RadioHoreiCheckChanged
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.CheckedChanged, AddressOf RadioHoreiCheckChanged
        AddHandler Ucl420107H02P01V01_Value_081.chkShiteibasyo_Flg.CheckedChanged, AddressOf chkShiteibasyo_FlgChanged

        ' The print-number check runs again now that the handlers are attached and all values are
        ' loaded.
        service.SetPrintNoCheck(True)

        ' With the flag at "1" the weight radio buttons and their label are disabled; otherwise
        ' the service decides the radio button states.
        If Me.tsuiseki_no_torikomi_flg.Equals("1") Then
            With Me.Ucl420107H02P01V01_Value_02_021
                .Lbl_Jyuryo_sbt.Enabled = False
                .rdo_Jyuryo_sbt0.Enabled = False
                .rdo_Jyuryo_sbt1.Enabled = False
            End With
        Else
            service.CheckRadioButton()
        End If

        service.SetConveniEnabled()
        service.ShiteibasyoCheck()
        ' Cleared only after every handler is attached and every initial check has run.
        service.InitFlg = False

    End Sub

    ''' <summary>
    ''' 料金関連_荷物種別・重量制限超過(ON/OFF)の切り替え
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadioJyuryoCheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        '重量制限超過チェック
        service.JyuryoCheck()
        ' The designated-location check runs after the weight check on every change of either
        ' weight radio button.
        service.ShiteibasyoCheck()

    End Sub
    ''' <summary>
    ''' 料金関連_荷物種別・宅配便割引協定運賃用(ON/OFF)の切り替え
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadioHoreiCheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' MKSを導入しないユーザーの場合
        If Not (Me.tsuiseki_no_torikomi_flg.Equals("1")) Then

            ' 宅配便割引協定運賃チェック処理
            service.HoreiCheck()
        End If

        '指定場所一覧項目を設定する
        service.ShiteibasyoCheck()

    End Sub
    ''' <summary>
    ''' ラベル印字（印字・出力）のラジオボタン選択時のイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadioCheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Template data is rebuilt through the service on every call, and only the 031 control is
        ' rebound from it.
        Dim data As T070DpcPlnTrxHer.T070DpcPlnTrxData = Nothing

        ' データの設定
        data = service.GetTemplateData()

        ' データバインド
        Ucl420107H02P01V01_Value_031.SetView(data)

    End Sub

    ''' <summary>
    ''' 取扱条件選択チェンジ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub rdoKukoriyoCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Mode 1 first re-enables the group and leisure controls, then disables them below when
        ' rdoKukoriyo_kbn1 is checked.
        If Me.ProcessMode = 1 Then
            With Me.Ucl420107H02P01V01_Value_141
                .txtTodoke_group_cd.Enabled = True
                .btnTodoke_group_cd.Enabled = True
                .lblTodoke_group_cd.Enabled = True
                .lblTodoke_group_nm.Enabled = True
            End With
            Me.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.Enabled = True
            Me.Ucl420107H02P01V01_Value_131.lblLeisure_kbn.Enabled = True


            ' A Nothing sender, as in the direct call from InitializeForm, skips the dialog.
            ' Otherwise the user is asked to confirm only when a delivery group code is entered
            ' and rdoKukoriyo_kbn1 is checked.
            If sender IsNot Nothing _
            AndAlso (Not Me.Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Text.Trim() = "" And
            Me.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.Checked) Then


                Dim confirm As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010209"), "情報",
                        MessageBoxButtons.OKCancel, MessageBoxIcon.Information)

                ' OK discards the group code and name and re-enables the 041 controls. Cancel
                ' rechecks rdoKukoriyo_kbn0 and returns, skipping everything below in this call.
                If confirm = Windows.Forms.DialogResult.OK Then
                    Me.Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Text = String.Empty
                    Me.Ucl420107H02P01V01_Value_141.lblTodoke_group_nm.Text = String.Empty
                    Me.Ucl420107H02P01V01_Value_041.SetControls(True)
                Else

                    ' Checking kbn0 raises its CheckedChanged, which runs this method again with
                    ' kbn0 checked, so no dialog appears and the enabled state is rebuilt there.
                    Me.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.Checked = True

                    Return
                End If

            End If

            ' Reached in mode 1 when no dialog was shown or the user pressed OK.
            Me.Ucl420107H02P01V01_Value_041.SetControls(True)

            ' With kbn1 checked, the leisure value is forced to "0" and the leisure and delivery
            ' group controls are disabled.
            If Me.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.Checked Then
                If Me.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.SelectedValue <> "0" Then
                    Me.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.Value = "0"
                End If
                Me.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.Enabled = False
                Me.Ucl420107H02P01V01_Value_141.lblTodoke_group_cd.Enabled = False
                Me.Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Enabled = False
                Me.Ucl420107H02P01V01_Value_141.btnTodoke_group_cd.Enabled = False
                Me.Ucl420107H02P01V01_Value_141.lblTodoke_group_nm.Enabled = False
            End If
        Else

            ' Other modes only switch the leisure combo; the delivery group controls are left as
            ' they are.
            If Me.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.Checked Then
                If Me.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.SelectedValue <> "0" Then
                    Me.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.Value = "0"
                End If
                Me.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.Enabled = False
            Else
                Me.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.Enabled = True
                Me.Ucl420107H02P01V01_Value_131.lblLeisure_kbn.Enabled = True
            End If
        End If
        ' Leisure setup runs after the enabled states above are settled, on every path that
        ' reaches here.
        service.InitLeisure(Me.Ucl420107H02P01V01_Value_041, Ucl420107H02P01V01_Value_131)

        ' Mode 1 with kbn0: a blank group code, such as "  " after Trim, clears the name label and
        ' enables the 041 controls; any code disables them.
        If Me.ProcessMode = 1 AndAlso Me.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.Checked Then
            If Me.Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Text.Trim() = String.Empty Then
                Me.Ucl420107H02P01V01_Value_141.lblTodoke_group_nm.Text = String.Empty
                Me.Ucl420107H02P01V01_Value_041.SetControls(True)
            Else
                Me.Ucl420107H02P01V01_Value_041.SetControls(False)
            End If
        End If

        ' Label enabling is recomputed because SetControls above may have changed which 041
        ' controls are enabled.
        Me.service.SetLabelEnabled(Me.Ucl420107H02P01V01_Value_041.Controls)

        ' Focus goes to the first address line for kbn0, and otherwise to the combo in the
        ' handling-condition control.
        If Me.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.Checked Then
            Me.Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_adr1.Focus()
        Else
            ' 局扱いの時は、取扱条件から始まる
            Me.Ucl420107H02P01V01_Value_131.cmbKuko_delvrydaynumutlmapIds.Focus()
        End If

    End Sub

    ''' <summary>
    ''' ラベル印字（元・着・代ラジオボタン）のラジオボタン選択時のイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadioMotochakuCheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The payment-type check runs before the designated-location check so that the latter sees
        ' the updated state.
        service.MotochakuCheck()

		' 文字情報の切り替え
		service.ShiteibasyoCheck()

	End Sub

	''' <summary>
	''' ラベル印字（セキュリティ関連のラジオボタン）のラジオボタン選択時のイベント
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub RadioSecurityCheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

		' ラジオボタン_ラベル印字関係、及びラジオボタン_セキュリティ関係のラジオボタンの切り替え
		' 貴社お客様管理番号（TEXT生成）のチェックOFF時にセキュリティ関連のラジオボタンの選択を初期化
		service.SecurityCheck()

		' 文字情報の切り替え
		service.ShiteibasyoCheck()

	End Sub

	''' <summary>
	''' 印字No.の選択時にテンプレートの値を更新する
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Public Sub RadioPrintNoCheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Here the print-number check is called with no argument, unlike the True passed during
        ' initialisation. The 07_021 view is rebound from fresh template data unless
        ' printNoSourceChangeFlg is True.
        service.SetPrintNoCheck()
        '通番郵便メールまとめの場合
        If Not service.m_YuMailMatomeMode Then
            Me.checkSoutatsuDate(Me.Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd)
        End If

        ' 以下、荷物種別を変更すると元の印字Noに戻ってしまう問題を切り分け
        If Not Me.printNoSourceChangeFlg = True Then

            ' データの設定
            Dim data As T070DpcPlnTrxHer.T070DpcPlnTrxData = Nothing

            ' データの設定
            data = service.GetTemplateData()
            ' Skipped while printNoSourceChangeFlg is True, so the 07_021 view keeps its current
            ' values.
            Ucl420107H02P01V01_Value_07_021.SetView(data)

        End If

	End Sub

	''' <summary>
	''' 郵送個数が直接変更された場合
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Public Sub Yuso_kosu_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
		With Me.Ucl420107H02P01V01_Value_07_021
			' The trimmed shipping count is converted with GetInt and passed with 1 to
			' SetLoginButton each time the field loses focus.
			fnc.SetLoginButton(Byd.Connection.DBHelper.GetInt(.txtYuso_kosu.Text.Trim), 1)
		End With
	End Sub
	''' <summary>
	''' 広域連携で自動設定
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub cmbKuko_delvrydaynumutlmapIds_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

		' Picking an entry replaces the delivery address with that entry's postal code and
		' address, and resets the mail and post-office-hold settings.
		Dim dv As DataRow = Nothing
		Dim jis As T021PostalCodeList.PostalRow = Nothing
		Dim StrAddress As String = String.Empty

		With Ucl420107H02P01V01_Value_041
			' A negative index exits before anything is cleared. Index 0 clears the fields but
			' fills nothing, because filling needs an index above 0.
			If Ucl420107H02P01V01_Value_131.cmbKuko_delvrydaynumutlmapIds.SelectedIndex < 0 Then
				Exit Sub
			End If
			.txtTodoke_kokyaku_key_cd.Text = String.Empty
			.txtTodoke_kokyaku_tel.Text = String.Empty
			.txtTodoke_kokyaku_zip.Text = String.Empty
			.txtTodoke_kokyaku_adr1.Text = String.Empty
			.txtTodoke_kokyaku_adr2.Text = String.Empty
			.txtTodoke_kokyaku_adr3.Text = String.Empty

			If Not Ucl420107H02P01V01_Value_131.cmbKuko_delvrydaynumutlmapIds.SelectedItem Is Nothing _
			And Ucl420107H02P01V01_Value_131.cmbKuko_delvrydaynumutlmapIds.SelectedIndex > 0 Then
				' The combo items are DataRowViews, so the zip and place name come from the
				' columns AirPrtPslNum and AirPrtLggAcePleNme of the underlying row.
				dv = (CType(Ucl420107H02P01V01_Value_131.cmbKuko_delvrydaynumutlmapIds.SelectedItem, System.Data.DataRowView)).Row
				If Not dv Is Nothing Then
					.txtTodoke_kokyaku_zip.Text = Byd.Connection.DBHelper.GetString(dv.Item("AirPrtPslNum")).Trim
					jis = Utility.JISUtility.ConvertZipToJis(Byd.Connection.DBHelper.GetString(dv.Item("AirPrtPslNum")))
					' The address is built from the zip lookup's prefecture, city, locality and
					' chome names, then a full-width space, then the place name.
					StrAddress = jis.AllPfcNme & jis.D20CtyDivWadTwnVlgNme & jis.LclAdrNme & jis.D62AzaChoumeNme & "　" & Byd.Connection.DBHelper.GetString(dv.Item("AirPrtLggAcePleNme"))
					Dim sb As New LpcStringBuilder(Encoding.Unicode)
					sb.Append(StrAddress)
					' The address is cut into 50-unit pieces as LpcLengthB measures them. Example:
					' a length of 70 fills adr1 and adr2 and leaves adr3 empty from the clearing
					' above. Anything past 150 goes into no field.
					.txtTodoke_kokyaku_adr1.Text = sb.substringB(0, 50)
					If Core.LpcLengthB(StrAddress) > 50 Then
						.txtTodoke_kokyaku_adr2.Text = sb.substringB(50, 50)
					End If
					If Core.LpcLengthB(StrAddress) > 100 Then
						.txtTodoke_kokyaku_adr3.Text = sb.substringB(100, 50)
					End If
				End If
			End If
			' These resets run for every non-negative index, including 0 and rows that produced no
			' address.
			.txtTodoke_mail1_adr.Text = String.Empty
			.chkTodoke_kyokudome_kbn.Checked = False
			.txtTodoke_kyokudome_zip.Text = String.Empty
			.rdoTodoke_kyokudomemail_kbn0.Checked = True
			.rdoTodoke_haitatsumail_kbn0.Checked = True
			.rdoTodoke_saihaitatsumail_kbn0.Checked = True

		End With
	End Sub

End Class
