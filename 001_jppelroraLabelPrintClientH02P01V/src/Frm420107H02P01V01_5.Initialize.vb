' Builds and prepares the shipment-schedule data editing form. Each constructor creates the
' service, the function helper and the template entity. The Initialize override then pools the
' child user controls' inputs into m_Controls, fills the template combo box and locks the
' tracking-number fields. It also wires change handlers that recompute print-number state and the
' aggregation setting, and it starts the address search engine. The parameterless constructor
' reads the command line, initialises SystemContext and fills fixed login values before entering
' mode 1. The second constructor takes the mode, page and data record from its caller instead.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls

''' <summary>
''' 出荷先発行・発送予定データ編集
''' </summary>
Partial Public Class Frm420107H02P01V01_5
    Inherits BaseEntryForm
    Implements IEntryForm

#Region "コントロール定義"
#End Region

#Region "定数定義"
    ''' <summary>
    ''' Both values are public, shared and writable; FORM_NM becomes the window title in Initialize.
    ''' </summary>
    Public Shared FORM_ID As String = "420107H02P01V01"
    Public Shared FORM_NM As String = "出荷先発行・発送予定データ編集"
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub New()
        ' Fields are reset before InitializeComponent so the designer code never sees values left
        ' over from a previous state.
        Me.service = Nothing
        Me.fnc = Nothing
        Me.EntTemplate = Nothing
        Me.LastTodoke_kokyaku_key_cd = String.Empty
        Me.LastGoirai_kokyaku_key_cd = String.Empty

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Me.InitializeComponent()
        ' Element 0 of GetCommandLineArgs is the executable path, so index 1 is the first real
        ' argument; with no argument the value stays "0".
        Dim argKinouId As String = "0"
        If Environment.GetCommandLineArgs.Length > 1 Then
            argKinouId = Environment.GetCommandLineArgs()(1)
        End If

        ' On failure the constructor returns here, leaving service, fnc and EntTemplate as Nothing
        ' and ProcessMode unset.
        If Z01I01V01.Configuration.SystemContext.Initialize() = False Then
            Return
        End If

        ' Fixed, space-padded values of 8, 4, 30 and 30 characters are written into the shared
        ' context.
        Z01I01V01.Configuration.SystemContext.ComMemberID = "001     "
        Z01I01V01.Configuration.SystemContext.ComPcID = "001 "
        Z01I01V01.Configuration.SystemContext.LoginGroupID = "001                           "
        Z01I01V01.Configuration.SystemContext.LoginUserID = "usr                           "
        Z01I01V01.Configuration.SystemContext.CommonCust = 1
        ' Mode 1 is the new-entry case in Initialize, where the tracking-number fields are locked.
        Me.ProcessMode = 1

        'サービスクラス生成
        service = New Svc420107H02P01V01_5(Me)

        'ファンクションクラス生成
        fnc = New Fnc420107H02P01V01_5(Me)

        'フォームロード前に「EntTemplate」をインスタンス化
        Me.EntTemplate = New EntT070DTplpcPlnTrxHer

    End Sub

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="argProcessMode">処理モード</param>
    ''' <remarks>
    ''' </remarks>
    Public Sub New(ByVal argProcessMode As Integer, ByVal argNowPage As Integer, ByVal argData As Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData)
        ' This overload does not call SystemContext.Initialize, so the shared context must already
        ' be set up by the caller.
        Me.service = Nothing
        Me.fnc = Nothing
        Me.EntTemplate = Nothing
        Me.LastTodoke_kokyaku_key_cd = String.Empty
        Me.LastGoirai_kokyaku_key_cd = String.Empty
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Me.InitializeComponent()
        Me.NowPage = argNowPage
        Me.ProcessMode = argProcessMode
        ' ProcessModeDefault keeps the mode the form was opened with, separate from ProcessMode.
        Me.ProcessModeDefault = argProcessMode
        ' tmpData holds the record passed in by the caller.
        Me.tmpData = argData

        'サービスクラス生成
        service = New Svc420107H02P01V01_5(Me)

        'ファンクションクラス生成
        fnc = New Fnc420107H02P01V01_5(Me)

        'フォームロード前に「EntTemplate」をインスタンス化
        Me.EntTemplate = New EntT070DTplpcPlnTrxHer

        Me.IsEnterAction = False

    End Sub
#End Region

#Region "初期処理"
    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Protected Overrides Sub Initialize()
        'フレームワークの初期処理
        MyBase.Initialize()
        ' The 041 user control receives the same service instance the form uses, so both work on
        ' shared state.
        Me.Ucl420107H02P01V01_Value_041.OwnerService = service

        Me.Text = FORM_NM
        ' The combo box is added first, then each user control's own m_Controls list, in the order
        ' written.
        Me.m_Controls.Add(cmbTemplate)
        Me.m_Controls.AddRange(Ucl420107H02P01V01_Value_101.m_Controls)
        Me.m_Controls.AddRange(Ucl420107H02P01V01_Value_11_011.m_Controls)
        Me.m_Controls.AddRange(Ucl420107H02P01V01_Value_01_011.m_Controls)
        Me.m_Controls.AddRange(Ucl420107H02P01V01_Value_02_021.m_Controls)
        Me.m_Controls.AddRange(Ucl420107H02P01V01_Value_031.m_Controls)
        Me.m_Controls.AddRange(Ucl420107H02P01V01_Value_131.m_Controls)
        Me.m_Controls.AddRange(Ucl420107H02P01V01_Value_141.m_Controls)
        Me.m_Controls.AddRange(Ucl420107H02P01V01_Value_041.m_Controls)
        Me.m_Controls.AddRange(Ucl420107H02P01V01_Value_051.m_Controls)
        Me.m_Controls.AddRange(Ucl420107H02P01V01_Value_061.m_Controls)
        Me.m_Controls.AddRange(Ucl420107H02P01V01_Value_151.m_Controls)
        Me.m_Controls.AddRange(Ucl420107H02P01V01_Value_07_021.m_Controls)
        Me.m_Controls.AddRange(Ucl420107H02P01V01_Value_171.m_Controls)
        Me.m_Controls.AddRange(Ucl420107H02P01V01_Value_081.m_Controls)
        Me.m_Controls.AddRange(Ucl420107H02P01V01_Value_091.m_Controls)
        Me.m_Controls.AddRange(Ucl420107H02P01V01_Value_161.m_Controls)

        'テンプレートコンボボックス初期化
        Me.cmbTemplate.ValueMember = "VALUE_MEMBER"
        Me.cmbTemplate.DisplayMember = "DISPLAY_MEMBER"

        'テンプレートコンボボックス用データを取得する
        Dim dt As DataTable = Z01I01V01.Entity.T070DTplpcPlnTrxHer.GetTemplateList("2", "05")
        Me.cmbTemplate.DataSource = dt
        ' Index -1 leaves the combo box with no template chosen after binding.
        Me.cmbTemplate.SelectedIndex = -1

        AddHandler Me.Ucl420107H02P01V01_Value_031.btnDaibiki.Click, AddressOf btnDaibiki_Click

        '訂正時は追跡No通知区分は変更できない
        If Me.ProcessMode = 2 Then
            ' Mode 2 (correction) disables the two tracking-number labels and text boxes.
            Me.Ucl420107H02P01V01_Value_01_011.lblTsuiseki_no.Enabled = False
            Me.Ucl420107H02P01V01_Value_01_011.lblDaihyo_tsuiseki_no.Enabled = False
            Me.Ucl420107H02P01V01_Value_01_011.txtTsuiseki_no.Enabled = False
            Me.Ucl420107H02P01V01_Value_01_011.txtDaihyo_tsuiseki_no.Enabled = False
        End If

        '新規時も追跡Noは変更できない
        If Me.ProcessMode = 1 Then
            ' Mode 1 disables the same four controls, so only other modes leave them enabled.
            Me.Ucl420107H02P01V01_Value_01_011.lblTsuiseki_no.Enabled = False
            Me.Ucl420107H02P01V01_Value_01_011.lblDaihyo_tsuiseki_no.Enabled = False
            Me.Ucl420107H02P01V01_Value_01_011.txtTsuiseki_no.Enabled = False
            Me.Ucl420107H02P01V01_Value_01_011.txtDaihyo_tsuiseki_no.Enabled = False
        End If

        ' Customisation of both tracking-number boxes is switched off in every mode.
        Me.Ucl420107H02P01V01_Value_01_011.txtTsuiseki_no.CanCustomilze = False
        Me.Ucl420107H02P01V01_Value_01_011.txtDaihyo_tsuiseki_no.CanCustomilze = False

        'ラベル発行の必要が無ければラベル印字Noを非活性にする
        AddHandler Me.Ucl420107H02P01V01_Value_02_021.rdoMoto_sbt.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_021.rdoChaku_sbt.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_021.rdoDaibiki_sbt.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt0.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.SelectedIndexChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_101.cmbMoto_commember_id.SelectedIndexChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_11_011.cmbSaki_com_member_id.SelectedIndexChanged, AddressOf SetPrintNoControl

        '引受金額集約区分の初期化
        AddHandler Me.Ucl420107H02P01V01_Value_02_021.rdoMoto_sbt.CheckedChanged, AddressOf SetHikikaekin_syuyaku_kbn
        AddHandler Me.Ucl420107H02P01V01_Value_02_021.rdoChaku_sbt.CheckedChanged, AddressOf SetHikikaekin_syuyaku_kbn
        AddHandler Me.Ucl420107H02P01V01_Value_02_021.rdoDaibiki_sbt.CheckedChanged, AddressOf SetHikikaekin_syuyaku_kbn
        AddHandler Me.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.CheckedChanged, AddressOf SetHikikaekin_syuyaku_kbn
        AddHandler Me.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.CheckedChanged, AddressOf SetHikikaekin_syuyaku_kbn
        AddHandler Me.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.CheckedChanged, AddressOf SetHikikaekin_syuyaku_kbn
        AddHandler Me.Ucl420107H02P01V01_Value_11_011.cmbSaki_com_member_id.SelectedIndexChanged, AddressOf SetHikikaekin_syuyaku_kbn

        ' cmbSaki_com_member_id now has three handlers, run in this order: SetPrintNoControl,
        ' SetHikikaekin_syuyaku_kbn, then SetHikikaekin_syuyaku_kbn1.
        AddHandler Me.Ucl420107H02P01V01_Value_11_011.cmbSaki_com_member_id.SelectedIndexChanged, AddressOf SetHikikaekin_syuyaku_kbn1
        AddHandler Me.Ucl420107H02P01V01_Value_07_021.chkHikikaekin_syuyaku_kbn.CheckedChanged, AddressOf SetHikikaekin_syuyaku_kbn1

        ' CheckPrintLabel runs when the date box loses focus, not on every keystroke.
        AddHandler Me.Ucl420107H02P01V01_Value_131.txtFukurosyuka_ymd.LostFocus, AddressOf CheckPrintLabel

        '料金を取得する
        AddHandler Me.Ucl420107H02P01V01_Value_091.btnRyokinKeisan.Click, AddressOf CalculateUnchinAction

        '郵便物の場合、ラベル発行日の変更時に発送予定日及び到着予定日を再設定
        AddHandler Me.Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.TextChanged, AddressOf txtYmdChanged

        ' This checkbox is subscribed last, so its SetPrintNoControl call follows any earlier
        ' handlers.
        AddHandler Me.Ucl420107H02P01V01_Value_081.chkShiteibasyo_Flg.CheckedChanged, AddressOf SetPrintNoControl

        '住所検索のエラー対応
        If Z01I01V01.SearchJisBridge.ShrJIS_InitZip() = -1 Then
            ' The Zip engine is checked first; the Jis engine is initialised only if the Zip call
            ' did not return -1.
            Throw New ApplicationException("住所検索エンジン起動エラー")
        ElseIf Z01I01V01.SearchJisBridge.ShrJIS_InitJis = -1 Then
            ' Either failure ends Initialize with an exception, after all the handlers above have
            ' already been wired.
            Throw New ApplicationException("住所検索エンジン起動エラー")
        End If

    End Sub
#End Region

#Region "代引情報取得処理"
    ''' <summary>
    ''' 代引情報取得処理
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub btnDaibiki_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim ents As Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData = New Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData

        ' The record the dialog shows comes from the shared service, so it reflects the service's
        ' current template data.
        ents = service.GetTemplateData()

        ' The Using block disposes the dialog once the modal ShowDialog call returns.
        With Me.Ucl420107H02P01V01_Value_031
            Using fr As Sub420107H02P01V01 = New Sub420107H02P01V01(ents)
                fr.ShowDialog()
            End Using
        End With

    End Sub
#End Region

End Class
