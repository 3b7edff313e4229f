' Appends exception details to a file named yprdat in the current working directory, and can also
' show a fixed critical message box. The one-argument Write always asks for the box by passing
' True to the two-argument form, which does all the work. Each call opens the file, rotates it
' once it reaches 1 MiB, writes a dated block with the exception's fields and stack trace, then
' flushes and closes. Only one older generation is kept, because each rotation deletes the
' previous yprdat2.
Option Strict On
Imports System
Namespace Utility


    Public Class WriteErrLog

        '出力ファイル名
        Private Const FILE_NAME As String = "yprdat"

        Private Const FILE_NAME2 As String = "yprdat2"

        'ログの区切り文字列
        Private Const LOG_BOUNDARY As String = "====================  "

        Private Const LOG_BOUNDARY2 As String = "  ===================="

        Private Const MAXFILESIZE As Integer = 1024 * 1024

        '例外オブジェクトの値を出力し、メッセージを表示する
        Public Shared Sub Write(ByVal e As Exception)
            Write(e, True)
        End Sub

        '例外オブジェクトの値を出力する
        Public Shared Sub Write(ByVal e As Exception, ByVal showMsg As Boolean)

            Dim LogDate As New DateTime

            ' The stream and writer are opened before the Try, so a failure to open the file
            ' escapes directly and skips the Catch below.
            Dim fs As IO.FileStream = New IO.FileStream(FILE_NAME, IO.FileMode.OpenOrCreate, IO.FileAccess.Write, IO.FileShare.ReadWrite)

            Dim sw As IO.StreamWriter = New IO.StreamWriter(fs)

            Dim HelpLink As String = ""
            Dim InnerException As String = ""
            Dim Message As String = ""
            Dim Source As String = ""
            Dim TargetSite As String = ""


            Try
                ' Seeking to the end makes the writes append instead of overwriting from byte 0.
                fs.Seek(0, IO.SeekOrigin.End)

                ' At 1,048,576 bytes or more the file is copied over yprdat2, closed so it can be
                ' deleted, and reopened empty. For example, a 1,048,600-byte log is moved aside
                ' and this entry starts the new file.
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

                ' Each field falls back to an empty string. VB string comparison treats Nothing as
                ' equal to String.Empty, so a null Message or Source also keeps the empty default.
                If e.HelpLink IsNot Nothing Then
                    HelpLink = e.HelpLink
                End If
                If e.InnerException IsNot Nothing Then
                    InnerException = e.InnerException.ToString()
                End If
                If e.Message <> String.Empty Then
                    Message = e.Message
                End If
                If e.Source <> String.Empty Then
                    Source = e.Source
                End If
                If e.TargetSite IsNot Nothing Then
                    TargetSite = e.TargetSite.Name.ToString()
                End If

                sw.WriteLine(LOG_BOUNDARY & DateTime.Now & LOG_BOUNDARY2)
                sw.WriteLine("-------------Exception Info--------------")
                sw.WriteLine("Exception       :" & e.GetType().ToString())
                sw.WriteLine("HelpLink        :" & HelpLink)
                sw.WriteLine("InnerException  :" & InnerException)
                sw.WriteLine("Message         :" & Message)
                sw.WriteLine("Source          :" & Source)
                sw.WriteLine("TargetSite.Name :" & TargetSite)
                sw.WriteLine("-------------Exception.StackTrace--------------")
                sw.WriteLine(e.StackTrace)
                sw.WriteLine()
                If showMsg Then
                    MsgBox("内部エラーが発生しました。処理を中止しました。", MsgBoxStyle.Critical, "警告")
                End If
            Catch ex As Exception
                ' If logging fails, the logged exception e is rethrown rather than the logging
                ' error ex, so the caller sees its own exception.
                Throw (e)
            Finally
                sw.Flush()
                sw.Close()
            End Try
        End Sub


    End Class



End Namespace
