' Builds and wires an entry form around a record of the T070DpcPlnTrxHer data type. The
' constructors store the mode, page and current record, then create the form's service, function
' object and template entity, each given this form. Initialize, which runs after construction,
' then prepares the screen. It collects the input controls of every panel into m_Controls, binds
' the template list and switches tracking-number fields on or off by mode. It also marks required
' fields and attaches handlers that rework print settings and the voucher print flag when choices
' change. The Daibiki button opens a modal dialog on template data from the service.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

''' <summary>
''' Frm420107H02P01V01 の概要の説明です。
''' </summary>
Partial Public Class Frm420107H02P01V01_7
    Inherits BaseEntryForm
    Implements IEntryForm

    ''' <summary>
    ''' FORM_ID and FORM_NM are Shared, so every instance sees the same values; Initialize uses
    ''' FORM_NM as the window caption.
    ''' </summary>
    Public Shared FORM_ID As String = "420107H02P01V01"
    Public Shared FORM_NM As String = "R-PS連携・発送予定データ編集"

    ' サービス

    '機能

    'Template更新用

    ' 画面項目のデータをEntityにコピーするためのスーパークラスControlColloection
    ' 咲けるページング実装（追加開始）
    Dim tmpData As T070DpcPlnTrxHer.T070DpcPlnTrxData
    ' 咲けるページング実装（追加終了）


    '2015/03/19 桁数チェック対応 added start
    Public LastTodoke_kokyaku_key_cd As String = String.Empty
    Public LastGoirai_kokyaku_key_cd As String = String.Empty
    Public LastShukka_kokyaku_key_cd As String = String.Empty
    '2015/03/19 桁数チェック対応 added end

    Dim m_RpsSitenrenkei_kbn As String = String.Empty

#Region "コンストラクタ"

    '''
    ''' デフォルトコンストラクタ
    ''' 
    Public Sub New()
        '画面デザイン用 触らないに越したことなし

        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim UseParentID As String = "0"
        If Environment.GetCommandLineArgs.Length > 1 Then
            UseParentID = Environment.GetCommandLineArgs(1)
        End If

        'ヘッダーログインユーザをラジオボタンにセット
        If Not Z01I01V01.Configuration.SystemContext.Initialize Then
            ' If SystemContext cannot initialize, the constructor leaves here, so service, fnc,
            ' EntTemplate and ProcessMode are never set by this constructor.
            Return
        Else
            ' Fixed member, PC, group and user IDs are written into SystemContext, each padded
            ' with trailing spaces to a fixed width, so later lookups keyed on them receive padded
            ' values.
            SystemContext.ComMemberID = "001     " '99 acceptance members
            SystemContext.ComPcID = "001 "
            SystemContext.LoginGroupID = "001                           "
            SystemContext.LoginUserID = "xll                           "
            SystemContext.CommonCust = 1
        End If

        'グローバルの処理区分に登録モードを設定
        ProcessMode = 1


        ' The service and function objects receive this form, so both must be created after
        ' InitializeComponent has built the child controls they may reach.
        service = New Svc420107H02P01V01_7(Me)
        fnc = New Fnc420107H02P01V01_7(Me)
        EntTemplate = New EntT070DTplpcPlnTrxHer

    End Sub
    '''
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="argProcessMode">対象モード(Onlineのみ)</param>
    ''' <param name="argNowPage">currentPage</param>
    ''' <param name="argData">カレントデータ </param>
    ' 咲けるページング実装（変更開始）
    Public Sub New(ByVal argProcessMode As Integer, _
                  ByVal argNowPage As Integer, _
                  ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData)

        ' The base constructor and InitializeComponent must run before the mode and page are
        ' stored, because the designer code creates the panels the later steps use.
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        'NOWPageをセット
        NowPage = argNowPage
        ' ProcessModeDefault keeps the mode the form was opened with, while ProcessMode holds the
        ' current mode.
        ProcessMode = argProcessMode
        ProcessModeDefault = argProcessMode
        tmpData = argData
        '画面デザイン用 ここまで

        service = New Svc420107H02P01V01_7(Me)
        fnc = New Fnc420107H02P01V01_7(Me)
        EntTemplate = New EntT070DTplpcPlnTrxHer
        ' Enter-key handling starts switched off for forms opened through this constructor.
        IsEnterAction = False

        '郵便物取扱(リニアサイト連携区分)の取得 2013/12/10 added start
        If m_RpsSitenrenkei Is Nothing Then
            ' The dictionary is fetched once per form, keyed on the member, PC and user IDs
            ' already held in SystemContext. This constructor does not initialize SystemContext
            ' itself, so those IDs must be set beforehand.
            m_RpsSitenrenkei = T070MemberLinDic.GetMemberLinDic(SystemContext.ComMemberID, SystemContext.ComPcID, SystemContext.LoginUserID)
            ' Only the siten_ren_kahi_kbn entry is kept, as a string, in m_RpsSitenrenkei_kbn.
            m_RpsSitenrenkei_kbn = m_RpsSitenrenkei.Item("siten_ren_kahi_kbn").ToString
        End If
        '郵便物取扱(リニアサイト連携区分)の取得 2013/12/10 added end

    End Sub
    ''' <summary>
    ''' 初期化処理。フォームのロジックを記述。
    ''' </summary>
    ''' <remarks>尚、自動生成された内容を変更する場合は以下の通りコメントを付加する</remarks>
    Protected Overrides Sub Initialize()

        ' Base initialization runs first so that the shared setup is in place before this form
        ' adds its own controls and handlers.
        MyBase.Initialize()

        '事象呼び出し用ハンドル
        Ucl420107H02P01V01_Value_041.OwnerService = service


        ' The caption is taken from the shared FORM_NM field.
        Text = FORM_NM

        ' 入力フィールドリストを生成（追加）
        m_Controls.Add(Me.cmbTemplate)
        ' Controls are appended panel by panel after the template combo, so m_Controls holds them
        ' in this order for any code that walks the list.
        m_Controls.AddRange(Ucl420107H02P01V01_Value_121.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_01_011.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_02_021.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_031.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_131.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_141.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_041.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_05_021.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_151.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_07_021.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_171.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_081.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_091.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_061.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_161.m_Controls)

        'テンプレート一覧
        Me.cmbTemplate.ValueMember = "VALUE_MEMBER"
        ' The list returned for the arguments "2" and "07" must contain VALUE_MEMBER and
        ' DISPLAY_MEMBER columns for the combo to bind.
        Me.cmbTemplate.DisplayMember = "DISPLAY_MEMBER"
        'テンプレート一覧
        Dim tmpAllData As DataTable = T070DTplpcPlnTrxHer.GetTemplateList("2", "07")
        Me.cmbTemplate.DataSource = tmpAllData
        'テンプレートPrintIDを選択していない状態にする
        Me.cmbTemplate.SelectedIndex = -1
        '印刷事象
        AddHandler Ucl420107H02P01V01_Value_031.btnDaibiki.Click, AddressOf btnDaibiki_Click
        '例外→追跡Noコントロール使用不可()
        If Me.ProcessMode = 2 Then
            '修正の場合
            Me.Ucl420107H02P01V01_Value_01_011.lblTsuiseki_no.Enabled = False
            ' In mode 2 the tracking number fields and their labels are disabled.
            Me.Ucl420107H02P01V01_Value_01_011.lblDaihyo_tsuiseki_no.Enabled = False
            Me.Ucl420107H02P01V01_Value_01_011.txtTsuiseki_no.Enabled = False
            Me.Ucl420107H02P01V01_Value_01_011.txtDaihyo_tsuiseki_no.Enabled = False
        End If
        '照会の場合
        If Me.ProcessMode = 1 Then
            ' Mode 1 disables the same four controls, so only modes other than 1 and 2 leave them
            ' as designed.
            Me.Ucl420107H02P01V01_Value_01_011.lblTsuiseki_no.Enabled = False
            Me.Ucl420107H02P01V01_Value_01_011.lblDaihyo_tsuiseki_no.Enabled = False
            Me.Ucl420107H02P01V01_Value_01_011.txtTsuiseki_no.Enabled = False
            Me.Ucl420107H02P01V01_Value_01_011.txtDaihyo_tsuiseki_no.Enabled = False
        End If

        ' 追跡Noをカスタマイズ不可にする
        Me.Ucl420107H02P01V01_Value_01_011.txtTsuiseki_no.CanCustomilze = False
        ' Both tracking number boxes are locked against customization whatever the mode.
        Me.Ucl420107H02P01V01_Value_01_011.txtDaihyo_tsuiseki_no.CanCustomilze = False

        ' お客様管理Noは必須項目
        Me.Ucl420107H02P01V01_Value_01_011.txtOkyakusama_kanri_no.IsRequired = True

        ' 届け先の,「電話番号」を必須項目にする
        Me.Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_tel.IsRequired = True

        ' 集荷先の,「電話番号」を必須項目にする
        Me.Ucl420107H02P01V01_Value_05_021.txtGoirai_kokyaku_tel.IsRequired = True

        ' 差出区分,集荷差出区分,代行差出区分,確認時指定代理人区分,確認時指定受領証区分を変更した場合、印字指定を変更する
        AddHandler Me.Ucl420107H02P01V01_Value_02_021.rdoMoto_sbt.CheckedChanged, AddressOf SetPrintNoControl
        ' A radio button raises CheckedChanged both when it is cleared and when it is set, so
        ' switching between two buttons in this group calls SetPrintNoControl twice.
        AddHandler Me.Ucl420107H02P01V01_Value_02_021.rdoChaku_sbt.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_021.rdoDaibiki_sbt.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt0.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.CheckedChanged, AddressOf SetPrintNoControl
        ' 空港利用,レジャー区分を変更した場合、印字指定を変更する
        AddHandler Me.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.CheckedChanged, AddressOf SetPrintNoControl
        ' The leisure combo drives the same print setting through SelectedIndexChanged rather than
        ' CheckedChanged.
        AddHandler Me.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.SelectedIndexChanged, AddressOf SetPrintNoControl
        ' リニア宅易発払車格コードを変更した場合、印字指定を変更する
        AddHandler Me.Ucl420107H02P01V01_Value_121.cmbLin_shop_cop_cd.SelectedIndexChanged, AddressOf SetPrintNoControl

        '20130416 追加
        AddHandler Me.Ucl420107H02P01V01_Value_121.cmbLin_shop_cop_cd.SelectedIndexChanged, AddressOf SetHikikaekin_syuyaku_kbn
        '差出区分を変更した場合、引き換え券を印字するをセット
        AddHandler Me.Ucl420107H02P01V01_Value_02_021.rdoMoto_sbt.CheckedChanged, AddressOf SetHikikaekin_syuyaku_kbn
        ' The same radio buttons also feed SetHikikaekin_syuyaku_kbn. Handlers run in the order
        ' they were added, so SetPrintNoControl always runs before this one for each change.
        AddHandler Me.Ucl420107H02P01V01_Value_02_021.rdoChaku_sbt.CheckedChanged, AddressOf SetHikikaekin_syuyaku_kbn
        AddHandler Me.Ucl420107H02P01V01_Value_02_021.rdoDaibiki_sbt.CheckedChanged, AddressOf SetHikikaekin_syuyaku_kbn
        '補償を変更した場合、引き換え券を印字するをセット
        AddHandler Me.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.CheckedChanged, AddressOf SetHikikaekin_syuyaku_kbn
        ' Changes to the compensation choice also recompute the voucher print flag, and they do so
        ' after SetPrintNoControl.
        AddHandler Me.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.CheckedChanged, AddressOf SetHikikaekin_syuyaku_kbn
        AddHandler Me.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.CheckedChanged, AddressOf SetHikikaekin_syuyaku_kbn
        '引換券印刷チェックONの時の処理
        AddHandler Me.Ucl420107H02P01V01_Value_07_021.chkHikikaekin_syuyaku_kbn.CheckedChanged, AddressOf SetHikikaekin_syuyaku_kbn1
        '20130416 追加

        ' 集荷先と集荷依頼人の異なる区分変更
        AddHandler Me.Ucl420107H02P01V01_Value_05_021.chkGoirai_syuka_doitsu_kbn1.CheckedChanged, AddressOf chkGoirai_syuka_doitsu_kbn1_CheckedChanged

        ' 料金計算  ボタンにイベント追加
        AddHandler Me.Ucl420107H02P01V01_Value_091.btnRyokinKeisan.Click, AddressOf CalculateUnchinAction

        '2010/12/09 added start
        ' 配送予定日変更イベントハンドラ追加
        AddHandler Me.Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.TextChanged, AddressOf txtYmdChanged
        '2010/12/09 added end

        '住所JISエンジン(郵便番号)の初期化
        If Z01I01V01.SearchJisBridge.ShrJIS_InitZip() = -1 Then
            ' A return of -1 from the zip engine aborts Initialize with an exception, leaving the
            ' handlers above attached but the JIS engine not started.
            Throw New ApplicationException("住所検索エンジン起動エラー")
        End If

        '住所JISエンジン(JISコード)の初期化
        If Z01I01V01.SearchJisBridge.ShrJIS_InitJis() = -1 Then
            ' The JIS code engine starts only after the zip engine has succeeded; a -1 here also
            ' aborts Initialize.
            Throw New ApplicationException("住所検索エンジン起動エラー")
        End If

    End Sub

    Private Sub btnDaibiki_Click(sender As System.Object, e As System.EventArgs)

        ' 必須チェック
        If CheckItem(Ucl420107H02P01V01_Value_121.cmbLin_shop_cop_cd) = False Then
            ' If the shop code check fails, the handler stops without fetching template data or
            ' opening the dialog.
            Return
        End If

        Dim entTplData As T070DpcPlnTrxHer.T070DpcPlnTrxData
        entTplData = New T070DpcPlnTrxHer.T070DpcPlnTrxData
        entTplData = service.GetTemplateData

        Dim Sub420107H02P01V01 As Sub420107H02P01V01
        With Ucl420107H02P01V01_Value_031
            ' The dialog receives the template data returned by service.GetTemplateData.
            Sub420107H02P01V01 = New Sub420107H02P01V01(entTplData)

            Sub420107H02P01V01.ShowDialog()
            ' ShowDialog blocks until the dialog closes, and a form shown modally is not disposed
            ' on close, so it is disposed explicitly here.
            Sub420107H02P01V01.Dispose()

        End With
    End Sub


#End Region


End Class
