Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

''' <summary>
''' The dialogs the screens open: a choice made in a dialog reaching its caller in the form the caller
''' reads it, the rules each list follows, and the registration dialogs M11 / M08 writing the master.
''' Runs against the project's database, rebuilt from its schema and seed, under a display (xvfb-run):
''' each dialog is shown modally and answered through its own list and buttons once it is open.
''' </summary>
<Collection("WinForms")>
Public Class DialogTests
    Implements IClassFixture(Of DialogTests.Database)

    ''' <summary>Rebuilds the database once for the class (the seed's customers, products, notes, offices and past shipments).</summary>
    Public Class Database
        ''' <summary>
        ''' xUnit builds this fixture once for the whole class and shares it, so the reset is not
        ''' repeated between tests; each test that inserts rows deletes them in its own Finally so
        ''' the next test still sees only the seed.
        ''' </summary>
        Public Sub New()
            TestDb.Reset()
        End Sub
    End Class

    Public Sub New()
        ' xUnit creates a new DialogTests for every test, so this runs before each one, after the
        ' fixture's single reset.
        TestDb.Initialize()
        ' as the screens set them: customers and products shared by the login group, notes per user
        SystemContext.CommonCust = 1
        SystemContext.CommonPdt = 1
        ' SystemContext is shared state, so setting all three values here gives each test the same
        ' starting values whatever order the tests run in.
        SystemContext.CommonKiji = 0
    End Sub

#Region "answering a modal dialog"

    ''' <summary>
    ''' Answers the dialog of type TForm the code opens (through ModalDialogs, once it is open) by running act on it;
    ''' the dialog closes with the result act leaves on it. A failing act closes it with Cancel and is kept in Failure.
    ''' </summary>
    Private NotInheritable Class Answer(Of TForm As Form)
        Implements IDisposable

        ''' <summary>
        ''' The callback given to ModalDialogs receives each dialog as it opens, and the
        ''' DialogResult it returns is what the dialog closes with; disposing m_Dialogs ends that
        ''' answering.
        ''' </summary>
        Private ReadOnly m_Dialogs As ModalDialogs
        ''' <summary>
        ''' Written from inside the callback, so an exception thrown by act is not lost when the
        ''' dialog is closed with Cancel; tests assert it is Nothing once the call that opened the
        ''' dialog has returned.
        ''' </summary>
        Public Failure As Exception

        Public Sub New(ByVal act As Action(Of TForm))
            m_Dialogs = New ModalDialogs(
                Function(dialog As Form) As DialogResult
                    Try
                        ' DirectCast throws if a dialog of another type opens; the Catch turns
                        ' that into Cancel with Failure set.
                        act(DirectCast(dialog, TForm))
                        ' act normally presses a button whose click sets DialogResult; if act
                        ' leaves it at None, None is what the dialog closes with.
                        Return dialog.DialogResult
                    Catch ex As Exception
                        Failure = ex
                        Return DialogResult.Cancel
                    End Try
                End Function)
        End Sub

        ''' <summary>True once a dialog has been answered.</summary>
        Public ReadOnly Property Shown As Boolean
            Get
                ' Used both ways: PressOnPanel requires a dialog to have opened, while the
                ' single-match office test requires that none did.
                Return m_Dialogs.Seen.Count > 0
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Ends the interception, so a dialog opened later is not answered by this act; the
            ' Using blocks end before the asserts run.
            m_Dialogs.Dispose()
        End Sub
    End Class

    Private Shared Function ListOf(ByVal dialog As Form) As DataGridView
        ' Find with True searches nested containers as well; indexing (0) throws when the form has
        ' no control named grdList, and every list dialog here is expected to use that name.
        Return DirectCast(dialog.Controls.Find("grdList", True)(0), DataGridView)
    End Function

    ''' <summary>The values of one column of the dialog's list, top to bottom.</summary>
    Private Shared Function Listed(ByVal dialog As Form, ByVal column As String) As List(Of String)
        ' GetString reads the cell value as a string and Trim drops the padding of fixed-width
        ' columns, so a key stored as "C0002" followed by spaces compares equal to "C0002".
        Return ListOf(dialog).Rows.Cast(Of DataGridViewRow)().Select(Function(r) DBHelper.GetString(r.Cells(column).Value).Trim).ToList()
    End Function

    ''' <summary>Selects the list row whose column holds the value and presses OK.</summary>
    Private Shared Sub Choose(ByVal dialog As Form, ByVal column As String, ByVal value As String)
        Dim grid As DataGridView = ListOf(dialog)
        ' Making a cell of the row current selects that row for the dialog's OK handler; First
        ' throws when no row holds the value, which inside an Answer becomes Failure and a Cancel.
        grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) DBHelper.GetString(r.Cells(column).Value).Trim = value).Cells(0)
        Press(dialog, "btnOK")
    End Sub

    Private Shared Sub Press(ByVal dialog As Form, ByVal button As String)
        ' PerformClick raises Click only when the button can be selected, that is when it is
        ' visible and enabled on a shown form, which is why PressOnPanel shows its host first.
        DirectCast(dialog.Controls.Find(button, True)(0), Button).PerformClick()
    End Sub

    ''' <summary>Shows a screen panel on a form, presses one of its buttons and answers the dialog it opens.</summary>
    Private Shared Sub PressOnPanel(Of TForm As Form)(ByVal panel As Control, ByVal button As String, ByVal act As Action(Of TForm))
        Using host As New Form
            host.Controls.Add(panel)
            ' The panel's buttons are clickable only once the panel sits on a form that is shown.
            host.Show()
            Using answer As New Answer(Of TForm)(act)
                ' The click opens the dialog modally, so Press returns only after the Answer
                ' callback has run and closed it.
                Press(host, button)
                Assert.True(answer.Shown)
                Assert.Null(answer.Failure)
            End Using
            ' Disposing a form disposes its child controls, so the panel is taken off before the
            ' host's Using ends, leaving its fields readable by TextOf afterwards.
            host.Controls.Remove(panel)
        End Using
    End Sub

    Private Shared Function TextOf(ByVal panel As Control, ByVal name As String) As String
        ' Reads a field after the dialog has closed, to see what the chosen row wrote into the
        ' panel.
        Return panel.Controls.Find(name, True)(0).Text
    End Function

    Private Shared Sub Execute(ByVal sql As String, ByVal name As String, ByVal value As String)
        Using query As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery(sql)
            ' The name is given without the colon that marks the parameter in the SQL text;
            ' Execute serves both the inserts that set up a test and the deletes that undo them.
            query.SetString(name, value)
            query.ExecuteNoQuery()
        End Using
    End Sub

#End Region

#Region "customer lookup"

    <Fact>
    Public Sub SubCliMstForm_ChosenCustomerReachesTheCallerAsItsProductRow()
        Dim chosen As T070CliMst.ProductRow = Nothing
        Dim keys As List(Of String) = Nothing
        Dim result As DialogResult
        Using answer As New Answer(Of SubCliMstForm)(Sub(f)
                                                         ' The list is read before Choose, so keys holds
                                                         ' every row the dialog offered, not just the chosen
                                                         ' one.
                                                         keys = Listed(f, "kokyaku_key_cd")
                                                         Choose(f, "kokyaku_key_cd", "C0002")
                                                     End Sub)
            ' showSubDialog writes the chosen row into chosen; with kind "2" all three seed
            ' customers are listed, in key order.
            result = New SubCliMstForm("2").showSubDialog(chosen)
            Assert.Null(answer.Failure)
        End Using

        Assert.Equal(DialogResult.OK, result)
        Assert.Equal({"C0001", "C0002", "C0003"}, keys)
        Assert.Equal("C0002", chosen.kokyaku_key_cd.Trim)
        Assert.Equal("山田　太郎", chosen.kokyaku1_nm.Trim)
    End Sub

    <Fact>
    Public Sub SubCliMstForm_ListsOnlyCustomersOfTheRequestedKind()
        Dim keys As List(Of String) = Nothing
        Using answer As New Answer(Of SubCliMstForm)(Sub(f)
                                                         keys = Listed(f, "kokyaku_key_cd")
                                                         Press(f, "btnCancel")
                                                     End Sub)
            ' Cancel leaves nothing to hand back, so Nothing is passed instead of a row to fill.
            Assert.Equal(DialogResult.Cancel, New SubCliMstForm("1").showSubDialog(Nothing))
            Assert.Null(answer.Failure)
        End Using

        ' only C0001 is also a requester (kokyaku_goirai_sbt "1")
        Assert.Equal({"C0001"}, keys)
    End Sub

    <Fact>
    Public Sub SubCliMstForm_WithAShipToMemberListsOnlyItsCustomers()
        ' The row belongs to ship-to member '002' / '001' / 'usr2' through its saki_ columns,
        ' which is what the dialog filters on once those fields are set.
        Execute("INSERT INTO T070CliMst (com_member_id, com_pc_id, login_group_id, login_user_id, kokyaku_long_seq, kokyaku_otodoke_sbt," &
                " kokyaku_key_cd, kokyaku1_nm, saki_com_member_id, saki_com_pc_id, saki_login_user_id)" &
                " VALUES ('001', '001', '001', 'usr', 9901, '1', :key, '出荷先の顧客', '002', '001', 'usr2')", "key", "T-SAKI")
        Try
            Dim keys As List(Of String) = Nothing
            Dim form As New SubCliMstForm("2")
            ' Set with trailing spaces; the dialog still lists the row inserted with the plain
            ' values '002' and '001'.
            form.saki_com_member_id = "002     "
            form.saki_com_pc_id = "001 "
            form.saki_login_user_id = "usr2"
            Using answer As New Answer(Of SubCliMstForm)(Sub(f)
                                                             keys = Listed(f, "kokyaku_key_cd")
                                                             Press(f, "btnCancel")
                                                         End Sub)
                form.showSubDialog(Nothing)
                Assert.Null(answer.Failure)
            End Using

            Assert.Equal({"T-SAKI"}, keys)
        Finally
            ' The delete runs even when an assertion fails, so later tests in the class still see
            ' only the seed's customers.
            Execute("DELETE FROM T070CliMst WHERE kokyaku_key_cd = :key", "key", "T-SAKI")
        End Try
    End Sub

#End Region

#Region "product, set product and delivery group"

    <Fact>
    Public Sub SubPdtMstForm_OpensOnTheTypedNameAndReturnsTheChosenProduct()
        Dim chosen As T070PdtMst.ProductRow = Nothing
        Dim codes As List(Of String) = Nothing
        Dim result As DialogResult
        Using answer As New Answer(Of SubPdtMstForm)(Sub(f)
                                                         codes = Listed(f, "shohin_cd")
                                                         Choose(f, "shohin_cd", "S002")
                                                     End Sub)
            ' The second argument is the typed name the list opens on: S001 and S002 match
            ' "テスト商品", while S003 "テスト冊子" does not.
            result = New SubPdtMstForm().showSubDialog(chosen, "テスト商品")
            Assert.Null(answer.Failure)
        End Using

        Assert.Equal(DialogResult.OK, result)
        Assert.Equal({"S001", "S002"}, codes)          ' not S003 "テスト冊子"
        Assert.Equal("S002", chosen.shohin_cd.Trim)
        Assert.Equal("テスト商品Ｂ", chosen.shohin_nm.Trim)
    End Sub

    <Theory>
    <InlineData(SubNameSelForm.DIALOG_TYPE.SETSHOHIN, "SET01", "テストセット")>
    <InlineData(SubNameSelForm.DIALOG_TYPE.TODOKEGROUP, "G001", "テスト届け先グループ")>
    Public Sub SubNameSelForm_GivesTheChosenCodeAndNameOnceEach(ByVal type As SubNameSelForm.DIALOG_TYPE, ByVal code As String, ByVal name As String)
        ' The type decides whether the list shows set products or delivery groups; both show their
        ' key in the "code" column.
        Dim form As New SubNameSelForm(type)
        Dim codes As List(Of String) = Nothing
        Using answer As New Answer(Of SubNameSelForm)(Sub(f)
                                                          codes = Listed(f, "code")
                                                          Choose(f, "code", code)
                                                      End Sub)
            ' This dialog is shown with ShowDialog directly, and the choice is read back from
            ' RecodeData rather than from an argument.
            Assert.Equal(DialogResult.OK, form.ShowDialog())
            Assert.Null(answer.Failure)
        End Using

        ' the seed's set and group each have two members, listed once
        Assert.Equal({code}, codes)
        Assert.Equal(code, form.RecodeData.code)
        Assert.Equal(name, form.RecodeData.name)
    End Sub

#End Region

#Region "address helpers (hold-at-office search; address, history, notes and dates through the panels' buttons)"

    <Fact>
    Public Sub SubYubingyoForm_ASingleMatchIsTakenWithoutOpening()
        Dim office As New T021Office.OfficeRow
        Dim result As DialogResult
        Using answer As New Answer(Of SubYubingyoForm)(Sub(f) Press(f, "btnCancel"))
            ' "丸の内テスト" matches a single office, so the office is filled without the dialog
            ' opening; had it opened, act would have pressed Cancel and the result would not be
            ' OK.
            result = SubYubingyoForm.ShowSearchDialog("丸の内テスト", True, office)
            Assert.False(answer.Shown)
        End Using

        Assert.Equal(DialogResult.OK, result)
        Assert.Equal("丸の内テスト郵便局", office.OBsNme)
        Assert.Equal("1000005", office.OBsPslNum)
    End Sub

    <Fact>
    Public Sub SubYubingyoForm_ListsTheOfficesAndReturnsTheChosenOne()
        Dim office As New T021Office.OfficeRow
        Dim names As List(Of String) = Nothing
        Dim result As DialogResult
        Using answer As New Answer(Of SubYubingyoForm)(Sub(f)
                                                           names = Listed(f, "OfficeName")
                                                           Choose(f, "OfficeName", "梅田テスト郵便局")
                                                       End Sub)
            ' "テスト" matches several offices, so the list opens and the choice fills office,
            ' address included.
            result = SubYubingyoForm.ShowSearchDialog("テスト", True, office)
            Assert.Null(answer.Failure)
        End Using

        Assert.Equal(DialogResult.OK, result)
        Assert.Contains("丸の内テスト郵便局", names)
        Assert.Equal("5300001", office.OBsPslNum)
        Assert.False(String.IsNullOrEmpty(office.OBsAdr))
    End Sub

    <Fact>
    Public Sub NotesButton_ChosenNoteFillsTheNotesField()
        Dim panel As New H02P01V01.ucl420107H02P01V01_Value_06
        ' The notes button opens SubAtcMstForm, and choosing K02 writes that note's text into
        ' txtKiji1_nm.
        PressOnPanel(Of SubAtcMstForm)(panel, "btnKiji1_nm", Sub(f) Choose(f, "kiji_cd", "K02"))

        Assert.Equal("ワレモノ注意", TextOf(panel, "txtKiji1_nm"))
    End Sub

    <Fact>
    Public Sub AddressButton_ChosenAddressFillsTheRequesterAddress()
        ' The address engine is started before the search and shut down in the Finally with FinZip
        ' and then EndZip, even when an assertion fails.
        SearchJisBridge.ShrJIS_InitZip()
        Try
            Dim panel As New H02P01V01.ucl420107H02P01V01_Value_05
            ' The address already typed into the requester field is what the address dialog looks
            ' up.
            panel.Controls.Find("txtGoirai_kokyaku_adr1", True)(0).Text = "東京都千代田区丸の内"
            Dim zips As List(Of String) = Nothing
            PressOnPanel(Of SubJyusyoForm)(panel, "btnGoirai_kokyaku_adr",
                                           Sub(f)
                                               zips = Listed(f, "PslNum")
                                               Choose(f, "LclAdrNme", "丸の内")
                                           End Sub)

            Assert.Equal({"1000005"}, zips)             ' the addresses of the zip the address engine gives
            ' The zip written back to the panel is hyphenated, so "1000005" appears as "100-0005",
            ' and the address is split between adr1 (prefecture and city) and adr2 (the chosen
            ' local part).
            Assert.Equal("100-0005", TextOf(panel, "txtGoirai_kokyaku_zip"))
            Assert.Equal("東京都千代田区", TextOf(panel, "txtGoirai_kokyaku_adr1"))
            Assert.Equal("丸の内", TextOf(panel, "txtGoirai_kokyaku_adr2"))
        Finally
            SearchJisBridge.ShrJIS_FinZip()
            SearchJisBridge.ShrJIS_EndZip()
        End Try
    End Sub

    <Fact>
    Public Sub HistoryButton_ChosenPastRecipientFillsTheRecipientPanel()
        Dim panel As New H02P01V01.ucl420107H02P01V01_Value_04_02
        Dim names As List(Of String) = Nothing
        PressOnPanel(Of SubTodokesakiForm)(panel, "btnRireki",
                                           Sub(f)
                                               names = Listed(f, "todoke_kokyaku1_nm")
                                               Choose(f, "todoke_kokyaku1_nm", "梅田　一郎")
                                           End Sub)

        ' The seed holds two past shipments to this recipient; the history lists the name once,
        ' and leaves out rows whose del_kbn is "1".
        Assert.Equal(1, names.Where(Function(n) n = "梅田　一郎").Count())   ' two shipments, one line
        Assert.Contains("札幌商会", names)
        Assert.DoesNotContain("削除　済子", names)                          ' del_kbn "1"

        Assert.Equal("梅田　一郎", TextOf(panel, "txtTodoke_kokyaku1_nm"))
        Assert.Equal("06-1111-2222", TextOf(panel, "txtTodoke_kokyaku_tel"))
        Assert.Equal("大阪府大阪市北区梅田", TextOf(panel, "txtTodoke_kokyaku_adr1"))
    End Sub

    <Fact>
    Public Sub DateButton_ChosenDayFillsTheDateField()
        Dim panel As New H02P01V01.ucl420107H02P01V01_Value_07_01
        PressOnPanel(Of SubDateForm)(panel, "btnOrder_ymd",
                                     Sub(f)
                                         ' btnNext moves the calendar to the following month; only
                                         ' the visible btnDay buttons belong to the shown month,
                                         ' so "10" picks exactly one day.
                                         Press(f, "btnNext")
                                         f.Controls.OfType(Of Button)().First(Function(b) b.Name.StartsWith("btnDay") AndAlso b.Visible AndAlso b.Text = "10").PerformClick()
                                     End Sub)

        ' The expected value comes from today, so a run in December expects the 10th of January of
        ' the following year, as AddMonths rolls the year over.
        Dim nextMonth As Date = Date.Today.AddMonths(1)
        Assert.Equal(New Date(nextMonth.Year, nextMonth.Month, 10).ToString("yyyy/MM/dd"), TextOf(panel, "txtOrder_ymd"))
    End Sub

#End Region

#Region "registration dialogs"

    <Fact>
    Public Sub M11_RegistersTheCustomerAndHandsBackItsRow()
        Dim form As New M11P01V01.Frm420107M11P01V01(1)
        ' Marked as a recipient so that the read-back with kind "2" below finds it.
        form.Kokyaku_otodoke_sbt = True
        form.Kokyaku_key_cd = "T-M11"
        form.Kokyaku1_nm = "登録　試験"
        form.Keisho_kbn = "1"
        form.Kokyaku_zip = "1000005"
        form.Kokyaku_adr1 = "東京都千代田区丸の内"
        form.Kokyaku_tel = "03-1234-0000"
        form.Kokyaku_sbt_Enabled = False
        Dim dt As New DataTable
        Try
            Using answer As New Answer(Of M11P01V01.Frm420107M11P01V01)(Sub(f) Press(f, "btnRegist"))
                ' btnRegist writes the customer to T070CliMst and closes the dialog with OK, and
                ' showSubDialog fills dt with the saved row.
                Assert.Equal(DialogResult.OK, form.showSubDialog(dt))
                Assert.Null(answer.Failure)
            End Using

            ' The row handed back carries the key typed into the form.
            Assert.Equal("T-M11", DBHelper.GetString(dt.Rows(0)("Kokyaku_key_cd")).Trim)
            ' the screen then reads the new customer back by its key as a recipient
            Dim saved As DataTable = T070CliMst.GetKokyakuData("T-M11", "2")
            Assert.Equal(1, saved.Rows.Count)
            Assert.Equal("登録　試験", T070CliMst.ConvertDrToStructure(saved.Rows(0)).kokyaku1_nm.Trim)
        Finally
            Execute("DELETE FROM T070CliMst WHERE kokyaku_key_cd = :key", "key", "T-M11")
        End Try
    End Sub

    <Fact>
    Public Sub M11_AutoPostalModeFillsTheZipFromTheAddress()
        Dim form As New M11P01V01.Frm420107M11P01V01(CenterInterface.enumSearchMode.AutoPostal)
        form.Kokyaku_goirai_sbt = True
        form.Kokyaku_key_cd = "T-M11Z"
        form.Kokyaku1_nm = "郵便番号　自動"
        ' The zip field holds only its empty mask, so the auto-postal mode has to derive the zip
        ' from adr1, which gives "1000005".
        form.Kokyaku_zip = "___-____"           ' what the screen's empty zip field holds
        form.Kokyaku_adr1 = "東京都千代田区丸の内"
        Dim dt As New DataTable
        Try
            Using answer As New Answer(Of M11P01V01.Frm420107M11P01V01)(Sub(f) Press(f, "btnRegist"))
                Assert.Equal(DialogResult.OK, form.showSubDialog(dt))
                Assert.Null(answer.Failure)
            End Using

            Assert.Equal("1000005", DBHelper.GetString(dt.Rows(0)("kokyaku_zip")).Trim)
        Finally
            Execute("DELETE FROM T070CliMst WHERE kokyaku_key_cd = :key", "key", "T-M11Z")
        End Try
    End Sub

    <Fact>
    Public Sub M08_RegistersTheProductAndHandsBackItsRow()
        Dim form As New M08P01V01.Frm420107M08P01V01(1)
        form.shohin_cd = "T-M08"
        form.shohin_nm = "登録試験の品"
        form.shohin_suryo = "2"
        form.shohin_jyuryo = "3"
        form.shohin_tanka = "1500"
        form.tax_rate_kbn = "2"
        ' Registered as a plain product rather than a set, which is the kind
        ' FindByPrimaryKeyNotSetShohin looks up.
        form.setShohin = False
        Dim dt As New DataTable
        Try
            Using answer As New Answer(Of M08P01V01.Frm420107M08P01V01)(Sub(f) Press(f, "btnRegist"))
                Assert.Equal(DialogResult.OK, form.showSubDialog(dt))
                Assert.Null(answer.Failure)
            End Using

            Assert.Equal("T-M08", DBHelper.GetString(dt.Rows(0)("shohin_cd")).Trim)
            ' 1500D is a Decimal literal, so it compares with the Decimal that GetDecimal returns
            ' rather than with an Integer.
            Assert.Equal(1500D, DBHelper.GetDecimal(dt.Rows(0)("shohin_tanka")))
            Assert.Equal("2", DBHelper.GetString(dt.Rows(0)("tax_rate_kbn")).Trim)
            ' the grid check then finds the product in the master
            Assert.NotNull(T070PdtMst.FindByPrimaryKeyNotSetShohin("T-M08", Nothing))
        Finally
            ' Runs whatever the outcome, so the product does not stay in the shared database for
            ' the other tests in the class.
            Execute("DELETE FROM T070PdtMst WHERE shohin_cd = :cd", "cd", "T-M08")
        End Try
    End Sub

#End Region

End Class
