Imports System.IO
Imports System.Reflection
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient
Imports jp.pelrora.LabelPrintClient.H02P01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

''' <summary>
''' The mail entry screens S2 ([easy] mail, Frm420107H02P01V01_2) and S4 (mail, Frm420107H02P01V01_4) as MainForm
''' opens them: open, template, register, edit, continue, page, clear, back, mode change, and the
''' mail-only parts (mail rules, mail freight, delivery group, out-of-standard ゆうメール notice).
''' Each test starts from the project's seed (db/dbctl.sh reset), shows the screen and drives it like a user:
''' control values, button clicks, and the field check the screen runs when a field is left (CheckItem).
''' </summary>
<Collection("WinForms")>
Public Class MailScreenTests
    Implements IDisposable

    ''' <summary>
    ''' Every form a test opens is kept here so that Dispose can close it after the test, even when
    ''' an assert failed first.
    ''' </summary>
    Private ReadOnly m_Forms As New List(Of Form)

    Public Sub New()
        ' xUnit creates the class anew for each test, so every screen test starts from a fully
        ' reset seed database. Rows a test registers never leak into the next test.
        TestDb.Reset()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing a modeless form disposes it, so forms a test already closed are skipped.
        For Each form As Form In m_Forms
            If Not form.IsDisposed Then form.Dispose()
        Next
    End Sub

#Region "driving a screen"

    Private Shared Sub Pump()
        ' Five rounds of DoEvents with 10 ms pauses, about 50 ms in all, let queued window
        ' messages and handlers run before the test reads a control.
        For i As Integer = 1 To 5
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Next
    End Sub

    ''' <summary>A new mail screen as MainForm.ShowForm creates it: type "02" S2, "04" S4.</summary>
    Private Shared Function Screen(ByVal type As String, Optional ByVal mode As Integer = 1) As Form
        ' The mode comes first. Any type other than "02" opens S4.
        If type = "02" Then Return New Frm420107H02P01V01_2(mode, 0, Nothing)
        Return New Frm420107H02P01V01_4(mode, 0, Nothing)
    End Function

    ''' <summary>Shows the screen (Load runs Initialize and InitializeForm, as under MainForm's ShowDialog).</summary>
    Private Function Open(Of TForm As Form)(ByVal form As TForm) As TForm
        ' The form is listed before Show, so Dispose still closes it if showing fails. Show is
        ' modeless so the test keeps control, and Pump lets Load finish.
        m_Forms.Add(form)
        form.Show()
        Pump()
        Return form
    End Function

    Private Shared Function Find(Of T As Control)(ByVal root As Control, ByVal name As String) As T
        ' Controls.Find searches the whole tree (True) and the first match is taken. A missing
        ' name throws on the index, and a wrong type throws on DirectCast.
        Return DirectCast(root.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Function Field(ByVal root As Control, ByVal name As String) As Control
        Return Find(Of Control)(root, name)
    End Function

    ''' <summary>The check the screen runs when the user leaves the field.</summary>
    Private Shared Function Leave(ByVal form As Form, ByVal ctrl As Control) As Boolean
        ' CheckItem is a non-public instance method, so it is reached by reflection. If it is
        ' renamed, GetMethod returns Nothing and Invoke fails. False means the screen refused the
        ' value.
        Dim check As MethodInfo = form.GetType().GetMethod("CheckItem", BindingFlags.Instance Or BindingFlags.NonPublic)
        Dim ok As Boolean = CBool(check.Invoke(form, New Object() {ctrl}))
        Pump()
        Return ok
    End Function

    ''' <summary>Clicks the button, answering the dialogs it opens in turn (Cancel when none is left).</summary>
    Private Shared Function Click(ByVal button As Control, ByVal ParamArray answers As DialogResult()) As List(Of String)
        ' The answers are used in the order the dialogs open, and Seen returns each dialog's kind
        ' and text, such as "情報: ...". The cast needs a real Button.
        Using dialogs As New ModalDialogs(answers)
            DirectCast(button, Button).PerformClick()
            Pump()
            Return dialogs.Seen
        End Using
    End Function

    Private Shared Function Msg(ByVal id As String, ByVal ParamArray args As String()) As String
        Return MessageManger.GetMessage(id, args)
    End Function

    ''' <summary>Picks the screen's (first) template: the user leaves the template combo.</summary>
    Private Shared Sub PickTemplate(ByVal form As Form)
        ' On open the template combo already shows a template, so leaving it applies that one.
        Assert.True(Leave(form, Field(form, "cmbTemplate")))
    End Sub

    ''' <summary>Recipient by zip (the address comes from the zip on leaving it) and name.</summary>
    Private Shared Sub FillRecipient(ByVal form As Form, Optional ByVal name As String = "郵便 太郎")
        Dim zip As Control = Field(form, "txtTodoke_kokyaku_zip")
        ' The zip is left so the screen's own lookup fills the address. The name is set directly,
        ' since no check on it is needed here.
        zip.Text = "1000001"
        Leave(form, zip)
        Field(form, "txtTodoke_kokyaku1_nm").Text = name
    End Sub

    Private Shared Sub Check(ByVal form As Form, ByVal name As String)
        ' Setting Checked runs the screen's change handlers. Pump lets the effects they queue show
        ' up.
        Find(Of RadioButton)(form, name).Checked = True
        Pump()
    End Sub

    ''' <summary>Chooses the combo's first item that has a value.</summary>
    Private Shared Sub ChooseFirst(ByVal combo As ComboBox)
        For i As Integer = 0 To combo.Items.Count - 1
            combo.SelectedIndex = i
            ' Items whose value is empty, such as a blank first entry, are skipped. If none has a
            ' value, the last item stays selected.
            If DBHelper.GetString(combo.SelectedValue).Trim <> String.Empty Then Exit For
        Next
        Pump()
    End Sub

    Private Shared ReadOnly Property Registered As String
        Get
            ' This is the message every successful save ends with. The tests compare it with the
            ' "情報: " prefix.
            Return Msg("I0742010013", "発送予定入力データ")
        End Get
    End Property

    ''' <summary>
    ''' Runs the launcher as a caller does (New MainForm(mode, type)): the n-th screen it opens (modally) is handed to
    ''' the n-th act once shown; a screen the act leaves open is closed as with 戻る, message boxes are answered OK.
    ''' Returns the screens in the order they opened.
    ''' </summary>
    Private Function Launch(ByVal mode As Integer, ByVal type As String, ByVal ParamArray acts As Action(Of Form)()) As List(Of Form)
        ' Launch drives the screens through MainForm, as a caller would.
        Dim screens As New List(Of Form)
        Dim launcher As New MainForm(mode, type)
        m_Forms.Add(launcher)
        Using dialogs As New ModalDialogs(
            Function(dialog As Form) As DialogResult
                ' Only entry screens are counted. Every other modal form, such as a message box,
                ' is answered OK.
                If Not TypeOf dialog Is BaseEntryForm Then Return DialogResult.OK
                screens.Add(dialog)
                ' The act runs while the screen is shown modally. Screens opened after the acts
                ' run out get no act.
                If screens.Count <= acts.Length Then acts(screens.Count - 1)(dialog)
                ' A screen the act left visible is answered Cancel, which closes it as 戻る does. A
                ' screen the act closed returns its own DialogResult.
                Return If(dialog.Visible, DialogResult.Cancel, dialog.DialogResult)
            End Function)
            ' The handler is removed when Using ends, so every screen must open and close within
            ' launcher.Show. The test depends on MainForm running its whole flow there.
            launcher.Show()
        End Using
        Return screens
    End Function

#End Region

#Region "database"

    ''' <summary>
    ''' Binds each string to p0, p1 and so on, like Execute below, and returns the result rows in a
    ''' new table.
    ''' </summary>
    Private Shared Function Rows(ByVal sql As String, ByVal ParamArray values As String()) As DataTable
        Dim table As New DataTable
        Using query As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery(sql)
            For i As Integer = 0 To values.Length - 1
                query.SetString("p" & i, values(i))
            Next
            query.Fill(table)
        End Using
        Return table
    End Function

    Private Shared Sub Execute(ByVal sql As String, ByVal ParamArray values As String())
        Using query As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery(sql)
            For i As Integer = 0 To values.Length - 1
                query.SetString("p" & i, values(i))
            Next
            query.ExecuteNoQuery()
        End Using
    End Sub

    ''' <summary>The shipments registered from a screen (type "02": input_kbn "2"), oldest first.</summary>
    Private Shared Function Shipments(ByVal type As String) As DataTable
        ' input_kbn is the last character of the type, so "02" gives "2" and "04" gives "4". The
        ' three header tables are joined on kanri_no, and only shipments present in all three
        ' count.
        Dim input_kbn As String = type.Substring(type.Length - 1)
        Return Rows("SELECT h1.kanri_no, h1.todoke_kokyaku1_nm, h1.yubin_sbt, h1.print_no, h2.yuso_kosu, h2.yuso_kosu_eda_no, h1.todoke_group_cd " &
                    "FROM T070DpcPlnTrxHer_1 h1 JOIN T070DpcPlnTrxHer_2 h2 ON h2.kanri_no = h1.kanri_no " &
                    "JOIN T070DpcPlnTrxHer_3 h3 ON h3.kanri_no = h1.kanri_no WHERE h3.input_kbn = :p0 ORDER BY h1.kanri_no", input_kbn)
    End Function

    Private Shared Function Names(ByVal table As DataTable) As String()
        ' The names are trimmed so padded values compare equal to the typed ones.
        Return table.Rows.Cast(Of DataRow)().Select(Function(r) DBHelper.GetString(r("todoke_kokyaku1_nm")).Trim).ToArray()
    End Function

    Private Shared Function PrintQueue() As String()
        ' The screen's print queue lives in the work table under its process id, read in sort_seq
        ' order.
        Return Rows("SELECT value01 FROM T070WrkTblFwdDat WHERE process_id = '420107H02P01V01_prt' ORDER BY sort_seq") _
            .Rows.Cast(Of DataRow)().Select(Function(r) DBHelper.GetString(r("value01")).Trim).ToArray()
    End Function

    ''' <summary>
    ''' Puts the shipments (oldest first) on this machine's page list, as the list screen that opens the entry screen in
    ''' edit mode (ProcessMode 2) does: page n is the n-th shipment.
    ''' </summary>
    Private Shared Sub ListForEditing(ByVal type As String)
        ' Page n has sort_seq n, counting from 0, and value01 holds the shipment's kanri_no. Both
        ' types are written under the S2 form's FORM_ID.
        Dim pages As New DataTable
        pages.Columns.Add("sort_seq")
        pages.Columns.Add("value01")
        For Each shipment As DataRow In Shipments(type).Rows
            pages.Rows.Add(pages.Rows.Count.ToString, DBHelper.GetString(shipment("kanri_no")))
        Next
        Assert.True(Z01I01V01.Entity.T070WrkTblFwdDat.UpdateT070WrkTblFwdDat(pages, Frm420107H02P01V01_2.FORM_ID))
    End Sub

#End Region

#Region "open, template, default template"

    <Theory>
    <InlineData("02", "郵便（簡易）標準")>
    <InlineData("04", "郵便標準")>
    Public Sub Open_ListsTheScreensMailTemplatesAndShowsTheSenderOffice(ByVal type As String, ByVal template As String)
        Dim form = Open(Screen(type))

        ' The combo shows the screen's standard mail template without any user action.
        Assert.Equal(template, Field(form, "cmbTemplate").Text)
        Assert.Equal("丸の内テスト郵便局", Field(form, "lblSashidashiten_nm").Text)
        ' Until a template is picked, the entry fields stay closed.
        Assert.False(Field(form, "txtTodoke_kokyaku_zip").Enabled)              ' group 1: only the template
    End Sub

    <Theory>
    <InlineData("02")>
    <InlineData("04")>
    Public Sub PickTemplate_AppliesItsMailTypeAndOpensTheEntryFields(ByVal type As String)
        Dim form = Open(Screen(type))

        PickTemplate(form)

        Assert.True(Find(Of RadioButton)(form, "rdoYubin_sbt1").Checked)       ' the template's yubin_sbt "1"
        ' Applying the template also sets the ship date to today.
        Assert.Equal(DateTime.Today.ToString("yyyy/MM/dd"), Field(form, "txtHaisoyoteidd_ymd").Text)
        Assert.True(Field(form, "txtTodoke_kokyaku_zip").Enabled)
    End Sub

    <Theory>
    <InlineData("02", "郵便（簡易）標準", "2")>
    <InlineData("04", "郵便標準", "4")>
    Public Sub DefaultTemplate_SetIsAppliedOnTheNextOpen_ClearRemovesIt(ByVal type As String, ByVal template As String, ByVal template_no As String)
        Dim form = Open(Screen(type))

        ' The OK answers the single notice. T070DTplCnf must then hold one row for the entry type
        ' with the screen's template number.
        Dim seen = Click(Field(form, "BtnTplSet"), DialogResult.OK)             ' the template chosen in the combo

        Assert.Equal("情報: " & template & "をデフォルトテンプレートとして設定しました。", Assert.Single(seen))
        Dim setting As DataRow = Assert.Single(Rows("SELECT template_no FROM T070DTplCnf WHERE entry_type = :p0", type).Rows.Cast(Of DataRow)())
        Assert.Equal(template_no, DBHelper.GetString(setting("template_no")).Trim)
        Assert.True(Field(form, "txtTodoke_kokyaku_zip").Enabled)               ' and it is applied
        ' A second screen of the same type opens with the default already applied, and its clear
        ' button is enabled.
        Dim reopened = Open(Screen(type))
        Assert.True(Field(reopened, "txtTodoke_kokyaku_zip").Enabled)           ' the default template is already picked
        Assert.True(Field(reopened, "BtnTplClr").Enabled)

        ' Clearing deletes the setting row and sends the open screen back to the template choice.
        Click(Field(reopened, "BtnTplClr"))

        Assert.Empty(Rows("SELECT template_no FROM T070DTplCnf WHERE entry_type = :p0", type).Rows)
        Assert.False(Field(reopened, "txtTodoke_kokyaku_zip").Enabled)          ' back to group 1
    End Sub

#End Region

#Region "register"

    <Theory>
    <InlineData("02")>
    <InlineData("04")>
    Public Sub Register_WritesTheShipmentNumbersItAndQueuesItForPrinting(ByVal type As String)
        Dim form = Open(Screen(type))
        PickTemplate(form)
        FillRecipient(form)

        ' The two OKs answer the save confirmation and then the completion notice, in that order.
        Dim seen = Click(Field(form, "btnSubmit"), DialogResult.OK, DialogResult.OK)

        Assert.Equal({"情報: " & Msg("I0742010009", "発送予定入力データ"), "情報: " & Registered}, seen.ToArray())
        Dim shipment As DataRow = Assert.Single(Shipments(type).Rows.Cast(Of DataRow)())
        Dim kanri_no As String = DBHelper.GetString(shipment("kanri_no")).Trim
        Assert.Equal("郵便 太郎", DBHelper.GetString(shipment("todoke_kokyaku1_nm")))
        Assert.Equal("1", DBHelper.GetString(shipment("yubin_sbt")))
        ' The 001 counter moves from the seed to 1 with the first registration.
        Assert.Equal("1", DBHelper.GetString(Rows("SELECT kanri_no FROM T070Numbering WHERE kanri_cd = '001'").Rows(0)("kanri_no")))
        Assert.NotEmpty(Rows("SELECT kanri_no FROM T070DpcPlnTrxBDw WHERE kanri_no = :p0", kanri_no).Rows)
        ' The print queue holds exactly the new shipment's kanri_no.
        Assert.Equal({kanri_no}, PrintQueue())
        Assert.False(Field(form, "txtTodoke_kokyaku_zip").Enabled)              ' ready for the next entry (group 1)
    End Sub

    <Fact>
    Public Sub S4_Register_WithADeliveryGroup_WritesOneShipmentPerMember()
        Dim form = Open(Screen("04"))
        PickTemplate(form)
        Dim group As Control = Field(form, "txtTodoke_group_cd")
        group.Text = "G001"
        ' Leaving the group code shows one confirmation, answered OK. The check still passes.
        Using dialogs As New ModalDialogs(DialogResult.OK)
            Assert.True(Leave(form, group))
            Assert.Equal("確認: お届け先グループコード入力時は運賃計算できません。", Assert.Single(dialogs.Seen))
        End Using
        Assert.False(Field(form, "txtTodoke_kokyaku_zip").Enabled)              ' the recipient comes from the group

        ' Three OKs cover the confirmations of a group registration.
        Dim seen = Click(Field(form, "btnSubmit"), DialogResult.OK, DialogResult.OK, DialogResult.OK)

        Assert.Contains("情報: " & Registered, seen)
        Dim members As DataTable = Shipments("04")
        ' One shipment is written per group member in the seed, each carrying the group code.
        ' Counter 009 moves to 1.
        Assert.Equal({"山田　太郎", "佐藤　花子"}, Names(members))
        Assert.All(members.Rows.Cast(Of DataRow)(), Sub(r) Assert.Equal("G001", DBHelper.GetString(r("todoke_group_cd")).Trim))
        Assert.Equal("1", DBHelper.GetString(Rows("SELECT kanri_no FROM T070Numbering WHERE kanri_cd = '009'").Rows(0)("kanri_no")))
    End Sub

    <Fact>
    Public Sub S4_Register_WithASetProduct_WritesOneDetailPerComponentWithItsRemarks()
        Dim form = Open(Screen("04"))
        PickTemplate(form)
        FillRecipient(form)
        ' The set product is chosen through its lookup dialog before saving.
        ChooseIn(Of Z01I01V01.SubNameSelForm)(Field(form, "btnSetshohin_cd"), "code", "SET01")

        Dim seen = Click(Field(form, "btnSubmit"), DialogResult.OK, DialogResult.OK)

        Assert.Contains("情報: " & Registered, seen)
        Dim kanri_no As String = DBHelper.GetString(Assert.Single(Shipments("04").Rows.Cast(Of DataRow)())("kanri_no")).Trim
        Dim details As DataTable = Rows("SELECT shohin_cd, shohin_biko01 FROM T070DpcPlnTrxBDw WHERE kanri_no = :p0 ORDER BY meisai_no", kanri_no)
        ' Details follow meisai_no, one per set component, each with the component code and its
        ' remark.
        Assert.Equal({"S001 商品備考Ａ", "S002 商品備考Ｂ"}, details.Rows.Cast(Of DataRow)().Select(Function(r) DBHelper.GetString(r("shohin_cd")).Trim & " " & DBHelper.GetString(r("shohin_biko01")).Trim).ToArray())
    End Sub

    <Theory>
    <InlineData("02")>
    <InlineData("04")>
    Public Sub Register_WithAPrintType_PrintsTheLabel(ByVal type As String)
        ' The PNG files are counted beforehand, because the output folder may already hold files
        ' or may not exist.
        Dim output As String = SystemContext.SysInfo.PrintOutputFolder
        Dim before As Integer = If(Directory.Exists(output), Directory.GetFiles(output, "*.png").Length, 0)
        Dim form = Open(Screen(type))
        PickTemplate(form)
        FillRecipient(form)
        ' Index 1 picks the first real print type, since the list starts with a blank item (as the
        ' COD test shows).
        Find(Of ComboBox)(form, "cmbPrint_no").SelectedIndex = 1

        Dim printScreen As Boolean = False
        Using dialogs As New ModalDialogs(
            Function(dialog As Form) As DialogResult
                ' The print screen is recognized by type and printed through its own button. Every
                ' other dialog is answered OK.
                If TypeOf dialog Is P01P01V02.Frm420107P01P01V02 Then
                    printScreen = True
                    Find(Of Button)(dialog, "btnPrint").PerformClick()
                    Return dialog.DialogResult
                End If
                Return DialogResult.OK
            End Function)
            Find(Of Button)(form, "btnSubmit").PerformClick()
            Pump()
        End Using

        Assert.True(printScreen)
        ' Exactly one new PNG must appear, and the shipment gets a 12-digit tracking number.
        Assert.Equal(before + 1, Directory.GetFiles(output, "*.png").Length)
        Dim kanri_no As String = DBHelper.GetString(Shipments(type).Rows(0)("kanri_no"))
        Assert.Matches("^[0-9]{12}$", DBHelper.GetString(Rows("SELECT tsuiseki_no FROM T070DpcPlnTrxHer_1 WHERE kanri_no = :p0", kanri_no).Rows(0)("tsuiseki_no")))
    End Sub

#End Region

#Region "mail rules and field checks"

    <Fact>
    Public Sub S2_Register_WindowYuMail_IsRefusedWithE0742019109()
        Dim form = Open(Screen("02"))
        PickTemplate(form)
        FillRecipient(form)
        Check(form, "rdoYubin_sbt5")

        ' With no answers given, Click answers Cancel to the error box, and nothing is saved.
        Dim seen = Click(Field(form, "btnSubmit"))

        Assert.Equal("エラー: " & Msg("E0742019109"), Assert.Single(seen))
        Assert.Empty(Shipments("02").Rows)
    End Sub

    <Fact>
    Public Sub S4_Register_YuPacketSize99WithoutADesignatedPlace_IsRefusedWithE0742019120()
        Dim form = Open(Screen("04"))
        PickTemplate(form)
        FillRecipient(form)
        Check(form, "rdoYubin_sbt9")
        Field(form, "txtShohin_nm").Text = "テスト冊子"
        ' A service must be chosen so that only the size-99 rule without a designated place is
        ' left to fail.
        ChooseFirst(Find(Of ComboBox)(form, "CmbAddService"))
        Find(Of ComboBox)(form, "cmbAtsusa_kbn").SelectedValue = "99"

        Dim seen = Click(Field(form, "btnSubmit"))

        Assert.Equal("エラー: " & Msg("E0742019120"), Assert.Single(seen))
        Assert.Empty(Shipments("04").Rows)
    End Sub

    <Fact>
    Public Sub S2_Register_RegisteredYuMailWhenTrackingNumbersAreImported_IsRefused()
        ' The flag is set on every row. The per-test Reset restores it.
        Execute("UPDATE T070UsrLinMst SET tsuiseki_no_torikomi_flg = '1'")
        Dim form = Open(Screen("02"))
        PickTemplate(form)
        FillRecipient(form)
        Check(form, "rdoKakitome_security_sbt2")

        Dim seen = Click(Field(form, "btnSubmit"))

        Assert.Equal("エラー: 書留・お問い合わせ番号付きゆうメールは登録できません。", Assert.Single(seen))
        Assert.Empty(Shipments("02").Rows)
    End Sub

    <Fact>
    Public Sub S2_Register_MissingRecipientName_IsRefusedWithE0742019030()
        Dim form = Open(Screen("02"))
        PickTemplate(form)
        FillRecipient(form, name:="")

        Dim seen = Click(Field(form, "btnSubmit"))

        ' StartsWith is used because the message may continue past the formatted part.
        Assert.StartsWith("エラー: " & Msg("E0742019030", "お届け先"), Assert.Single(seen))
        Assert.Empty(Shipments("02").Rows)
    End Sub

    <Fact>
    Public Sub S4_Register_UnknownProductName_AsksWithI0742010207_AndCancelSavesNothing()
        Dim form = Open(Screen("04"))
        PickTemplate(form)
        FillRecipient(form)
        Field(form, "txtShohin_nm").Text = "未登録の品"

        ' Cancel on the question must save nothing and must leave no lock row in T070XclCtl.
        Dim seen = Click(Field(form, "btnSubmit"), DialogResult.Cancel)

        Assert.Equal("情報: " & Msg("I0742010207"), Assert.Single(seen))
        Assert.Empty(Shipments("04").Rows)
        Assert.Empty(Rows("SELECT pg_id FROM T070XclCtl").Rows)
    End Sub

    <Fact>
    Public Sub S4_Register_ZipOfAnotherPrefectureThanTheAddress_IsRefusedWithE0742019064()

        Dim form = Open(Screen("04"))
        PickTemplate(form)
        FillRecipient(form)
        ' The zip filled by FillRecipient belongs to another prefecture than this address.
        Field(form, "txtTodoke_kokyaku_adr1").Text = "大阪府大阪市北区"

        Dim seen = Click(Field(form, "btnSubmit"), DialogResult.OK)

        Assert.Equal("エラー: " & Msg("E0742019064", "郵便番号の都道府県", "住所の都道府県"), Assert.Single(seen))
        Assert.Empty(Shipments("04").Rows)
    End Sub

    <Fact>
    Public Sub S2_LeavingTheCodAmount_AboveTheMailLimit_ShowsE0742019054()
        Dim form = Open(Screen("02"))
        PickTemplate(form)
        Check(form, "rdoDaibiki_sbt1")
        Dim amount As Control = Field(form, "txtDaibiki_shinadai_kingaku")
        amount.Text = "300001"                                                  ' the mail cap 56/8 is 300000

        Using dialogs As New ModalDialogs(DialogResult.OK)
            ' False from the check means the value is refused, and the error box is the only
            ' dialog.
            Assert.False(Leave(form, amount))
            Assert.Equal("エラー: " & Msg("E0742019054", "代引引換金額"), Assert.Single(dialogs.Seen))
        End Using
    End Sub

    <Fact>
    Public Sub S2_LeavingTheWeight_AboveTheMailTypesLimit_ShowsE0742019054()
        Dim form = Open(Screen("02"))
        PickTemplate(form)
        Dim weight As Control = Field(form, "txtShohin_jyuryo_amn")
        ' 5000 is above the weight the template's mail type accepts.
        weight.Text = "5000"

        Using dialogs As New ModalDialogs(DialogResult.OK)
            Assert.False(Leave(form, weight))
            Assert.Equal("エラー: " & Msg("E0742019054", "入力可能な重量"), Assert.Single(dialogs.Seen))
        End Using
    End Sub

#End Region

#Region "edit, continuous, paging, clear, back"

    ''' <summary>Registers shipments to the given names with "連続登録" (the screen stays open for the next one).</summary>
    Private Function RegisterContinuously(ByVal type As String, ByVal ParamArray names As String()) As Form
        Dim form = Open(Screen(type))
        For Each name As String In names
            ' After a continuous registration the screen may fall back to the template choice, so
            ' the template is picked again only when the entry fields are closed.
            If Not Field(form, "txtTodoke_kokyaku_zip").Enabled Then PickTemplate(form)
            FillRecipient(form, name)
            Assert.Contains("情報: " & Registered, Click(Field(form, "btnContinuous"), DialogResult.OK, DialogResult.OK))
        Next
        Return form
    End Function

    <Theory>
    <InlineData("02")>
    <InlineData("04")>
    Public Sub ContinuousRegister_RegistersAndKeepsTheTemplateForTheNextShipment(ByVal type As String)
        Dim form = RegisterContinuously(type, "郵便 太郎")

        Assert.Equal({"郵便 太郎"}, Names(Shipments(type)))
        Assert.Equal(String.Empty, Field(form, "txtTodoke_kokyaku1_nm").Text)   ' the recipient is cleared for the next one
        Assert.True(Field(form, "txtTodoke_kokyaku_zip").Enabled)               ' the template is kept
    End Sub

    <Theory>
    <InlineData("02")>
    <InlineData("04")>
    Public Sub Edit_UpdatesTheRegisteredShipmentAndReleasesItsLock(ByVal type As String)
        ' The adding screen is closed first, then the page list is written, so the edit-mode
        ' screen opens on page 0 with the first shipment.
        RegisterContinuously(type, "郵便 太郎").Close()
        ListForEditing(type)
        Dim form = Open(Screen(type, 2))
        Assert.Equal("郵便 太郎", Field(form, "txtTodoke_kokyaku1_nm").Text)
        Field(form, "txtTodoke_kokyaku1_nm").Text = "郵便 次郎"

        Dim seen = Click(Field(form, "btnSubmit"), DialogResult.OK, DialogResult.OK)

        Assert.Equal({"情報: " & Msg("I0742010010", "発送予定入力データ"), "情報: " & Registered}, seen.ToArray())
        Assert.Equal({"郵便 次郎"}, Names(Shipments(type)))
        ' After the update no lock row remains in T070XclCtl.
        Assert.Empty(Rows("SELECT pg_id FROM T070XclCtl").Rows)
    End Sub

    <Theory>
    <InlineData("02")>
    <InlineData("04")>
    Public Sub Edit_RecordLockedByAnotherTerminal_IsRefused(ByVal type As String)
        RegisterContinuously(type, "郵便 太郎").Close()
        Dim kanri_no As String = DBHelper.GetString(Shipments(type).Rows(0)("kanri_no"))
        ' The lock row comes from another machine, OTHERPC. :p0 is bound once and used for both
        ' key1 and key2.
        Execute("INSERT INTO T070XclCtl (pg_id, key1, key2, entry_type, lock_kbn, machine_id, com_member_id, com_pc_id, login_group_id, login_user_id) " &
                "VALUES ('420107H02P01V01', :p0, :p0, :p1, '2', 'OTHERPC', '001', '002', '001', 'usr')", kanri_no, type)
        ListForEditing(type)
        Dim form = Open(Screen(type, 2))
        Field(form, "txtTodoke_kokyaku1_nm").Text = "郵便 次郎"

        Dim seen = Click(Field(form, "btnSubmit"), DialogResult.OK)

        ' The refusal names the other machine, and the stored name stays unchanged.
        Assert.Equal("エラー: 他の端末（OTHERPC）で編集中のデータのため、更新できません。", Assert.Single(seen))
        Assert.Equal({"郵便 太郎"}, Names(Shipments(type)))
    End Sub

    <Fact>
    Public Sub S2_ContinuousRegisterInEditMode_SavesAndMovesOn_AfterTheLastPageReturnsToAdding()
        RegisterContinuously("02", "郵便 太郎", "郵便 次郎").Close()
        ListForEditing("02")
        Dim form = Open(Screen("02", 2))
        Field(form, "txtTodoke_kokyaku1_nm").Text = "郵便 一郎"

        ' In edit mode the continuous button saves the current page and moves to the next one.
        Assert.Contains("情報: " & Registered, Click(Field(form, "btnContinuous"), DialogResult.OK, DialogResult.OK))

        Assert.Equal("郵便 次郎", Field(form, "txtTodoke_kokyaku1_nm").Text)      ' the next page
        Field(form, "txtTodoke_kokyaku1_nm").Text = "郵便 二郎"

        Assert.Contains("情報: " & Registered, Click(Field(form, "btnContinuous"), DialogResult.OK, DialogResult.OK))

        Assert.Equal({"郵便 一郎", "郵便 二郎"}, Names(Shipments("02")))
        ' After the last page the screen goes back to adding, with empty fields.
        Assert.Equal(String.Empty, Field(form, "txtTodoke_kokyaku1_nm").Text)   ' adding again
    End Sub

    <Theory>
    <InlineData("02")>
    <InlineData("04")>
    Public Sub PreviousAndNext_PageThroughTheRegisteredShipments(ByVal type As String)
        RegisterContinuously(type, "郵便 太郎", "郵便 次郎").Close()
        ListForEditing(type)
        Dim form = Open(Screen(type, 2))
        Assert.Equal("郵便 太郎", Field(form, "txtTodoke_kokyaku1_nm").Text)

        Click(Field(form, "btnNext"))
        Assert.Equal("郵便 次郎", Field(form, "txtTodoke_kokyaku1_nm").Text)
        ' On the last page the next button is disabled.
        Assert.False(Field(form, "btnNext").Enabled)

        Click(Field(form, "btnPrevious"))
        Assert.Equal("郵便 太郎", Field(form, "txtTodoke_kokyaku1_nm").Text)
    End Sub

    <Theory>
    <InlineData("02", "郵便（簡易）標準")>
    <InlineData("04", "郵便標準")>
    Public Sub Clear_EmptiesTheEntryAndReturnsToTheTemplate(ByVal type As String, ByVal template As String)
        Dim form = Open(Screen(type))
        PickTemplate(form)
        FillRecipient(form)

        Click(Field(form, "btnClear"))

        ' Clearing empties the entry and closes the fields, but keeps the template shown in the
        ' combo.
        Assert.Equal(String.Empty, Field(form, "txtTodoke_kokyaku1_nm").Text)
        Assert.False(Field(form, "txtTodoke_kokyaku_zip").Enabled)
        Assert.Equal(template, Field(form, "cmbTemplate").Text)
    End Sub

    <Theory>
    <InlineData("02")>
    <InlineData("04")>
    Public Sub Back_ClosesTheScreenAndTheLauncherStops(ByVal type As String)
        ' The act clicks 戻る. Since only one screen is returned, the launcher opens no further
        ' screen after it.
        Dim screens = Launch(1, type, Sub(screen) Click(Field(screen, "btnCancel")))

        ' type.Substring(1) gives "2" or "4", which must end the screen's class name.
        Assert.EndsWith("_" & type.Substring(1), Assert.Single(screens).GetType().Name)
        Assert.Equal(DialogResult.Cancel, screens(0).DialogResult)
    End Sub

    <Theory>
    <InlineData("02")>
    <InlineData("04")>
    Public Sub OpeningAnOutOfStandardYuMail_ShowsNoticeI0742010050(ByVal type As String)
        Dim form = Open(Screen(type))
        PickTemplate(form)
        FillRecipient(form)
        ' The flag is saved with the shipment. Reopening it in edit mode must show the notice
        ' during Open, inside the dialog handler.
        Find(Of CheckBox)(form, "chkTeikeigaiKikakugai_Flg").Checked = True
        Click(Field(form, "btnContinuous"), DialogResult.OK, DialogResult.OK)
        form.Close()
        ListForEditing(type)

        Using dialogs As New ModalDialogs(DialogResult.OK)
            Open(Screen(type, 2))
            Assert.Equal("情報: " & Msg("I0742010050"), Assert.Single(dialogs.Seen))
        End Using
    End Sub

#End Region

#Region "mode change"

    <Fact>
    Public Sub S2_ModeChange_OpensS4WithTheEntry_AndS4ModeChangeOpensS2()
        ' Changing the mode writes the last mail screen into Settings.XML (asserted at the end),
        ' so the file's bytes are saved and written back in Finally.
        Dim settings As String = Path.Combine(New ApplicationServices.ApplicationBase().Info.DirectoryPath, "Configuration", "Settings.XML")
        Dim saved As Byte() = File.ReadAllBytes(settings)
        Dim handedOver As String = Nothing
        Try
            ' Three screens open: S2 changes to S4, and S4 changes back to S2. The third screen
            ' has no act, so Launch closes it with Cancel.
            Dim screens = Launch(1, "02",
                Sub(easy)
                    PickTemplate(easy)
                    FillRecipient(easy)
                    Click(Field(easy, "BtnModeChange"))
                End Sub,
                Sub(full)
                    ' The name typed on S2 is read on S4, showing the entry is handed over.
                    handedOver = Field(full, "txtTodoke_kokyaku1_nm").Text
                    Click(Field(full, "btnClear"))                                  ' S4 changes mode from the template choice
                    Click(Field(full, "BtnModeChange"))
                End Sub)


            Assert.Equal({GetType(Frm420107H02P01V01_2), GetType(Frm420107H02P01V01_4), GetType(Frm420107H02P01V01_2)},
                         screens.Select(Function(f) f.GetType()).ToArray())
            Assert.Equal("郵便 太郎", handedOver)
            Assert.Equal("02", SystemContext.SysInfo.EntryType_Yubian)                ' the last mail screen, kept in the settings
        Finally
            File.WriteAllBytes(settings, saved)
        End Try
    End Sub

#End Region

#Region "freight, COD settings"

    <Fact>
    Public Sub S2_FreightButton_PricesYuMailByItsWeight()
        Dim form = Open(Screen("02"))
        PickTemplate(form)
        FillRecipient(form)
        ' A weight of 200 g prices ゆうメール with no special fee.
        Field(form, "txtShohin_jyuryo_amn").Text = "200"

        Click(Field(form, "btnRyokinKeisan"))

        Assert.Equal("215", Field(form, "ryokin_unchin_amt").Text)              ' ゆうメール up to 250 g
        Assert.Equal("0", Field(form, "tokushu_ryokin_amt").Text)
        Assert.Equal("215", Field(form, "unchin_total_amt").Text)
    End Sub

    <Fact>
    Public Sub S4_FreightButton_AddsTheRecordedDeliveryFeeToTheNonStandardMailRate()
        Dim form = Open(Screen("04"))
        PickTemplate(form)
        FillRecipient(form)
        Check(form, "rdoYubin_sbt3")
        Check(form, "rdoKakitome_security_sbt3")
        ' With 100 g, the total is the rate plus the fee: 140 + 160 = 300.
        Field(form, "txtShohin_jyuryo_amn").Text = "100"

        Click(Field(form, "btnRyokinKeisan"))

        Assert.Equal("140", Field(form, "ryokin_unchin_amt").Text)              ' 定形外 up to 100 g
        Assert.Equal("160", Field(form, "tokushu_ryokin_amt").Text)             ' 特定記録
        Assert.Equal("300", Field(form, "unchin_total_amt").Text)
    End Sub

    <Fact>
    Public Sub S4_FreightButton_WithADeliveryGroup_IsRefusedWithAWarning()
        Dim form = Open(Screen("04"))
        PickTemplate(form)
        Dim group As Control = Field(form, "txtTodoke_group_cd")
        group.Text = "G001"
        Using dialogs As New ModalDialogs(DialogResult.OK)
            Leave(form, group)
        End Using
        Field(form, "txtShohin_jyuryo_amn").Text = "100"

        ' The warning is answered OK, and the total stays at 0.
        Dim seen = Click(Field(form, "btnRyokinKeisan"), DialogResult.OK)

        Assert.Equal({"確認: お届け先グループコード入力時は運賃計算できません。"}, seen)
        Assert.Equal("0", Field(form, "unchin_total_amt").Text)
    End Sub

    <Theory>
    <InlineData("02")>
    <InlineData("04")>
    Public Sub CodSettingsButton_ShowsTheMembersCodSettingsReadOnly(ByVal type As String)
        Dim form = Open(Screen(type))
        PickTemplate(form)
        Check(form, "rdoDaibiki_sbt1")                                          ' 代引あり opens the COD panel
        Dim subscriber As String = Nothing
        Dim taxRate As String = Nothing
        ' The COD dialog's labels are read before it is cancelled, so the screen's data is not
        ' changed. Only one dialog may open.
        Using dialogs As New ModalDialogs(
            Function(dialog As Form) As DialogResult
                subscriber = Field(dialog, "lblKanyusya_nm").Text
                taxRate = Field(dialog, "lblTaxRate").Text
                Find(Of Button)(dialog, "btnCancel").PerformClick()
                Return dialog.DialogResult
            End Function)
            Find(Of Button)(form, "btnDaibiki").PerformClick()
            Assert.Single(dialogs.Seen)
        End Using

        Assert.Equal("テスト通販", subscriber)
        ' Only "10" is required in the tax rate text, so its format may vary.
        Assert.Contains("10", taxRate)
    End Sub

#End Region

#Region "customer, product and set product, delivery group"

    ''' <summary>Clicks the button and answers the dialog of type TForm it opens by choosing the list row holding value.</summary>
    Private Shared Sub ChooseIn(Of TForm As Form)(ByVal button As Control, ByVal column As String, ByVal value As String)
        Dim opened As Form = Nothing
        Using dialogs As New ModalDialogs(
            Function(dialog As Form) As DialogResult
                ' Only the dialog of the expected type is answered. Any other is answered OK.
                If Not TypeOf dialog Is TForm Then Return DialogResult.OK
                opened = dialog
                Dim grid As DataGridView = Find(Of DataGridView)(dialog, "grdList")
                ' The row whose column holds the value is found. First throws if none matches, and
                ' setting CurrentCell to its first cell selects that row.
                grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) DBHelper.GetString(r.Cells(column).Value).Trim = value).Cells(0)
                Find(Of Button)(dialog, "btnOK").PerformClick()
                Return dialog.DialogResult
            End Function)
            DirectCast(button, Button).PerformClick()
            Pump()
        End Using
        ' IsType fails if the expected dialog never opened, because opened is then still Nothing.
        Assert.IsType(Of TForm)(opened)
    End Sub

    <Fact>
    Public Sub S2_RecipientLookup_FillsTheRecipientFromTheChosenCustomer()
        Dim form = Open(Screen("02"))
        PickTemplate(form)

        ChooseIn(Of Z01I01V01.SubCliMstForm)(Field(form, "btnTodoke_kokyaku"), "kokyaku_key_cd", "C0002")

        Assert.Equal("C0002", Field(form, "txtTodoke_kokyaku_key_cd").Text.Trim)
        Assert.Equal("山田　太郎", Field(form, "txtTodoke_kokyaku1_nm").Text)
        Assert.Equal("大阪府大阪市北区", Field(form, "txtTodoke_kokyaku_adr1").Text)
    End Sub

    <Fact>
    Public Sub S4_RequesterLookup_FillsTheRequesterFromTheChosenCustomer()
        Dim form = Open(Screen("04"))
        PickTemplate(form)

        ChooseIn(Of Z01I01V01.SubCliMstForm)(Field(form, "btnGoirai_kokyaku"), "kokyaku_key_cd", "C0001")

        Assert.Equal("テスト商事株式会社", Field(form, "txtGoirai_kokyaku1_nm").Text)
        Assert.Equal("03-1111-2222", Field(form, "txtGoirai_kokyaku_tel").Text)
    End Sub

    <Fact>
    Public Sub S2_ProductLookup_FillsTheProductNameAndWeight()
        Dim form = Open(Screen("02"))
        PickTemplate(form)

        ChooseIn(Of Z01I01V01.SubPdtMstForm)(Field(form, "btnShohin_nm"), "shohin_cd", "S003")

        Assert.Equal("テスト冊子", Field(form, "txtShohin_nm").Text)
        Assert.Equal("200", Field(form, "txtShohin_jyuryo_amn").Text)
    End Sub

    <Fact>
    Public Sub S4_SetProductLookup_ShowsTheChosenSet()
        Dim form = Open(Screen("04"))
        PickTemplate(form)

        ChooseIn(Of Z01I01V01.SubNameSelForm)(Field(form, "btnSetshohin_cd"), "code", "SET01")

        Assert.Equal("SET01", Field(form, "txtSetshohin_cd").Text.Trim)
        Assert.Equal("テストセット", Field(form, "lblSetshohin_nm").Text)
    End Sub

    <Fact>
    Public Sub S4_DeliveryGroupLookup_TakesTheGroupInPlaceOfTheRecipient()
        Dim form = Open(Screen("04"))
        PickTemplate(form)

        ChooseIn(Of Z01I01V01.SubNameSelForm)(Field(form, "btnTodoke_group_cd"), "code", "G001")

        Assert.Equal("G001", Field(form, "txtTodoke_group_cd").Text.Trim)
        Assert.Equal("テスト届け先グループ", Field(form, "lblTodoke_group_nm").Text)
        Assert.False(Field(form, "txtTodoke_kokyaku_zip").Enabled)
    End Sub

    <Fact>
    Public Sub S4_UnknownDeliveryGroupCode_ShowsE0742019004()
        Dim form = Open(Screen("04"))
        PickTemplate(form)
        Dim group As Control = Field(form, "txtTodoke_group_cd")
        group.Text = "G999"

        Using dialogs As New ModalDialogs(DialogResult.OK)
            Assert.False(Leave(form, group))
            Assert.Equal("エラー: " & Msg("E0742019004", "お届け先グループコード"), Assert.Single(dialogs.Seen))
        End Using
    End Sub

#End Region

#Region "address helpers"

    <Fact>
    Public Sub S2_ZipToAddressAndAddressToZip_FillEachOther()
        Dim form = Open(Screen("02"))
        PickTemplate(form)
        ' The recipient block is a user control, so its fields are looked up inside it.
        Dim recipient As Control = Field(form, "Ucl420107H02P01V01_Value_04_011")
        Field(recipient, "txtTodoke_kokyaku_zip").Text = "5300001"

        Click(Field(recipient, "btnZipToAdr"))

        Assert.Equal("大阪府大阪市北区", Field(recipient, "txtTodoke_kokyaku_adr1").Text)
        Assert.Equal("梅田", Field(recipient, "txtTodoke_kokyaku_adr2").Text)

        Field(recipient, "txtTodoke_kokyaku_zip").Text = String.Empty
        Click(Field(recipient, "btnAdrToZip"))

        ' The zip found from the address comes back with a hyphen.
        Assert.Equal("530-0001", Field(recipient, "txtTodoke_kokyaku_zip").Text)
    End Sub

    <Fact>
    Public Sub S2_ZipToAddress_WithoutAZip_ShowsI0742010206()
        Dim form = Open(Screen("02"))
        PickTemplate(form)

        Dim seen = Click(Field(Field(form, "Ucl420107H02P01V01_Value_04_011"), "btnZipToAdr"), DialogResult.OK)

        ' The message is shown with the error prefix even though its id begins with I.
        Assert.Equal("エラー: " & Msg("I0742010206"), Assert.Single(seen))
    End Sub

    <Fact>
    Public Sub S4_HoldAtPostOffice_SearchTakesTheOfficeAndItsSortingInformation()
        Dim form = Open(Screen("04"))
        PickTemplate(form)
        Find(Of CheckBox)(form, "chkTodoke_kyokudome_kbn").Checked = True
        ' Part of an office name is typed into the zip field. The search replaces it with the full
        ' name and fills the address and delivery office.
        Field(form, "txtTodoke_kyokudome_zip").Text = "梅田テスト"

        Click(Field(form, "btnSearch"))

        Assert.Equal("梅田テスト郵便局", Field(form, "txtTodoke_kyokudome_zip").Text)
        Assert.Equal("(大阪府大阪市北区)", Field(form, "lblTodoke_kyokudome").Text)
        Assert.Equal("梅田テスト郵便局", Field(form, "lblHaitatsuten_nm").Text)
    End Sub

    <Fact>
    Public Sub S4_RequesterZipToAddress_FillsTheRequesterAddress()
        Dim form = Open(Screen("04"))
        PickTemplate(form)
        Dim requester As Control = Field(form, "Ucl420107H02P01V01_Value_05_031")
        Field(requester, "txtGoirai_kokyaku_zip").Text = "0600001"

        Click(Field(requester, "btnZipToAdr"))

        ' The requester block has its own zip-to-address button and fills only its own fields.
        Assert.Equal("北海道札幌市中央区", Field(requester, "txtGoirai_kokyaku_adr1").Text)
    End Sub

#End Region

#Region "auto-fill on leaving a field"

    <Fact>
    Public Sub S4_LeavingTheZip_FillsTheAddress_AnUnknownZipShowsE0742019216()
        Dim form = Open(Screen("04"))
        PickTemplate(form)
        Dim zip As Control = Field(form, "txtTodoke_kokyaku_zip")

        zip.Text = "9800811"
        ' A known zip fills both address lines. An unknown one is refused with an error box.
        Leave(form, zip)
        Assert.Equal("宮城県仙台市青葉区", Field(form, "txtTodoke_kokyaku_adr1").Text)
        Assert.Equal("一番町", Field(form, "txtTodoke_kokyaku_adr2").Text)

        zip.Text = "9999999"
        Using dialogs As New ModalDialogs(DialogResult.OK)
            Assert.False(Leave(form, zip))
            Assert.Equal("エラー: " & Msg("E0742019216", "郵便番号"), Assert.Single(dialogs.Seen))
        End Using
    End Sub

    <Fact>
    Public Sub S2_LeavingThePhone_FillsTheCustomerWithThatNumber_OrTheTelephoneBookEntry()
        Dim form = Open(Screen("02"))
        PickTemplate(form)
        Dim tel As Control = Field(form, "txtTodoke_kokyaku_tel")

        ' A phone number held by a customer fills that customer's name.
        tel.Text = "06-3333-4444"
        Leave(form, tel)
        Assert.Equal("山田　太郎", Field(form, "txtTodoke_kokyaku1_nm").Text)

        ' A number with no customer falls back to the telephone book entry, which also gives the
        ' address.
        tel.Text = "0300000002"
        Leave(form, tel)
        Assert.Equal("渋谷テスト工業株式会社", Field(form, "txtTodoke_kokyaku1_nm").Text)
        Assert.Equal("東京都渋谷区", Field(form, "txtTodoke_kokyaku_adr1").Text)
    End Sub

    <Fact>
    Public Sub S2_LeavingAKnownKeyCode_FillsThatCustomer()
        Dim form = Open(Screen("02"))
        PickTemplate(form)
        Dim key As Control = Field(form, "txtTodoke_kokyaku_key_cd")
        key.Text = "C0003"

        Leave(form, key)

        Assert.Equal("佐藤　花子", Field(form, "txtTodoke_kokyaku1_nm").Text)
        Assert.Equal("北海道札幌市中央区", Field(form, "txtTodoke_kokyaku_adr1").Text)
    End Sub

    <Fact>
    Public Sub S4_LeavingAnUnknownKeyCode_OffersTheCustomerRegistration_AndFillsTheRegisteredCustomer()
        Dim form = Open(Screen("04"))
        PickTemplate(form)
        FillRecipient(form, "新規　顧客")
        Dim key As Control = Field(form, "txtTodoke_kokyaku_key_cd")
        key.Text = "NEW01"
        Dim registration As Boolean = False

        Using dialogs As New ModalDialogs(
            Function(dialog As Form) As DialogResult
                ' The customer registration screen is recognized by type and saved with its own
                ' button. Every other dialog is answered OK.
                If TypeOf dialog Is M11P01V01.Frm420107M11P01V01 Then
                    registration = True
                    Find(Of Button)(dialog, "btnRegist").PerformClick()
                    Return dialog.DialogResult
                End If
                Return DialogResult.OK
            End Function)
            Leave(form, key)
            ' The first dialog is the question that offers the registration.
            Assert.Equal("情報: " & Msg("I0742010009", "お届け先"), dialogs.Seen(0))
        End Using

        Assert.True(registration)
        ' The new customer is stored under the typed key, and the screen shows it.
        Assert.Equal("新規　顧客", DBHelper.GetString(Rows("SELECT kokyaku1_nm FROM T070CliMst WHERE kokyaku_key_cd = 'NEW01'").Rows(0)("kokyaku1_nm")).Trim)
        Assert.Equal("NEW01", key.Text.Trim)
        Assert.Equal("新規　顧客", Field(form, "txtTodoke_kokyaku1_nm").Text)
    End Sub

#End Region

#Region "arrival-date estimate"

    <Fact>
    Public Sub S2_Recipient_ShowsTheEstimatedArrivalDate()
        Dim form = Open(Screen("02"))
        PickTemplate(form)

        FillRecipient(form)                                                     ' Tokyo to Tokyo: the next day

        ' The estimate is compared by date prefix only, so any text after the date does not
        ' matter.
        Assert.StartsWith(DateTime.Today.AddDays(1).ToString("yyyy/MM/dd"), Field(form, "LabelEx2").Text)
    End Sub

    <Fact>
    Public Sub S4_DeliveryDateBeforeTheShipDate_ShowsE0742019205()
        Dim form = Open(Screen("04"))
        PickTemplate(form)
        FillRecipient(form)
        Check(form, "rdoYubin_sbt7")                                            ' 配達時間帯指定郵便 takes a delivery date
        Dim delivery As Control = Field(form, "txtHaitatsushitei_ymd")
        ' A delivery date the day before today is earlier than the ship date.
        delivery.Text = DateTime.Today.AddDays(-1).ToString("yyyy/MM/dd")

        Using dialogs As New ModalDialogs(DialogResult.OK)
            Assert.False(Leave(form, delivery))
            Assert.Equal("エラー: " & Msg("E0742019205", "配達指定日", "発送予定日"), Assert.Single(dialogs.Seen))
        End Using
    End Sub

    <Fact>
    Public Sub S4_ShipDate_YesterdayIsAccepted_TheDayBeforeIsRefusedWithE0742019046()
        Dim form = Open(Screen("04"))
        PickTemplate(form)
        FillRecipient(form)
        Dim shipDate As Control = Field(form, "txtHaisoyoteidd_ymd")            ' the seed allows 1 day back, 11 ahead

        shipDate.Text = DateTime.Today.AddDays(-1).ToString("yyyy/MM/dd")
        Using dialogs As New ModalDialogs(DialogResult.OK)
            ' One day back is accepted with no dialog. Two days back is refused, and the message
            ' carries the bounds "1" and "11".
            Assert.True(Leave(form, shipDate))
            Assert.Empty(dialogs.Seen)
        End Using
        shipDate.Text = DateTime.Today.AddDays(-2).ToString("yyyy/MM/dd")
        Using dialogs As New ModalDialogs(DialogResult.OK)
            Assert.False(Leave(form, shipDate))
            Assert.Equal("エラー: " & Msg("E0742019046", "1", "11"), Assert.Single(dialogs.Seen))
        End Using
    End Sub

#End Region

#Region "option rules"

    <Fact>
    Public Sub S2_RegisteredMailOptions_SetTheDamageAmountField()
        Dim form = Open(Screen("02"))
        PickTemplate(form)
        Dim amount As Control = Field(form, "txtSongaiyosyo_amn")

        Check(form, "rdoKakitome_security_sbt1")                               ' 簡易書留: the fixed cap 56/12
        ' The amount is fixed and locked for this option.
        Assert.False(amount.Enabled)
        Assert.Equal("50000", amount.Text)

        Check(form, "rdoKakitome_security_sbt2")                               ' 書留: entered by the user
        ' For this option the field opens empty, for the user to fill in.
        Assert.True(amount.Enabled)
        Assert.Equal(String.Empty, amount.Text)
    End Sub

    <Fact>
    Public Sub S4_YuPacket_OpensThicknessAndDesignatedPlace_AndClosesRegisteredMail()
        Dim form = Open(Screen("04"))
        PickTemplate(form)

        Check(form, "rdoYubin_sbt9")

        ' Choosing this mail type opens thickness and designated place, and closes the
        ' registered-mail option. Switching back to type 1 reverses both.
        Assert.True(Field(form, "cmbAtsusa_kbn").Enabled)
        Assert.True(Field(form, "chkShiteibasyo_Flg").Enabled)
        Assert.False(Field(form, "rdoKakitome_security_sbt2").Enabled)

        Check(form, "rdoYubin_sbt1")

        Assert.False(Field(form, "chkShiteibasyo_Flg").Enabled)
        Assert.True(Field(form, "rdoKakitome_security_sbt2").Enabled)
    End Sub

    <Fact>
    Public Sub S2_CashOnDelivery_OffersOnlyTheCodLabelAndPicksIt()
        Dim form = Open(Screen("02"))
        PickTemplate(form)
        Dim printTypes As ComboBox = Find(Of ComboBox)(form, "cmbPrint_no")
        ' The lambda reads the combo's items each time it is called, so it shows the list as it is
        ' after each change.
        Dim listed = Function() printTypes.Items.Cast(Of Object)().Select(Function(item) printTypes.GetItemText(item)).ToArray()
        Assert.Contains("市販タック", listed())

        Check(form, "rdoDaibiki_sbt1")

        ' With COD on, the list keeps only a blank item and the COD label, and that label's value,
        ' "202", is selected.
        Assert.Equal({"", "代引ラベル（簡易・普通）（通常払込み用）"}, listed())
        Assert.Equal("202", DBHelper.GetString(printTypes.SelectedValue))


    End Sub

#End Region

End Class
