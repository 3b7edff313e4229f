Imports jp.pelrora.LabelPrintClient.H02P01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms

''' <summary>
''' The screens' base form and controls: the input check run when the focus leaves a field, the group
''' check run before a register, the keys that move between fields, and the product grid bound to its table.
''' Needs a display (xvfb-run); no database.
''' </summary>
<Collection("WinForms")>
Public Class ControlsTests

    ''' <summary>A screen with three fields; the check of txtCode fails for "bad" (with an error message, as the screens do).</summary>
    Private Class CheckForm
        Inherits BaseSubForm

        ''' <summary>
        ''' The fields are public so the tests can focus and fill them directly, and compare them
        ''' with ActiveControl.
        ''' </summary>
        Public ReadOnly txtCode As New EditText With {.Name = "txtCode", .Location = New Drawing.Point(10, 10)}
        Public ReadOnly txtName As New EditText With {.Name = "txtName", .Location = New Drawing.Point(10, 40)}
        Public ReadOnly txtDate As New EditDate With {.Name = "txtDate", .Location = New Drawing.Point(10, 70)}
        ''' <summary>
        ''' Each check that runs appends the control's name, plus "(group)" while m_IsCheckGroup is
        ''' set, so a test can tell a check run on leaving a field from one run by CheckGroup, and
        ''' can count how many checks ran.
        ''' </summary>
        Public ReadOnly Checked As New List(Of String)
        ''' <summary>
        ''' When set, the check of txtCode moves the focus to this control itself and then fails, so
        ''' a test can see whether that move survives.
        ''' </summary>
        Public JumpTo As IControlEx

        Public Sub New()
            ' Adding the fields to Controls only places them on the form; Initialize below also
            ' registers them in m_Controls, in the order code, name, date.
            Controls.AddRange(New Control() {txtCode, txtName, txtDate})
        End Sub

        Protected Overrides Sub Initialize()
            MyBase.Initialize()
            ' CheckGroupStopsAtTheFirstBadFieldAndFocusesIt relies on txtCode being registered
            ' first, because it expects the group check to stop on txtCode after a single entry.
            m_Controls.Add(txtCode)
            m_Controls.Add(txtName)
            m_Controls.Add(txtDate)
        End Sub

        Protected Overrides Function CheckItem(ByVal argControl As IControlEx) As Boolean
            ' The call is recorded before any outcome is decided, so a failing check still shows
            ' up in Checked.
            Checked.Add(CType(argControl, Control).Name & If(m_IsCheckGroup, "(group)", ""))
            ' This branch comes before the "bad" test, so while JumpTo is set the text of txtCode
            ' is never looked at.
            If argControl.Id = txtCode.Id AndAlso JumpTo IsNot Nothing Then
                JumpTo.SetFocus()
                Return False
            End If
            If argControl.Id = txtCode.Id AndAlso txtCode.Text = "bad" Then
                ' ModalDialogs records this as "caption: text", which is the exact string the
                ' first test compares.
                MessageBox.Show("E0742019004 code", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' RunCheckGroup and PressKey expose the protected CheckGroup and Control_KeyDown. PressKey
        ''' calls the handler directly with a new KeyEventArgs and does not send a real keystroke.
        ''' </summary>
        Public Function RunCheckGroup() As Boolean
            Return CheckGroup()
        End Function

        Public Sub PressKey(ByVal sender As Control, ByVal key As Keys)
            Control_KeyDown(sender, New KeyEventArgs(key))
        End Sub
    End Class

    ''' <summary>
    ''' Ten rounds of DoEvents with 10 ms sleeps, about 100 ms in all, let queued focus changes and
    ''' the events they raise run before a test asserts.
    ''' </summary>
    Private Shared Sub Pump()
        For i As Integer = 1 To 10
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Next
    End Sub

    ''' <summary>
    ''' The form is shown with the focus on txtCode, and Checked is cleared afterwards so that any
    ''' check run while showing it does not count.
    ''' </summary>
    Private Shared Function Shown() As CheckForm
        Dim form As New CheckForm
        form.Show()
        Pump()
        form.txtCode.Focus()
        Pump()
        form.Checked.Clear()
        Return form
    End Function

    <Fact>
    Public Sub LeavingAFieldWhoseCheckFailsKeepsTheFocusThere()
        Using form As CheckForm = Shown(), dialogs As New ModalDialogs(DialogResult.OK)
            form.txtCode.Text = "bad"
            form.txtName.Focus()
            Pump()

            ' Moving the focus to txtName leaves txtCode, so exactly one check runs. It fails on
            ' "bad", so one error dialog is seen and the focus stays on txtCode.
            Assert.Equal({"txtCode"}, form.Checked)
            Assert.Equal({"エラー: E0742019004 code"}, dialogs.Seen)
            Assert.Same(form.txtCode, form.ActiveControl)
        End Using
    End Sub

    <Fact>
    Public Sub ACheckThatMovesTheFocusItselfKeepsThatMove()
        Using form As CheckForm = Shown()
            form.JumpTo = form.txtDate
            form.txtName.Focus()
            Pump()

            ' The check sent the focus to txtDate, and the test expects that move to win over the
            ' requested move to txtName.
            Assert.Same(form.txtDate, form.ActiveControl)
        End Using
    End Sub

    <Fact>
    Public Sub EnterRunsTheCheckAndMovesToTheNextField()
        Using form As CheckForm = Shown()
            form.txtCode.Text = "good"
            form.PressKey(form.txtCode, Keys.Enter)
            Pump()

            ' Enter runs the check of txtCode, which passes for "good", and the focus then moves
            ' on to txtName.
            Assert.Equal({"txtCode"}, form.Checked)
            Assert.Same(form.txtName, form.ActiveControl)
        End Using
    End Sub

    <Fact>
    Public Sub CheckGroupStopsAtTheFirstBadFieldAndFocusesIt()
        Using form As CheckForm = Shown(), dialogs As New ModalDialogs(DialogResult.OK)
            ' The focus is parked on txtDate first, so the focus that ends up on txtCode can only
            ' come from the group check. Checked is cleared after the leave-checks that this focus
            ' move caused.
            form.txtDate.Focus()
            Pump()
            form.txtCode.Text = "bad"
            form.Checked.Clear()

            Assert.False(form.RunCheckGroup())
            Pump()

            Assert.Equal({"txtCode(group)"}, form.Checked)
            Assert.Same(form.txtCode, form.ActiveControl)
        End Using
    End Sub

    ''' <summary>
    ''' The product grid of S3/S5/S7 (its columns come from ucl420107H02P01V01_Value_17.resx) bound to a detail
    ''' table: a ticked row is deleted from the table by the panel's delete button.
    ''' </summary>
    <Fact>
    Public Sub ProductGridDeletesTheTickedRowsFromItsTable()
        ' Columns sel, shohin_cd and shohin_nm are the table side of the grid's columns.
        ' AcceptChanges leaves the three rows unchanged before the grid is bound.
        Dim table As New DataTable
        table.Columns.Add("sel", GetType(Integer))
        table.Columns.Add("shohin_cd", GetType(String))
        table.Columns.Add("shohin_nm", GetType(String))
        table.Rows.Add(0, "A001", "りんご")
        table.Rows.Add(0, "A002", "みかん")
        table.Rows.Add(0, "A003", "ぶどう")
        table.AcceptChanges()

        Using panel As New ucl420107H02P01V01_Value_17
            Dim grid As FlexGridEx = DirectCast(panel.Controls.Find("frgGrid", True)(0), FlexGridEx)
            grid.DataSource = table
            ' Grid row indices run one above table row indices: Rows(2) shows the table's second
            ' row, "みかん".
            Assert.Equal("shohin_cd", grid.Cols(2).Name)
            Assert.Equal("みかん", grid.Rows(2)("shohin_nm"))

            ' Only the second row is ticked, through the grid's "Sel" column. After the delete,
            ' the table keeps A001 and A003, and grid row 2 moves up to show A003.
            grid.Rows(2)("Sel") = 1
            DirectCast(panel.Controls.Find("btnDeleteRow", True)(0), Button).PerformClick()

            Assert.Equal({"A001", "A003"}, table.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("shohin_cd"))))
            Assert.Equal("A003", grid.Rows(2)("shohin_cd"))
        End Using
    End Sub

End Class
