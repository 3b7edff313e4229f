' Sets up the postal shipment-plan entry form: the constructors create the service and function
' objects and set the process mode, and Initialize then gathers the panels' input controls, binds
' the template list, wires event handlers and starts the address search engine. Many option
' buttons, a service combo and a checkbox all feed one handler, SetPrintNoControl. The standalone
' constructor also initialises the shared SystemContext with fixed identifiers. The second
' constructor instead takes the mode, page and data from the previous screen. Initialize uses the
' service field, so it depends on a constructor having assigned it first.
Option Explicit On
Option Strict On

Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

''' <summary>
''' 発送予定データ編集（定型郵便）
''' </summary>
''' <remarks></remarks>
Partial Public Class Frm420107H02P01V01_4
    Inherits BaseEntryForm
    Implements IEntryForm

#Region " 定数宣言 "

    ''' <summary>
    ''' Shared fields rather than constants, so other code can reassign them; FORM_NM becomes the
    ''' window title in Initialize.
    ''' </summary>
    Public Shared FORM_ID As String = "420107H02P01V01"
    Public Shared FORM_NM As String = "発送予定データ編集（郵便）"

#End Region

#Region " プロパティ "

    ''' <summary>前回入力時のお届け先顧客キー（帳票印字枚数に使用する）</summary>
    ''' <remarks></remarks>
    Public LastTodoke_kokyaku_key_cd As String = String.Empty

    ''' <summary>前回入力時のご依頼主顧客キー（帳票印字枚数に使用する）</summary>
    ''' <remarks></remarks>
    Public LastGoirai_kokyaku_key_cd As String = String.Empty


    ''' <summary>郵送・有料メール区分</summary>
    ''' <remarks></remarks>
    Public YuuMailKikakugaiFlag As String = String.Empty

#End Region

#Region "初期化"

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub Initialize()
        MyBase.Initialize()

        ' Hands the form's service object to this panel, so it must already have been created by a
        ' constructor.
        Me.Ucl420107H02P01V01_Value_041.OwnerService = Me.service

        Me.Text = FORM_NM
        ' Builds the base form's single control list from the template combo and then each panel's
        ' own m_Controls list.
        Me.m_Controls.Add(Me.cmbTemplate)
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

        With Me.cmbTemplate
            .ValueMember = "VALUE_MEMBER"
            .DisplayMember = "DISPLAY_MEMBER"
        End With

        Dim dttbl As DataTable
        ' Loads the template rows with fixed key values; the columns VALUE_MEMBER and
        ' DISPLAY_MEMBER set just above must exist in this table.
        dttbl = T070DTplpcPlnTrxHer.GetTemplateList("2", "04")

        Me.cmbTemplate.DataSource = dttbl
        ' Binding a DataSource normally selects the first row, so the index is reset to leave no
        ' template chosen at start.
        Me.cmbTemplate.SelectedIndex = -1

        AddHandler Ucl420107H02P01V01_Value_031.btnDaibiki.Click, AddressOf btnDaibiki_Click

        ' The tracking number is locked: customisation is turned off and both the box and its
        ' label are disabled.
        CType(Ucl420107H02P01V01_Value_01_021.txtTsuiseki_no, EditBase).CanCustomilze = False
        Ucl420107H02P01V01_Value_01_021.txtTsuiseki_no.Enabled = False
        Ucl420107H02P01V01_Value_01_021.lblTsuiseki_no.Enabled = False

        ''郵便の種類combo用イベント
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt1.CheckedChanged, AddressOf SetPrintNoControl
        ' With radio buttons in one group, CheckedChanged fires for both the button being cleared
        ' and the one being set, so SetPrintNoControl can run twice per click.
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt2.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt3.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt5.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt6.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt7.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt8.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt9.CheckedChanged, AddressOf SetPrintNoControl

        ''代引無し、他社情報共有か否か
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoDaibiki_sbt0.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoDaibiki_sbt1.CheckedChanged, AddressOf SetPrintNoControl

        ''書留種別0,1,2,3
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt0.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt1.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt2.CheckedChanged, AddressOf SetPrintNoControl
        AddHandler Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt3.CheckedChanged, AddressOf SetPrintNoControl

        'サービスコード更新時のイベント定義
        AddHandler Ucl420107H02P01V01_Value_08_021.CmbAddService.SelectedIndexChanged, AddressOf SetPrintNoControl

        ' 2010/11/22 CHANGE START 運賃・料金編集ボタンをタブ内に移動
        AddHandler Ucl420107H02P01V01_Value_09_011.btnRyokinKeisan.Click, AddressOf CalculateUnchinAction
        ' 2010/11/22 CHANGE END 

        ' 発送予定日変更のイベント定義
        AddHandler Ucl420107H02P01V01_Value_01_021.txtHaisoyoteidd_ymd.TextChanged, AddressOf txtYmdChanged

        ' The designated-place checkbox also re-runs SetPrintNoControl, like the mail-type,
        ' cash-on-delivery and registered-mail options above.
        AddHandler Ucl420107H02P01V01_Value_08_021.chkShiteibasyo_Flg.CheckedChanged, AddressOf SetPrintNoControl

        '住所検索エンジン初期化
        Dim ret As Long
        ret = SearchJisBridge.ShrJIS_InitZip()
        ' Only a return of -1 counts as failure; the exception stops initialisation of the form,
        ' and the second engine call is never made.
        If ret = -1 Then
            Throw New ApplicationException("住所検索エンジン起動エラー")
        End If
        ret = SearchJisBridge.ShrJIS_InitJis()
        If ret = -1 Then
            Throw New ApplicationException("住所検索エンジン起動エラー")
        End If

    End Sub

    Private Sub btnDaibiki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim temp As New T070DpcPlnTrxHer.T070DpcPlnTrxData()
        ' The template data comes from the service and is passed to the cash-on-delivery dialog,
        ' which is disposed when the modal dialog closes.
        temp = Me.service.GetTemplateData()
        With Me.Ucl420107H02P01V01_Value_031
            ''表示
            Using f As New Sub420107H02P01V01(temp)
                Call f.ShowDialog()
            End Using
        End With
    End Sub


    ''書留種別による内容金額欄制御
    Private Sub SettxtSongaiyosyo_amn_Enabled(ByVal sender As System.Object, ByVal e As System.EventArgs)

        With Me.Ucl420107H02P01V01_Value_02_031

            ' Three cases by registered-mail type: type 2 allows manual entry of the amount, type
            ' 1 fills a fixed amount from the constant master, and any other type disables and
            ' empties the field.
            If .rdoKakitome_security_sbt2.Checked Then
                .txtSongaiyosyo_amn.Enabled = True
                .lblSongaiyosyo_amn.Enabled = True

                ' Calling with both sender and e as Nothing keeps the existing amount, for example
                ' when restoring data; an event call with a sender clears it for fresh input.
                If Not (sender Is Nothing And e Is Nothing) Then .txtSongaiyosyo_amn.Text = "" '手入力クリア
            ElseIf .rdoKakitome_security_sbt1.Checked Then
                .txtSongaiyosyo_amn.Enabled = False
                .lblSongaiyosyo_amn.Enabled = False

                '定数マスタ読み込み
                Dim dr As System.Data.DataRow

                ' Reads the constant master row for fixed keys; if no row is found, dec stays 0
                ' and the field shows "0".
                dr = T070SigStgMst.FindByPrimaryKey("56", "12")

                Dim dec As Decimal = 0
                If Not dr Is Nothing Then
                    dec = Byd.Connection.DBHelper.GetDecimal(dr("CONSTANT01"))
                End If

                .txtSongaiyosyo_amn.Text = dec.ToString()
            Else
                .txtSongaiyosyo_amn.Enabled = False
                .lblSongaiyosyo_amn.Enabled = False

                .txtSongaiyosyo_amn.Text = ""
            End If
        End With
    End Sub

#End Region

#Region " コンストラクタ "

    ''' <summary>
    ''' フォーム起動（単独）
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim mode As String = "0"
        ' Element 0 of the command-line arguments is the executable path, so element 1 is the
        ' first real argument; with none, mode stays "0".
        If Environment.GetCommandLineArgs().Length > 1 Then
            mode = Environment.GetCommandLineArgs(1)
        End If

        ' On failure the constructor returns before service, fnc and EntTemplate are assigned, so
        ' they stay Nothing.
        If Z01I01V01.Configuration.SystemContext.Initialize() = False Then
            ' コンフィグ位置をログ出力済みのためイベントログのみファイルに取る
            Return
        End If

        ' Standalone launch fills the login context with fixed identifiers padded with trailing
        ' spaces.
        SystemContext.ComMemberID = "001     "
        SystemContext.ComPcID = "001 "
        SystemContext.LoginGroupID = "001                           "           '仮
        SystemContext.LoginUserID = "usr                           "            '仮
        SystemContext.CommonCust = 1

        ProcessMode = 1     '処理モード=新規登録

        service = New Svc420107H02P01V01_4(Me)                  'サービスクラス
        fnc = New Fnc420107H02P01V01_4(Me)                      '機能クラス
        EntTemplate = New EntT070DTplpcPlnTrxHer

    End Sub

    ''' <summary>
    ''' フォーム起動（前遷移あり）
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal argProcessMode As Integer, _
                   ByVal argNowPage As Integer, _
                   ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        NowPage = argNowPage

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ProcessMode = argProcessMode            '処理モード設定
        ' ProcessModeDefault keeps the mode passed in, while ProcessMode may change later.
        ProcessModeDefault = argProcessMode
        ' tmpData holds the record handed over by the previous screen.
        tmpData = argData                       '前遷移データ設定

        service = New Svc420107H02P01V01_4(Me)                  'サービスクラス
        fnc = New Fnc420107H02P01V01_4(Me)                      '機能クラス
        EntTemplate = New EntT070DTplpcPlnTrxHer

        ' Only this constructor, used when arriving from another screen, sets IsEnterAction to
        ' False.
        IsEnterAction = False
    End Sub

#End Region

End Class
