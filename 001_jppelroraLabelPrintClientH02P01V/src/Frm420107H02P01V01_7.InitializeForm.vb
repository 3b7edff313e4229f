' Builds and wires the entry screen when the form opens, then reacts to option, print-number and
' parcel-count changes on it. InitializeForm resets the controls and the service view, then splits
' on ProcessMode: mode 2 (inquiry) loads page data and locks the inputs, and every other mode
' loads template data and pushes tmpData defaults into each user control. After either branch, the
' same code attaches the shared change handlers, hides the fee, hold and handling fields, and
' renames the free remark labels. It sets service.InitFlg to False only as its very last step. The
' event handlers near the end are thin: most re-read the template or delegate to service or fnc,
' and only rdoKukoriyoCheckedChanged holds real branching.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Common.Util
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility.MessageManger
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility.ErrorManager
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z02I01V01.Logic

Partial Public Class Frm420107H02P01V01_7
    Inherits BaseEntryForm
    Implements IEntryForm
#Region " 変数宣言 "

#End Region

#Region " コントロール "
#End Region

#Region " 画面初期処理 "

    ''' <summary>
    ''' 画面初期表示処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeForm()
        ' The base form initialises first, so the clearing and status calls below work on controls
        ' it has already prepared.
        MyBase.InitializeForm()

        ' 各コントロール初期化
        Call MyBase.ClearControlsValue()

        'サービスクラスの初期化
        service.ClearView()

        'コントロールの状態を設定 
        fnc.SetControlStatus(Me.ProcessMode)

        '処理モードにより項目の使用可否設定
        fnc.SetLoginButtonDefault()


        'イベント追加
        AddHandler Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.CheckedChanged, AddressOf rdoKukoriyoCheckedChanged

        'イベント追加
        AddHandler Ucl420107H02P01V01_Value_131.cmbKuko_delvrydaynumutlmapIds.SelectedIndexChanged, AddressOf cmbKuko_delvrydaynumutlmapIds_SelectedIndexChanged

        ' Head data is loaded after the first two handlers are attached, so any change it makes to
        ' the option buttons or the map combo already reaches those handlers.
        service.SetHeadData()

        '前の画面のグループを設定
        If Me.ProcessMode = 2 Then
            '照会モード
            NowGroup = 2
        Else
            ' Outside inquiry mode, group 1 is both stored in NowGroup and applied through
            ' fnc.SetGroupStatus. Inquiry mode only records group 2 and applies no group status.
            NowGroup = 1
            Call fnc.SetGroupStatus(NowGroup)
        End If

        '追跡番号取込フラグの取得
        GetTsuisekiNoTorikomiFlg()

        ' Inquiry mode (2) fills the screen from page data and then disables almost every editable
        ' control, so the received data stays unchanged. The else branch builds a new entry from
        ' the template and tmpData instead.
        If Me.ProcessMode = 2 Then
            '伝送元から受信した他のデータを変更されないためにすべてを使用不能にする

            'クリアボタンは使用不能
            btnClear.Enabled = False
            ' The page data for NowPage is loaded with the literal "1" before any control is
            ' disabled, so the disabling below acts on the filled values.
            Call service.SetPageData(Me.fnc, Me.NowPage, "1")
            'コンボボックスは不可
            Me.cmbTemplate.Enabled = False
            '設定ボタンは不可
            Me.BtnTplSet.Enabled = False
            '解除ボタンは不可
            Me.BtnTplClr.Enabled = False

            '照会モードではすべてのコントロールを使用不能にする
            Me.Ucl420107H02P01V01_Value_151.SetView()


            '届先を押せないようにする
            service.SetLabelEnabled(Ucl420107H02P01V01_Value_041.Controls)


            ' When the tracking-number import flag is "1", the payment, security, print-number,
            ' request-form, cooling, option and shipper-shop inputs are all locked.
            If tsuiseki_no_torikomi_flg.Equals("1") Then

                '取込モードの場合
                '元着区分
                With Ucl420107H02P01V01_Value_02_021
                    ' These three options always change together; the same trio is locked again
                    ' below when the branch-link code is "2".
                    .rdoMoto_sbt.Enabled = False
                    .rdoChaku_sbt.Enabled = False
                    .rdoDaibiki_sbt.Enabled = False

                    '書留セキュリティ
                    .rdoKakitome_security_sbt0.Enabled = False
                    .rdoKakitome_security_sbt2.Enabled = False

                    .cmbPrint_no.Enabled = False
                End With

                '依頼書区分
                With Ucl420107H02P01V01_Value_05_021
                    .rdoGoirai_todokehagaki_kbn0.Enabled = False
                    .rdoGoirai_todokehagaki_kbn1.Enabled = False
                End With

                '保冷（バネットのみ）
                With Ucl420107H02P01V01_Value_07_021
                    .rdoHorei_sbt0.Enabled = False
                    .rdoHorei_sbt1.Enabled = False
                    .rdoHorei_sbt2.Enabled = False
                End With

                '国向料選択
                '2012-03-07 課題No.24 余暇地選択項目は入力不可
                With Ucl420107H02P01V01_Value_131
                    .rdoKukoriyo_kbn0.Enabled = False
                    .rdoKukoriyo_kbn1.Enabled = False
                    .cmbLeisure_kbn.Enabled = False
                End With

                ' Only the shipper shop combo is locked here; the other controls of this block
                ' stay as they were.
                With Ucl420107H02P01V01_Value_121
                    '2012-04-26 No.9 差出人店所コード入力不可
                    .cmbLin_shop_cop_cd.Enabled = False
                End With
            Else
                '元着区分
                With Ucl420107H02P01V01_Value_02_021
                    ' Branch-link code "2" locks the payment and security options together with
                    ' their captions. Any other code enables the options and the print-number
                    ' combo, although the common code below disables the print-number combo again.
                    If (m_RpsSitenrenkei_kbn = "2") Then
                        .rdoMoto_sbt.Enabled = False
                        .rdoChaku_sbt.Enabled = False
                        .rdoDaibiki_sbt.Enabled = False
                        .lblMotochaku_sbt.Enabled = False
                        .cmbPrint_no.Enabled = False
                        '書留セキュリティ
                        .rdoKakitome_security_sbt0.Enabled = False
                        .rdoKakitome_security_sbt2.Enabled = False
                        .lblKakitome_security_sbt.Enabled = False
                    Else
                        .rdoMoto_sbt.Enabled = True
                        .rdoChaku_sbt.Enabled = True
                        .rdoDaibiki_sbt.Enabled = True
                        '書留セキュリティ
                        .rdoKakitome_security_sbt0.Enabled = True
                        .rdoKakitome_security_sbt2.Enabled = True
                        '2012-04-25 No.16
                        .cmbPrint_no.Enabled = True
                    End If

                End With

                '保冷（バネットのみ）
                With Ucl420107H02P01V01_Value_07_021
                    ' All three cooling options are enabled first, and the member flag may then
                    ' disable the third one.
                    .rdoHorei_sbt0.Enabled = True
                    .rdoHorei_sbt1.Enabled = True
                    .rdoHorei_sbt2.Enabled = True
                    '2012-04-25 No.17
                    If SystemContext.MemberDic.FrzUtlPbyFlg = "0" Then
                        .rdoHorei_sbt2.Enabled = False
                        If .rdoHorei_sbt2.Checked = True Then
                            .rdoHorei_sbt0.Checked = True
                        End If
                    End If
                End With

                '国向料選択
                With Ucl420107H02P01V01_Value_131
                    ' Outside import mode, the two option buttons and the leisure combo become
                    ' usable again. The common code later hides the whole block all the same.
                    .rdoKukoriyo_kbn0.Enabled = True
                    .rdoKukoriyo_kbn1.Enabled = True
                    .cmbLeisure_kbn.Enabled = True
                End With

                '地域指定
                With Ucl420107H02P01V01_Value_081
                    ' The zone combo is enabled only in this non-import inquiry path; no other
                    ' line in this method touches its Enabled state.
                    .cmbHaitatsushitei_zon_kbn.Enabled = True
                End With

                With Ucl420107H02P01V01_Value_121
                    '2012-04-26 No.9
                    .cmbLin_shop_cop_cd.Enabled = True
                End With
            End If

            ' Focus goes to the ship-date box, the first field left editable in inquiry mode.
            Me.Ucl420107H02P01V01_Value_121.txtSyuka_ymd.Focus()
        Else
            'テンプレートデータの取得（システム日付取得含む）
            Dim Template As T070DpcPlnTrxHer.T070DpcPlnTrxData = Nothing
            ' The template data is fetched once here and drives the view setup of the request-form
            ' and cooling blocks and the shipper-shop label below.
            Template = Me.service.GetTemplateData()

            '各会社情報設定（画面表示・非表示処理含む）

            '依頼書区分情報設定
            Ucl420107H02P01V01_Value_031.SetView(Template) 'コントロール等の表示設定をおこなう

            '保冷情報設定
            Ucl420107H02P01V01_Value_07_021.SetView(Template)

            With Ucl420107H02P01V01_Value_05_021
                ' The shipper-shop caption is worked out by ServiceBase from the template and this
                ' block's SashidashiZip.
                .lblSashidashiten_nm.Text = ServiceBase.GetSashidashiten(Template, .SashidashiZip)
            End With

            ' The first template entry is preselected only when the list is non-empty. Setting
            ' SelectedIndex on an empty combo would throw.
            If Me.cmbTemplate.Items.Count > 0 Then
                Me.cmbTemplate.SelectedIndex = 0
            End If

            Dim strTemplateNo As String = String.Empty
            ' The "07" key and the template combo are handed to the service, and strTemplateNo is
            ' checked afterwards. Only a non-empty value leads to the detail defaults and the
            ' branch-link display.
            service.InitializeDefaultTemplateNo(Me.cmbTemplate, "07", strTemplateNo)
            If Not (String.IsNullOrEmpty(strTemplateNo)) Then
                'テンプレートデータがあった場合
                '初期値設定
                Me.SetDefaultDetailData()
                fnc.SetShitenRennkeiDisp()
            End If

            '初期値設定
            If Me.Ucl420107H02P01V01_Value_02_021.SetInitData(Me.tmpData) Then
                Dim args As New System.EventArgs
                RadioCheckChanged(Me, args)
                RadioMotochakuCheckChanged(Me, args)
                RadioSecurityCheckChanged(Me, args)
            End If
            ' When the destination block accepts defaults, any group code and name left over are
            ' cleared and the destination inputs are enabled, so the two blocks cannot disagree.
            If Me.Ucl420107H02P01V01_Value_041.SetInitData(Me.tmpData) Then
                Me.Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Text = String.Empty
                Me.Ucl420107H02P01V01_Value_141.lblTodoke_group_nm.Text = String.Empty
                Me.Ucl420107H02P01V01_Value_041.SetControls(True)
            End If
            ' These blocks take their defaults without a result check. The group block's result is
            ' checked next, and a True result passes False to the destination block's SetControls.
            Me.Ucl420107H02P01V01_Value_05_021.SetInitData(Me.tmpData)
            Me.Ucl420107H02P01V01_Value_061.SetInitData(Me.tmpData)
            Me.Ucl420107H02P01V01_Value_081.SetInitData(Me.tmpData)
            Me.Ucl420107H02P01V01_Value_161.SetInitData(Me.tmpData)
            Me.Ucl420107H02P01V01_Value_171.SetInitData(Me.tmpData)
            Me.Ucl420107H02P01V01_Value_151.SetInitData(Me.tmpData)
            If Me.Ucl420107H02P01V01_Value_141.SetInitData(Me.tmpData) Then
                '顧客コードがnullまたは初期状態の場合はコントロールを使用可能にする
                Me.Ucl420107H02P01V01_Value_041.SetControls(False)
            End If
            ' The shipper block takes tmpData defaults only under branch-link code "2".
            If (m_RpsSitenrenkei_kbn = "2") Then
                Me.Ucl420107H02P01V01_Value_121.SetInitData(Me.tmpData)
            End If
        End If

        'イベント追加
        '※利用券に関わらない部分

        'イベント追加
        '2012-03-09
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoMoto_sbt.CheckedChanged, AddressOf RadioCheckChanged
        '2012-03-09 
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoChaku_sbt.CheckedChanged, AddressOf RadioCheckChanged
        '2012-03-09
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoDaibiki_sbt.CheckedChanged, AddressOf RadioCheckChanged
        '2012-03-09
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt0.CheckedChanged, AddressOf RadioCheckChanged
        '2012-03-09
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2.CheckedChanged, AddressOf RadioCheckChanged
        ' The first option button now has three CheckedChanged handlers: rdoKukoriyoCheckedChanged
        ' (attached first), then RadioCheckChanged, then ChkZipChanged below. Handlers run in the
        ' order they were attached.
        AddHandler Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.CheckedChanged, AddressOf RadioCheckChanged
        'イベント追加
        '2012-03-09
        AddHandler Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.CheckedChanged, AddressOf RadioCheckChanged
        '2012-03-09
        AddHandler Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.SelectedIndexChanged, AddressOf RadioCheckChanged

        'イベント追加
        '2012-03-10
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.CheckedChanged, AddressOf RadioCheckChanged
        '2012-03-10
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.CheckedChanged, AddressOf RadioCheckChanged
        '2012-03-10
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.CheckedChanged, AddressOf RadioCheckChanged

        'イベントの設定
        '2012-03-13
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoMoto_sbt.CheckedChanged, AddressOf RadioMotochakuCheckChanged
        '2012-03-13
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoChaku_sbt.CheckedChanged, AddressOf RadioMotochakuCheckChanged
        '2012-03-13
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoDaibiki_sbt.CheckedChanged, AddressOf RadioMotochakuCheckChanged

        '商品選択ボタン押下処理
        AddHandler Ucl420107H02P01V01_Value_151.btnSetshohin_cd.Click, AddressOf btnSetshohin_cd_Click

        'イベントの設定
        '2012-03-13
        AddHandler Ucl420107H02P01V01_Value_141.btnTodoke_group_cd.Click, AddressOf btnTodoke_group_cd_Click
        ' The customer look-up buttons of the destination and request blocks open their pickers
        ' through handlers of this partial class.
        AddHandler Ucl420107H02P01V01_Value_041.btnTodoke_kokyaku.Click, AddressOf btnTodoke_kokyaku_Click
        AddHandler Ucl420107H02P01V01_Value_05_021.btnGoirai_kokyaku.Click, AddressOf btnGoirai_kokyaku_Click

        'イベント追加
        '2012-03-18
        AddHandler Ucl420107H02P01V01_Value_121.btnkokyaku.Click, AddressOf btnkokyaku_Click
        'イベント追加
        '2012-03-14
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt0.CheckedChanged, AddressOf RadioSecurityCheckChanged
        'イベント追加  2016/07/12
        AddHandler Ucl420107H02P01V01_Value_02_021.cmbPrint_no.SelectedIndexChanged, AddressOf RadioPrintNoCheckChanged
        ' The parcel count is re-read whenever its box loses focus; see Yuso_kosu_LostFocus.
        AddHandler Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.LostFocus, AddressOf Yuso_kosu_LostFocus

        ' Leaving the group-code box runs its own handler, separate from the group-code button's
        ' Click handler.
        AddHandler Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Leave, AddressOf Ucl420107H02P01V01_Value_14_txtTodoke_group_cd_Leave

        ' The delivery-time check runs once here for the current destination postcode, because
        ' ChkZipChanged is only attached afterwards. Branch-link code "2" skips this first check.
        If (m_RpsSitenrenkei_kbn <> "2") Then
            '送達時刻設定チェック
            '初期表示時にチェックを行うため送達時刻設定チェックは
            '利用券に関わらず行う処理となっている
            checkSoutatsuDate(Me.Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip)
        End If

        '郵便番号変更イベントの設定
        '2012-06-06
        AddHandler Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.TextChanged, AddressOf ChkZipChanged
        '保冷情報
        '2012-06-01
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.CheckedChanged, AddressOf ChkZipChanged
        '2012-06-01
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.CheckedChanged, AddressOf ChkZipChanged
        '2012-06-01
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.CheckedChanged, AddressOf ChkZipChanged
        '国・向料
        '2012-06-01
        AddHandler Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.CheckedChanged, AddressOf ChkZipChanged
        '2012-06-01
        AddHandler Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.CheckedChanged, AddressOf ChkZipChanged
        '2012-06-01
        AddHandler Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.SelectedIndexChanged, AddressOf ChkZipChanged

        '運賃計算
        ''2012-03-16
        With Ucl420107H02P01V01_Value_091
            ' The fare button, discount options, amount fields and their captions are all hidden,
            ' so no fare is shown or calculated on this screen.
            .btnRyokinKeisan.Visible = False

            .lblWari_kbn.Visible = False
            .pnlWari_kbn.Visible = False
            .rdoWari_kbn0.Visible = False
            .rdoYupack_doitsuwari_kbn.Visible = False
            .rdoYupack_fukusuwari_kbn.Visible = False

            .ryokin_unchin_amt.Visible = False
            .tokushu_ryokin_amt.Visible = False
            .unchin_total_amt.Visible = False

            .Label2.Visible = False
            .Label3.Visible = False
            .Label5.Visible = False
            .Label6.Visible = False
            .Label1.Visible = False
        End With

        '印字対象No設定
        With Ucl420107H02P01V01_Value_02_021
            ' With no print number selected, the value "SHITENRENKEI" is chosen and SetBiz32 is
            ' applied. RadioPrintNoCheckChanged is already attached, so this selection can also
            ' run that handler.
            If .cmbPrint_no.SelectedIndex = -1 Then
                .cmbPrint_no.SelectedValue = "SHITENRENKEI"
                SetBiz32()
            End If
            ' The print-number combo ends disabled in every mode, which overrides the enabling
            ' done in the inquiry branch above.
            .cmbPrint_no.Enabled = False

            ''支店連携仕様区分が2の時、すべて着払列を選択する
            If (m_RpsSitenrenkei_kbn = "2") Then
                ' Branch-link code "2" forces the second payment option on. Its change handlers
                ' are attached by now, so this check also runs RadioCheckChanged and
                ' RadioMotochakuCheckChanged before the options are locked.
                .rdoChaku_sbt.Checked = True
                .rdoMoto_sbt.Enabled = False
                .rdoChaku_sbt.Enabled = False
                .rdoDaibiki_sbt.Enabled = False
                .lblMotochaku_sbt.Enabled = False
                '書留セキュリティ
                .rdoKakitome_security_sbt0.Enabled = False
                .rdoKakitome_security_sbt2.Enabled = False
                .lblKakitome_security_sbt.Enabled = False
            End If
        End With

        ' The destination hold-at-office fields, the search button, link label, e-mail option
        ' group and absence-handling group are hidden for every mode.
        With Ucl420107H02P01V01_Value_041
            '2012-03-13 No.2
            '届先局留区分
            .lblTodoke_kyokudome_kbn.Visible = False
            '2012-03-13 No.2
            .chkTodoke_kyokudome_kbn.Visible = False
            '2012-03-13 No.3
            '届先局留郵便番号
            .lblTodoke_kyokudome_zip.Visible = False
            '2012-03-13 No.3
            .txtTodoke_kyokudome_zip.Visible = False
            '2012-04-18-No.2
            '検索ボタン
            .btnSearch.Visible = False
            'リンクラベル
            .LinkLabel1.Visible = False

            '2012-03-13 No.5
            '届先局留Ｅメール区分
            .lblTodoke_kyokudomemail_kbn.Visible = False

            ' The panel is hidden along with its caption, so none of the e-mail options inside it
            ' can be reached.
            .pnlTodoke_kyokudomemail_kbn.Visible = False

            '不在時取引方法
            .GroupBox1.Visible = False

            '2012-03-12
            .cmbTodoke_keisho_kbn.Enabled = False
            '非表示なのでデフォルト値を設定
            .cmbTodoke_keisho_kbn.SelectedValue = "0"
        End With

        ' The request block loses its form-type options and absence-handling group in the same way
        ' as the destination block.
        With Ucl420107H02P01V01_Value_05_021
            '依頼書区分
            .lblGoirai_todokehagaki_kbn.Visible = False

            .pnlGoirai_todokehagaki_kbn.Visible = False

            '不在時取引方法
            .GroupBox1.Visible = False

            ' The title combo is disabled and set to "0", so a hidden control still holds a
            ' defined value.
            .cmbGoirai_keisho_kbn.Enabled = False
            '非表示なのでデフォルト値を設定
            .cmbGoirai_keisho_kbn.SelectedValue = "0"

            '指定日着に単一が選択されている場合には使用不能にする
            If .chkGoirai_syuka_doitsu_kbn1.Checked = True Then
                .SetControlEnableForSyuka(False)
            End If
        End With

        ' The caption and the five handling-note tick boxes with their captions are hidden for
        ' every mode.
        With Ucl420107H02P01V01_Value_07_021
            .lblNote.Visible = False

            .chkWaremono_kbn.Visible = False
            .lblWaremono_kbn.Visible = False

            .chkNamamono_kbn.Visible = False
            .lblNamamono_kbn.Visible = False

            .chkBinrui_kbn.Visible = False
            .lblBinrui_kbn.Visible = False

            .chkSakasama_ng_kbn.Visible = False
            .lblSakasama_ng_kbn.Visible = False

            .chkShitadumi_ng_kbn.Visible = False
            .lblShitadumi_ng_kbn.Visible = False

            ' Branch-link code "2" locks all cooling options and their caption. This runs after
            ' the member-flag logic above, so it wins over it.
            If (m_RpsSitenrenkei_kbn = "2") Then
                .rdoHorei_sbt0.Enabled = False
                .rdoHorei_sbt1.Enabled = False
                .rdoHorei_sbt2.Enabled = False
                .lblHorei_sbt.Enabled = False
            End If
        End With

        '電話番号変換テーブルとの連携
        With Ucl420107H02P01V01_Value_081
            ' The holding-period caption and combo, plus one more caption, are hidden in this
            ' block for every mode.
            .lblTomeoki_kikan.Visible = False
            .cmbTomeoki_kikan.Visible = False

            .Label6.Visible = False

        End With

        ' The shipper zone and title combos are hidden, and the title is fixed at "0" in the same
        ' way as the destination and request titles.
        With Ucl420107H02P01V01_Value_121
            '2012-04-22
            .cmbSyuka_zon_kbn.Visible = False
            .cmbSyuka_keisho_kbn.Enabled = False
            .cmbSyuka_keisho_kbn.SelectedValue = "0"
            .cmbSyuka_keisho_kbn.Visible = False
        End With

        '2012-03-31
        Ucl420107H02P01V01_Value_131.Visible = False
        ' The two option blocks are hidden as whole controls. The handlers attached to their
        ' buttons and combos still run whenever code changes those values.
        Ucl420107H02P01V01_Value_141.Visible = False

        'ラベル更新
        With Ucl420107H02P01V01_Value_161
            'ラベルの設定
            .lblFree_biko01.Text = "記事名３"
            ' The six free remark captions are given fixed Japanese texts here, replacing whatever
            ' text they had before.
            .lblFree_biko02.Text = "記事名４"
            .lblFree_biko03.Text = "のし指定"
            .lblFree_biko04.Text = "集荷指示"
            .lblFree_biko05.Text = "備考１"
            .lblFree_biko06.Text = "備考２"
        End With

        '一部の印字では支店印鑑を表示する。
        SetBiz32()

        ' ShiteibasyoCheck runs after every default and visibility setting is in place. InitFlg is
        ' cleared only after that, as the final step.
        Me.service.ShiteibasyoCheck()
        Me.service.InitFlg = False

    End Sub

#Region " Event "

    ''' <summary>
    ''' The template is fetched again on every call and re-applied to the request-form block, so
    ''' each option change redraws that block from fresh template data. Sender and e are not read,
    ''' so the direct calls with Me work the same way.
    ''' </summary>
    Private Sub RadioCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Template As T070DpcPlnTrxHer.T070DpcPlnTrxData = Nothing
        Template = Me.service.GetTemplateData()

        Ucl420107H02P01V01_Value_031.SetView(Template)

    End Sub

    ''' <summary>
    ''' In mode 1 this handler first re-enables the group-code and leisure inputs, then disables
    ''' them again if the second option is checked. Outside mode 1 it only locks or unlocks the
    ''' leisure combo. Example: in mode 1 with group code "123" and the second option checked, the
    ''' user is asked to confirm. OK clears the code and name, enables the destination inputs,
    ''' resets leisure to "0" and disables the group inputs.
    ''' </summary>
    Private Sub rdoKukoriyoCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        '挙動変更
        If ProcessMode = 1 Then
            With Me.Ucl420107H02P01V01_Value_141
                .txtTodoke_group_cd.Enabled = True
                .btnTodoke_group_cd.Enabled = True
                .lblTodoke_group_cd.Enabled = True
                .lblTodoke_group_nm.Enabled = True

                Me.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.Enabled = True
                Me.Ucl420107H02P01V01_Value_131.lblLeisure_kbn.Enabled = True

                ' The confirmation shows only when there is a sender, the trimmed group code is
                ' non-empty and the second option is checked. A call with Nothing as sender never
                ' shows the prompt.
                If sender IsNot Nothing _
                AndAlso (Not (.txtTodoke_group_cd.Text.Trim = "") _
                And Me.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.Checked) Then
                    If MessageBox.Show(GetMessage("I0742010209"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                        '確認で使用OKを選択時に処理
                        .txtTodoke_group_cd.Text = String.Empty
                        .lblTodoke_group_nm.Text = String.Empty
                        Ucl420107H02P01V01_Value_041.SetControls(True)
                    Else
                        ' On Cancel, the first option is checked again, which raises this handler
                        ' once more for the restored state before Exit Sub skips the rest of this
                        ' call.
                        Me.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.Checked = True
                        Exit Sub
                    End If
                End If

                ' The destination inputs are enabled on every mode-1 path that gets this far. Only
                ' the first-option branch further down may disable them again.
                Ucl420107H02P01V01_Value_041.SetControls(True)

                If Me.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.Checked Then
                    ' The leisure value is forced to "0" only when it differs, and the combo is
                    ' then disabled.
                    If Me.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.SelectedValue <> "0" Then
                        Me.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.Value = "0" 'CreateViewListだけだと反映されない為追加
                    End If
                    Me.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.Enabled = False
                    .lblTodoke_group_cd.Enabled = False
                    .txtTodoke_group_cd.Enabled = False
                    .btnTodoke_group_cd.Enabled = False
                    .lblTodoke_group_nm.Enabled = False
                End If

            End With

        ElseIf Me.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.Checked Then
            ' The non-mode-1 case applies the same rule: the second option pins leisure to "0" and
            ' locks it. Otherwise the combo and its caption are enabled.
            If Me.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.SelectedValue <> "0" Then
                Me.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.Value = "0" 'CreateViewListだけだと反映されない為追加

            End If
            Me.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.Enabled = False
        Else
            Me.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.Enabled = True
            Me.Ucl420107H02P01V01_Value_131.lblLeisure_kbn.Enabled = True
        End If

        ' InitLeisure gets both the destination and option blocks after the enable states above
        ' are settled.
        service.InitLeisure(Me.Ucl420107H02P01V01_Value_041, Me.Ucl420107H02P01V01_Value_131)

        '余暇地選択判定で選択した際に届先顧客コードに依らず届先情報を入力する
        If ProcessMode = 1 Then

            '国内余暇地判定区分が顧客コード(0)の場合
            If Me.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.Checked Then
                '届先顧客コードが設定されていない場合は
                '名称をクリアし、コントロールを使用可能にする

                If Me.Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Text.Trim = String.Empty Then
                    ' Mode 1 with the first option checked and an empty group code clears the
                    ' group name and opens the destination inputs. A non-empty code locks them
                    ' instead.
                    Me.Ucl420107H02P01V01_Value_141.lblTodoke_group_nm.Text = String.Empty
                    Me.Ucl420107H02P01V01_Value_041.SetControls(True)
                Else
                    '使用不能

                    Me.Ucl420107H02P01V01_Value_041.SetControls(False)

                End If


            End If
        End If

        '挙動変更
        Me.service.SetLabelEnabled(Ucl420107H02P01V01_Value_041.Controls)

        ' Focus goes to the first destination address line under the first option, and to the map
        ' combo otherwise.
        If Me.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.Checked Then '国内余暇地判定区分が顧客コード(0)の場合
            Me.Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_adr1.Focus()
        Else
            Me.Ucl420107H02P01V01_Value_131.cmbKuko_delvrydaynumutlmapIds.Focus()
        End If

    End Sub

    ''' <summary>
    ''' The check of the three payment options is done entirely by service.MotochakuCheck; this
    ''' handler is attached to each of the three buttons.
    ''' </summary>
    Private Sub RadioMotochakuCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        service.MotochakuCheck()

    End Sub

    ''' <summary>
    ''' This handler is attached only to the first security option. The second security option's
    ''' change therefore reaches it only through the first option's own CheckedChanged event.
    ''' </summary>
    Private Sub RadioSecurityCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        service.SecurityCheck()
    End Sub

    ''' <summary>
    ''' The print-number display rules always run first. The cooling block is then redrawn from
    ''' fresh template data, but only while printNoSourceChangeFlg is False.
    ''' </summary>
    Public Sub RadioPrintNoCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        '「印字対象No」に対する処理(コントロールの表示非表示)
        service.SetPrintNoCheck()

        '--------------------------------------------
        '印字対象No変更時の処理に設定
        '--------------------------------------------
        If printNoSourceChangeFlg = False Then

            '依頼書区分情報設定
            Dim Template As T070DpcPlnTrxHer.T070DpcPlnTrxData = Nothing
            ' The template is re-read here for the same reason as in RadioCheckChanged: the
            ' cooling view is always rebuilt from current template data.
            Template = Me.service.GetTemplateData()

            '保冷情報設定
            Ucl420107H02P01V01_Value_07_021.SetView(Template)

        End If

    End Sub

    ''' <summary>
    ''' The trimmed parcel-count text is turned into an integer by DBHelper.GetInt and passed with 1
    ''' to fnc.SetLoginButton, so the login button follows the current count each time focus leaves
    ''' the box.
    ''' </summary>
    Public Sub Yuso_kosu_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        With Ucl420107H02P01V01_Value_07_021
            Call fnc.SetLoginButton(Byd.Connection.DBHelper.GetInt(.txtYuso_kosu.Text.Trim), 1)
        End With
    End Sub

#End Region

#End Region

End Class
