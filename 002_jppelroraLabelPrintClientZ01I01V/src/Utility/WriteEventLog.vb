' Writes one entry to the Windows event log named YPR, under the source YPR, as either an error or
' an information entry. The four-argument Write formats the text and writes it. The five-argument
' overload folds a stack trace into the message and delegates to it.
Option Strict On
Imports System.Windows.Forms
Imports System.Diagnostics
Namespace Utility
    ''' <summary>
    ''' イベントログ書込みクラス
    ''' </summary>
    Public Class WriteEventLog

        Public Shared Sub Write(ByVal argMessage As String, _
                          ByVal argProgramID As String, _
                          ByVal argProgramName As String, _
                          ByVal argIsError As Boolean)

            Dim oEventLog As New EventLog
            Dim uLogName As String
            Dim uSourceName As String
            Dim uLogMsg As String

            uLogName = "YPR"
            uSourceName = "YPR"

            ' For example, program name Print and message Done give "yyyy/MM/dd
            ' HH:mm:ss^【Print】^【Done】", using the current local time.
            uLogMsg = String.Concat(Now.ToString("yyyy/MM/dd HH:mm:ss") _
                                   , "^【", argProgramName _
                                   , "】^【", argMessage, "】")

            ' The check is on the log name; a missing log is created together with its source
            ' before the first write.
            If EventLog.Exists(uLogName) = False Then
                EventLog.CreateEventSource(uSourceName, uLogName)
            End If

            Try
                oEventLog.Log = uLogName
                oEventLog.Source = uSourceName

                If argIsError = True Then
                    oEventLog.WriteEntry(uLogMsg, EventLogEntryType.[Error])
                Else
                    oEventLog.WriteEntry(uLogMsg, EventLogEntryType.Information)
                End If
            Finally
                oEventLog.Dispose()
            End Try

            ' Lets pending window messages be processed before control returns to the caller.
            Application.DoEvents()

        End Sub
        Public Shared Sub Write(ByVal argMessage As String, _
                            ByVal argStackTrace As String, _
                            ByVal argProgramID As String, _
                            ByVal argProgramName As String, _
                            ByVal argIsError As Boolean)

            Dim uLogMessage As String

            ' The inserted 】 and 【 close the message bracket and open a new one, so the final text
            ' is 【message】, a CRLF, then 【stack trace】.
            uLogMessage = argMessage & "】" & ControlChars.CrLf & "【" & argStackTrace

            Write(uLogMessage, argProgramID, argProgramName, argIsError)

        End Sub
    End Class
End Namespace
