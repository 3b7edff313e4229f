Imports System.IO
Imports System.Reflection
Imports System.Text
Imports jp.pelrora.LabelPrintClient.H02P01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

''' <summary>
''' The launcher (MainForm): started from the command line, by its callers blank and pre-filled,
''' and the chain of screens. Each test runs the launcher as the program joins it: shown, its Load opens the
''' entry screens one after another as modal dialogs; a dialog answerer looks at each screen opened, may drive it, and
''' then leaves it with 戻る.
''' </summary>
<Collection("WinForms")>
Public Class LauncherTests

    Public Sub New()
        TestDb.Reset()
        SystemContext.CommonCust = 1
        SystemContext.CommonPdt = 1
        SystemContext.CommonKiji = 0
    End Sub

#Region "running the launcher"

    ''' <summary>
    ''' Shows the launcher and answers what it opens: each entry screen is noted, handed to drive (which may end it,
    ''' e.g. by a mode change) and otherwise left with 戻る; message boxes are answered OK. Returns the screens in the
    ''' order they opened.
    ''' </summary>
    Private Shared Function Run(ByVal launcher As MainForm, Optional ByVal drive As Action(Of Form) = Nothing) As List(Of Form)
        Dim opened As New List(Of Form)
        Using New ModalDialogs(
            Function(dialog As Form) As DialogResult
                If Not TypeOf dialog Is BaseEntryForm Then Return DialogResult.OK
                opened.Add(dialog)
                If drive IsNot Nothing Then drive(dialog)
                If dialog.Visible Then Find(Of Button)(dialog, "btnCancel").PerformClick()
                Return dialog.DialogResult
            End Function)
            launcher.Show()
        End Using
        Return opened
    End Function

    Private Shared Function Keys(ByVal name As String, ParamArray values() As String) As List(Of Dictionary(Of String, String))
        Return values.Select(Function(v) New Dictionary(Of String, String) From {{name, v}}).ToList()
    End Function

    Private Shared Function Find(Of T As Control)(ByVal form As Control, ByVal name As String) As T
        Dim found As Control() = form.Controls.Find(name, True)
        Assert.True(found.Length > 0, name & " not found")
        Return DirectCast(found(0), T)
    End Function

    Private Shared Function Text(ByVal form As Control, ByVal name As String) As String
        Return Find(Of Control)(form, name).Text
    End Function

    ''' <summary>A field the screen keeps for itself (ProcessMode, NowPage).</summary>
    Private Shared Function Field(ByVal form As Form, ByVal name As String) As Object
        Return form.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form)
    End Function

#End Region

    ''' <summary>The program started as start.sh starts it ("1,07") opens screen 7 through MainForm, for the member and user MainForm sets.</summary>
    <Fact>
    Public Sub CommandLine_OpensTheScreenOfTheType()
        ' the program's trace switch (a file "trace" in its working folder) makes it log each print-type query with its call stack
        Dim folder As String = Path.Combine(Path.GetTempPath(), "LauncherTests_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "trace"), String.Empty)
        Dim output As New StringBuilder
        Dim trace As String = String.Empty
        Using app As Process = StartProgram(" 1,07", folder, output)
            Try
                Dim deadline As Date = Date.Now.AddSeconds(90)
                Do While Not trace.Contains("Frm420107H02P01V01_7.InitializeForm") AndAlso Date.Now < deadline AndAlso Not app.HasExited
                    Threading.Thread.Sleep(500)
                    trace = ReadShared(Path.Combine(folder, "yprtrc"))
                Loop
                Threading.Thread.Sleep(3000)    ' the rest of the screen's Load
                Assert.False(app.HasExited, "the program ended: " & output.ToString())
            Finally
                If Not app.HasExited Then app.Kill()
                app.WaitForExit()
            End Try
        End Using
        Directory.Delete(folder, True)

        Assert.Contains("MainForm.ShowForm", trace)
        Assert.Contains("Frm420107H02P01V01_7.InitializeForm", trace)
        Assert.Contains("label.login_user_id  = 'usr", trace)
        Assert.DoesNotContain("Exception", output.ToString())
    End Sub

    ''' <summary>Started with no argument, the program names no screen: it opens none and ends.</summary>
    <Fact>
    Public Sub CommandLine_WithoutAnArgument_EndsWithNoScreen()
        Dim output As New StringBuilder
        Using app As Process = StartProgram(String.Empty, Path.GetTempPath(), output)
            Dim ended As Boolean = app.WaitForExit(90000)
            If Not ended Then app.Kill()
            app.WaitForExit()
            Assert.True(ended, "the program is still running")
        End Using
        Assert.DoesNotContain("Exception", output.ToString())
    End Sub

    ''' <summary>Starts the program under Mono with the given arguments; what it writes is collected in output.</summary>
    Private Shared Function StartProgram(ByVal arguments As String, ByVal folder As String, ByVal output As StringBuilder) As Process
        Dim info As New ProcessStartInfo("mono", """" & GetType(MainForm).Assembly.Location & """" & arguments) With {
            .UseShellExecute = False, .WorkingDirectory = folder, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Dim app As Process = Process.Start(info)
        AddHandler app.OutputDataReceived, Sub(s, e) Note(output, e.Data)
        AddHandler app.ErrorDataReceived, Sub(s, e) Note(output, e.Data)
        app.BeginOutputReadLine()
        app.BeginErrorReadLine()
        Return app
    End Function

    Private Shared Sub Note(ByVal output As StringBuilder, ByVal line As String)
        SyncLock output
            output.AppendLine(line)
        End SyncLock
    End Sub

    Private Shared Function ReadShared(ByVal file As String) As String
        If Not IO.File.Exists(file) Then Return String.Empty
        Using stream As New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Return New StreamReader(stream).ReadToEnd()
        End Using
    End Function

    ''' <summary>New MainForm(mode, type) opens that screen blank in that mode ("5" is type 05); 戻る ends the launcher.</summary>
    <Fact>
    Public Sub Caller_OpensABlankScreen_BackEndsTheLauncher()
        Dim launcher As New MainForm(1, "5")
        Dim template As String = Nothing, recipient As String = Nothing
        Dim opened As List(Of Form) = Run(launcher, Sub(screen)
                                                        template = Text(screen, "cmbTemplate")
                                                        recipient = Text(screen, "txtTodoke_kokyaku1_nm")
                                                    End Sub)

        Dim s5 As Form = Assert.Single(opened)
        Assert.IsType(Of Frm420107H02P01V01_5)(s5)
        Assert.Equal(1, Field(s5, "ProcessMode"))
        Assert.Equal("出荷先発行ゆうパック標準", template)
        Assert.Equal(String.Empty, recipient)
        Assert.True(launcher.IsDisposed)
    End Sub

    ''' <summary>DataType 1: a product fills the screen's product; a set product turns type 01 into 03 and fills the set code.</summary>
    <Theory>
    <InlineData("S001", "01", GetType(Frm420107H02P01V01_1), "txtShohin_nm", "テスト商品Ａ")>
    <InlineData("SET01", "01", GetType(Frm420107H02P01V01_3), "txtSetshohin_cd", "SET01")>
    Public Sub Caller_OpensAScreenWithAProduct(ByVal product As String, ByVal type As String, ByVal screen As Type, ByVal control As String, ByVal shown As String)
        Dim value As String = Nothing
        Dim opened As List(Of Form) = Run(New MainForm("1", Keys("shohin_cd", product), type), Sub(s) value = Text(s, control))

        Assert.IsType(screen, Assert.Single(opened))
        Assert.Equal(shown, value)
    End Sub

    ''' <summary>DataType 2: a customer flagged as requester and recipient fills both, and its notes.</summary>
    <Fact>
    Public Sub Caller_OpensAScreenWithACustomer()
        Dim recipient As String = Nothing, requester As String = Nothing, note As String = Nothing
        Dim opened As List(Of Form) = Run(New MainForm("2", Keys("kokyaku_long_seq", "1"), "01"),
                                          Sub(s)
                                              recipient = Text(s, "txtTodoke_kokyaku1_nm")
                                              requester = Text(s, "txtGoirai_kokyaku1_nm")
                                              note = Text(s, "txtKiji1_nm")
                                          End Sub)

        Assert.IsType(Of Frm420107H02P01V01_1)(Assert.Single(opened))
        Assert.Equal("テスト商事株式会社", recipient)
        Assert.Equal("テスト商事株式会社", requester)
        Assert.Equal("書類在中", note)
    End Sub

    ''' <summary>DataType 3: a delivery group turns type 02 into 04 and fills the group code.</summary>
    <Fact>
    Public Sub Caller_OpensAScreenWithADeliveryGroup()
        Dim group As String = Nothing
        Dim opened As List(Of Form) = Run(New MainForm("3", Keys("todoke_group_cd", "G001"), "02"), Sub(s) group = Text(s, "txtTodoke_group_cd"))

        Assert.IsType(Of Frm420107H02P01V01_4)(Assert.Single(opened))
        Assert.Equal("G001", group)
    End Sub

    ''' <summary>DataType 4: notes fill kiji1, kiji2 and then the free notes; type 01 turns into 03 only with more than two.</summary>
    <Theory>
    <InlineData(2, GetType(Frm420107H02P01V01_1))>
    <InlineData(3, GetType(Frm420107H02P01V01_3))>
    Public Sub Caller_OpensAScreenWithNotes(ByVal count As Integer, ByVal screen As Type)
        Dim notes As String = Nothing
        Dim opened As List(Of Form) = Run(New MainForm("4", Keys("kiji_nm", "記事１", "記事２", "備考１").Take(count).ToList(), "01"),
                                          Sub(s)
                                              notes = Text(s, "txtKiji1_nm") & "," & Text(s, "txtKiji2_nm")
                                              If count = 3 Then notes &= "," & Text(s, "txtFree_biko01")
                                          End Sub)

        Assert.IsType(screen, Assert.Single(opened))
        Assert.Equal(String.Join(",", {"記事１", "記事２", "備考１"}.Take(count)), notes)
    End Sub

    ''' <summary>モード切替え on screen 1 opens screen 3 with what was entered.</summary>
    <Fact>
    Public Sub ModeChange_OpensTheOtherScreenWithTheEnteredData()
        Assert.True(New ServiceBase().SetDefaultData("01", "1", "ゆうパック（簡易）標準"))     ' screen 1 opens on its template (group 2)
        Dim recipient As String = Nothing
        Dim opened As List(Of Form) = Run(New MainForm(1, "01"),
                                          Sub(screen)
                                              If TypeOf screen Is Frm420107H02P01V01_1 Then
                                                  Find(Of Control)(screen, "txtTodoke_kokyaku1_nm").Text = "切替　太郎"
                                                  Find(Of Button)(screen, "BtnModeChange").PerformClick()
                                              Else
                                                  recipient = Text(screen, "txtTodoke_kokyaku1_nm")
                                              End If
                                          End Sub)

        Assert.Equal(2, opened.Count)
        Assert.IsType(Of Frm420107H02P01V01_3)(opened(1))
        Assert.Equal("切替　太郎", recipient)
    End Sub

    ''' <summary>Paging onto a record of another input type opens that type's screen on the record.</summary>
    <Fact>
    Public Sub Paging_OntoARecordOfAnotherType_OpensItsScreen()
        ' the seed's shipments 2 (input type 1, 梅田　一郎) and 3 (input type 3, 札幌商会) in this machine's paging queue
        Dim queue As New DataTable
        queue.Columns.Add("sort_seq")
        queue.Columns.Add("value01")
        queue.Rows.Add("0", "001     0000900000000002")
        queue.Rows.Add("1", "001     0000900000000003")
        Assert.True(T070WrkTblFwdDat.UpdateT070WrkTblFwdDat(queue, "420107H02P01V01"))
        Dim recipients As New List(Of String)
        Dim opened As List(Of Form) = Run(New MainForm(2, "01"),
                                          Sub(screen)
                                              recipients.Add(Text(screen, "txtTodoke_kokyaku1_nm"))
                                              If TypeOf screen Is Frm420107H02P01V01_1 Then Find(Of Button)(screen, "btnNext").PerformClick()
                                          End Sub)

        Assert.Equal(2, opened.Count)
        Assert.IsType(Of Frm420107H02P01V01_3)(opened(1))
        Assert.Equal(1, Field(opened(1), "NowPage"))
        Assert.Equal({"梅田　一郎", "札幌商会"}, recipients)
    End Sub

End Class
