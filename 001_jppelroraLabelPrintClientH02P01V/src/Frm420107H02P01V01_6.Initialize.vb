' Sets up the postal shipping-schedule entry form and wires its controls, buttons and lookup
' engines. The parameterless constructor reads an optional caller program ID and initializes
' SystemContext, returning early if that fails. It then fills fixed session values, sets
' registration mode, and creates the service and fnc helpers plus a template entity, each bound to
' this form. The preview constructor takes mode, page and data from its caller and creates the
' same helpers. Initialize, run later through the base class, gathers child controls, loads the
' template list, attaches handlers and starts the address search engine.
Option Strict On

Imports jp.pelrora.LabelPrintClient.Z01I01V01

Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.P01P01V02
Imports jp.pelrora.LabelPrintClient.M11P01V01


''' <summary> 
''' WF420107_1_ 宛先・ご依頼主作成(H02P01V01)
''' </summary>
''' <remarks>
''' </remarks>
Partial Public Class Frm420107H02P01V01_6
    Inherits BaseEntryForm
    Implements IEntryForm

#Region " コントロール宣言部 "

#End Region


    ''' <summary> IDを定義します。 </summary>
    Public Shared FORM_ID As String = "420107H02P01V01"

    ''' <summary> 画面名を定義します。 </summary>
    Public Shared FORM_NM As String = "出荷先発行用発送予定データ入力（郵便用）"

    ''' <summary> テンプレート変更時に使用します。 </summary>
    Public LastTodoke_kokyaku_key_cd As String = String.Empty

    ''' <summary> テンプレート変更時に使用します。 </summary>
    Public LastGoirai_kokyaku_key_cd As String = String.Empty

    ''' <summary>
    ''' コンストラクタ(画面からコールされる)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' 呼び出し元プログラムIDの取得
        Dim CalledProgramID As String = "0"

        ' パラメータ≠１の場合は、呼び出し元プログラムIDを取得する
        If System.Environment.GetCommandLineArgs.Length > 1 Then
            ' Element 0 of GetCommandLineArgs is the executable itself, so index 1 is the first
            ' real argument; with no arguments CalledProgramID stays "0".
            CalledProgramID = System.Environment.GetCommandLineArgs(1)
        End If

        ' 初期処理を行う
        Dim Sts As Boolean = SystemContext.Initialize()

        ' If SystemContext.Initialize reports failure, the constructor stops here, so ProcessMode,
        ' service, fnc and EntTemplate are left unassigned.
        If Not Sts Then
            Return
        End If

        '*********************************************************************
        '暫定処理
        SystemContext.ComMemberID = "001     "     '自局会員ID
        ' These session values are space-padded fixed-width strings, so the padding is part of
        ' each value.
        SystemContext.ComPcID = "001 "     '自局ID
        SystemContext.LoginGroupID = "001                           "     'ログイングループ
        SystemContext.LoginUserID = "usr                           "
        SystemContext.CommonCust = 1
        '*********************************************************************

        ' 選択起動モード設定
        Me.ProcessMode = ProcessModeValue.Regist

        'データアクセス呼び出し用クラスへの参照取得
        service = New Svc420107H02P01V01_6(Me)

        ' ロジック呼び出し用クラスへの参照取得
        fnc = New Fnc420107H02P01V01_6(Me)

        ' Both constructors end by creating service, fnc and EntTemplate in this order, each
        ' service and fnc receiving this form.
        EntTemplate = New EntT070DTplpcPlnTrxHer

        ' 要注意！！
        ' これ以上のコードを記述する場合は、初期化処理１又は２の中に行ってください。


    End Sub

    ''' <summary>
    ''' プレビューのためのコンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal argProcessMode As ProcessModeValue, ByVal argNowPage As Integer, ByVal argData As jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '画面表示項目
        Me.NowPage = argNowPage

        ' 選択起動モード設定
        Me.ProcessMode = argProcessMode

        'APサーバから取得してきたデータセット
        Me.tmpData = argData

        'データアクセス呼び出し用クラスへの参照取得
        service = New Svc420107H02P01V01_6(Me)

        ' ロジック呼び出し用クラスへの参照取得
        fnc = New Fnc420107H02P01V01_6(Me)

        ' Unlike the parameterless constructor, this path does not call SystemContext.Initialize
        ' or set the session values; it only stores the page, mode and data it is given.
        EntTemplate = New EntT070DTplpcPlnTrxHer

        ' 要注意！！
        ' これ以上のコードを記述する場合は、初期化処理１又は２の中に行ってください。


    End Sub


    Protected Overrides Sub Initialize()
        MyBase.Initialize()

        ' The 041 user control gets the same service instance the form uses, so both call the
        ' data-access layer through one object.
        Me.Ucl420107H02P01V01_Value_041.OwnerService = service

        Me.Text = FORM_NM

        ' m_Controls is built from the template combo followed by each user control's own
        ' m_Controls list, in the order of these AddRange calls.
        Me.m_Controls.Add(Me.cmbTemplate)

        Me.m_Controls.AddRange(Me.Ucl420107H02P01V01_Value_101.m_Controls)
        Me.m_Controls.AddRange(Me.Ucl420107H02P01V01_Value_11_011.m_Controls)
        Me.m_Controls.AddRange(Me.Ucl420107H02P01V01_Value_01_021.m_Controls)
        Me.m_Controls.AddRange(Me.Ucl420107H02P01V01_Value_02_031.m_Controls)
        Me.m_Controls.AddRange(Me.Ucl420107H02P01V01_Value_031.m_Controls)
        Me.m_Controls.AddRange(Me.Ucl420107H02P01V01_Value_141.m_Controls)
        Me.m_Controls.AddRange(Me.Ucl420107H02P01V01_Value_041.m_Controls)
        Me.m_Controls.AddRange(Me.Ucl420107H02P01V01_Value_05_031.m_Controls)
        Me.m_Controls.AddRange(Me.Ucl420107H02P01V01_Value_061.m_Controls)
        Me.m_Controls.AddRange(Me.Ucl420107H02P01V01_Value_151.m_Controls)
        Me.m_Controls.AddRange(Me.Ucl420107H02P01V01_Value_07_031.m_Controls)
        Me.m_Controls.AddRange(Me.Ucl420107H02P01V01_Value_08_021.m_Controls)
        Me.m_Controls.AddRange(Me.Ucl420107H02P01V01_Value_09_011.m_Controls)
        Me.m_Controls.AddRange(Me.Ucl420107H02P01V01_Value_161.m_Controls)

        ' The DataTable returned by GetTemplateList must contain columns with exactly these two
        ' names, or the combo cannot bind.
        Me.cmbTemplate.ValueMember = "VALUE_MEMBER"
        Me.cmbTemplate.DisplayMember = "DISPLAY_MEMBER"

        ' テンプレート情報をコンボボックスへ表示
        Dim dt As DataTable = EntT070DTplpcPlnTrxHer.GetTemplateList("2", "06")
        Me.cmbTemplate.DataSource = dt
        ' Assigning DataSource selects the first row by default, so the index is reset afterwards
        ' to start with no template chosen.
        Me.cmbTemplate.SelectedIndex = -1   'コンボボックスの項目を選択されていない状態にする

        AddHandler Me.Ucl420107H02P01V01_Value_031.btnDaibiki.Click, AddressOf btnDaibiki_Click

        '追跡番号は入力不可（PK共用部通常の「変更不可」にしない「入力不可」とする）
        Ucl420107H02P01V01_Value_01_021.txtTsuiseki_no.CanCustomilze = False
        Ucl420107H02P01V01_Value_01_021.txtTsuiseki_no.Enabled = False
        Ucl420107H02P01V01_Value_01_021.lblTsuiseki_no.Enabled = False

        ' Every listed radio button and the additional-service combo route to SetPrintNoControl;
        ' CheckedChanged fires for the button losing its check and for the one gaining it, so one
        ' click in a group calls the handler twice.
        AddHandler Me.Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt1.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt2.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt3.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt5.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt6.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt7.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt8.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_031.rdoDaibiki_sbt0.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_031.rdoDaibiki_sbt1.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt0.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt1.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt2.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Me.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt3.CheckedChanged, AddressOf SetPrintNoControl

        AddHandler Ucl420107H02P01V01_Value_08_021.CmbAddService.SelectedIndexChanged, AddressOf SetPrintNoControl

        AddHandler Ucl420107H02P01V01_Value_09_011.btnRyokinKeisan.Click, AddressOf CalculateUnchinAction


        Dim iRev As Long

        '住所検索
        iRev = SearchJisBridge.ShrJIS_InitZip()
        ' Each engine call returns -1 on failure, which throws and aborts Initialize after all
        ' handlers above are already attached; the zip engine starts before the JIS engine.
        If (iRev = -1) Then
            Throw New ApplicationException("住所検索エンジン起動エラー") '住所検索エンジン起動エラー
        End If

        iRev = SearchJisBridge.ShrJIS_InitJis()
        If (iRev = -1) Then
            Throw New ApplicationException("住所検索エンジン起動エラー") '住所検索エンジン起動エラー
        End If


    End Sub

    ''' <summary>
    ''' Takes the current template data from the service and passes it to a modal sub-dialog; the
    ''' dialog is disposed explicitly because a form shown with ShowDialog is not disposed when it
    ''' closes.
    ''' </summary>
    Private Sub btnDaibiki_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Template As T070DpcPlnTrxHer.T070DpcPlnTrxData = Nothing
        Template = service.GetTemplateData()
        Dim frm As Sub420107H02P01V01

        With Ucl420107H02P01V01_Value_031

            frm = New Sub420107H02P01V01(Template)
            frm.ShowDialog()
            frm.Dispose()
        End With

    End Sub

    ''' <summary>
    ''' 【代表票】欄の指定ラジオボタンが変更された際の処理
    ''' </summary>
    Private Sub RadioCheckChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Rebuilds template data from the service and has the 031 control redraw itself from it.
        Dim Template As T070DpcPlnTrxHer.T070DpcPlnTrxData = Nothing
        Template = service.GetTemplateData()
        Ucl420107H02P01V01_Value_031.SetView(Template)
    End Sub

    ''' <summary>
    ''' 宛先・依頼主作成画面の「書留・配達記録」欄の指定ラジオボタンが変更された際の処理
    ''' 
    ''' </summary>
    Private Sub SettxtSongaiyosyo_amn_Enabled(ByVal sender As Object, ByVal e As EventArgs)
        ' The amount field is usable only while rdoKakitome_security_sbt2 is checked; any other
        ' choice disables it and clears its text so a previously typed amount is not kept.
        With Ucl420107H02P01V01_Value_02_031
            If .rdoKakitome_security_sbt2.Checked Then
                .txtSongaiyosyo_amn.Enabled = True
                .lblSongaiyosyo_amn.Enabled = True
            Else
                .txtSongaiyosyo_amn.Enabled = False
                .lblSongaiyosyo_amn.Enabled = False
                .txtSongaiyosyo_amn.Text = ""
            End If
        End With
    End Sub

End Class
