Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient
Imports jp.pelrora.LabelPrintClient.H02P01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

''' <summary>
''' The ship-destination screens S5 (Yu-Pack, Frm420107H02P01V01_5), S6 (mail, _6) and the R-PS linkage screen S7 (_7):
''' what is theirs beyond the shared ServiceBase paths — the origin / destination member combos
''' from T070MemberHndlngPlcLnkageDic and the saki_* ids they store, S6's input kind "6", S7's pickup panel and
''' branch-linkage display. Each screen is created as MainForm creates it, shown, and driven through its controls
''' (found by name) and buttons; the dialogs it opens are answered by ModalDialogs.
''' Runs against the project's database, rebuilt from its schema and seed for each test, under a display (xvfb-run).
''' </summary>
<Collection("WinForms")>
Public Class DestScreenTests
    Implements IDisposable

    ''' <summary>
    ''' Every form Open creates is kept here so Dispose can dispose of the ones a test left open.
    ''' Forms already disposed, such as ones the test closed, are skipped.
    ''' </summary>
    Private ReadOnly m_Forms As New List(Of Form)

    Public Sub New()
        ' xUnit builds a new instance for each test, so the database is rebuilt from its schema
        ' and seed before every test.
        TestDb.Reset()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each form As Form In m_Forms
            If Not form.IsDisposed Then form.Dispose()
        Next
    End Sub

#Region "helpers"

    ''' <summary>The control of that name (a path of names, each searched inside the one before).</summary>
    Private Shared Function Find(Of T As Control)(ByVal root As Control, ByVal ParamArray path() As String) As T
        ' Each name is searched recursively inside the control found for the previous name, and
        ' the first match wins. A name with no match throws ArgumentException, and DirectCast
        ' throws if the last control is not a T.
        Dim ctrl As Control = root
        For Each name As String In path
            Dim found() As Control = ctrl.Controls.Find(name, True)
            If found.Length = 0 Then Throw New ArgumentException("no control " & name)
            ctrl = found(0)
        Next
        Return DirectCast(ctrl, T)
    End Function

    ''' <summary>
    ''' The values are bound as p0, p1 and so on, as strings, and the results are filled into a new
    ''' DataTable.
    ''' </summary>
    Private Shared Function Rows(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        Dim dt As New DataTable
        Using query As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery(sql)
            For i As Integer = 0 To values.Length - 1
                query.SetString("p" & i, CStr(values(i)))
            Next
            query.Fill(dt)
        End Using
        Return dt
    End Function

    Private Shared Sub Execute(ByVal sql As String, ByVal ParamArray values() As Object)
        Using query As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery(sql)
            For i As Integer = 0 To values.Length - 1
                query.SetString("p" & i, CStr(values(i)))
            Next
            query.ExecuteNoQuery()
        End Using
    End Sub

    ''' <summary>Creates the screen as MainForm.ShowForm does and shows it (Initialize / InitializeForm run on Load).</summary>
    Private Function Open(ByVal screen As Integer, Optional ByVal mode As Integer = 1, Optional ByVal page As Integer = 0) As BaseEntryForm
        ' Screens 5 and 6 map to their own forms, and any other number opens screen 7. The tests
        ' pass mode 2 for edit mode; page is the starting page index into the queued records.
        Dim form As BaseEntryForm
        Select Case screen
            Case 5 : form = New Frm420107H02P01V01_5(mode, page, Nothing)
            Case 6 : form = New Frm420107H02P01V01_6(mode, page, Nothing)
            Case Else : form = New Frm420107H02P01V01_7(mode, page, Nothing)
        End Select
        m_Forms.Add(form)
        ' Show followed by one DoEvents lets Load run before the test touches the controls.
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>Leaves the control as the Enter key does, so its CheckItem runs.</summary>
    Private Shared Sub LeaveField(ByVal form As Form, ByVal ctrl As Control)
        ' Activate and Select put the focus on the control. SelectNextControl then moves forward
        ' (tab stops only, nested, wrapping), which makes the control lose the focus so its check
        ' runs. DoEvents drains the events and dialogs this causes.
        form.Activate()
        ctrl.Select()
        form.SelectNextControl(ctrl, True, True, True, True)
        Application.DoEvents()
    End Sub

    Private Shared Sub Click(ByVal form As Control, ByVal ParamArray path() As String)
        Find(Of Button)(form, path).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The requester panel has a different name on each screen, while the recipient panel
    ''' Ucl420107H02P01V01_Value_041 is the same on all three.
    ''' </summary>
    Private Shared Function RequesterPanel(ByVal screen As Integer) As String
        Select Case screen
            Case 5 : Return "Ucl420107H02P01V01_Value_051"
            Case 6 : Return "Ucl420107H02P01V01_Value_05_031"
            Case Else : Return "Ucl420107H02P01V01_Value_05_021"
        End Select
    End Function

    Private Shared Function Recipient(ByVal form As Form, ByVal name As String) As Control
        Return Find(Of Control)(form, "Ucl420107H02P01V01_Value_041", name)
    End Function

    ''' <summary>Types a product line into the input row of the product grid (V17).</summary>
    Private Shared Sub AddProduct(ByVal form As Form, ByVal name As String, ByVal quantity As Integer)
        Dim grid As DataGridView = Find(Of DataGridView)(form, "frgGrid")
        ' The last grid row is the input row. Only the cell values are set, and no edit is begun
        ' or ended.
        Dim row As DataGridViewRow = grid.Rows(grid.Rows.Count - 1)
        row.Cells("shohin_nm").Value = name
        row.Cells("shohin_suryo").Value = quantity
    End Sub

    ''' <summary>Opens the screen (or takes the one given), picks its template and fills in what a register needs.</summary>
    Private Function OpenFilled(ByVal screen As Integer, Optional ByVal form As BaseEntryForm = Nothing) As BaseEntryForm
        If form Is Nothing Then form = Open(screen)
        ' Leaving cmbTemplate applies the selected template and opens the entry fields, as
        ' PickTemplate_MovesToTheEntryGroup checks. The fields are filled only after that step.
        LeaveField(form, Find(Of Control)(form, "cmbTemplate"))
        Recipient(form, "txtTodoke_kokyaku_zip").Text = "1000001"
        Recipient(form, "txtTodoke_kokyaku_adr1").Text = "東京都千代田区千代田"
        Recipient(form, "txtTodoke_kokyaku1_nm").Text = "郵便 太郎"
        Recipient(form, "txtTodoke_kokyaku_tel").Text = "0312345678"
        Dim goirai As Control = Find(Of Control)(form, RequesterPanel(screen))
        Find(Of Control)(goirai, "txtGoirai_kokyaku_zip").Text = "1500002"
        Find(Of Control)(goirai, "txtGoirai_kokyaku_adr1").Text = "東京都渋谷区渋谷"
        Find(Of Control)(goirai, "txtGoirai_kokyaku1_nm").Text = "試験商店"
        Find(Of Control)(goirai, "txtGoirai_kokyaku_tel").Text = "0355556666"
        ' Each screen needs its own extras. Screen 6 needs a destination member, and is refused
        ' without one (see Register_Screen6_WithoutADestinationMember_IsRefused). Screen 7 needs a
        ' product, a customer number, a pickup partner and a ship date. Screen 5 needs a product.
        Select Case screen
            Case 6
                Find(Of ComboBox)(form, "cmbSaki_com_member_id").SelectedIndex = 0
            Case 7
                AddProduct(form, "テスト商品Ａ", 1)
                Find(Of Control)(form, "txtOkyakusama_kanri_no").Text = "K0001"
                Find(Of ComboBox)(form, "cmbLin_shop_cop_cd").SelectedIndex = 0
                ' The pickup date is tomorrow in yyyy/MM/dd.
                ' ArrivalEstimate_Screen7_DeliveryDateBeforeTheShipDate_IsRefused sets the
                ' delivery date to yesterday, before this date.
                Find(Of Control)(form, "Ucl420107H02P01V01_Value_121", "txtSyuka_ymd").Text = DateTime.Today.AddDays(1).ToString("yyyy/MM/dd")
            Case Else
                AddProduct(form, "テスト商品Ａ", 1)
        End Select
        Return form
    End Function

    ''' <summary>The records the screens registered (head parts 1–3 joined), oldest first.</summary>
    Private Shared Function Registered() As DataTable
        ' The three head tables are joined on kanri_no, and the WHERE keeps input kinds 5, 6 and 7
        ' only. Rows come back ordered by kanri_no.
        Return Rows("SELECT h1.kanri_no, h1.todoke_kokyaku1_nm, h2.saki_com_member_id, h2.saki_com_pc_id, h2.saki_login_user_id, " &
                    "h3.input_kbn, h1.print_no, h1.okyakusama_kanri_no, h2.syuka_kokyaku1_nm " &
                    "FROM T070DpcPlnTrxHer_1 h1 JOIN T070DpcPlnTrxHer_2 h2 ON h2.kanri_no = h1.kanri_no " &
                    "JOIN T070DpcPlnTrxHer_3 h3 ON h3.kanri_no = h1.kanri_no WHERE h3.input_kbn IN ('5', '6', '7') ORDER BY h1.kanri_no")
    End Function

    ''' <summary>Hands records to the screens for edit mode, as a caller does (T070WrkTblFwdDat, process 420107H02P01V01).</summary>
    Private Shared Sub Queue(ByVal ParamArray kanri_nos() As String)
        ' sort_seq is each id's index in the argument order, and value01 is the kanri_no. The rows
        ' are stored under Frm420107H02P01V01_1.FORM_ID, and a screen opened in mode 2 reads them
        ' from there.
        Dim table As New DataTable
        table.Columns.Add("sort_seq")
        table.Columns.Add("value01")
        For i As Integer = 0 To kanri_nos.Length - 1
            table.Rows.Add(i, kanri_nos(i))
        Next
        T070WrkTblFwdDat.UpdateT070WrkTblFwdDat(table, Frm420107H02P01V01_1.FORM_ID)
    End Sub

    ''' <summary>Registers one record on the screen (answering every dialog with OK); returns its kanri_no.</summary>
    Private Function RegisterOne(ByVal screen As Integer) As String
        ' The new id is found by difference: the ids listed before the register are remembered,
        ' and Single then picks the one id not among them. It throws unless exactly one new record
        ' appeared.
        Dim before As List(Of String) = Registered().Rows.Cast(Of DataRow).Select(Function(r) CStr(r("kanri_no"))).ToList()
        Using dialogs As New ModalDialogs(Function(f As Form) DialogResult.OK)
            Dim form As BaseEntryForm = OpenFilled(screen)
            Click(form, "btnSubmit")
            ' The form is closed inside the Using, so any dialog raised while it closes is
            ' answered as well.
            form.Close()
        End Using
        Return Registered().Rows.Cast(Of DataRow).Select(Function(r) CStr(r("kanri_no"))).Single(Function(k) Not before.Contains(k))
    End Function

    ''' <summary>A second destination member ('001' / 'usr', listed before the seed's '002' / 'usr2').</summary>
    Private Shared Sub AddDestinationMember()
        ' Each existing linkage row is copied with destination ids '001' / 'usr' and its own
        ' names, which doubles the destination choices. Edit_KeepsTheRecordsDestinationMember
        ' expects the copy to be listed first, so index 1 there is the seed's 002 member.
        Execute("INSERT INTO T070MemberHndlngPlcLnkageDic (com_member_id, com_pc_id, login_user_id, syu_com_member_id, syu_com_pc_id, " &
                "syu_login_user_id, apl_stt_ymd, apl_tmt_ymd, del_kbn, syu_com_member_nm, syu_com_pc_nm, syu_login_user_nm, syu_entry_nm, " &
                "moto_com_member_nm, moto_com_pc_nm, moto_login_user_nm, PytClnHndlngPlcDiv) " &
                "SELECT com_member_id, com_pc_id, login_user_id, '001', syu_com_pc_id, 'usr', apl_stt_ymd, apl_tmt_ymd, del_kbn, " &
                "'試験会員', syu_com_pc_nm, 'ユーザー', '自社', moto_com_member_nm, moto_com_pc_nm, moto_login_user_nm, PytClnHndlngPlcDiv " &
                "FROM T070MemberHndlngPlcLnkageDic")
    End Sub

    ''' <summary>In a list dialog (SubListBaseForm): selects the row whose column holds the value and presses OK.</summary>
    Private Shared Function Choose(ByVal dialog As Form, ByVal column As String, ByVal value As String) As DialogResult
        Dim grid As DataGridView = Find(Of DataGridView)(dialog, "grdList")
        ' First selects the first row whose trimmed cell equals value, and throws if there is
        ' none. The row is chosen by setting CurrentCell, then OK is pressed, and the dialog's
        ' result is returned so ModalDialogs can hand it back.
        grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) DBHelper.GetString(r.Cells(column).Value).Trim = value).Cells(0)
        Find(Of Button)(dialog, "btnOK").PerformClick()
        Return dialog.DialogResult
    End Function

    ''' <summary>The values of one column of a list dialog, top to bottom.</summary>
    Private Shared Function Listed(ByVal dialog As Form, ByVal column As String) As List(Of String)
        Return Find(Of DataGridView)(dialog, "grdList").Rows.Cast(Of DataGridViewRow)().Select(Function(r) DBHelper.GetString(r.Cells(column).Value).Trim).ToList()
    End Function

    ''' <summary>Types into a cell of the product grid as a user does (edit, then end the edit: CheckGridItem runs).</summary>
    Private Shared Sub TypeCell(ByVal form As Form, ByVal row As Integer, ByVal column As String, ByVal text As String)
        ' The grid is given the focus and a current cell before BeginEdit. NotifyCurrentCellDirty
        ' marks the edit as changed so EndEdit commits the text and the grid's cell check runs.
        ' DoEvents then lets any dialog that opens be answered.
        Dim grid As DataGridView = Find(Of DataGridView)(form, "frgGrid")
        form.Activate()
        grid.Select()
        grid.CurrentCell = grid.Rows(row).Cells(column)
        grid.BeginEdit(True)
        grid.EditingControl.Text = text
        grid.NotifyCurrentCellDirty(True)
        grid.EndEdit()
        Application.DoEvents()
    End Sub

    ''' <summary>Clicks the "..." button at the right end of a product grid cell.</summary>
    Private Shared Sub ClickCellButton(ByVal form As Form, ByVal row As Integer, ByVal column As String)
        Dim grid As DataGridView = Find(Of DataGridView)(form, "frgGrid")
        Dim col As DataGridViewColumn = grid.Columns(column)
        ' The click point is 5 px in from the cell's right edge, where the button is drawn.
        ' OnCellMouseClick is protected, so it is called through reflection with the built event
        ' args.
        Dim click As New MouseEventArgs(MouseButtons.Left, 1, col.Width - 5, 5, 0)
        Dim args As New DataGridViewCellMouseEventArgs(col.Index, row, col.Width - 5, 5, click)
        GetType(DataGridView).GetMethod("OnCellMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(grid, New Object() {args})
        Application.DoEvents()
    End Sub

#End Region

#Region "open, template, default template"

    ''' <summary>
    ''' The origin combo lists the single seeded member, and so does the destination combo. The
    ''' destination's VALUE_MEMBER joins the three ids, still padded to 8, 4 and 30 characters, with
    ''' commas. Register stays disabled until a template is applied.
    ''' </summary>
    <Theory>
    <InlineData(5)>
    <InlineData(6)>
    Public Sub Open_ListsTheOriginAndDestinationMembers(ByVal screen As Integer)
        Dim form As BaseEntryForm = Open(screen)

        Dim moto As ComboBox = Find(Of ComboBox)(form, "cmbMoto_commember_id")
        Assert.Equal("試験会員 試験PC ユーザー", moto.GetItemText(Assert.Single(moto.Items)))
        Dim saki As ComboBox = Find(Of ComboBox)(form, "cmbSaki_com_member_id")
        Assert.Equal("テスト出荷先会員 PC1 ユーザー2", saki.GetItemText(Assert.Single(saki.Items)))
        ' This padding is the same one the stored saki_* ids keep in the register tests below.
        Assert.Equal("002     ,001 ," & "usr2".PadRight(30), DBHelper.GetString(DirectCast(saki.Items(0), DataRowView)("VALUE_MEMBER")))
        Dim template As ComboBox = Find(Of ComboBox)(form, "cmbTemplate")
        Assert.Equal(If(screen = 5, "出荷先発行ゆうパック標準", "出荷先発行郵便標準"), template.Text)
        Assert.False(Find(Of Button)(form, "btnSubmit").Enabled)
    End Sub

    ''' <summary>
    ''' After screen 7's template is applied, two panels are hidden, the print type is locked and a
    ''' free-text label is renamed. The pickup-partner combo lists the seeded center.
    ''' </summary>
    <Fact>
    Public Sub Open_Screen7_TemplateAppliesTheBranchLinkageDisplay()
        Dim form As BaseEntryForm = Open(7)
        LeaveField(form, Find(Of Control)(form, "cmbTemplate"))

        Assert.False(Find(Of Control)(form, "Ucl420107H02P01V01_Value_131").Visible)
        Assert.False(Find(Of Control)(form, "Ucl420107H02P01V01_Value_141").Visible)
        Assert.False(Find(Of ComboBox)(form, "cmbPrint_no").Enabled)
        Assert.Equal("記事名３", Find(Of Control)(form, "lblFree_biko01").Text)
        Assert.Equal("テスト物流センター", Find(Of ComboBox)(form, "cmbLin_shop_cop_cd").GetItemText(Find(Of ComboBox)(form, "cmbLin_shop_cop_cd").Items(0)))
    End Sub

    ''' <summary>
    ''' Applying the template enables Register and locks the template combo. It also defaults the
    ''' ship date to today and the print type to 101.
    ''' </summary>
    <Fact>
    Public Sub PickTemplate_MovesToTheEntryGroup()
        Dim form As BaseEntryForm = Open(5)
        LeaveField(form, Find(Of Control)(form, "cmbTemplate"))

        Assert.True(Find(Of Button)(form, "btnSubmit").Enabled)
        Assert.False(Find(Of ComboBox)(form, "cmbTemplate").Enabled)
        Assert.Equal(DateTime.Today.ToString("yyyy/MM/dd"), Find(Of Control)(form, "txtHaisoyoteidd_ymd").Text)
        Assert.Equal("101", DBHelper.GetString(Find(Of ComboBox)(form, "cmbPrint_no").SelectedValue))
    End Sub

    ''' <summary>
    ''' With nothing selected, leaving the combo shows exactly one message naming the template
    ''' field, and Register stays disabled.
    ''' </summary>
    <Fact>
    Public Sub PickTemplate_NoneChosen_AsksForOne()
        Dim form As BaseEntryForm = Open(6)
        Find(Of ComboBox)(form, "cmbTemplate").SelectedIndex = -1
        Using dialogs As New ModalDialogs(DialogResult.OK)
            LeaveField(form, Find(Of Control)(form, "cmbTemplate"))
            Assert.Contains("テンプレート名称", Assert.Single(dialogs.Seen))
        End Using
        Assert.False(Find(Of Button)(form, "btnSubmit").Enabled)
    End Sub

    ''' <summary>
    ''' BtnTplSet stores one row for entry_type '05' with default_template_kbn '1'. A fresh screen 5
    ''' then opens with that template already applied, which is why Register is enabled at once.
    ''' BtnTplClr deletes every '05' row and returns the screen to the template choice.
    ''' </summary>
    <Fact>
    Public Sub DefaultTemplate_SetOpensWithIt_ClearRemovesIt()
        Dim form As BaseEntryForm = Open(5)
        Using dialogs As New ModalDialogs(DialogResult.OK)
            Click(form, "BtnTplSet")
        End Using
        Assert.Equal(1, Rows("SELECT * FROM T070DTplCnf WHERE entry_type = '05' AND default_template_kbn = '1'").Rows.Count)
        form.Close()

        Dim again As BaseEntryForm = Open(5)
        Assert.True(Find(Of Button)(again, "btnSubmit").Enabled)
        Assert.True(Find(Of Button)(again, "BtnTplClr").Enabled)
        Click(again, "BtnTplClr")
        Assert.Equal(0, Rows("SELECT * FROM T070DTplCnf WHERE entry_type = '05'").Rows.Count)
        Assert.False(Find(Of Button)(again, "btnSubmit").Enabled)
        Assert.True(Find(Of Button)(again, "BtnTplSet").Enabled)
    End Sub

#End Region

#Region "register, edit"

    ''' <summary>
    ''' ModalDialogs is given two OK answers, and the register's messages must include I0742010013.
    ''' The record stores the seeded destination ids as padded, input kind 5 and print type 101,
    ''' with its product line and one row queued for process 420107H02P01V01_prt.
    ''' </summary>
    <Fact>
    Public Sub Register_Screen5_StoresTheDestinationIdsAndQueuesTheLabel()
        Dim form As BaseEntryForm = OpenFilled(5)
        Using dialogs As New ModalDialogs(DialogResult.OK, DialogResult.OK)
            Click(form, "btnSubmit")
            Assert.Contains("I0742010013", String.Join("|", dialogs.Seen.Select(Function(s) MessageCode(s))))
        End Using

        Dim record As DataRow = Registered().Rows.Cast(Of DataRow).Single()
        Assert.Equal(New Object() {"002     ", "001 ", "usr2".PadRight(30), "5", "101"},
                     {record("saki_com_member_id"), record("saki_com_pc_id"), record("saki_login_user_id"), record("input_kbn"), record("print_no")})
        ' The kanri_no starts with the member id padded to 8 characters followed by the PC id
        ' padded to 4.
        Assert.StartsWith("001     001 ", CStr(record("kanri_no")))
        Assert.Equal("テスト商品Ａ", Rows("SELECT shohin_nm FROM T070DpcPlnTrxBDw WHERE kanri_no = :p0", record("kanri_no")).Rows(0)(0))
        Assert.Equal(1, Rows("SELECT * FROM T070WrkTblFwdDat WHERE process_id = '420107H02P01V01_prt' AND value01 = :p0", record("kanri_no")).Rows.Count)
        ' ready for the next entry
        Assert.Equal(String.Empty, Recipient(form, "txtTodoke_kokyaku1_nm").Text)
        Assert.False(Find(Of Button)(form, "btnSubmit").Enabled)
    End Sub

    ''' <summary>
    ''' Screen 6 shows exactly one message, I0742010009, and stores input kind 6 with the seeded
    ''' destination member.
    ''' </summary>
    <Fact>
    Public Sub Register_Screen6_CommitsInputKind6()
        Dim form As BaseEntryForm = OpenFilled(6)
        Using dialogs As New ModalDialogs(DialogResult.OK)
            Click(form, "btnSubmit")
            Assert.Contains("I0742010009", MessageCode(Assert.Single(dialogs.Seen)))
        End Using

        Dim record As DataRow = Registered().Rows.Cast(Of DataRow).Single()
        Assert.Equal(New Object() {"002     ", "6", "郵便 太郎"}, {record("saki_com_member_id"), record("input_kbn"), record("todoke_kokyaku1_nm")})
    End Sub

    <Fact>
    Public Sub Register_Screen7_StoresThePickupAndTheCustomerNumber()
        Dim form As BaseEntryForm = OpenFilled(7)
        Using dialogs As New ModalDialogs(DialogResult.OK, DialogResult.OK)
            Click(form, "btnSubmit")
            ' Screen 7 shows two messages, in this order. The record keeps the customer number,
            ' and the pickup name comes from the chosen partner.
            Assert.Equal({"I0742010009", "I0742010013"}, dialogs.Seen.Select(Function(s) MessageCode(s)).ToArray())
        End Using

        Dim record As DataRow = Registered().Rows.Cast(Of DataRow).Single()
        Assert.Equal(New Object() {"7", "K0001", "テスト物流センター"}, {record("input_kbn"), record("okyakusama_kanri_no"), record("syuka_kokyaku1_nm")})
    End Sub

    ''' <summary>
    ''' A count of 2 is expected to give two records with branch numbers 1 and 2. Both share the
    ''' collection number prefix, and two rows are queued under process 420107H02P01V01.
    ''' </summary>
    <Fact>
    Public Sub Register_Screen5_TwoParcels_OneRecordEachUnderTheRemoteShipmentNumber()
        Dim form As BaseEntryForm = OpenFilled(5)
        Find(Of Control)(form, "txtYuso_kosu").Text = "2"
        Using dialogs As New ModalDialogs(Function(f As Form) DialogResult.OK)
            Click(form, "btnSubmit")
        End Using

        Dim parcels As DataTable = Rows("SELECT h2.yuso_kosu_eda_no, h2.yuso_kosu_syuyaku_no FROM T070DpcPlnTrxHer_2 h2 " &
                                        "JOIN T070DpcPlnTrxHer_3 h3 ON h3.kanri_no = h2.kanri_no WHERE h3.input_kbn = '5' ORDER BY h2.yuso_kosu_eda_no")
        Assert.Equal({"1", "2"}, parcels.Rows.Cast(Of DataRow).Select(Function(r) DBHelper.GetString(r(0)).Trim).ToArray())
        Assert.All(parcels.Rows.Cast(Of DataRow), Sub(r) Assert.StartsWith("001     001     ", DBHelper.GetString(r(1))))
        Assert.Equal(2, Rows("SELECT * FROM T070WrkTblFwdDat WHERE process_id = '420107H02P01V01'").Rows.Count)
    End Sub

    ''' <summary>
    ''' With no destination member selected, the register shows one message naming that field and
    ''' stores nothing.
    ''' </summary>
    <Fact>
    Public Sub Register_Screen6_WithoutADestinationMember_IsRefused()
        Dim form As BaseEntryForm = OpenFilled(6)
        Find(Of ComboBox)(form, "cmbSaki_com_member_id").SelectedIndex = -1
        Using dialogs As New ModalDialogs(DialogResult.OK)
            Click(form, "btnSubmit")
            Assert.Contains("出荷先会員／ユーザー", Assert.Single(dialogs.Seen))
        End Using
        Assert.Equal(0, Registered().Rows.Count)
    End Sub

    ''' <summary>
    ''' The record is registered with index 1, the seed's 002 member, then queued and reopened in
    ''' mode 2. The combo must show that member, and saving the edit must show I0742010010 first. It
    ''' must keep the same kanri_no and member, with only the name changed.
    ''' </summary>
    <Theory>
    <InlineData(5)>
    <InlineData(6)>
    Public Sub Edit_KeepsTheRecordsDestinationMember(ByVal screen As Integer)
        AddDestinationMember()
        Dim form As BaseEntryForm = OpenFilled(screen)
        Find(Of ComboBox)(form, "cmbSaki_com_member_id").SelectedIndex = 1
        Using dialogs As New ModalDialogs(Function(f As Form) DialogResult.OK)
            Click(form, "btnSubmit")
        End Using
        form.Close()
        Dim kanri_no As String = CStr(Registered().Rows(0)("kanri_no"))
        Queue(kanri_no)

        Dim edit As BaseEntryForm = Open(screen, 2)
        Assert.Equal("テスト出荷先会員 PC1 ユーザー2", Find(Of ComboBox)(edit, "cmbSaki_com_member_id").Text)
        Recipient(edit, "txtTodoke_kokyaku1_nm").Text = "郵便 次郎"
        Using dialogs As New ModalDialogs(Function(f As Form) DialogResult.OK)
            Click(edit, "btnSubmit")
            Assert.Contains("I0742010010", MessageCode(dialogs.Seen(0)))
        End Using

        Dim record As DataRow = Registered().Rows.Cast(Of DataRow).Single()
        Assert.Equal(New Object() {kanri_no, "郵便 次郎", "002     "}, {record("kanri_no"), record("todoke_kokyaku1_nm"), record("saki_com_member_id")})
    End Sub

#End Region

#Region "continuous, paging, clear, back"

    ''' <summary>
    ''' Continuous saves, showing the same two messages as screen 5's register, and empties the
    ''' entry. It keeps the template applied, so Register stays enabled for the next record.
    ''' </summary>
    <Fact>
    Public Sub Continuous_Screen5_SavesAndKeepsTheTemplateForTheNext()
        Dim form As BaseEntryForm = OpenFilled(5)
        Using dialogs As New ModalDialogs(DialogResult.OK, DialogResult.OK)
            Click(form, "btnContinuous")
            Assert.Equal({"I0742010009", "I0742010013"}, dialogs.Seen.Select(Function(s) MessageCode(s)).ToArray())
        End Using

        Assert.Equal(1, Registered().Rows.Count)
        Assert.Equal(String.Empty, Recipient(form, "txtTodoke_kokyaku1_nm").Text)
        Assert.True(Find(Of Button)(form, "btnSubmit").Enabled)
    End Sub

    ''' <summary>
    ''' Three records are queued: two from screen 5 and one from screen 6. The UPDATE runs after
    ''' Open, so the asserted name shows that Next reads the second record from the database when it
    ''' pages.
    ''' </summary>
    <Fact>
    Public Sub Paging_Screen5_NextShowsTheNextRecordAndHandsAMailRecordToScreen6()
        Dim first As String = RegisterOne(5)
        Dim second As String = RegisterOne(5)
        Dim mail As String = RegisterOne(6)
        Queue(first, second, mail)
        Dim form As BaseEntryForm = Open(5, 2)
        Execute("UPDATE T070DpcPlnTrxHer_1 SET todoke_kokyaku1_nm = '二件目' WHERE kanri_no = :p0", second)

        Click(form, "btnNext")
        Assert.Equal("二件目", Recipient(form, "txtTodoke_kokyaku1_nm").Text)
        Assert.True(Find(Of Button)(form, "btnPrevious").Enabled)
        ' Page 2 holds a record from screen 6, so screen 5 hides itself. It leaves EntryType,
        ' padded to "06", and NowPage 2 in RetVal for the caller.
        Click(form, "btnNext")
        Assert.False(form.Visible)
        Assert.Equal("06", form.RetVal("EntryType").ToString().PadLeft(2, "0"c))
        Assert.Equal(2, CInt(form.RetVal("NowPage")))
    End Sub

    ''' <summary>
    ''' Clear empties the entry, relocks Register and reopens the template combo with the screen's
    ''' standard template.
    ''' </summary>
    <Fact>
    Public Sub Clear_EmptiesTheEntryAndReturnsToTheTemplate()
        Dim form As BaseEntryForm = OpenFilled(7)
        Click(form, "btnClear")

        Assert.Equal(String.Empty, Recipient(form, "txtTodoke_kokyaku1_nm").Text)
        Assert.False(Find(Of Button)(form, "btnSubmit").Enabled)
        Assert.True(Find(Of ComboBox)(form, "cmbTemplate").Enabled)
        Assert.Equal("Ｒ－ＰＳ連携ゆうパック標準", Find(Of ComboBox)(form, "cmbTemplate").Text)
    End Sub

    ''' <summary>
    ''' The same form is filled again after Clear. The stored print_no must still be 101, the value
    ''' the template set before Clear.
    ''' </summary>
    <Fact>
    Public Sub Clear_Screen7_TheNextRecordKeepsThePrintType()
        Dim form As BaseEntryForm = OpenFilled(7)
        Click(form, "btnClear")
        OpenFilled(7, form)
        Using dialogs As New ModalDialogs(Function(f As Form) DialogResult.OK)
            Click(form, "btnSubmit")
        End Using

        Assert.Equal("101", DBHelper.GetString(Registered().Rows.Cast(Of DataRow).Single()("print_no")).Trim)
    End Sub

    ''' <summary>
    ''' Cancel hides the form without setting DialogResult to OK.
    ''' </summary>
    <Fact>
    Public Sub Back_ClosesTheScreenWithoutOk()
        Dim form As BaseEntryForm = Open(6)
        Click(form, "btnCancel")
        Assert.False(form.Visible)
        Assert.NotEqual(DialogResult.OK, form.DialogResult)
    End Sub

#End Region

#Region "freight, COD settings"

    ''' <summary>
    ''' Size 060 with the seeded rates is expected to give freight 810 and a special charge of 0, so
    ''' the total is 810.
    ''' </summary>
    <Fact>
    Public Sub Freight_Screen5_TheButtonShowsTheYuPackFreight()
        Dim form As BaseEntryForm = OpenFilled(5)
        Find(Of ComboBox)(form, "cmbSize_kbn").SelectedValue = "060"
        Click(form, "btnRyokinKeisan")

        Assert.Equal("810", Find(Of Control)(form, "ryokin_unchin_amt").Text)
        Assert.Equal("0", Find(Of Control)(form, "tokushu_ryokin_amt").Text)
        Assert.Equal("810", Find(Of Control)(form, "unchin_total_amt").Text)
    End Sub

    ''' <summary>
    ''' When a delivery group is set, freight calculation is refused with one message, and the total
    ''' stays "0".
    ''' </summary>
    <Fact>
    Public Sub Freight_Screen5_WithADeliveryGroup_IsRefused()
        Dim form As BaseEntryForm = OpenFilled(5)
        Find(Of ComboBox)(form, "cmbSize_kbn").SelectedValue = "060"
        Find(Of Control)(form, "txtTodoke_group_cd").Text = "G001"
        Using dialogs As New ModalDialogs(DialogResult.OK)
            Click(form, "btnRyokinKeisan")
            Assert.Contains("運賃計算できません", Assert.Single(dialogs.Seen))
        End Using
        Assert.Equal("0", Find(Of Control)(form, "unchin_total_amt").Text)
    End Sub

    ''' <summary>
    ''' Screen 6 has no freight button in this path. A weight of 120 is expected to store ryosyu_amn
    ''' 180 when the record is saved.
    ''' </summary>
    <Fact>
    Public Sub Freight_Screen6_IsCalculatedWhenSaving()
        Dim form As BaseEntryForm = OpenFilled(6)
        Find(Of Control)(form, "txtShohin_jyuryo_amn").Text = "120"
        Using dialogs As New ModalDialogs(DialogResult.OK)
            Click(form, "btnSubmit")
        End Using

        Assert.Equal(180D, CDec(Rows("SELECT ryosyu_amn FROM T070DpcPlnTrxHer_3 WHERE input_kbn = '6'").Rows(0)(0)))
    End Sub

    ''' <summary>
    ''' The COD radio has a different name on screen 6. When Sub420107H02P01V01 opens, the callback
    ''' copies three labels' texts and then cancels; every other dialog is cancelled too. All three
    ''' screens must show the same subscriber, remittance kind and tax rate.
    ''' </summary>
    <Theory>
    <InlineData(5)>
    <InlineData(6)>
    <InlineData(7)>
    Public Sub CodSettings_ShowTheSubscriberAndTheRemittance(ByVal screen As Integer)
        Dim form As BaseEntryForm = OpenFilled(screen)
        Dim shown As New List(Of String)
        Using dialogs As New ModalDialogs(Function(f As Form) As DialogResult
                                              If TypeOf f Is Sub420107H02P01V01 Then
                                                  shown.AddRange({"lblKanyusya_nm", "lblDaibiki_sokin_kbn", "lblTaxRate"}.Select(Function(n) Find(Of Control)(f, n).Text))
                                              End If
                                              Return DialogResult.Cancel
                                          End Function)
            Find(Of RadioButton)(form, If(screen = 6, "rdoDaibiki_sbt1", "rdoDaibiki_sbt")).Checked = True
            Click(form, "btnDaibiki")
        End Using
        Assert.Equal({"テスト通販", "通常払込振替口座", "10%"}, shown)
    End Sub

#End Region

#Region "customer, products, delivery group"

    <Fact>
    Public Sub CustomerLookup_Screen5_ListsTheDestinationMembersCustomers()
        ' Customer C0002 is tied to the seeded destination ids, so the lookup dialog is expected
        ' to list only that customer. Choosing it fills the recipient's name and phone.
        Execute("UPDATE T070CliMst SET saki_com_member_id = '002', saki_com_pc_id = '001', saki_login_user_id = 'usr2' WHERE kokyaku_key_cd = 'C0002'")
        Dim form As BaseEntryForm = OpenFilled(5)
        Recipient(form, "txtTodoke_kokyaku1_nm").Text = String.Empty
        Dim keys As List(Of String) = Nothing
        Using dialogs As New ModalDialogs(Function(f As Form) As DialogResult
                                              keys = Listed(f, "kokyaku_key_cd")
                                              Return Choose(f, "kokyaku_key_cd", "C0002")
                                          End Function)
            Click(form, "Ucl420107H02P01V01_Value_041", "btnTodoke_kokyaku")
        End Using

        Assert.Equal({"C0002"}, keys)
        Assert.Equal("山田　太郎", Recipient(form, "txtTodoke_kokyaku1_nm").Text)
        Assert.Equal("06-3333-4444", Recipient(form, "txtTodoke_kokyaku_tel").Text)
    End Sub

    ''' <summary>
    ''' The cell button of row 0 opens the product list, and S002 is chosen there. Grid row 1 then
    ''' holds that line. After the added line is appended and row 1 is ticked and deleted, the added
    ''' line moves up to row 1 and three grid rows remain.
    ''' </summary>
    <Fact>
    Public Sub ProductGrid_Screen5_CellButtonFillsTheLineAndDeleteRemovesTickedLines()
        Dim form As BaseEntryForm = OpenFilled(5)
        Using dialogs As New ModalDialogs(Function(f As Form) Choose(f, "shohin_cd", "S002"))
            ClickCellButton(form, 0, "shohin_cd")
        End Using
        Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = Find(Of C1.Win.C1FlexGrid.C1FlexGrid)(form, "frgGrid")
        Assert.Equal({"S002", "テスト商品Ｂ"}, {grid.Rows(1)("shohin_cd"), grid.Rows(1)("shohin_nm")})

        AddProduct(form, "おまけ", 1)
        grid.Rows(1)("Sel") = 1
        Click(form, "btnDeleteRow")
        Assert.Equal("おまけ", grid.Rows(1)("shohin_nm"))
        Assert.Equal(3, grid.Rows.Count)
    End Sub

    ''' <summary>
    ''' Typing the unknown code X999 and ending the edit shows a message mentioning the product
    ''' number, then opens Frm420107M08P01V01. The callback presses its btnRegist, which stores the
    ''' code in T070PdtMst.
    ''' </summary>
    <Fact>
    Public Sub ProductGrid_Screen7_UnknownCodeOffersTheProductRegistration()
        Dim form As BaseEntryForm = OpenFilled(7)
        Using dialogs As New ModalDialogs(Function(f As Form) As DialogResult
                                              If TypeOf f Is M08P01V01.Frm420107M08P01V01 Then
                                                  Find(Of Button)(f, "btnRegist").PerformClick()
                                                  Return f.DialogResult
                                              End If
                                              Return DialogResult.OK
                                          End Function)
            TypeCell(form, 0, "shohin_cd", "X999")
            Assert.Contains("商品番号", dialogs.Seen(0))
        End Using

        Assert.Equal(1, Rows("SELECT * FROM T070PdtMst WHERE shohin_cd = 'X999'").Rows.Count)
    End Sub

    ''' <summary>
    ''' SET01 is chosen in the set list. The set name label is filled, and grid rows 1 and 2 take
    ''' the set's products S001 and S002.
    ''' </summary>
    <Fact>
    Public Sub SetProduct_Screen7_FillsTheGridFromTheSet()
        Dim form As BaseEntryForm = OpenFilled(7)
        Using dialogs As New ModalDialogs(Function(f As Form) Choose(f, "code", "SET01"))
            Click(form, "btnSetshohin_cd")
        End Using

        Assert.Equal("テストセット", Find(Of Control)(form, "lblSetshohin_nm").Text)
        Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = Find(Of C1.Win.C1FlexGrid.C1FlexGrid)(form, "frgGrid")
        Assert.Equal({"S001", "S002"}, {grid.Rows(1)("shohin_cd"), grid.Rows(2)("shohin_cd")})
    End Sub

    ''' <summary>
    ''' G001 is chosen in SubNameSelForm, and every other dialog is answered OK. The second message
    ''' seen refuses freight calculation, and the recipient zip is disabled. The register then
    ''' stores two records, each with the 002 destination member.
    ''' </summary>
    <Fact>
    Public Sub DeliveryGroup_Screen5_RegistersOneRecordPerMemberForTheDestination()
        Dim form As BaseEntryForm = OpenFilled(5)
        Using dialogs As New ModalDialogs(Function(f As Form) If(TypeOf f Is Z01I01V01.SubNameSelForm, Choose(f, "code", "G001"), DialogResult.OK))
            Click(form, "btnTodoke_group_cd")
            Assert.Contains("運賃計算できません", dialogs.Seen(1))
        End Using
        Assert.False(Recipient(form, "txtTodoke_kokyaku_zip").Enabled)
        Using dialogs As New ModalDialogs(Function(f As Form) DialogResult.OK)
            Click(form, "btnSubmit")
        End Using

        Dim records As DataTable = Registered()
        Assert.Equal(2, records.Rows.Count)
        Assert.All(records.Rows.Cast(Of DataRow), Sub(r) Assert.Equal("002     ", r("saki_com_member_id")))
    End Sub

#End Region

#Region "address helpers, auto-fill, arrival date"

    ''' <summary>
    ''' On screen 6's requester panel, zip-to-address fills adr1 from the zip. Clearing the zip and
    ''' asking for address-to-zip then brings 1500002 back, compared with any hyphen removed.
    ''' </summary>
    <Fact>
    Public Sub AddressHelpers_Screen6Requester_ZipToAddressAndBack()
        Dim form As BaseEntryForm = Open(6)
        LeaveField(form, Find(Of Control)(form, "cmbTemplate"))
        Dim goirai As Control = Find(Of Control)(form, "Ucl420107H02P01V01_Value_05_031")
        Find(Of Control)(goirai, "txtGoirai_kokyaku_zip").Text = "1500002"
        Click(goirai, "btnZipToAdr")
        Assert.Equal("東京都渋谷区", Find(Of Control)(goirai, "txtGoirai_kokyaku_adr1").Text)

        Find(Of Control)(goirai, "txtGoirai_kokyaku_zip").Text = String.Empty
        Click(goirai, "btnAdrToZip")
        Assert.Equal("1500002", Find(Of Control)(goirai, "txtGoirai_kokyaku_zip").Text.Replace("-", ""))
    End Sub

    ''' <summary>
    ''' The date button opens one dialog, which the callback accepts with OK. The pickup date then
    ''' shows today.
    ''' </summary>
    <Fact>
    Public Sub DateHelper_Screen7_PickupDateButtonFillsThePickupDate()
        Dim form As BaseEntryForm = Open(7)
        LeaveField(form, Find(Of Control)(form, "cmbTemplate"))
        Dim syuka As Control = Find(Of Control)(form, "Ucl420107H02P01V01_Value_121")
        Using dialogs As New ModalDialogs(Function(f As Form) As DialogResult
                                              Find(Of Button)(f, "btnOK").PerformClick()
                                              Return f.DialogResult
                                          End Function)
            Click(syuka, "btnSyuka_ymd")
            Assert.Single(dialogs.Seen)
        End Using
        Assert.Equal(DateTime.Today.ToString("yyyy/MM/dd"), Find(Of Control)(syuka, "txtSyuka_ymd").Text)
    End Sub

    ''' <summary>
    ''' Leaving the recipient zip 1000005 fills both address lines from the zip data, without any
    ''' button.
    ''' </summary>
    <Fact>
    Public Sub AutoFill_Screen5_LeavingTheZipFillsTheAddress()
        Dim form As BaseEntryForm = Open(5)
        LeaveField(form, Find(Of Control)(form, "cmbTemplate"))
        Recipient(form, "txtTodoke_kokyaku_zip").Text = "1000005"
        LeaveField(form, Recipient(form, "txtTodoke_kokyaku_zip"))

        Assert.Equal("東京都千代田区", Recipient(form, "txtTodoke_kokyaku_adr1").Text)
        Assert.Equal("丸の内", Recipient(form, "txtTodoke_kokyaku_adr2").Text)
    End Sub

    ''' <summary>
    ''' Leaving an empty recipient zip shows exactly this one error text.
    ''' </summary>
    <Fact>
    Public Sub ZipCheck_Screen5_EmptyRecipientZip_IsRefused()
        Dim form As BaseEntryForm = Open(5)
        LeaveField(form, Find(Of Control)(form, "cmbTemplate"))
        Using dialogs As New ModalDialogs(DialogResult.OK)
            LeaveField(form, Recipient(form, "txtTodoke_kokyaku_zip"))
            Assert.Equal("エラー: 郵便番号が入力されていません。", Assert.Single(dialogs.Seen))
        End Using
    End Sub

    ''' <summary>
    ''' An unknown zip shows one message about the zip and leaves the address empty.
    ''' </summary>
    <Fact>
    Public Sub AutoFill_Screen7_UnknownZip_IsRefused()
        Dim form As BaseEntryForm = Open(7)
        LeaveField(form, Find(Of Control)(form, "cmbTemplate"))
        Recipient(form, "txtTodoke_kokyaku_zip").Text = "9999999"
        Using dialogs As New ModalDialogs(DialogResult.OK)
            LeaveField(form, Recipient(form, "txtTodoke_kokyaku_zip"))
            Assert.Contains("郵便番号", Assert.Single(dialogs.Seen))
        End Using
        Assert.Equal(String.Empty, Recipient(form, "txtTodoke_kokyaku_adr1").Text)
    End Sub

    ''' <summary>
    ''' Leaving the phone number fills the customer found by that number, C0002, the same customer
    ''' the lookup test uses.
    ''' </summary>
    <Fact>
    Public Sub AutoFill_Screen6_LeavingThePhoneFillsTheCustomer()
        Dim form As BaseEntryForm = Open(6)
        LeaveField(form, Find(Of Control)(form, "cmbTemplate"))
        Recipient(form, "txtTodoke_kokyaku_tel").Text = "06-3333-4444"
        LeaveField(form, Recipient(form, "txtTodoke_kokyaku_tel"))

        Assert.Equal("山田　太郎", Recipient(form, "txtTodoke_kokyaku1_nm").Text)
        Assert.Equal("C0002", Recipient(form, "txtTodoke_kokyaku_key_cd").Text.Trim)
    End Sub

    ''' <summary>
    ''' An unknown key code shows a message mentioning the recipient, then opens Frm420107M11P01V01,
    ''' whose btnRegist the callback presses. The saved customer keeps the typed name, and its zip
    ''' is found from the address, the 1500002 that the address helper test maps to this district.
    ''' </summary>
    <Fact>
    Public Sub AutoFill_Screen6_UnknownKeyCodeOffersTheCustomerRegistration()
        Dim form As BaseEntryForm = Open(6)
        LeaveField(form, Find(Of Control)(form, "cmbTemplate"))
        Recipient(form, "txtTodoke_kokyaku_key_cd").Text = "NEW01"
        Recipient(form, "txtTodoke_kokyaku1_nm").Text = "新規　顧客"
        Recipient(form, "txtTodoke_kokyaku_adr1").Text = "東京都渋谷区"
        Recipient(form, "txtTodoke_kokyaku_adr2").Text = "渋谷"
        Using dialogs As New ModalDialogs(Function(f As Form) As DialogResult
                                              If TypeOf f Is M11P01V01.Frm420107M11P01V01 Then
                                                  Find(Of Button)(f, "btnRegist").PerformClick()
                                                  Return f.DialogResult
                                              End If
                                              Return DialogResult.OK
                                          End Function)
            LeaveField(form, Recipient(form, "txtTodoke_kokyaku_key_cd"))
            Assert.Contains("お届け先", dialogs.Seen(0))
        End Using

        Dim saved As DataTable = T070CliMst.GetKokyakuData("NEW01", "2")
        Assert.Equal("新規　顧客", DBHelper.GetString(saved.Rows(0)("kokyaku1_nm")).Trim)
        ' AutoPostal: the zip is looked up from the address
        Assert.Equal("1500002", DBHelper.GetString(saved.Rows(0)("kokyaku_zip")).Trim.Replace("-", ""))
    End Sub

    ''' <summary>
    ''' Leaving the recipient zip is expected to put an arrival estimate into LabelEx2.
    ''' </summary>
    <Fact>
    Public Sub ArrivalEstimate_Screen5_IsShownForTheRecipientZip()
        Dim form As BaseEntryForm = Open(5)
        LeaveField(form, Find(Of Control)(form, "cmbTemplate"))
        Recipient(form, "txtTodoke_kokyaku_zip").Text = "1000005"
        LeaveField(form, Recipient(form, "txtTodoke_kokyaku_zip"))

        Assert.NotEqual(String.Empty, Find(Of Control)(form, "LabelEx2").Text)
    End Sub

    ''' <summary>
    ''' Yesterday comes before the pickup date, tomorrow, that OpenFilled set. Leaving the field
    ''' shows one message about the delivery date.
    ''' </summary>
    <Fact>
    Public Sub ArrivalEstimate_Screen7_DeliveryDateBeforeTheShipDate_IsRefused()
        Dim form As BaseEntryForm = OpenFilled(7)
        Find(Of Control)(form, "txtHaitatsushitei_ymd").Text = DateTime.Today.AddDays(-1).ToString("yyyy/MM/dd")
        Using dialogs As New ModalDialogs(DialogResult.OK)
            LeaveField(form, Find(Of Control)(form, "txtHaitatsushitei_ymd"))
            Assert.Contains("配達希望日", Assert.Single(dialogs.Seen))
        End Using
    End Sub

#End Region

#Region "option rules"

    ''' <summary>
    ''' The damage amount is enabled with rdoKakitome_security_sbt2. Switching to
    ''' rdoKakitome_security_sbt0 disables it and clears the typed 10000, and any dialog the switch
    ''' raises is answered OK.
    ''' </summary>
    <Fact>
    Public Sub OptionRules_Screen6_DamageAmountOnlyWithRegisteredMail()
        Dim form As BaseEntryForm = OpenFilled(6)
        Dim amount As Control = Find(Of Control)(form, "txtSongaiyosyo_amn")
        Using dialogs As New ModalDialogs(Function(f As Form) DialogResult.OK)
            Find(Of RadioButton)(form, "rdoKakitome_security_sbt2").Checked = True
            Assert.True(amount.Enabled)
            amount.Text = "10000"
            Find(Of RadioButton)(form, "rdoKakitome_security_sbt0").Checked = True
        End Using
        Assert.False(amount.Enabled)
        Assert.Equal(String.Empty, amount.Text)
    End Sub

    ''' <summary>
    ''' Choosing the pickup partner fills the pickup name and locks it. Ticking the checkbox copies
    ''' the pickup name and address into the requester panel.
    ''' </summary>
    <Fact>
    Public Sub PickupPartner_Screen7_FillsThePickupAndCopiesItToTheRequester()
        Dim form As BaseEntryForm = Open(7)
        LeaveField(form, Find(Of Control)(form, "cmbTemplate"))
        Find(Of ComboBox)(form, "cmbLin_shop_cop_cd").SelectedIndex = 0
        Dim syuka As Control = Find(Of Control)(form, "Ucl420107H02P01V01_Value_121")
        Assert.Equal("テスト物流センター", Find(Of Control)(syuka, "txtSyuka_kokyaku1_nm").Text)
        Assert.False(Find(Of Control)(syuka, "txtSyuka_kokyaku1_nm").Enabled)

        Find(Of CheckBox)(form, "chkGoirai_syuka_doitsu_kbn1").Checked = True
        Dim goirai As Control = Find(Of Control)(form, "Ucl420107H02P01V01_Value_05_021")
        Assert.Equal("テスト物流センター", Find(Of Control)(goirai, "txtGoirai_kokyaku1_nm").Text)
        Assert.Equal(Find(Of Control)(syuka, "txtSyuka_kokyaku_adr1").Text, Find(Of Control)(goirai, "txtGoirai_kokyaku_adr1").Text)
    End Sub

    ''' <summary>
    ''' COD with an amount of 1000 is refused: the last dialog must contain message E0742019084, and
    ''' nothing is stored.
    ''' </summary>
    <Fact>
    Public Sub Register_Screen7_CashOnDeliveryNeedsAggregatedCollection()
        Dim form As BaseEntryForm = OpenFilled(7)
        Using dialogs As New ModalDialogs(Function(f As Form) DialogResult.OK)
            Find(Of RadioButton)(form, "rdoDaibiki_sbt").Checked = True
            Find(Of Control)(form, "txtDaibiki_shinadai_kingaku").Text = "1000"
            Click(form, "btnSubmit")
            Assert.Contains(Z01I01V01.Utility.MessageManger.GetMessage("E0742019084"), dialogs.Seen.Last())
        End Using
        Assert.Equal(0, Registered().Rows.Count)
    End Sub

#End Region

    ''' <summary>The message code of a dialog seen by ModalDialogs ("caption: text"), found by its text.</summary>
    Private Shared Function MessageCode(ByVal seen As String) As String
        ' The text after the first ": " is compared with each listed code's message, rendered with
        ' the same argument. The matching code is returned, or the text itself if none matches, so
        ' a failed assertion shows the text. Without ": ", IndexOf returns -1 and the text starts
        ' at the second character.
        Dim text As String = seen.Substring(seen.IndexOf(": ") + 2)
        For Each code As String In {"I0742010009", "I0742010010", "I0742010013", "I0742010052"}
            If text = Z01I01V01.Utility.MessageManger.GetMessage(code, "発送予定入力データ") Then Return code
        Next
        Return text
    End Function

End Class
