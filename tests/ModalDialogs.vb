Imports System.Reflection

''' <summary>
''' Answers the modal dialogs (MessageBox, ShowDialog) that the code under test opens, so a test does not block.
''' While it lives, a timer on the test's thread looks for the topmost open modal form that it has not answered yet,
''' notes its caption and message in Seen, and closes it with the next answer (Cancel when none is left),
''' or with what the handler returns. The timer runs inside the modal dialog's own message loop.
''' </summary>
''' <example>
''' Using dialogs As New ModalDialogs(DialogResult.OK)
'''     form.CheckGroup()      ' shows an error MessageBox
''' End Using
''' Assert.Contains("E0742019030", dialogs.Seen(0))
''' </example>
Public NotInheritable Class ModalDialogs
    Implements IDisposable

    Private ReadOnly m_Timer As New Timer With {.Interval = 50}
    Private ReadOnly m_Answers As New Queue(Of DialogResult)
    Private ReadOnly m_Handler As Func(Of Form, DialogResult)
    Private ReadOnly m_Answered As New List(Of Form)

    ''' <summary>Caption and message ("caption: message") of each dialog answered, in order.</summary>
    Public ReadOnly Seen As New List(Of String)

    ''' <summary>Answers the dialogs in turn with these results.</summary>
    Public Sub New(ByVal ParamArray answers() As DialogResult)
        For Each answer As DialogResult In answers
            m_Answers.Enqueue(answer)
        Next
        AddHandler m_Timer.Tick, AddressOf AnswerTopmost
        m_Timer.Start()
    End Sub

    ''' <summary>Answers each dialog with what the handler returns (it may first fill in the dialog).</summary>
    Public Sub New(ByVal handler As Func(Of Form, DialogResult))
        Me.New()
        m_Handler = handler
    End Sub

    Private Sub AnswerTopmost(ByVal sender As Object, ByVal e As EventArgs)
        For i As Integer = Application.OpenForms.Count - 1 To 0 Step -1
            Dim form As Form = Application.OpenForms(i)
            If Not form.Modal OrElse Not form.Visible OrElse m_Answered.Contains(form) Then Continue For
            m_Answered.Add(form)
            Seen.Add(form.Text & ": " & MessageOf(form))
            If m_Handler IsNot Nothing Then
                form.DialogResult = m_Handler(form)
            ElseIf m_Answers.Count > 0 Then
                form.DialogResult = m_Answers.Dequeue()
            Else
                form.DialogResult = DialogResult.Cancel
            End If
            Return
        Next
    End Sub

    ''' <summary>The message of a MessageBox (Mono draws it from a private field); empty for other forms.</summary>
    Private Shared Function MessageOf(ByVal form As Form) As String
        Dim field As FieldInfo = form.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        If field Is Nothing Then Return String.Empty
        Return CStr(field.GetValue(form))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Timer.Stop()
        m_Timer.Dispose()
    End Sub

End Class

''' <summary>
''' Test classes that open forms run in this collection: one at a time, after the other collections,
''' so no two threads drive the Windows Forms message queues at once.
''' </summary>
<CollectionDefinition("WinForms", DisableParallelization:=True)>
Public Class WinFormsCollection
End Class
