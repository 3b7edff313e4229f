' Stand-in for the center server (a server of the label-print service that can't be had here). It answers the two
' calls the client makes (H/CenterInterface/CenterClient.vb):
'   POST /version  (VersionInfoNewReq.Request: member, pc, machine, version)
'   POST /linkage  (CenterServiceAction.ExecuteCenterLinkageAction: action, member, pc, user, machine, process,
'                   columns, one "row=" line per shipment, values tab-separated)
' The request body is UTF-8 "name=value" lines; the answer is "ReturnCD=..." and "ErrorInfo=..." lines
' ("0000" = accepted). Every request is appended to received.log in the record folder. A request missing its items
' (no version; no action or no row) is refused with "0100". While a file fail.txt is in the record folder, every
' call is answered with its first line as ReturnCD and its second line as ErrorInfo (for trying the failure paths);
' a third line, if there is one, names the only call that fails (version or linkage).
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading

Namespace CenterServer

    Public Class Server

        ''' <summary>Record of every request received.</summary>
        Public Const RECORD_FILE As String = "received.log"
        ''' <summary>While this file is in the record folder, every call fails with its contents.</summary>
        Public Const FAIL_FILE As String = "fail.txt"

        Private ReadOnly m_Listener As New HttpListener
        Private ReadOnly m_Folder As String
        Private m_Thread As Thread

        ''' <param name="address">host:port to listen on (e.g. 127.0.0.1:55480)</param>
        ''' <param name="folder">record folder (received.log, fail.txt)</param>
        Public Sub New(ByVal address As String, ByVal folder As String)
            m_Folder = folder
            m_Listener.Prefixes.Add("http://" & address & "/")
        End Sub

        ''' <summary>Starts listening; requests are answered on a background thread.</summary>
        Public Sub Start()
            Directory.CreateDirectory(m_Folder)
            m_Listener.Start()
            m_Thread = New Thread(AddressOf Listen) With {.IsBackground = True}
            m_Thread.Start()
        End Sub

        ''' <summary>Stops listening.</summary>
        Public Sub [Stop]()
            m_Listener.Close()
        End Sub

        Private Sub Listen()
            Do While m_Listener.IsListening
                Dim context As HttpListenerContext
                Try
                    context = m_Listener.GetContext()
                Catch ex As Exception
                    Return
                End Try
                Try
                    Answer(context)
                Catch ex As Exception
                    Console.Error.WriteLine(ex.ToString)
                End Try
            Loop
        End Sub

        Private Sub Answer(ByVal context As HttpListenerContext)
            Dim body As String
            Using reader As New StreamReader(context.Request.InputStream, Encoding.UTF8)
                body = reader.ReadToEnd()
            End Using
            Dim command As String = context.Request.Url.AbsolutePath.Trim("/"c)

            File.AppendAllText(Path.Combine(m_Folder, RECORD_FILE),
                               String.Format("----- {0:yyyy-MM-dd HH:mm:ss} {1}{2}{3}", DateTime.Now, command, vbLf, body), New UTF8Encoding(False))

            Dim items As New Dictionary(Of String, String)
            Dim rows As Integer = 0
            For Each line As String In body.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                Dim pos As Integer = line.IndexOf("="c)
                If pos <= 0 Then Continue For
                If line.Substring(0, pos) = "row" Then
                    rows += 1
                Else
                    items(line.Substring(0, pos)) = line.Substring(pos + 1)
                End If
            Next

            Dim returnCD As String = "0000"
            Dim errorInfo As String = String.Empty
            Select Case command
                Case "version"
                    If Not items.ContainsKey("version") OrElse items("version") = String.Empty Then
                        returnCD = "0100"
                        errorInfo = "バージョン情報がありません。"
                    End If
                Case "linkage"
                    If Not items.ContainsKey("action") OrElse items("action") = String.Empty OrElse rows = 0 Then
                        returnCD = "0100"
                        errorInfo = "連携するデータがありません。"
                    End If
                Case Else
                    context.Response.StatusCode = 404
                    context.Response.Close()
                    Return
            End Select

            Dim failFile As String = Path.Combine(m_Folder, FAIL_FILE)
            If File.Exists(failFile) Then
                Dim lines As String() = File.ReadAllLines(failFile, Encoding.UTF8)
                If lines.Length < 3 OrElse lines(2).Trim = String.Empty OrElse lines(2).Trim = command Then
                    returnCD = If(lines.Length > 0, lines(0).Trim, "9000")
                    errorInfo = If(lines.Length > 1, lines(1).Trim, String.Empty)
                End If
            End If

            Dim data As Byte() = Encoding.UTF8.GetBytes("ReturnCD=" & returnCD & vbCrLf & "ErrorInfo=" & errorInfo & vbCrLf)
            context.Response.ContentType = "text/plain; charset=utf-8"
            context.Response.ContentLength64 = data.Length
            context.Response.OutputStream.Write(data, 0, data.Length)
            context.Response.Close()
        End Sub

    End Class

End Namespace
