' Sets up an entry form for editing ゆうパック shipment plan records. The parameterless constructor
' initializes the system context and fixes the mode at 1. The other constructor takes the mode,
' page and record from its caller. Initialize gathers every child control into m_Controls, fills
' the template list, disables the tracking-number fields by mode, wires change handlers and starts
' the address search engine. The 代理入力 button loads template data from the service and passes it to
' a modal sub-form.
Imports jp.co.pelrora.labelprinting.z000000m01p01v01.APP.BL
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Dao
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Dao.Base
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Common
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls


Partial Public Class Frm420107H02P01V01_3
    Inherits BaseEntryForm
    Implements IEntryForm

    '郵便番号検索サービス
    'ボタン制御・画面入力エラーチェック内容

    Public Shared FORM_ID As String = "420107H02P01V01"
    ''' <summary>
    ''' Both fields are Shared and assignable, and Initialize copies FORM_NM into the window title.
    ''' </summary>
    Public Shared FORM_NM As String = "発送予定データ編集（ゆうパック）"
    'テンプレート取込内容 

    Public LastTodoke_kokyaku_key_cd As String = String.Empty
    Public LastGoirai_kokyaku_key_cd As String = String.Empty

    ''' <summary>
    ''' Stand-alone constructor that prepares the shared system context itself before building the
    ''' service and helper objects.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        'テスト用・・・リリース時は削除（コメント）

        Dim argProcessMode As String
        argProcessMode = "0"
        If Environment.GetCommandLineArgs.Length > 1 Then
            argProcessMode = Environment.GetCommandLineArgs(1)
        End If

        '初期化処理
        If Not jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.Initialize Then
            ' Returning here skips the mode setting and the creation of service, fnc and
            ' EntTemplate, so those stay unassigned on this path.
            Return
        End If
        'システムデータ登録（テストデータ・・・リリース時は削除（コメント））
        jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComMemberID = "001     "
        jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComPcID = "001 "
        jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.LoginGroupID = "001                           "
        jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.LoginUserID = "usr                           "
        jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.CommonCust = 1

        'モード設定
        ProcessMode = 1

        ' Both objects receive this form instance. Initialize hands service to a user control, so
        ' it relies on this assignment.
        service = New Svc420107H02P01V01_3(Me)
        fnc = New Fnc420107H02P01V01_3(Me)

        EntTemplate = New EntT070DTplpcPlnTrxHer()
    End Sub

    ''' <summary>
    ''' Caller-driven constructor: it does not call SystemContext.Initialize. It stores the mode
    ''' both as ProcessMode and as ProcessModeDefault, and keeps the passed record in the tmpData
    ''' field.
    ''' </summary>
    Public Sub New(ByVal argProcessMode As Integer, ByVal argNowPage As Integer, ByVal argData As jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData)
        InitializeComponent()

        NowPage = argNowPage

        'モード設定
        ProcessMode = argProcessMode
        ProcessModeDefault = argProcessMode
        tmpData = argData

        service = New Svc420107H02P01V01_3(Me)
        fnc = New Fnc420107H02P01V01_3(Me)


        EntTemplate = New EntT070DTplpcPlnTrxHer()

        ' Only this constructor sets IsEnterAction; the parameterless one leaves it as it was.
        IsEnterAction = False
    End Sub

    ''' <summary>
    ''' 初期化処理
    ''' </summary>
    ''' <remarks>各部品への設定初期処理を記載する</remarks>
    Protected Overrides Sub Initialize()
        ' The base setup runs first, before any controls are added to m_Controls below.
        MyBase.Initialize()

        '外部サブルーチン 
        Ucl420107H02P01V01_Value_041.OwnerService = service

        ' タイトル設定
        Me.Text = FORM_NM
        ' コントロール一覧への追加
        m_Controls.Add(cmbTemplate)
        ' After cmbTemplate, each user control's own m_Controls list is appended in this order, so
        ' the combined list follows this sequence.
        m_Controls.AddRange(Ucl420107H02P01V01_Value_01_011.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_02_021.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_031.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_131.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_141.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_041.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_051.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_061.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_151.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_07_021.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_171.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_081.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_091.m_Controls)
        m_Controls.AddRange(Ucl420107H02P01V01_Value_161.m_Controls)


        'テンプレートプルダウン設定
        cmbTemplate.ValueMember = "VALUE_MEMBER"
        cmbTemplate.DisplayMember = "DISPLAY_MEMBER"
        Dim dt As DataTable
        ' The template list is fetched with fixed arguments "2" and "03". The returned DataTable
        ' must have VALUE_MEMBER and DISPLAY_MEMBER columns to match the bindings above.
        dt = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DTplpcPlnTrxHer.GetTemplateList("2", "03")
        cmbTemplate.DataSource = dt
        ' Binding a DataSource selects the first row, so resetting to -1 leaves no template chosen
        ' at start.
        cmbTemplate.SelectedIndex = -1

        '代理入力ボタン
        AddHandler Ucl420107H02P01V01_Value_031.btnDaibiki.Click, AddressOf btnDaibiki_Click

        'モード判定
        If (ProcessMode = 2) Then
            ' Mode 2 and mode 1 disable the same four tracking-number controls. Any other mode,
            ' for example 0, leaves them enabled.
            Ucl420107H02P01V01_Value_01_011.lblTsuiseki_no.Enabled = False
            Ucl420107H02P01V01_Value_01_011.lblDaihyo_tsuiseki_no.Enabled = False
            Ucl420107H02P01V01_Value_01_011.txtTsuiseki_no.Enabled = False
            Ucl420107H02P01V01_Value_01_011.txtDaihyo_tsuiseki_no.Enabled = False
        End If

        If (ProcessMode = 1) Then
            Ucl420107H02P01V01_Value_01_011.lblTsuiseki_no.Enabled = False
            Ucl420107H02P01V01_Value_01_011.lblDaihyo_tsuiseki_no.Enabled = False
            Ucl420107H02P01V01_Value_01_011.txtTsuiseki_no.Enabled = False
            Ucl420107H02P01V01_Value_01_011.txtDaihyo_tsuiseki_no.Enabled = False
        End If


        ' Customization is turned off for both tracking-number boxes in every mode.
        Ucl420107H02P01V01_Value_01_011.txtTsuiseki_no.CanCustomilze = False
        Ucl420107H02P01V01_Value_01_011.txtDaihyo_tsuiseki_no.CanCustomilze = False

        '印字欄制御ハンドラ追加(2015/12/03)
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoMoto_sbt.CheckedChanged, AddressOf SetPrintNoControl
        ' For each radio pair, one change raises CheckedChanged on both the button being cleared
        ' and the one being set. SetPrintNoControl therefore runs twice per switch.
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoChaku_sbt.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoDaibiki_sbt.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt0.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.SelectedIndexChanged, AddressOf SetPrintNoControl

        ' The payment-type and 法令 radios drive SetHikikaekin_syuyaku_kbn, while the checkbox
        ' itself uses the separate SetHikikaekin_syuyaku_kbn1.
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoMoto_sbt.CheckedChanged, AddressOf SetHikikaekin_syuyaku_kbn
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoChaku_sbt.CheckedChanged, AddressOf SetHikikaekin_syuyaku_kbn
        AddHandler Ucl420107H02P01V01_Value_02_021.rdoDaibiki_sbt.CheckedChanged, AddressOf SetHikikaekin_syuyaku_kbn
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.CheckedChanged, AddressOf SetHikikaekin_syuyaku_kbn
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.CheckedChanged, AddressOf SetHikikaekin_syuyaku_kbn
        AddHandler Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.CheckedChanged, AddressOf SetHikikaekin_syuyaku_kbn
        AddHandler Ucl420107H02P01V01_Value_07_021.chkHikikaekin_syuyaku_kbn.CheckedChanged, AddressOf SetHikikaekin_syuyaku_kbn1

        ' CheckPrintLabel runs only when the date box loses focus, not on each edit.
        AddHandler Ucl420107H02P01V01_Value_131.txtFukurosyuka_ymd.LostFocus, AddressOf CheckPrintLabel
        AddHandler Ucl420107H02P01V01_Value_091.btnRyokinKeisan.Click, AddressOf CalculateUnchinAction

        ' TextChanged fires on every keystroke, so txtYmdChanged also sees partial dates.
        AddHandler Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.TextChanged, AddressOf txtYmdChanged

        ' The designated-place checkbox also drives SetPrintNoControl.
        AddHandler Ucl420107H02P01V01_Value_081.chkShiteibasyo_Flg.CheckedChanged, AddressOf SetPrintNoControl

        '住所検索エンジンの初期化
        If jp.pelrora.LabelPrintClient.Z01I01V01.SearchJisBridge.ShrJIS_InitZip() = -1 Then
            ' A return of -1 counts as failure. The exception ends Initialize after all handlers
            ' are already attached, and the Jis engine is then not started.
            Throw New ApplicationException("住所検索エンジン起動エラー")
        End If

        If jp.pelrora.LabelPrintClient.Z01I01V01.SearchJisBridge.ShrJIS_InitJis() = -1 Then
            Throw New ApplicationException("住所検索エンジン起動エラー")
        End If
    End Sub

    '代理入力ボタンクリック時
    Private Sub btnDaibiki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        'データ取得
        Dim tmpData As New jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData

        ' The freshly created instance is replaced at once by the service result. This local
        ' tmpData hides the form field of the same name.
        tmpData = service.GetTemplateData

        '新規モード
        Dim adSubFrm As jp.pelrora.LabelPrintClient.H02P01V01.Sub420107H02P01V01
        With Ucl420107H02P01V01_Value_031
            ' The dialog result is not read. Dispose is called after ShowDialog returns, because a
            ' form shown modally is not disposed when it closes.
            adSubFrm = New jp.pelrora.LabelPrintClient.H02P01V01.Sub420107H02P01V01(tmpData)
            adSubFrm.ShowDialog()
            adSubFrm.Dispose()
        End With

    End Sub


End Class
