Imports System.IO
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient
Imports jp.pelrora.LabelPrintClient.H02P01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

''' <summary>
''' The Yu-Pack entry screens S1 ([easy] Yu-Pack, Frm420107H02P01V01_1) and S3 (Yu-Pack, Frm420107H02P01V01_3):
''' each job driven through the screen as MainForm opens it (New Frm(mode, page, data), shown, then typed into,
''' left and clicked like a user), its dialogs answered through ModalDialogs, and checked on the database rows, the
''' fields and the messages. Runs against the project's database, rebuilt from its schema and seed for each test.
''' </summary>
<Collection("WinForms")>
Public Class YuPackScreenTests
    Implements IDisposable

    ''' <summary>
    ''' Program ID shared by the paging queue rows (process_id) and the lock rows (pg_id). The print
    ''' queue uses this ID with "_prt" appended.
    ''' </summary>
    Private Const PG_ID As String = "420107H02P01V01"

    ''' <summary>
    ''' A per-instance folder under the temp path, unique by GUID, that receives the printed label
    ''' images. It is created only when something prints, as the auto-print-off test checks.
    ''' </summary>
    Private ReadOnly m_OutputFolder As String = Path.Combine(Path.GetTempPath(), "YuPackScreenTests_labels_" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The print output folder found in SysInfo before the test; Dispose puts it back.
    ''' </summary>
    Private ReadOnly m_SavedOutputFolder As String
    ''' <summary>
    ''' Every screen and launcher a test opens, so Dispose can dispose the ones still alive.
    ''' </summary>
    Private ReadOnly m_Forms As New List(Of Form)
    ''' <summary>
    ''' Catches the modal dialogs the screens show and answers each one through m_Answer. Its Seen
    ''' list gathers what each dialog showed until Seen() takes and clears it.
    ''' </summary>
    Private ReadOnly m_Dialogs As ModalDialogs
    ''' <summary>How the open dialogs are answered (AnswerAll unless a test changes it).</summary>
    Private m_Answer As Func(Of Form, DialogResult) = AddressOf AnswerAll

    ''' <summary>
    ''' Each test starts from a rebuilt database, so numbering restarts and the first shipment
    ''' registered gets number 1. The print folder and the three Common settings are fixed before
    ''' any screen opens.
    ''' </summary>
    Public Sub New()
        TestDb.Reset()
        ' The lambda reads m_Answer at each dialog rather than once, so a test can swap the
        ' answering strategy at any point and later dialogs follow the new one.
        m_Dialogs = New ModalDialogs(Function(dialog As Form) m_Answer(dialog))
        m_SavedOutputFolder = SystemContext.SysInfo.PrintOutputFolder
        SystemContext.SysInfo.PrintOutputFolder = m_OutputFolder
        SystemContext.CommonCust = 1
        SystemContext.CommonPdt = 1
        SystemContext.CommonKiji = 0
    End Sub

    ''' <summary>
    ''' The dialog hook goes first, then every form not yet disposed. Then the output folder setting
    ''' is restored, and the label folder is deleted only if printing created it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        m_Dialogs.Dispose()
        For Each form As Form In m_Forms
            If Not form.IsDisposed Then form.Dispose()
        Next
        SystemContext.SysInfo.PrintOutputFolder = m_SavedOutputFolder
        If Directory.Exists(m_OutputFolder) Then Directory.Delete(m_OutputFolder, True)
    End Sub

#Region "driving a screen"

    ''' <summary>Creates the screen as MainForm does and shows it (its Load runs Initialize and InitializeForm).</summary>
    Private Function Open(ByVal screen As String, Optional ByVal mode As Integer = 1, Optional ByVal page As Integer = 0) As Form
        ' Screen "01" gives S1 and any other value gives S3. The tests pass mode 2 to edit the
        ' queued records from the given page, and no data is handed in.
        Dim form As Form
        If screen = "01" Then
            form = New Frm420107H02P01V01_1(mode, page, Nothing)
        Else
            form = New Frm420107H02P01V01_3(mode, page, Nothing)
        End If
        m_Forms.Add(form)
        ' Show runs the form's Load. Pump then lets the posted messages run so the form is settled
        ' before the test touches it.
        form.Show()
        Pump()
        Return form
    End Function

    Private Shared Sub Pump()
        ' Several rounds of DoEvents let messages that handlers post while earlier messages run be
        ' processed too; a single round could stop before those chained ones.
        For i As Integer = 1 To 5
            Application.DoEvents()
        Next
    End Sub

    Private Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        ' Searches all descendants, so controls inside panels and user controls are found. When
        ' names repeat, the first match wins, which is why the recipient's address buttons are
        ' looked up through Recipient.
        Dim found As Control() = parent.Controls.Find(name, True)
        Assert.True(found.Length > 0, name & " not found")
        Return DirectCast(found(0), T)
    End Function

    ''' <summary>The recipient panel (its address buttons have the same names as the requester panel's).</summary>
    Private Shared Function Recipient(ByVal form As Control) As Control
        Return Find(Of Control)(form, "Ucl420107H02P01V01_Value_041")
    End Function

    Private Shared Function Text(ByVal form As Control, ByVal name As String) As String
        Return Find(Of Control)(form, name).Text
    End Function

    Private Shared Sub Type(ByVal form As Control, ByVal name As String, ByVal value As String)
        ' Setting Text directly does not move the focus, so the field's check on leaving does not
        ' run. Tests call Leave when they need that check.
        Find(Of Control)(form, name).Text = value
    End Sub

    Private Shared Sub Check(ByVal form As Control, ByVal name As String)
        Find(Of RadioButton)(form, name).Checked = True
    End Sub

    Private Shared Sub Click(ByVal form As Control, ByVal name As String)
        Dim button As Button = Find(Of Button)(form, name)
        ' PerformClick does nothing on a disabled button, so without this assertion a screen in
        ' the wrong state would let the test carry on silently.
        Assert.True(button.Enabled, name & " is disabled")
        button.PerformClick()
        Pump()
    End Sub

    ''' <summary>Selects a list entry by its value (the size list, the print types ...).</summary>
    Private Shared Sub Choose(ByVal form As Control, ByVal name As String, ByVal value As String)
        Dim combo As ComboBox = Find(Of ComboBox)(form, name)
        ' The read-back assertion fails when the value is not in the list. Trim is there because
        ' list values can carry padding.
        combo.SelectedValue = value
        Assert.Equal(value, DBHelper.GetString(combo.SelectedValue).Trim)
        Pump()
    End Sub

    ''' <summary>Puts the focus in a field and leaves it with Tab, which runs the screen's CheckItem for it.</summary>
    Private Shared Sub Leave(ByVal form As Form, ByVal name As String)
        Dim field As Control = Find(Of Control)(form, name)
        ' Focus followed by SelectNextControl in tab order makes Windows Forms raise the field's
        ' leave events as a user's Tab would. Pump after each step lets the handlers and any
        ' dialog they open run.
        field.Focus()
        Pump()
        form.SelectNextControl(field, True, True, True, True)
        Pump()
    End Sub

    ''' <summary>Leaves the template list, which applies the chosen template and opens the entry fields (group 2).</summary>
    Private Shared Sub ApplyTemplate(ByVal form As Form)
        Leave(form, "cmbTemplate")
    End Sub

    ''' <summary>Types a complete shipment: a recipient in Tokyo and a requester in Osaka.</summary>
    Private Shared Sub TypeShipment(ByVal form As Form)
        ' The zip and address of each party agree in prefecture, which the register check demands.
        ' Changing one of them alone brings the mismatch error, as
        ' ZipNotMatchingTheAddress_IsRefused shows.
        Type(form, "txtTodoke_kokyaku_zip", "1000001")
        Type(form, "txtTodoke_kokyaku_adr1", "東京都千代田区千代田")
        Type(form, "txtTodoke_kokyaku1_nm", "郵便　太郎")
        Type(form, "txtGoirai_kokyaku_zip", "5300001")
        Type(form, "txtGoirai_kokyaku_adr1", "大阪府大阪市北区梅田")
        Type(form, "txtGoirai_kokyaku1_nm", "梅田商店")
    End Sub

    ''' <summary>Answers a message with OK; the print screen is answered by its "印刷" button.</summary>
    Private Shared Function AnswerAll(ByVal dialog As Form) As DialogResult
        ' The print screen is answered by clicking its own print button, so printing really runs
        ' and the result returned is the one that screen sets. Every other dialog gets OK.
        If TypeOf dialog Is P01P01V02.Frm420107P01P01V02 Then
            DirectCast(dialog.Controls.Find("btnPrint", True)(0), Button).PerformClick()
            Return dialog.DialogResult
        End If
        Return DialogResult.OK
    End Function

    ''' <summary>The dialogs answered since the last call ("caption: message"); forgets them.</summary>
    Private Function Seen() As String()
        ' The list is copied before Clear, so the returned array is not emptied along with it.
        Dim result As String() = m_Dialogs.Seen.ToArray()
        m_Dialogs.Seen.Clear()
        Return result
    End Function

    ''' <summary>
    ''' Parameters are named p0, p1 and so on by position and bound as strings, so the SQL refers to
    ''' them as :p0, :p1. A value used twice in the SQL is passed once, as the lock insert does with
    ''' :p0.
    ''' </summary>
    Private Shared Function Rows(ByVal sql As String, ParamArray values() As String) As DataTable
        Dim dt As New DataTable
        Using query As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery(sql)
            For i As Integer = 0 To values.Length - 1
                query.SetString("p" & i, values(i))
            Next
            query.Fill(dt)
        End Using
        Return dt
    End Function

    Private Shared Sub Execute(ByVal sql As String, ParamArray values() As String)
        Using query As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery(sql)
            For i As Integer = 0 To values.Length - 1
                query.SetString("p" & i, values(i))
            Next
            query.ExecuteNoQuery()
        End Using
    End Sub

    ''' <summary>The shipments this test registered (the seed's past ones have kanri_no 9...), oldest first.</summary>
    Private Shared Function Shipments() As DataTable
        ' The LIKE filter matches the seed's number anywhere in kanri_no, which carries the member
        ' prefix before the number. The inner joins drop a record that lacks any of the three head
        ' parts.
        Return Rows("SELECT h1.kanri_no, h1.todoke_kokyaku1_nm, h1.todoke_kokyaku_zip, h1.goirai_kokyaku1_nm, h1.print_no, h1.tsuiseki_no," &
                    " h2.yuso_kosu, h2.yuso_kosu_eda_no, h2.yuso_kosu_syuyaku_no, h3.unchin_amn," &
                    " h3.input_kbn, h1.todoke_group_cd, h1.todoke_group_bat_no" &
                    " FROM T070DpcPlnTrxHer_1 h1 JOIN T070DpcPlnTrxHer_2 h2 ON h2.kanri_no = h1.kanri_no" &
                    " JOIN T070DpcPlnTrxHer_3 h3 ON h3.kanri_no = h1.kanri_no" &
                    " WHERE h1.kanri_no NOT LIKE '%00009%' ORDER BY h1.kanri_no")
    End Function

    Private Shared Function Value(ByVal row As DataRow, ByVal column As String) As String
        ' Trimmed, so padded column values compare equal to plain strings.
        Return DBHelper.GetString(row(column)).Trim
    End Function

    ''' <summary>Puts records in this machine's paging queue, as the register job and the callers' lists do.</summary>
    Private Shared Sub QueueForPaging(ParamArray kanri_no() As String)
        ' sort_seq is the position in the argument list, as text, starting at 0, so paging follows
        ' the order in which the numbers are passed.
        Dim queue As New DataTable
        queue.Columns.Add("sort_seq")
        queue.Columns.Add("value01")
        For i As Integer = 0 To kanri_no.Length - 1
            queue.Rows.Add(i.ToString, kanri_no(i))
        Next
        Assert.True(T070WrkTblFwdDat.UpdateT070WrkTblFwdDat(queue, PG_ID))
    End Sub

    ''' <summary>Registers one shipment on S1 and returns its kanri_no.</summary>
    Private Function RegisterOnS1(ByVal recipient As String) As String
        ' Opens S1, applies the template, types a full shipment with the given recipient name and
        ' submits. AnswerAll handles the confirmation and the print screen, and the screen is
        ' closed before the new record is read back.
        Dim form As Form = Open("01")
        ApplyTemplate(form)
        TypeShipment(form)
        Type(form, "txtTodoke_kokyaku1_nm", recipient)
        Click(form, "btnSubmit")
        form.Close()
        ' The last row by kanri_no is the one just registered, because numbering counts up.
        Return Value(Shipments().Rows.Cast(Of DataRow)().Last(), "kanri_no")
    End Function

#End Region

#Region "open, template, default template"

    <Theory>
    <InlineData("01", "[かんたんモード]発送予定データ編集（ゆうパック）", "ゆうパック（簡易）標準")>
    <InlineData("03", "発送予定データ編集（ゆうパック）", "ゆうパック標準")>
    Public Sub Open_ShowsTheScreensTemplatesWithOnlyTheTemplateChoiceOpen(ByVal screen As String, ByVal title As String, ByVal template As String)
        ' On a fresh database the screen lists one template and keeps the entry fields and Submit
        ' disabled until that template is applied.
        Dim form As Form = Open(screen)

        Assert.Equal(title, form.Text)
        Dim templates As ComboBox = Find(Of ComboBox)(form, "cmbTemplate")
        Assert.Equal(1, templates.Items.Count)
        Assert.Equal(template, templates.Text)
        Assert.True(templates.Enabled)
        Assert.False(Find(Of Control)(form, "txtTodoke_kokyaku_zip").Enabled)
        Assert.False(Find(Of Control)(form, "btnSubmit").Enabled)
    End Sub

    <Theory>
    <InlineData("01")>
    <InlineData("03")>
    Public Sub LeavingTheTemplate_AppliesItAndOpensTheEntryFields(ByVal screen As String)
        Dim form As Form = Open(screen)

        ApplyTemplate(form)

        ' Applying the template enables the entry fields and sets its defaults: today's date as
        ' the ship date, "1" in cmbTodoke_keisho_kbn and rdoMoto_sbt checked.
        Assert.True(Find(Of Control)(form, "txtTodoke_kokyaku_zip").Enabled)
        Assert.True(Find(Of Control)(form, "btnSubmit").Enabled)
        Assert.Equal(Date.Today.ToString("yyyy/MM/dd"), Text(form, "txtHaisoyoteidd_ymd"))
        Assert.Equal("1", DBHelper.GetString(Find(Of ComboBox)(form, "cmbTodoke_keisho_kbn").SelectedValue))
        Assert.True(Find(Of RadioButton)(form, "rdoMoto_sbt").Checked)
    End Sub

    <Theory>
    <InlineData("01")>
    <InlineData("03")>
    Public Sub SetDefaultTemplate_OpensTheNextScreenOnIt_AndClearingRemovesIt(ByVal screen As String)
        Dim form As Form = Open(screen)
        ' BtnTplSet stores the shown template as the default for this entry_type. One message
        ' confirms it, and one T070DTplCnf row carries default_template_kbn "1".
        Click(form, "BtnTplSet")
        Assert.Contains("デフォルトテンプレートとして設定しました", Assert.Single(Seen()))
        Dim saved As DataTable = Rows("SELECT template_no, default_template_kbn FROM T070DTplCnf WHERE entry_type = :p0", screen)
        Assert.Equal("1", Value(Assert.Single(saved.Rows.Cast(Of DataRow)()), "default_template_kbn"))
        form.Close()

        ' the next opening starts on the default template, with the entry fields open
        Dim reopened As Form = Open(screen)
        Assert.True(Find(Of Control)(reopened, "txtTodoke_kokyaku_zip").Enabled)
        ' BtnTplSet is disabled while the shown template is already the default.
        Assert.False(Find(Of Control)(reopened, "BtnTplSet").Enabled)

        ' Clearing deletes the T070DTplCnf row of this entry_type and sends the screen back to the
        ' template choice, with BtnTplSet enabled again.
        Click(reopened, "BtnTplClr")
        Assert.Equal(0, Rows("SELECT * FROM T070DTplCnf WHERE entry_type = :p0", screen).Rows.Count)
        Assert.False(Find(Of Control)(reopened, "txtTodoke_kokyaku_zip").Enabled)
        Assert.True(Find(Of Control)(reopened, "BtnTplSet").Enabled)
    End Sub

#End Region

#Region "register"

    <Fact>
    Public Sub S1_Register_SavesTheShipmentWithItsProduct_AndPrintsItsLabel()
        Dim form As Form = Open("01")
        ApplyTemplate(form)
        TypeShipment(form)
        Type(form, "txtShohin_nm", "テスト商品Ａ")
        Leave(form, "txtShohin_nm")
        Choose(form, "cmbSize_kbn", "060")
        ' Forgets the messages raised while typing, so the assertion after Submit sees only the
        ' ones Submit brings.
        Seen()

        Click(form, "btnSubmit")
        ' The order is fixed: the confirmation, then the print screen (it has a caption but no
        ' message text), then the completion message.
        Assert.Equal({"情報: 発送予定入力データを登録してもよろしいですか？", "送り状印刷: ", "情報: 印刷処理が完了しました。"}, Seen())

        ' The rebuilt database holds no shipment of the test's own, so exactly one row is
        ' expected.
        Dim shipment As DataRow = Assert.Single(Shipments().Rows.Cast(Of DataRow)())
        Assert.Equal("001     0000000000000001", DBHelper.GetString(shipment("kanri_no")))      ' numbering "001"
        Assert.Equal("1", Value(shipment, "input_kbn"))
        Assert.Equal("郵便　太郎", Value(shipment, "todoke_kokyaku1_nm"))
        ' Print type "101" is what the template leaves selected. Cash on delivery switches the
        ' same list to "103", and the airport counter switches it to "104".
        Assert.Equal("101", Value(shipment, "print_no"))
        Assert.Equal("810", Value(shipment, "unchin_amn"))          ' the freight computed before saving: Tokyo to Tokyo, 60 size
        ' The product name typed and left in txtShohin_nm was matched against the product master,
        ' so the detail line carries its code S001.
        Dim detail As DataRow = Assert.Single(Rows("SELECT shohin_cd, shohin_nm FROM T070DpcPlnTrxBDw WHERE kanri_no = :p0", DBHelper.GetString(shipment("kanri_no"))).Rows.Cast(Of DataRow)())
        Assert.Equal("S001", Value(detail, "shohin_cd"))
        ' queued for printing, printed: a tracking number and one label page
        Assert.Equal(1, Rows("SELECT * FROM T070WrkTblFwdDat WHERE process_id = :p0", PG_ID & "_prt").Rows.Count)
        Assert.NotEqual("", Value(shipment, "tsuiseki_no"))
        ' Exactly one label image lands in the output folder set in the constructor.
        Assert.Single(Directory.GetFiles(m_OutputFolder, "*.png"))
        ' ready for the next entry
        Assert.Equal("", Text(form, "txtTodoke_kokyaku1_nm"))
    End Sub

    <Fact>
    Public Sub S1_TheNextShipmentAfterTheReset_KeepsThePrintTypeAndPrintsItsLabel()
        Dim form As Form = Open("01")
        ' The template is applied again on each pass. Both parties come from customer codes,
        ' filled in by leaving the key fields.
        For Each recipient As String In {"C0002", "C0003"}
            ApplyTemplate(form)
            Type(form, "txtTodoke_kokyaku_key_cd", recipient)
            Leave(form, "txtTodoke_kokyaku_key_cd")
            Type(form, "txtGoirai_kokyaku_key_cd", "C0001")
            Leave(form, "txtGoirai_kokyaku_key_cd")
            Click(form, "btnSubmit")
        Next

        ' Both records keep print type 101, so the second registration did not lose the print type
        ' when the entry was reset.
        Assert.Equal({"101", "101"}, Shipments().Rows.Cast(Of DataRow)().Select(Function(r) Value(r, "print_no")))
        ' Each registration brought up its own print screen and wrote its own label image.
        Assert.Equal(2, Seen().Count(Function(s) s.StartsWith("送り状印刷")))
        Assert.Equal(2, Directory.GetFiles(m_OutputFolder, "*.png").Length)
    End Sub

    <Fact>
    Public Sub S3_RegisterTwoParcels_SavesOneRecordPerParcel_QueuesThemForPaging_AndPrintsBothLabels()
        Dim form As Form = Open("03")
        ApplyTemplate(form)
        TypeShipment(form)
        ' A parcel count of 2 makes one record per parcel: branch numbers 1 and 2, both with count
        ' 2.
        Type(form, "txtYuso_kosu", "2")
        Choose(form, "cmbPrint_no", "101")
        Seen()

        Click(form, "btnSubmit")
        Assert.Contains("送り状印刷: ", Seen())

        Dim parcels As DataRow() = Shipments().Rows.Cast(Of DataRow)().ToArray()
        Assert.Equal(2, parcels.Length)
        Assert.Equal({"1", "2"}, parcels.Select(Function(r) Value(r, "yuso_kosu_eda_no")))
        Assert.All(parcels, Sub(r)
                                Assert.Equal("2", Value(r, "yuso_kosu"))
                                Assert.Equal("3", Value(r, "input_kbn"))
                                Assert.Equal("郵便　太郎", Value(r, "todoke_kokyaku1_nm"))
                            End Sub)
        ' one package number (numbering "008") joins the parcels
        Assert.NotEqual("", Value(parcels(0), "yuso_kosu_syuyaku_no"))
        Assert.Equal(Value(parcels(0), "yuso_kosu_syuyaku_no"), Value(parcels(1), "yuso_kosu_syuyaku_no"))
        ' The register job queues the new records for paging. The queued kanri_no values in
        ' sort_seq order must equal the saved records in kanri_no order.
        Dim paging As DataTable = Rows("SELECT value01 FROM T070WrkTblFwdDat WHERE process_id = :p0 ORDER BY sort_seq", PG_ID)
        Assert.Equal(parcels.Select(Function(r) DBHelper.GetString(r("kanri_no"))), paging.Rows.Cast(Of DataRow)().Select(Function(r) DBHelper.GetString(r("value01"))))
        Assert.Equal(2, Directory.GetFiles(m_OutputFolder, "*.png").Length)
    End Sub

    <Fact>
    Public Sub S3_RegisterForADeliveryGroup_SavesOneRecordPerMember()
        Dim form As Form = Open("03")
        ApplyTemplate(form)
        TypeShipment(form)
        ' Leaving the group code applies group G001. Its two members each become a record with
        ' their own name and zip.
        Type(form, "txtTodoke_group_cd", "G001")
        Leave(form, "txtTodoke_group_cd")

        Click(form, "btnSubmit")

        Dim members As DataRow() = Shipments().Rows.Cast(Of DataRow)().ToArray()
        ' Members come back in kanri_no order, which is the order they were registered in.
        Assert.Equal({"山田　太郎", "佐藤　花子"}, members.Select(Function(r) Value(r, "todoke_kokyaku1_nm")))
        Assert.Equal({"5300001", "0600001"}, members.Select(Function(r) Value(r, "todoke_kokyaku_zip")))
        Assert.All(members, Sub(r) Assert.Equal("G001", Value(r, "todoke_group_cd")))
        ' one batch number (numbering "009") joins the members
        Assert.NotEqual("", Value(members(0), "todoke_group_bat_no"))
        Assert.Equal(Value(members(0), "todoke_group_bat_no"), Value(members(1), "todoke_group_bat_no"))
    End Sub

    <Fact>
    Public Sub AutoPrintOff_ShowsTheCompletionMessageInsteadOfPrinting()
        ' Setting field1 of T070SysControl to "0" turns automatic printing off for this test only,
        ' since the next test rebuilds the database.
        Execute("UPDATE T070SysControl SET field1 = '0'")
        Dim form As Form = Open("01")
        ApplyTemplate(form)
        TypeShipment(form)
        Type(form, "txtShohin_nm", "テスト商品Ａ")
        Seen()

        Click(form, "btnSubmit")

        ' Without printing, the flow is the confirmation followed by the saved message, with no
        ' print queue row and no label folder.
        Assert.Equal({"情報: 発送予定入力データを登録してもよろしいですか？", "情報: 発送予定入力データを保存しました。"}, Seen())
        Assert.Single(Shipments().Rows.Cast(Of DataRow)())
        Assert.Equal(0, Rows("SELECT * FROM T070WrkTblFwdDat WHERE process_id = :p0", PG_ID & "_prt").Rows.Count)
        Assert.False(Directory.Exists(m_OutputFolder))
    End Sub

    <Fact>
    Public Sub FieldCheck_EmptyRecipientName_IsRefusedWithItsMessage()
        Dim form As Form = Open("01")
        ApplyTemplate(form)
        TypeShipment(form)
        Type(form, "txtTodoke_kokyaku1_nm", "")

        Seen()
        Click(form, "btnSubmit")
        ' The empty recipient name stops the registration with a single error message, and nothing
        ' is saved.
        Assert.Equal("エラー: お届け先が入力されていません。", Assert.Single(Seen()))
        Assert.Equal(0, Shipments().Rows.Count)
    End Sub

    <Fact>
    Public Sub ZipNotMatchingTheAddress_IsRefused()
        Dim form As Form = Open("01")
        ApplyTemplate(form)
        TypeShipment(form)
        Type(form, "txtTodoke_kokyaku_adr1", "大阪府大阪市北区梅田")   ' the zip 1000001 is in Tokyo

        Seen()
        Click(form, "btnSubmit")
        Assert.Equal("エラー: 郵便番号の都道府県と住所の都道府県が一致しません。", Assert.Single(Seen()))
        Assert.Equal(0, Shipments().Rows.Count)
    End Sub

#End Region

#Region "edit, continuous, paging, clear"

    <Fact>
    Public Sub S1_EditMode_LoadsTheQueuedRecord_AndUpdatesItUnderItsLock()
        ' RegisterOnS1 leaves exactly one shipment. QueueForPaging then puts it at page 0 for the
        ' mode-2 screen to load.
        Dim kanri_no As String = RegisterOnS1("郵便　太郎")
        QueueForPaging(kanri_no)

        Dim form As Form = Open("01", 2)
        Assert.Equal("郵便　太郎", Text(form, "txtTodoke_kokyaku1_nm"))
        ' In edit mode the template choice is locked.
        Assert.False(Find(Of Control)(form, "cmbTemplate").Enabled)
        Type(form, "txtTodoke_kokyaku1_nm", "郵便　次郎")
        Seen()
        Click(form, "btnSubmit")
        ' No product name was typed in RegisterOnS1, so a question about the empty name comes
        ' before the update confirmation. AnswerAll answers OK to both.
        Assert.Equal({"情報: 品名が入力されていません。このまま登録してよろしいですか？", "情報: 発送予定入力データを更新してもよろしいですか？", "情報: 発送予定入力データを保存しました。"}, Seen())

        Dim shipment As DataRow = Assert.Single(Shipments().Rows.Cast(Of DataRow)())
        Assert.Equal("郵便　次郎", Value(shipment, "todoke_kokyaku1_nm"))
        Assert.Equal(0, Rows("SELECT * FROM T070XclCtl").Rows.Count)   ' the lock is released
    End Sub

    <Fact>
    Public Sub S3_EditingAParcel_UpdatesItsSiblings_AndAChangedCountReplacesThem()
        Dim form As Form = Open("03")
        ApplyTemplate(form)
        TypeShipment(form)
        Type(form, "txtYuso_kosu", "2")
        ' Two parcels are saved. The mode-2 screen opened next reads them from the queue that the
        ' register job filled.
        Click(form, "btnSubmit")
        form.Close()

        ' parcel 1 of 2: "登録して閉じる" saves both parcels and closes the screen
        Dim edit As Form = Open("03", 2)
        ' lblYuso_kosu_no shows parcel 1 of 2, and on a parcel the Submit button is labelled to
        ' save and close.
        Assert.Equal("1/2", Text(edit, "lblYuso_kosu_no"))
        Assert.Equal("登録して閉じる", Text(edit, "btnSubmit"))
        Type(edit, "txtTodoke_kokyaku1_nm", "郵便　次郎")
        Click(edit, "btnSubmit")
        ' A screen closed by Close is either disposed or hidden, so both count as closed.
        Assert.True(edit.IsDisposed OrElse Not edit.Visible)
        ' The name typed on parcel 1 was written to both parcels.
        Assert.Equal({"郵便　次郎", "郵便　次郎"}, Shipments().Rows.Cast(Of DataRow)().Select(Function(r) Value(r, "todoke_kokyaku1_nm")))
        Assert.Equal(0, Rows("SELECT * FROM T070XclCtl").Rows.Count)

        ' a new count (asked first) deletes the two parcels and saves three under a new package number
        edit = Open("03", 2)
        ' Changing the count to 3 and leaving the field sets up the replacement. The question
        ' I0742010017 comes on Submit and is answered OK.
        Type(edit, "txtYuso_kosu", "3")
        Leave(edit, "txtYuso_kosu")
        Seen()
        Click(edit, "btnSubmit")
        Assert.Contains("情報: " & Z01I01V01.Utility.MessageManger.GetMessage("I0742010017"), Seen())
        Dim parcels As DataTable = Rows("SELECT h2.yuso_kosu, h2.yuso_kosu_eda_no, h3.del_kbn FROM T070DpcPlnTrxHer_2 h2 JOIN T070DpcPlnTrxHer_3 h3 ON h3.kanri_no = h2.kanri_no" &
                                        " WHERE h2.kanri_no NOT LIKE '%00009%' ORDER BY h2.kanri_no")
        ' Each row reads count/branch/del_kbn. The two old parcels stay with del_kbn 1, and three
        ' new parcels with count 3 and del_kbn 0 follow them in kanri_no order.
        Assert.Equal({"2/1/1", "2/2/1", "3/1/0", "3/2/0", "3/3/0"},
                     parcels.Rows.Cast(Of DataRow)().Select(Function(r) Value(r, "yuso_kosu") & "/" & Value(r, "yuso_kosu_eda_no") & "/" & Value(r, "del_kbn")))
        Assert.Equal(3, Rows("SELECT * FROM T070WrkTblFwdDat WHERE process_id = :p0", PG_ID).Rows.Count)     ' the queue holds the new parcels
    End Sub

    <Fact>
    Public Sub Edit_RecordLockedOnAnotherMachine_IsNotUpdated()
        Dim kanri_no As String = RegisterOnS1("郵便　太郎")
        QueueForPaging(kanri_no)
        ' A lock row for this kanri_no held by machine OTHER-PC. Its user columns name the test
        ' user, so only the machine differs from the screen's own.
        Execute("INSERT INTO T070XclCtl (pg_id, key1, key2, entry_type, lock_kbn, machine_id, com_member_id, com_pc_id, login_group_id, login_user_id, lock_ymd)" &
                " VALUES ('420107H02P01V01', :p0, :p0, '01', '2', 'OTHER-PC', '001', '001', '001', 'usr', now())", kanri_no)

        Dim form As Form = Open("01", 2)
        Type(form, "txtTodoke_kokyaku1_nm", "郵便　次郎")
        Seen()
        Click(form, "btnSubmit")
        ' The refusal names the machine taken from the lock row.
        Assert.Contains("エラー: 他の端末（OTHER-PC）で編集中のデータのため、更新できません。", Seen())

        Assert.Equal("郵便　太郎", Value(Shipments().Rows(0), "todoke_kokyaku1_nm"))
        Assert.Equal(1, Rows("SELECT * FROM T070XclCtl").Rows.Count)   ' the other machine's lock stays
    End Sub

    <Fact>
    Public Sub S1_ContinuousRegister_SavesAndClearsTheEntryForTheNextShipment()
        Dim form As Form = Open("01")
        ApplyTemplate(form)
        TypeShipment(form)

        ' btnContinuous saves and empties the entry but keeps the template applied, whereas
        ' btnClear returns to the template choice.
        Click(form, "btnContinuous")

        Assert.Equal({"郵便　太郎"}, Shipments().Rows.Cast(Of DataRow)().Select(Function(r) Value(r, "todoke_kokyaku1_nm")))
        Assert.Equal("", Text(form, "txtTodoke_kokyaku1_nm"))
        Assert.True(Find(Of Control)(form, "txtTodoke_kokyaku1_nm").Enabled)     ' still entering, on the same template
        Assert.Equal("ゆうパック（簡易）標準", Text(form, "cmbTemplate"))
    End Sub

    <Fact>
    Public Sub S3_ContinuousRegisterOfParcels_SavesThemAndMovesOnToTheSecondParcel()
        Dim form As Form = Open("03")
        ApplyTemplate(form)
        TypeShipment(form)
        Type(form, "txtYuso_kosu", "2")
        Leave(form, "txtYuso_kosu")
        ' With a count above 1, leaving the count field relabels btnContinuous for parcels.
        Assert.Equal("連続登録（個口）", Text(form, "btnContinuous"))

        Click(form, "btnContinuous")

        Assert.Equal(2, Shipments().Rows.Count)
        ' After saving both parcels, the screen moves on to parcel 2 of 2 in the queue.
        Assert.Equal("2/2", Text(form, "lblNowPage"))
        Assert.Equal("2/2", Text(form, "lblYuso_kosu_no"))
    End Sub

    <Fact>
    Public Sub S3_NextAndPrevious_PageThroughTheQueuedParcels_AndAnS1RecordHandsOver()
        Dim form As Form = Open("03")
        ApplyTemplate(form)
        TypeShipment(form)
        Type(form, "txtYuso_kosu", "2")
        Click(form, "btnSubmit")
        form.Close()
        ' The two parcel numbers in registration order. They become the first two queue entries in
        ' the hand-over part below.
        Dim parcels As String() = Shipments().Rows.Cast(Of DataRow)().Select(Function(r) DBHelper.GetString(r("kanri_no"))).ToArray()

        Dim edit As Form = Open("03", 2)
        ' btnNext and btnPrevious step through the queued parcels, and the page label and the
        ' parcel label move together.
        Click(edit, "btnNext")
        Assert.Equal("2/2", Text(edit, "lblNowPage"))
        Assert.Equal("2/2", Text(edit, "lblYuso_kosu_no"))
        Click(edit, "btnPrevious")
        Assert.Equal("1/2", Text(edit, "lblNowPage"))
        Assert.Equal("1/2", Text(edit, "lblYuso_kosu_no"))
        edit.Close()

        ' an S1 record after them: paging onto it closes S3 with OK, asking the launcher for screen "01"
        QueueForPaging(parcels(0), parcels(1), RegisterOnS1("郵便　三郎"))
        ' Page 1 opens on the second parcel, so the next page is the S1 record at queue position
        ' 2.
        Dim again As Form = Open("03", 2, 1)
        Click(again, "btnNext")
        ' S3 hands over by closing with OK and leaving EntryType "01" and NowPage in RetVal for
        ' the launcher. NowPage 2 is the zero-based queue position of the S1 record.
        Assert.Equal(DialogResult.OK, again.DialogResult)
        Assert.Equal("01", DirectCast(again, Z01I01V01.Forms.BaseSubForm).RetVal("EntryType"))
        Assert.Equal(2, DirectCast(again, Z01I01V01.Forms.BaseSubForm).RetVal("NowPage"))
    End Sub

    <Fact>
    Public Sub S1_NextAndPrevious_PageThroughTheQueue_AndAnS3RecordHandsOver()
        ' Two S1 records and then one S3 record, which take queue positions 0, 1 and 2.
        Dim first As String = RegisterOnS1("一番　太郎")
        Dim second As String = RegisterOnS1("二番　花子")
        Dim form3 As Form = Open("03")
        ApplyTemplate(form3)
        TypeShipment(form3)
        Click(form3, "btnSubmit")
        form3.Close()
        ' Row 2 is the S3 record, the third one registered.
        QueueForPaging(first, second, DBHelper.GetString(Shipments().Rows(2)("kanri_no")))
        ' a stored 着払 with a delivery spot, which the screen clears on load, is no edit of the user's
        Execute("UPDATE T070DpcPlnTrxHer_1 SET motochaku_sbt = '1' WHERE kanri_no = :p0", first)
        Execute("UPDATE T070DpcPlnTrxHer_3 SET cvs_hanbetsu_cd = '6', cvs_gyosya_cd = '01' WHERE kanri_no = :p0", first)

        Dim edit As Form = Open("01", 2)
        ' Page 1/3 is the first queued record, so btnPrevious is disabled.
        Assert.Equal("1/3", Text(edit, "lblNowPage"))
        Assert.False(Find(Of Control)(edit, "btnPrevious").Enabled)
        Seen()
        Click(edit, "btnNext")
        ' Leaving page 1 raises no unsaved-edit question (I0742010007), even though the screen
        ' cleared the stored values when it loaded the record.
        Assert.DoesNotContain("情報: " & Z01I01V01.Utility.MessageManger.GetMessage("I0742010007"), Seen())
        Assert.Equal("2/3", Text(edit, "lblNowPage"))
        Assert.Equal("二番　花子", Text(edit, "txtTodoke_kokyaku1_nm"))
        Click(edit, "btnPrevious")
        Assert.Equal("一番　太郎", Text(edit, "txtTodoke_kokyaku1_nm"))

        ' an edit not saved is confirmed before leaving the page (Cancel stays)
        Type(edit, "txtTodoke_kokyaku1_nm", "一番　変更")
        ' Cancel to the unsaved-edit question keeps the screen on page 1. After AnswerAll is
        ' restored, the next click moves on.
        m_Answer = Function(dialog As Form) DialogResult.Cancel
        Seen()
        Click(edit, "btnNext")
        Assert.Equal({"情報: " & Z01I01V01.Utility.MessageManger.GetMessage("I0742010007")}, Seen())
        Assert.Equal("1/3", Text(edit, "lblNowPage"))
        m_Answer = AddressOf AnswerAll
        Click(edit, "btnNext")
        Assert.Equal("2/3", Text(edit, "lblNowPage"))

        ' the S3 record closes S1 with OK, asking the launcher for screen "03"
        Click(edit, "btnNext")
        Assert.Equal(DialogResult.OK, edit.DialogResult)
        Assert.Equal("03", DirectCast(edit, Z01I01V01.Forms.BaseSubForm).RetVal("EntryType"))
    End Sub

    <Theory>
    <InlineData("01")>
    <InlineData("03")>
    Public Sub Clear_EmptiesTheEntryAndReturnsToTheTemplateChoice(ByVal screen As String)
        Dim form As Form = Open(screen)
        ApplyTemplate(form)
        TypeShipment(form)

        Click(form, "btnClear")

        Assert.Equal("", Text(form, "txtTodoke_kokyaku1_nm"))
        Assert.Equal("", Text(form, "txtGoirai_kokyaku_adr1"))
        Assert.False(Find(Of Control)(form, "txtTodoke_kokyaku1_nm").Enabled)
        Assert.True(Find(Of Control)(form, "cmbTemplate").Enabled)
        Assert.Equal(1, Find(Of ComboBox)(form, "cmbTemplate").SelectedIndex + 1)
    End Sub

#End Region

#Region "back, mode change (through the launcher)"

    ''' <summary>
    ''' Runs the launcher as the program's callers do (New MainForm(mode, type)); each screen it opens is handed to act in
    ''' turn (act(n, screen)); the screens seen are returned.
    ''' </summary>
    Private Function Launch(ByVal type As String, ByVal act As Action(Of Integer, Form)) As List(Of Form)
        ' Screens are collected in the order the launcher shows them. A failure inside act is
        ' held, that screen is answered with Abort, and the failure is rethrown with the screen's
        ' number once the launcher's Show returns.
        Dim screens As New List(Of Form)
        Dim failure As Exception = Nothing
        m_Answer = Function(dialog As Form) As DialogResult
                       ' Only entry screens are passed to act. Messages and the print screen still
                       ' go to AnswerAll.
                       If Not TypeOf dialog Is BaseEntryForm Then Return AnswerAll(dialog)
                       screens.Add(dialog)
                       m_Forms.Add(dialog)
                       Try
                           act(screens.Count, dialog)
                       Catch ex As Exception
                           failure = ex
                           Return DialogResult.Abort
                       End Try
                       ' a modal screen that closes itself (Close) ends with Cancel
                       Return If(dialog.DialogResult = DialogResult.None, DialogResult.Cancel, dialog.DialogResult)
                   End Function
        ' The entry screens come up as modal dialogs from the launcher, so they reach act through
        ' m_Answer. Mode 1 and the given type choose the first screen.
        Dim launcher As New MainForm(1, type)
        m_Forms.Add(launcher)
        launcher.Show()
        Pump()
        If failure IsNot Nothing Then Throw New Exception("while answering screen " & screens.Count, failure)
        Return screens
    End Function

    <Theory>
    <InlineData("01")>
    <InlineData("03")>
    Public Sub Back_ClosesTheScreenAndEndsTheLauncher(ByVal screen As String)
        ' Each screen is left with btnCancel, so the launcher ends after the first one.
        Dim screens As List(Of Form) = Launch(screen, Sub(n, s) Click(s, "btnCancel"))

        Dim only As Form = Assert.Single(screens)
        Assert.True(only.IsDisposed OrElse Not only.Visible)
        Assert.NotEqual(DialogResult.OK, only.DialogResult)
    End Sub

    <Fact>
    Public Sub ModeChange_S1HandsItsEntryToS3_AndS3ReturnsToS1()
        ' the mode change writes the program's settings file: keep it as it was
        Dim settingsFile As String = Path.Combine(New ApplicationServices.ApplicationBase().Info.DirectoryPath, "Configuration", "Settings.XML")
        Dim settings As String = File.ReadAllText(settingsFile)
        Dim seenOnS3 As String = Nothing
        Dim written As String
        Dim screens As List(Of Form)
        Try
            screens = Launch("01",
                Sub(n, screen)
                    ' n counts the screens: 1 is S1, 2 is S3 after the hand-over, and any later
                    ' one is the returned S1, which is closed with btnCancel.
                    Select Case n
                        Case 1
                            ApplyTemplate(screen)
                            TypeShipment(screen)
                            ' The entry is typed before the switch, so S3 can be checked for
                            ' having received it.
                            Click(screen, "BtnModeChange")
                        Case 2
                            seenOnS3 = Text(screen, "txtTodoke_kokyaku1_nm")
                            ' S3 offers the mode change on its template choice (group 1), so back there first
                            Click(screen, "btnClear")
                            Click(screen, "BtnModeChange")
                        Case Else
                            Click(screen, "btnCancel")
                    End Select
                End Sub)
            written = File.ReadAllText(settingsFile)
        Finally
            File.WriteAllText(settingsFile, settings)
        End Try

        ' The three screens come in the order S1, S3, S1, which covers both directions of the mode
        ' change.
        Assert.Equal({GetType(Frm420107H02P01V01_1), GetType(Frm420107H02P01V01_3), GetType(Frm420107H02P01V01_1)}, screens.Select(Function(s) s.GetType()))
        Assert.Equal("郵便　太郎", seenOnS3)
        Assert.Contains("<EntryType_Yupack>01</EntryType_Yupack>", written)     ' the last Yu-Pack screen is remembered
    End Sub

#End Region

#Region "freight, COD settings"

    <Theory>
    <InlineData("01")>
    <InlineData("03")>
    Public Sub Freight_IsComputedFromTheSizeAndTheRecipientAddress(ByVal screen As String)
        Dim form As Form = Open(screen)
        ApplyTemplate(form)
        TypeShipment(form)
        ' The recipient moves to Osaka, and the zip and the address are changed together so that
        ' they still agree.
        Type(form, "txtTodoke_kokyaku_zip", "5300001")
        Type(form, "txtTodoke_kokyaku_adr1", "大阪府大阪市北区梅田")
        Choose(form, "cmbSize_kbn", "080")

        Click(form, "btnRyokinKeisan")
        ' from the sender's office in Tokyo (area 03) to Osaka (07): band 2, 80 size
        Assert.Equal("1,100", Text(form, "ryokin_unchin_amt"))
        ' The total equals the freight because no other charge is set.
        Assert.Equal("1,100", Text(form, "unchin_total_amt"))

        ' to Naha (11): band 5, and a larger size
        Type(form, "txtTodoke_kokyaku_zip", "9000006")
        Type(form, "txtTodoke_kokyaku_adr1", "沖縄県那覇市おもろまち")
        Choose(form, "cmbSize_kbn", "100")
        Click(form, "btnRyokinKeisan")
        Assert.Equal("2,530", Text(form, "ryokin_unchin_amt"))
        Assert.Equal("2,530", Text(form, "unchin_total_amt"))
    End Sub

    <Fact>
    Public Sub S3_FreightWithADeliveryGroup_IsRefusedWithAWarning()
        Dim form As Form = Open("03")
        ApplyTemplate(form)
        TypeShipment(form)
        Type(form, "txtTodoke_group_cd", "G001")
        ' With a group, the recipient is not one address, so the freight calculation is refused
        ' with a confirmation message and the total stays "0".
        Leave(form, "txtTodoke_group_cd")
        Seen()

        Click(form, "btnRyokinKeisan")

        Assert.Equal({"確認: お届け先グループコード入力時は運賃計算できません。"}, Seen())
        Assert.Equal("0", Text(form, "unchin_total_amt"))
    End Sub

    <Theory>
    <InlineData("01")>
    <InlineData("03")>
    Public Sub CodSettings_ShowsTheMembersCodContract(ByVal screen As String)
        Dim form As Form = Open(screen)
        ApplyTemplate(form)
        Check(form, "rdoDaibiki_sbt")                ' the button opens with cash on delivery
        Dim shown As New Dictionary(Of String, String)
        m_Answer = Function(dialog As Form) As DialogResult
                       ' Sub420107H02P01V01 shows the member's COD contract. Its labels are read
                       ' while it is open, and then btnCancel closes it.
                       If TypeOf dialog Is Sub420107H02P01V01 Then
                           For Each name As String In {"lblKanyusya_nm", "lblTaxRate", "lblTax_calc_kbn", "lblDaibiki_sokin_kbn", "lblFurikae_account", "lblKINYUKIKAN_NM"}
                               shown(name) = Text(dialog, name)
                           Next
                           Click(dialog, "btnCancel")
                           Return dialog.DialogResult
                       End If
                       Return AnswerAll(dialog)
                   End Function

        Click(form, "btnDaibiki")

        ' The shown values come from the member's COD contract in the seed.
        Assert.Equal("テスト通販", shown("lblKanyusya_nm"))
        Assert.Equal("10%", shown("lblTaxRate"))
        Assert.Equal("切捨て", shown("lblTax_calc_kbn"))
        Assert.Equal("通常払込振替口座", shown("lblDaibiki_sokin_kbn"))
        Assert.Equal("00100-1-123456", shown("lblFurikae_account"))
        Assert.Equal("ゆうちょ銀行", shown("lblKINYUKIKAN_NM"))
    End Sub

#End Region

#Region "customer, product / set product / grid, delivery group"

    ''' <summary>Answers the dialog of type TForm by choosing the row of its list whose column holds value.</summary>
    Private Sub ChooseInDialog(Of TForm As Form)(ByVal column As String, ByVal value As String)
        ' The first grdList row whose column, trimmed, equals value is made current, and btnOK
        ' confirms it. First throws when no row matches, which fails the test. Dialogs of other
        ' types fall back to AnswerAll.
        m_Answer = Function(dialog As Form) As DialogResult
                       If Not TypeOf dialog Is TForm Then Return AnswerAll(dialog)
                       Dim list As DataGridView = Find(Of DataGridView)(dialog, "grdList")
                       list.CurrentCell = list.Rows.Cast(Of DataGridViewRow)().First(Function(r) DBHelper.GetString(r.Cells(column).Value).Trim = value).Cells(0)
                       Click(dialog, "btnOK")
                       Return dialog.DialogResult
                   End Function
    End Sub

    <Theory>
    <InlineData("01")>
    <InlineData("03")>
    Public Sub CustomerLookup_FillsTheRecipientAndTheRequester(ByVal screen As String)
        Dim form As Form = Open(screen)
        ApplyTemplate(form)

        ' Each lookup opens its own dialog, so the answer is set again before each click.
        ChooseInDialog(Of SubCliMstForm)("kokyaku_key_cd", "C0002")
        Click(form, "btnTodoke_kokyaku")
        ChooseInDialog(Of SubCliMstForm)("kokyaku_key_cd", "C0001")
        Click(form, "btnGoirai_kokyaku")

        Assert.Equal("C0002", Text(form, "txtTodoke_kokyaku_key_cd"))
        Assert.Equal("山田　太郎", Text(form, "txtTodoke_kokyaku1_nm"))
        Assert.Equal("大阪府大阪市北区", Text(form, "txtTodoke_kokyaku_adr1"))
        Assert.Equal("C0001", Text(form, "txtGoirai_kokyaku_key_cd"))
        Assert.Equal("テスト商事株式会社", Text(form, "txtGoirai_kokyaku1_nm"))
        Assert.Equal("書類在中", Text(form, "txtKiji1_nm"))            ' the customer's notes
        Assert.Equal("取扱注意", Text(form, "txtKiji2_nm"))
    End Sub

    <Fact>
    Public Sub S1_ProductLookup_FillsTheProductAndItIsRegistered()
        Dim form As Form = Open("01")
        ApplyTemplate(form)
        TypeShipment(form)

        ChooseInDialog(Of SubPdtMstForm)("shohin_cd", "S002")
        Click(form, "btnShohin_nm")
        Assert.Equal("テスト商品Ｂ", Text(form, "txtShohin_nm"))
        Assert.True(Find(Of CheckBox)(form, "chkWaremono_Kbn").Checked)     ' the product's handling flags

        ' Restores the default answers before registering.
        m_Answer = AddressOf AnswerAll
        Click(form, "btnSubmit")
        Dim kanri_no As String = DBHelper.GetString(Shipments().Rows(0)("kanri_no"))
        Assert.Equal("S002", Value(Rows("SELECT shohin_cd FROM T070DpcPlnTrxBDw WHERE kanri_no = :p0", kanri_no).Rows(0), "shohin_cd"))
    End Sub

    ''' <summary>S3's product grid (the C1FlexGrid stand-in is a DataGridView).</summary>
    Private Shared Function Grid(ByVal form As Form) As DataGridView
        Return Find(Of DataGridView)(form, "frgGrid")
    End Function

    Private Shared Function GridCodes(ByVal form As Form) As String()
        Dim view As DataGridView = Grid(form)
        ' Rows with a blank code, such as the entry row, are left out, so the array lists only the
        ' products.
        Return view.Rows.Cast(Of DataGridViewRow)().Select(Function(r) DBHelper.GetString(r.Cells("shohin_cd").Value).Trim).Where(Function(c) c <> "").ToArray()
    End Function

    ''' <summary>Types a product code into the grid's entry row as the user does (edit, then leave the cell).</summary>
    Private Shared Sub TypeCode(ByVal form As Form, ByVal code As String)
        Dim view As DataGridView = Grid(form)
        view.Focus()
        ' The last row is the grid's entry row for a new product.
        view.CurrentCell = view.Rows(view.Rows.Count - 1).Cells("shohin_cd")
        ' BeginEdit(True) selects the cell text, the editing control then takes the code, and
        ' EndEdit commits it as a user's typing would, so the cell's end-of-edit handling runs.
        view.BeginEdit(True)
        view.EditingControl.Text = code
        view.EndEdit()
        Pump()
    End Sub

    <Fact>
    Public Sub S3_SetProduct_FillsTheGridWithTheSetsProducts()
        Dim form As Form = Open("03")
        ApplyTemplate(form)

        ChooseInDialog(Of SubNameSelForm)("code", "SET01")
        Click(form, "btnSetshohin_cd")

        Assert.Equal("SET01", Text(form, "txtSetshohin_cd"))
        Assert.Equal({"S001", "S002"}, GridCodes(form))
    End Sub

    <Fact>
    Public Sub S3_ProductGrid_AddACode_PickWithTheCellButton_DeleteTickedRows()
        Dim form As Form = Open("03")
        ApplyTemplate(form)

        ' a known code typed into the entry row fills its product
        TypeCode(form, "S001")
        Dim view As DataGridView = Grid(form)
        Assert.Equal("テスト商品Ａ", DBHelper.GetString(view.Rows(0).Cells("shohin_nm").Value))

        ' the cell button of a row picks a product for it
        ChooseInDialog(Of SubPdtMstForm)("shohin_cd", "S002")
        Dim cell As DataGridViewCell = view.Rows(0).Cells("shohin_cd")
        ' The click is placed 5 pixels from the right edge of the cell's column, where the cell
        ' button sits. OnCellMouseClick is protected, so it is invoked through reflection to raise
        ' CellMouseClick at those coordinates.
        Dim onButton As New DataGridViewCellMouseEventArgs(cell.ColumnIndex, 0, view.Columns(cell.ColumnIndex).Width - 5, 5,
                                                          New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        GetType(DataGridView).GetMethod("OnCellMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(view, {onButton})
        Pump()
        ' The picked product replaced the row's code, so the grid still holds a single product.
        Assert.Equal({"S002"}, GridCodes(form))

        ' tick it and delete
        TypeCode(form, "S001")
        Assert.Equal({"S002", "S001"}, GridCodes(form))
        ' Sel is the tick column. Value 1 marks the first row, S002, for deletion.
        view.Rows(0).Cells("Sel").Value = 1
        Click(form, "btnDeleteRow")
        Assert.Equal({"S001"}, GridCodes(form))
    End Sub

    <Fact>
    Public Sub S3_UnknownProductCode_OffersTheProductRegistration()
        Dim form As Form = Open("03")
        ApplyTemplate(form)
        Dim offered As New List(Of String)
        m_Answer = Function(dialog As Form) As DialogResult
                       ' The product registration dialog opens with the unknown code filled in.
                       ' The test records that code, adds a name and registers.
                       If TypeOf dialog Is M08P01V01.Frm420107M08P01V01 Then
                           offered.Add(Text(dialog, "txtShohin_cd"))
                           Type(dialog, "txtShohin_nm", "新しい商品")
                           Click(dialog, "btnRegist")
                           Return dialog.DialogResult
                       End If
                       Return AnswerAll(dialog)
                   End Function

        TypeCode(form, "NEW01")

        Assert.Equal({"NEW01"}, offered)
        Assert.Contains("情報: " & Z01I01V01.Utility.MessageManger.GetMessage("I0742010009", "商品番号"), Seen())
        Assert.Equal("新しい商品", DBHelper.GetString(Grid(form).Rows(0).Cells("shohin_nm").Value))
        ' The product is saved once to T070PdtMst, and the grid row takes its name.
        Assert.Equal(1, Rows("SELECT * FROM T070PdtMst WHERE shohin_cd = 'NEW01'").Rows.Count)
    End Sub

    <Fact>
    Public Sub S3_DuplicateProductCode_IsRefused()
        Dim form As Form = Open("03")
        ApplyTemplate(form)
        TypeCode(form, "S001")
        Seen()

        ' The same code entered a second time is refused with E0742019006.
        TypeCode(form, "S001")

        Assert.Equal({"エラー: " & Z01I01V01.Utility.MessageManger.GetMessage("E0742019006")}, Seen())
    End Sub

    <Fact>
    Public Sub S3_DeliveryGroup_ClosesTheRecipientAndWarnsThatFreightCannotBeComputed()
        Dim form As Form = Open("03")
        ApplyTemplate(form)

        ChooseInDialog(Of SubNameSelForm)("code", "G001")
        Click(form, "btnTodoke_group_cd")

        Assert.Equal("G001", Text(form, "txtTodoke_group_cd"))
        Assert.Equal("テスト届け先グループ", Text(form, "lblTodoke_group_nm"))
        ' Choosing a group disables the recipient fields.
        Assert.False(Find(Of Control)(form, "txtTodoke_kokyaku_zip").Enabled)
        Assert.Contains("確認: お届け先グループコード入力時は運賃計算できません。", Seen())
    End Sub

#End Region

#Region "address helpers, auto-fill, arrival date"

    <Fact>
    Public Sub ZipToAddressAndAddressToZip()
        Dim form As Form = Open("01")
        ApplyTemplate(form)

        Type(form, "txtTodoke_kokyaku_zip", "1000005")
        ' Recipient(form) limits the search to the recipient panel, because the requester panel
        ' has buttons with the same names.
        Click(Recipient(form), "btnZipToAdr")
        ' The address can be split across two fields, so their concatenation is compared.
        Assert.Equal("東京都千代田区丸の内", Text(form, "txtTodoke_kokyaku_adr1") & Text(form, "txtTodoke_kokyaku_adr2"))

        Type(form, "txtTodoke_kokyaku_zip", "")
        Type(form, "txtTodoke_kokyaku_adr1", "大阪府大阪市北区梅田")
        Type(form, "txtTodoke_kokyaku_adr2", "")
        Click(Recipient(form), "btnAdrToZip")
        ' The zip found from the address comes back with its hyphen.
        Assert.Equal("530-0001", Text(form, "txtTodoke_kokyaku_zip"))

        ' no zip: a notice
        Type(form, "txtTodoke_kokyaku_zip", "")
        Seen()
        Click(Recipient(form), "btnZipToAdr")
        ' With an empty zip the screen shows I0742010206 under an error caption.
        Assert.Equal({"エラー: " & Z01I01V01.Utility.MessageManger.GetMessage("I0742010206")}, Seen())
    End Sub

    <Fact>
    Public Sub AddressChoiceHistoryNotesHoldAtPostOfficeAndDates()
        Dim form As Form = Open("01")
        ApplyTemplate(form)

        Type(form, "txtTodoke_kokyaku_adr1", "東京都渋谷区渋谷")
        ChooseInDialog(Of SubJyusyoForm)("LclAdrNme", "渋谷")
        Click(form, "btnTodoke_kokyaku_adr")
        Assert.Equal("150-0002", Text(form, "txtTodoke_kokyaku_zip"))
        Assert.Equal("東京都渋谷区", Text(form, "txtTodoke_kokyaku_adr1"))

        ChooseInDialog(Of SubTodokesakiForm)("todoke_kokyaku1_nm", "札幌商会")
        Click(form, "btnRireki")
        Assert.Equal("札幌商会", Text(form, "txtTodoke_kokyaku1_nm"))
        Assert.Equal("060-0001", Text(form, "txtTodoke_kokyaku_zip"))

        ChooseInDialog(Of SubAtcMstForm)("kiji_cd", "K03")
        Click(form, "btnKiji1_nm")
        Assert.Equal("天地無用", Text(form, "txtKiji1_nm"))

        Find(Of CheckBox)(form, "chkTodoke_kyokudome_kbn").Checked = True
        Type(form, "txtTodoke_kyokudome_zip", "梅田テスト")
        Click(form, "btnSearch")                               ' one office matches: taken without a list
        Assert.Equal("梅田テスト郵便局", Text(form, "txtTodoke_kyokudome_zip"))
        ' lblShiwake_no_barcode shows the office's number with hyphens.
        Assert.Equal("53-00-01", Text(form, "lblShiwake_no_barcode"))

        m_Answer = Function(dialog As Form) As DialogResult
                       ' In the date dialog, btnNext moves to the next month. Then the visible day
                       ' button labelled "10" is clicked, and only visible day buttons are
                       ' considered.
                       If Not TypeOf dialog Is SubDateForm Then Return AnswerAll(dialog)
                       Click(dialog, "btnNext")
                       dialog.Controls.OfType(Of Button)().First(Function(b) b.Name.StartsWith("btnDay") AndAlso b.Visible AndAlso b.Text = "10").PerformClick()
                       Return dialog.DialogResult
                   End Function
        Click(form, "btnHaitatsushitei_ymd")
        Dim nextMonth As Date = Date.Today.AddMonths(1)
        ' The expected date is the 10th of the month after today's, so a run on any day of one
        ' month expects the 10th of the next.
        Assert.Equal(New Date(nextMonth.Year, nextMonth.Month, 10).ToString("yyyy/MM/dd"), Text(form, "txtHaitatsushitei_ymd"))
    End Sub

    <Theory>
    <InlineData("01")>
    <InlineData("03")>
    Public Sub LeavingTheZip_FillsTheAddress_AndTheArrivalEstimate(ByVal screen As String)
        Dim form As Form = Open(screen)
        ApplyTemplate(form)

        Type(form, "txtTodoke_kokyaku_zip", "5300001")
        Leave(form, "txtTodoke_kokyaku_zip")

        ' All three address fields are concatenated, because the screen decides how the address is
        ' split between them.
        Assert.Equal("大阪府大阪市北区梅田", Text(form, "txtTodoke_kokyaku_adr1") & Text(form, "txtTodoke_kokyaku_adr2") & Text(form, "txtTodoke_kokyaku_adr3"))
        ' from Tokyo to Osaka, one day, in the afternoon
        Assert.Equal(Date.Today.AddDays(1).ToString("yyyy/MM/dd") & " 午後", Text(form, "LabelEx2"))
    End Sub

    <Theory>
    <InlineData("01")>
    <InlineData("03")>
    Public Sub LeavingThePhone_FillsTheCustomerWithThatNumber_OrTheTelephoneBooksEntry(ByVal screen As String)
        Dim form As Form = Open(screen)
        ApplyTemplate(form)

        Type(form, "txtTodoke_kokyaku_tel", "06-3333-4444")
        ' A seed customer has this number, so its name and zip fill the recipient.
        Leave(form, "txtTodoke_kokyaku_tel")

        Assert.Equal("山田　太郎", Text(form, "txtTodoke_kokyaku1_nm"))
        Assert.Equal("530-0001", Text(form, "txtTodoke_kokyaku_zip"))

        ' a number no customer has is looked up in the telephone book
        Type(form, "txtTodoke_kokyaku_tel", "03-0000-0001")
        Leave(form, "txtTodoke_kokyaku_tel")
        Assert.Equal("千代田テスト商事株式会社", Text(form, "txtTodoke_kokyaku1_nm"))
        Assert.Equal("100-0001", Text(form, "txtTodoke_kokyaku_zip"))
    End Sub

    <Theory>
    <InlineData("01")>
    <InlineData("03")>
    Public Sub UnknownKeyCode_OffersTheCustomerRegistration(ByVal screen As String)
        Dim form As Form = Open(screen)
        ApplyTemplate(form)
        TypeShipment(form)
        Dim offered As New List(Of String)
        m_Answer = Function(dialog As Form) As DialogResult
                       ' The customer registration dialog opens with the typed key code and the
                       ' recipient name already on the screen. btnRegist saves it to T070CliMst.
                       If TypeOf dialog Is M11P01V01.Frm420107M11P01V01 Then
                           offered.Add(Text(dialog, "txtKokyaku_key_cd") & "/" & Text(dialog, "txtKokyaku1_nm"))
                           Click(dialog, "btnRegist")
                           Return dialog.DialogResult
                       End If
                       Return AnswerAll(dialog)
                   End Function

        Type(form, "txtTodoke_kokyaku_key_cd", "NEWC1")
        Leave(form, "txtTodoke_kokyaku_key_cd")

        Assert.Contains("情報: " & Z01I01V01.Utility.MessageManger.GetMessage("I0742010009", "お届け先"), Seen())
        Assert.Equal({"NEWC1/郵便　太郎"}, offered)
        Dim saved As DataRow = Assert.Single(Rows("SELECT kokyaku1_nm, kokyaku_zip FROM T070CliMst WHERE kokyaku_key_cd = 'NEWC1'").Rows.Cast(Of DataRow)())
        Assert.Equal("郵便　太郎", Value(saved, "kokyaku1_nm"))
        ' The key code stays on the screen after the registration.
        Assert.Equal("NEWC1", Text(form, "txtTodoke_kokyaku_key_cd"))
    End Sub

    <Theory>
    <InlineData("01")>
    <InlineData("03")>
    Public Sub DeliveryDateBeforeTheShipDate_IsRefused(ByVal screen As String)
        Dim form As Form = Open(screen)
        ApplyTemplate(form)
        TypeShipment(form)
        Seen()

        ' A delivery date one day before today, which is the ship date the template set.
        Type(form, "txtHaitatsushitei_ymd", Date.Today.AddDays(-1).ToString("yyyy/MM/dd"))
        Leave(form, "txtHaitatsushitei_ymd")

        ' (answered by a timer, the message can come up twice where the keyboard brings it once)
        Assert.Equal({"エラー: " & Z01I01V01.Utility.MessageManger.GetMessage("E0742019205", "配達希望日", "発送予定日")}, Seen().Distinct())
        ' The focus goes back to the date field.
        Assert.True(Find(Of Control)(form, "txtHaitatsushitei_ymd").Focused)
    End Sub

#End Region

#Region "option rules, COD checks"

    <Theory>
    <InlineData("01")>
    <InlineData("03")>
    Public Sub CashOnDelivery_OpensTheCodAmountsAndOffersTheCodLabel(ByVal screen As String)
        Dim form As Form = Open(screen)
        ApplyTemplate(form)
        Assert.False(Find(Of Control)(form, "txtDaibiki_shinadai_kingaku").Enabled)

        Check(form, "rdoDaibiki_sbt")
        Pump()

        Assert.True(Find(Of Control)(form, "txtDaibiki_shinadai_kingaku").Enabled)
        ' Choosing cash on delivery also switches the print type to 103.
        Assert.Equal("103", DBHelper.GetString(Find(Of ComboBox)(form, "cmbPrint_no").SelectedValue).Trim)
    End Sub

    Private Shared Function Sizes(ByVal form As Form) As Integer
        Dim combo As ComboBox = Find(Of ComboBox)(form, "cmbSize_kbn")
        ' Blank items are not counted, so the result is the number of sizes on offer.
        Return combo.Items.Cast(Of Object)().Count(Function(i) combo.GetItemText(i) <> "")
    End Function

    <Theory>
    <InlineData("01")>
    <InlineData("03")>
    Public Sub Chilled_NarrowsTheSizes(ByVal screen As String)
        Dim form As Form = Open(screen)
        ApplyTemplate(form)
        ' Seven sizes normally, and four once rdoHorei_sbt1 is checked.
        Assert.Equal(7, Sizes(form))

        Check(form, "rdoHorei_sbt1")
        Pump()

        Assert.Equal(4, Sizes(form))
    End Sub

    <Fact>
    Public Sub S3_Airport_ClearsTheDeliveryGroupAndTheCounterFillsTheRecipient()
        Dim form As Form = Open("03")
        ApplyTemplate(form)
        Type(form, "txtTodoke_group_cd", "G001")
        Leave(form, "txtTodoke_group_cd")
        Seen()

        ' Choosing airport use clears the delivery group, with message I0742010209.
        Check(form, "rdoKukoriyo_kbn1")
        Pump()
        Assert.Contains("情報: " & Z01I01V01.Utility.MessageManger.GetMessage("I0742010209"), Seen())
        Assert.Equal("", Text(form, "txtTodoke_group_cd"))

        Dim counters As ComboBox = Find(Of ComboBox)(form, "cmbKuko_delvrydaynumutlmapIds")
        counters.SelectedIndex = counters.Items.Count - 1          ' 羽田空港　第２ターミナル
        Pump()
        Assert.Equal("144-0041", Text(form, "txtTodoke_kokyaku_zip"))
        Assert.StartsWith("東京都大田区羽田空港", Text(form, "txtTodoke_kokyaku_adr1"))
        Assert.Equal("104", DBHelper.GetString(Find(Of ComboBox)(form, "cmbPrint_no").SelectedValue).Trim)   ' the airport label
    End Sub

    ''' <summary>
    ''' Zero brings E0742019207, and 300001, one above the limit, brings E0742019054. Both messages
    ''' take the field name as their parameter.
    ''' </summary>
    <Theory>
    <InlineData("0", "E0742019207")>
    <InlineData("300001", "E0742019054")>
    Public Sub CodAmount_ZeroAndAboveTheLimit_AreRefused(ByVal amount As String, ByVal messageId As String)
        Dim form As Form = Open("01")
        ApplyTemplate(form)
        Check(form, "rdoDaibiki_sbt")
        Type(form, "txtDaibiki_shinadai_kingaku", amount)
        Seen()

        Leave(form, "txtDaibiki_shinadai_kingaku")

        ' the limit for one parcel is 300,000 (settings list 56)
        Assert.Equal({"エラー: " & Z01I01V01.Utility.MessageManger.GetMessage(messageId, "代金引換金額")}, Seen())
    End Sub

#End Region

End Class
