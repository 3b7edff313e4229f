Imports System.IO
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

' テストは 1 つのデータベースと SystemContext（Shared）を共有するので、並行には走らせない
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
'''     テスト用のデータベースと SystemContext の準備
''' </summary>
Public NotInheritable Class TestDb

    Private Sub New()
    End Sub

    ''' <summary>
    '''     データベースを作り直し（db/dbctl.sh reset：スキーマとシードの読込み）、SystemContext を初期化して
    '''     MainForm と同じ会員・PC・グループ・ユーザーを設定する
    ''' </summary>
    Public Shared Sub Reset()
        ' Closes this process's connections through DataAccess.CloseAll before the script rebuilds
        ' the database, so none of them stays open across the reset.
        DataAccess.CloseAll()

        Dim info As New Diagnostics.ProcessStartInfo("bash", """" & FindDbCtl() & """ reset")
        info.UseShellExecute = False
        info.RedirectStandardError = True
        ' Standard error is read to its end before WaitForExit, because waiting first could block
        ' once the script fills the redirected pipe. On a non-zero exit code, that text becomes
        ' the exception message.
        Using dbctl As Diagnostics.Process = Diagnostics.Process.Start(info)
            Dim message As String = dbctl.StandardError.ReadToEnd()
            dbctl.WaitForExit()
            If dbctl.ExitCode <> 0 Then Throw New InvalidOperationException("db/dbctl.sh reset: " & message)
        End Using

        Initialize()
    End Sub

    ''' <summary>
    '''     SystemContext を初期化して（初回だけ）、MainForm と同じ会員・PC・グループ・ユーザーを設定する
    ''' </summary>
    Public Shared Sub Initialize()
        ' SystemContext.Initialize runs only while MemberDic is still Nothing, so later calls
        ' reuse the loaded context. The four IDs below are set on every call, because tests such
        ' as the lock test change them.
        If SystemContext.MemberDic Is Nothing AndAlso Not SystemContext.Initialize() Then
            Throw New InvalidOperationException("SystemContext.Initialize() failed")
        End If
        ' The IDs carry fixed-width padding: the member ID to 8 characters, the PC ID to 4, and
        ' the group and user IDs to 30.
        SystemContext.ComMemberID = "001     "
        SystemContext.ComPcID = "001 "
        SystemContext.LoginGroupID = "001".PadRight(30)
        SystemContext.LoginUserID = "usr".PadRight(30)
    End Sub

    ''' <summary>
    ''' Walks up from the test assembly's folder, one parent per pass, until db/dbctl.sh exists.
    ''' GetDirectoryName returns Nothing above the root, which ends the loop and leads to the
    ''' FileNotFoundException.
    ''' </summary>
    Private Shared Function FindDbCtl() As String
        Dim folder As String = Path.GetDirectoryName(GetType(TestDb).Assembly.Location)
        While folder IsNot Nothing
            Dim script As String = Path.Combine(folder, "db", "dbctl.sh")
            If File.Exists(script) Then Return script
            folder = Path.GetDirectoryName(folder)
        End While
        Throw New FileNotFoundException("db/dbctl.sh")
    End Function

End Class
