' Appends trace entries to yprtrc in the current working directory, but only while a file named
' trace exists there. Creating or deleting that file therefore switches tracing on or off. Each
' entry holds a dated boundary line, the id and message joined by a colon, and the stack trace
' captured at the call. The log rotates to yprtrc2 at 1 MiB and keeps one older generation.
Option Strict On
Imports System.Diagnostics
Namespace Utility
    Public Class WriteTraceLog

        '出力ファイル名
        Private Const FILE_NAME As String = "yprtrc"

        Private Const FILE_NAME2 As String = "yprtrc2"

        Private Const EXIST_FILE_NAME As String = "trace"

        'ログの区切り文字列
        Private Const LOG_BOUNDARY As String = "====================  "

        Private Const LOG_BOUNDARY2 As String = "  ===================="

        Private Const MAXFILESIZE As Integer = 1024 * 1024

        ''' <summary>
        ''' トレースログをファイルに書き込む
        ''' </summary>
        Public Shared Sub Write(ByVal argMessageId As String, ByVal argMessage As String)

            Dim LogDate As New DateTime

            Dim fs As IO.FileStream = Nothing

            Dim HelpLink As String = ""
            Dim InnerException As String = ""
            Dim Message As String = ""
            Dim Source As String = ""
            Dim TargetSite As String = ""

            Try
                ' When the trace file is absent, nothing is opened and the call returns without
                ' writing.
                If IO.File.Exists(EXIST_FILE_NAME) Then
                    fs = New IO.FileStream(FILE_NAME, IO.FileMode.OpenOrCreate, IO.FileAccess.Write, IO.FileShare.ReadWrite)
                    Dim sw As IO.StreamWriter = New IO.StreamWriter(fs)

                    fs.Seek(0, IO.SeekOrigin.End)

                    ' At 1,048,576 bytes or more, yprtrc is copied over yprtrc2, closed, deleted
                    ' and reopened empty before this entry is written.
                    If fs.Length >= MAXFILESIZE Then
                        ' MAXFILESIZE以上なら
                        If IO.File.Exists(FILE_NAME2) Then
                            IO.File.Delete(FILE_NAME2)
                        End If
                        IO.File.Copy(FILE_NAME, FILE_NAME2)
                        sw.Close()
                        fs.Close()
                        If IO.File.Exists(FILE_NAME) Then
                            IO.File.Delete(FILE_NAME)
                        End If
                        fs = New IO.FileStream(FILE_NAME, IO.FileMode.OpenOrCreate, IO.FileAccess.Write, IO.FileShare.ReadWrite)
                        sw = New IO.StreamWriter(fs)
                        fs.Seek(0, IO.SeekOrigin.End)
                    End If

                    ' The captured frames start at this method, so each logged trace begins with
                    ' Write itself and then its callers.
                    Dim curStackTrace As New StackTrace()
                    fs.Seek(0, IO.SeekOrigin.End)

                    sw.WriteLine(LOG_BOUNDARY & DateTime.Now & LOG_BOUNDARY2)

                    sw.WriteLine(argMessageId & ":" & argMessage)
                    sw.WriteLine(curStackTrace.ToString())

                    sw.Flush()
                    sw.Close()
                End If
            Catch ex As Exception
                Throw (ex)
            Finally
                ' fs is Nothing when tracing is off, so the stream is closed only if it was
                ' actually opened.
                If fs IsNot Nothing Then
                    fs.Close()
                End If
            End Try

        End Sub

    End Class
End Namespace
