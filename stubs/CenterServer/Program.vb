' Stand-in for the center server: console entry point (see Server.vb).
'   mono CenterServer.exe [host:port | path to Settings.XML] [record folder]
' The address defaults to 127.0.0.1:55480; given a Settings.XML it is read from its CenterAddress element.
' The record folder (received.log, fail.txt) defaults to the folder of this exe.
Imports System.IO
Imports System.Threading
Imports System.Xml

Namespace CenterServer

    Public Module Program

        Public Sub Main(ByVal args As String())
            Dim address As String = "127.0.0.1:55480"
            If args.Length > 0 AndAlso File.Exists(args(0)) Then
                Dim settings As New XmlDocument
                settings.Load(args(0))
                address = settings.SelectSingleNode("/SysSettings/CenterAddress").InnerText.Trim
            ElseIf args.Length > 0 Then
                address = args(0)
            End If
            Dim folder As String = If(args.Length > 1, args(1), AppDomain.CurrentDomain.BaseDirectory)

            Dim server As New Server(address, folder)
            server.Start()
            Console.WriteLine("center stand-in listening on {0}, record folder {1}", address, folder)
            Thread.Sleep(Timeout.Infinite)
        End Sub

    End Module

End Namespace
