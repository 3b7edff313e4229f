''' <summary>
''' 420107H02P01V01:発送予定データ編集
''' </summary>
''' <remarks></remarks>
Partial Public Class Frm420107H02P01V01_1
    Inherits BaseEntryForm
    Implements IEntryForm

    Public Shared FORM_ID As String = "420107H02P01V01"         '' 画面ID
    Public Shared FORM_NM As String = "[かんたんモード]発送予定データ編集（ゆうパック）"           '' 画面ID


    Public LastTodoke_kokyaku_key_cd As String = String.Empty
    Public LastGoirai_kokyaku_key_cd As String = String.Empty

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' 引数が設定されている場合はそれを利用する。（デバッグ用）
        '  argProcessMode：処理区分
        '                  0:新規作成　1:複写新規　2:修正　3:参照　4:一括複写　9:発送データ取込
        Dim argProcessMode As String = "0"
        ' When a first command-line argument is present, it replaces the default mode "0"; it must
        ' be numeric, because CInt at the ProcessMode assignment throws on anything else.
        If Environment.GetCommandLineArgs.Length > 1 Then
            argProcessMode = Environment.GetCommandLineArgs(1)
        End If

        '業務設定
        If Z01I01V01.Configuration.SystemContext.Initialize = False Then Return

        'デバッグ用
        Z01I01V01.Configuration.SystemContext.ComMemberID = "001     "
        Z01I01V01.Configuration.SystemContext.ComPcID = "001 "
        Z01I01V01.Configuration.SystemContext.LoginGroupID = "001                           "
        Z01I01V01.Configuration.SystemContext.LoginUserID = "xll                           "

        '処理区分
        ProcessMode = CInt(argProcessMode)

        'ビジネスロジックのインスタンスの生成
        service = New Svc420107H02P01V01_1(Me)

        'ファンクションロジックのインスタンスの
        fnc = New Fnc420107H02P01V01_1(Me)

        ' This constructor leaves three fields set for later use: service and fnc (both built
        ' around this form) and EntTemplate.
        EntTemplate = New EntT070DTplpcPlnTrxHer

    End Sub

    ''' <summary>
    ''' This constructor is for opening the form with a given mode, page and data row. Unlike the
    ''' parameterless one, it reads no command-line arguments and does not call
    ''' SystemContext.Initialize.
    ''' </summary>
    Public Sub New(ByVal argProcessMode As Integer, ByVal argNowPage As Integer, ByVal argData As Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'フォームの引数を設定する
        Me.NowPage = argNowPage
        Me.ProcessMode = argProcessMode
        ' ProcessModeDefault gets its own copy of the starting mode, so it still holds that value
        ' if ProcessMode is later changed.
        Me.ProcessModeDefault = argProcessMode
        Me.tmpData = argData

        'ビジネスロジックのインスタンスの生成
        service = New Svc420107H02P01V01_1(Me)

        'ファンクションロジックのインスタンスの
        fnc = New Fnc420107H02P01V01_1(Me)

        EntTemplate = New EntT070DTplpcPlnTrxHer
    End Sub

    '''-----------------------------------------------
    ''' <override>
    ''' フォームの初期表示処理
    ''' </override>
    '''-----------------------------------------------
    Protected Overrides Sub Initialize()
        ' The base initialization runs before any child controls are gathered or handlers
        ' attached.
        MyBase.Initialize()

        ' Control 041 gets the form's service instance, which the constructor created, so it can
        ' call into the same business logic.
        Me.Ucl420107H02P01V01_Value_041.OwnerService = service

        ''フォームタイトル
        Me.Text = FORM_NM

        '各子コントロールのコントロール集約
        Me.m_Controls.Add(Me.cmbTemplate)
        ' The template combo comes first, then the m_Controls lists of the user controls 011
        ' through 091 are appended in that order.
        Me.m_Controls.AddRange(Me.Ucl420107H02P01V01_Value_011.m_Controls)
        Me.m_Controls.AddRange(Me.Ucl420107H02P01V01_Value_021.m_Controls)
        Me.m_Controls.AddRange(Me.Ucl420107H02P01V01_Value_031.m_Controls)
        Me.m_Controls.AddRange(Me.Ucl420107H02P01V01_Value_041.m_Controls)
        Me.m_Controls.AddRange(Me.Ucl420107H02P01V01_Value_051.m_Controls)
        Me.m_Controls.AddRange(Me.Ucl420107H02P01V01_Value_061.m_Controls)
        Me.m_Controls.AddRange(Me.Ucl420107H02P01V01_Value_071.m_Controls)
        Me.m_Controls.AddRange(Me.Ucl420107H02P01V01_Value_081.m_Controls)
        Me.m_Controls.AddRange(Me.Ucl420107H02P01V01_Value_091.m_Controls)

        'テンプレート一覧
        Me.cmbTemplate.ValueMember = "VALUE_MEMBER"
        Me.cmbTemplate.DisplayMember = "DISPLAY_MEMBER"
        ' The returned table must contain the VALUE_MEMBER and DISPLAY_MEMBER columns that were
        ' just assigned to the combo.
        Dim tbl As DataTable = Z01I01V01.Entity.T070DTplpcPlnTrxHer.GetTemplateList("2", "01")
        Me.cmbTemplate.DataSource = tbl
        ' Binding a data source selects the first row by default, so the index is reset to -1 to
        ' start with no template chosen.
        Me.cmbTemplate.SelectedIndex = -1

        '代引ボタン
        AddHandler Me.Ucl420107H02P01V01_Value_031.btnDaibiki.Click, AddressOf btnDaibiki_Click
        '送り状種別
        AddHandler Me.Ucl420107H02P01V01_Value_021.rdoMoto_sbt.CheckedChanged, AddressOf SetPrintNoControl
        ' All of these radio buttons, and the check box below, go to SetPrintNoControl.
        ' CheckedChanged fires for both the button being cleared and the one being set, so one
        ' switch runs the handler twice.
        AddHandler Me.Ucl420107H02P01V01_Value_021.rdoChaku_sbt.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_021.rdoDaibiki_sbt.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_021.rdoKakitome_security_sbt0.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_021.rdoKakitome_security_sbt2.CheckedChanged, AddressOf SetPrintNoControl

        '表示制限区分
        AddHandler Me.Ucl420107H02P01V01_Value_071.rdoHorei_sbt0.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_071.rdoHorei_sbt1.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_071.rdoHorei_sbt2.CheckedChanged, AddressOf SetPrintNoControl

        '運賃計算処理
        AddHandler Me.Ucl420107H02P01V01_Value_091.btnRyokinKeisan.Click, AddressOf CalculateUnchinAction

        '発送予定日変更
        AddHandler Me.Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.TextChanged, AddressOf txtYmdChanged

        '指定場所へ置く
        AddHandler Me.Ucl420107H02P01V01_Value_081.chkShiteibasyo_Flg.CheckedChanged, AddressOf SetPrintNoControl

        'JIS検索エンジン初期化
        If Z01I01V01.SearchJisBridge.ShrJIS_InitZip = -1 Then
            ' A return of -1 from either engine aborts Initialize with an exception, after the
            ' event handlers above are already attached.
            Throw New ApplicationException("住所検索エンジン起動エラー")

        End If
        If Z01I01V01.SearchJisBridge.ShrJIS_InitJis = -1 Then
            Throw New ApplicationException("住所検索エンジン起動エラー")

        End If

    End Sub
    ''' <summary>
    ''' テンプレート読込実行
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnDaibiki_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim data As New Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData

        ' The data passed to the sub-dialog comes from service.GetTemplateData, not from the
        ' instance created on the line before.
        data = service.GetTemplateData()

        Dim frm As Sub420107H02P01V01
        With Me.Ucl420107H02P01V01_Value_031
            frm = New Sub420107H02P01V01(data)
            frm.ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' after the modal dialog returns.
            frm.Dispose()
        End With

    End Sub
End Class
