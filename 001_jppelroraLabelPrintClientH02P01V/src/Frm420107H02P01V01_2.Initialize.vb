' Form logic for a postal shipment-schedule entry screen. A constructor creates the service,
' function and template-entity helpers. Initialize then collects the child panels' controls into
' m_Controls, fills the template combo, wires the panel events to handlers on this form and starts
' the address search engine. The Daibiki button opens a modal sub-dialog seeded with template data
' from the service. Enabling of the registered-mail amount field depends on which Kakitome radio
' button is checked.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01


Partial Public Class Frm420107H02P01V01_2
    Inherits BaseEntryForm
    Implements IEntryForm

    ''' <summary>
    ''' FORM_NM becomes the window caption in Initialize.
    ''' </summary>
    Public Shared FORM_ID As String = "420107H02P01V01"
    Public Shared FORM_NM As String = "[かんたんモード]発送予定データ編集（郵便）"

    ''' <summary>
    ''' Both start empty so any key compared against them counts as different.
    ''' </summary>
    Public LastTodoke_kokyaku_key_cd As String = String.Empty
    Public LastGoirai_kokyaku_key_cd As String = String.Empty

    Public YuuMailKikakugaiFlag As String = String.Empty

    Public Sub New()
        InitializeComponent()

        '起動引数の取得
        Dim SubWindowNo As String = "0"
        ' Index 0 of GetCommandLineArgs is the executable path, so a sub-window number exists only
        ' when the length is above 1.
        If Environment.GetCommandLineArgs.Length > 1 Then
            SubWindowNo = Environment.GetCommandLineArgs()(1)
        End If

        ' If the context fails to initialize, the constructor stops here, and service, fnc and
        ' EntTemplate stay unset.
        If SystemContext.Initialize() = False Then Return

        'ログイン情報は仮でセット
        SystemContext.ComMemberID = "001     "
        SystemContext.ComPcID = "001 "
        SystemContext.LoginGroupID = "001                           "
        SystemContext.LoginUserID = "usr                           "
        SystemContext.CommonCust = 1

        ' The parameterless path always starts in process mode 1. The other constructor takes the
        ' mode from its caller.
        ProcessMode = 1
        service = New Svc420107H02P01V01_2(Me)   '00
        fnc = New Fnc420107H02P01V01_2(Me)
        EntTemplate = New EntT070DTplpcPlnTrxHer()

    End Sub

    ''' <summary>
    ''' Unlike the parameterless constructor, this one neither calls SystemContext.Initialize nor
    ''' sets login values. It records the page, the mode (also kept as the default) and the data
    ''' passed in.
    ''' </summary>
    Public Sub New(ByVal argProcessMode As Integer, ByVal argNowPage As Integer, ByVal argData As T070DpcPlnTrxData)

        InitializeComponent()
        NowPage = argNowPage

        ProcessMode = argProcessMode
        ProcessModeDefault = argProcessMode
        tmpData = argData

        service = New Svc420107H02P01V01_2(Me)   '00
        fnc = New Fnc420107H02P01V01_2(Me)
        EntTemplate = New EntT070DTplpcPlnTrxHer()

    End Sub

    ''' <summary>
    ''' 画面項目の初期化処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub Initialize()

        ' The base initialization runs first, before this form adds its own controls and handlers.
        MyBase.Initialize()

        '駒オブジェクトを連携
        Ucl420107H02P01V01_Value_04_011.OwnerService = service

        Text = FORM_NM

        ' The template combo goes in first, followed by each panel's controls in panel order 01 to
        ' 09. Panel 06 is not included.
        m_Controls.Add(cmbTemplate)

        m_Controls.AddRange(Ucl420107H02P01V01_Value_011.m_Controls)    '01
        m_Controls.AddRange(Ucl420107H02P01V01_Value_02_011.m_Controls) '02
        m_Controls.AddRange(Ucl420107H02P01V01_Value_031.m_Controls)    '03
        m_Controls.AddRange(Ucl420107H02P01V01_Value_04_011.m_Controls) '04
        m_Controls.AddRange(Ucl420107H02P01V01_Value_05_011.m_Controls) '05
        m_Controls.AddRange(Ucl420107H02P01V01_Value_07_011.m_Controls) '07
        m_Controls.AddRange(Ucl420107H02P01V01_Value_08_011.m_Controls) '08
        m_Controls.AddRange(Ucl420107H02P01V01_Value_09_011.m_Controls) '09

        'コンボボックス初期設定
        cmbTemplate.ValueMember = "VALUE_MEMBER"
        cmbTemplate.DisplayMember = "DISPLAY_MEMBER"


        ' The two arguments choose the template list for this postal screen. The table supplies
        ' the VALUE_MEMBER and DISPLAY_MEMBER columns set just above.
        Dim tbl As DataTable = T070DTplpcPlnTrxHer.GetTemplateList("2", "02") '郵便2




        cmbTemplate.DataSource = tbl
        ' Binding a DataSource selects the first row by default, so the index is reset afterwards
        ' to leave no template chosen.
        cmbTemplate.SelectedIndex = -1  'コントロールが開いたときは無選択にしておく 2016.01.29 

        AddHandler Me.Ucl420107H02P01V01_Value_031.btnDaibiki.Click, AddressOf btnDaibiki_Click

        ' Every postal type, COD and registered-mail radio button, plus the additional-service
        ' combo and the designated-place check, routes through SetPrintNoControl. Any change in
        ' these options therefore re-evaluates it.
        AddHandler Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt1.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt2.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt3.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt5.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt6.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt7.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt8.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt9.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_011.rdoDaibiki_sbt0.CheckedChanged, AddressOf SetPrintNoControl                                        '代引き扱い
        AddHandler Me.Ucl420107H02P01V01_Value_02_011.rdoDaibiki_sbt1.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt0.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt1.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt2.CheckedChanged, AddressOf SetPrintNoControl                                '書留引受あり
        AddHandler Me.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt3.CheckedChanged, AddressOf SetPrintNoControl

        AddHandler Me.Ucl420107H02P01V01_Value_08_011.CmbAddService.SelectedIndexChanged, AddressOf SetPrintNoControl                                              '追加サービス1
        AddHandler Me.Ucl420107H02P01V01_Value_09_011.btnRyokinKeisan.Click, AddressOf CalculateUnchinAction                                                      '料金計算ボタン
        AddHandler Me.Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.TextChanged, AddressOf txtYmdChanged                                                                            '発送予定日
        AddHandler Me.Ucl420107H02P01V01_Value_08_011.chkShiteibasyo_Flg.CheckedChanged, AddressOf SetPrintNoControl

        '住所検索dll初期化 2017/02/22 ADD
        If SearchJisBridge.ShrJIS_InitZip() = -1 Then
            ' The ZIP engine is started before the JIS engine. A return of -1 from either aborts
            ' Initialize with an exception.
            Throw New ApplicationException("住所検索エンジン起動エラー")
        End If

        If SearchJisBridge.ShrJIS_InitJis() = -1 Then
            Throw New ApplicationException("住所検索エンジン起動エラー")
        End If

    End Sub

    Private Sub btnDaibiki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        '代引き２の組織名取得
        Dim dataDaibiki As T070DpcPlnTrxData

        ' The dialog is built from the service's current template data, not from tmpData.
        dataDaibiki = service.GetTemplateData()

        Dim DataClass As Sub420107H02P01V01
        With Ucl420107H02P01V01_Value_031
            DataClass = New Sub420107H02P01V01(dataDaibiki)
            ' ShowDialog blocks until the sub-form closes, and the form is disposed right after.
            DataClass.ShowDialog()
            DataClass.Dispose()
        End With

    End Sub

    '書留引受価額設定
    Private Sub SettxtSongaiyosyo_amn_Enabled(ByVal sender As Object, ByVal e As System.EventArgs)

        With Ucl420107H02P01V01_Value_02_011
            If .rdoKakitome_security_sbt2.Checked = True Then
                .txtSongaiyosyo_amn.Enabled = True
                .lblSongaiyosyo_amn.Enabled = True
                ' A direct call with both sender and e as Nothing keeps the existing amount. Any
                ' other call clears it. Because And evaluates both sides, clearing is skipped only
                ' when both are Nothing.
                If Not (sender Is Nothing And e Is Nothing) Then .txtSongaiyosyo_amn.Text = ""
            ElseIf .rdoKakitome_security_sbt1.Checked = True Then
                .txtSongaiyosyo_amn.Enabled = False
                .lblSongaiyosyo_amn.Enabled = False
                'システム定数取得
                Dim row As DataRow = T070SigStgMst.FindByPrimaryKey("56", "12")
                Dim constant01 As Decimal = 0
                If Not row Is Nothing Then
                    constant01 = DBHelper.GetDecimal(row.Item("CONSTANT01"))
                End If
                .txtSongaiyosyo_amn.Text = constant01.ToString
            Else
                ' For any other option the amount is disabled and emptied.
                .txtSongaiyosyo_amn.Enabled = False
                .lblSongaiyosyo_amn.Enabled = False
                .txtSongaiyosyo_amn.Text = ""
            End If
        End With


    End Sub

End Class
