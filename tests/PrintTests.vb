Imports System.IO
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient
Imports jp.pelrora.LabelPrintClient.H02P01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

''' <summary>
''' Printing labels after a register and the center linkage: the records to print, the print-number rule
''' of BaseEntryForm.AutoPrint (only exactly one distinct print number prints, one label page per record), and the
''' center calls against the center stand-in (stubs/CenterServer, run here in-process on its own port).
''' Runs against the project's database (db/dbctl.sh start) and its seed, under a display (xvfb-run).
''' </summary>
<Collection("Database")>
Public Class PrintTests
    Implements IDisposable

    ''' <summary>
    ''' Queue rows are keyed by this process id together with the machine id (see the condition in
    ''' the first test), so this class's queue is kept apart from other processes'.
    ''' </summary>
    Private Const PROCESS_ID As String = "420107H02P01V01_prt"
    ''' <summary>
    ''' The in-process center server listens at this address, and SysInfo.CenterAddress is pointed
    ''' at it so the client's calls reach that server.
    ''' </summary>
    Private Const CENTER_ADDRESS As String = "127.0.0.1:55481"

    ''' <summary>
    ''' A GUID suffix gives each test instance its own label and center folders, which Dispose
    ''' deletes.
    ''' </summary>
    Private ReadOnly m_OutputFolder As String = Path.Combine(Path.GetTempPath(), "PrintTests_labels_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly m_CenterFolder As String = Path.Combine(Path.GetTempPath(), "PrintTests_center_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly m_Center As CenterServer.Server
    ''' <summary>
    ''' kanri_no of every record this test inserted. Dispose deletes exactly these, so rows from the
    ''' seed and from other tests stay.
    ''' </summary>
    Private ReadOnly m_Inserted As New List(Of String)
    ''' <summary>
    ''' The global SysInfo values as they were before this test changed them; Dispose restores them
    ''' for other test classes.
    ''' </summary>
    Private ReadOnly m_SavedSettings As String()

    ''' <summary>
    ''' Runs before every test, so each test gets a fresh center server. Error files left by an
    ''' earlier run are deleted first so they cannot satisfy a later Assert.Single or Assert.Empty.
    ''' </summary>
    Public Sub New()
        TestDb.Initialize()
        m_SavedSettings = {SystemContext.SysInfo.CenterAddress, SystemContext.SysInfo.PrintOutputFolder}
        SystemContext.SysInfo.CenterAddress = CENTER_ADDRESS
        SystemContext.SysInfo.PrintOutputFolder = m_OutputFolder
        m_Center = New CenterServer.Server(CENTER_ADDRESS, m_CenterFolder)
        m_Center.Start()
        DeleteErrorFiles()
    End Sub

    ''' <summary>
    ''' Stops the server and restores the settings first, then empties the queue, removes the
    ''' inserted records, and deletes the error files and temporary folders.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        m_Center.Stop()
        SystemContext.SysInfo.CenterAddress = m_SavedSettings(0)
        SystemContext.SysInfo.PrintOutputFolder = m_SavedSettings(1)
        Queue()
        Dim ent As New T070DpcPlnTrxHer
        Dim dAccess As DataAccess = DataAccess.GetInstance()
        ' Deletes each inserted kanri_no from all three head tables inside one transaction, so
        ' cleanup commits as a whole.
        dAccess.BeginTransaction()
        For Each kanri_no As String In m_Inserted
            For Each table As String In {"T070DpcPlnTrxHer_1", "T070DpcPlnTrxHer_2", "T070DpcPlnTrxHer_3"}
                ent.DeleteTableData(dAccess, kanri_no, table)
            Next
        Next
        dAccess.Commit()
        DeleteErrorFiles()
        For Each folder As String In {m_OutputFolder, m_CenterFolder}
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Next
    End Sub

#Region "records, queue and error files"

    ''' <summary>Registers one shipment record (three head parts) as the register job does; returns its kanri_no.</summary>
    Private Function InsertShipment(ByVal print_no As String, Optional ByVal del_kbn As String = "0") As String
        Dim head As New T070DpcPlnTrxHer.HeadRow
        head.com_member_id = SystemContext.ComMemberID
        head.com_pc_id = SystemContext.ComPcID
        head.login_group_id = SystemContext.LoginGroupID
        head.login_user_id = SystemContext.LoginUserID
        ' Member id, "P", the time to the millisecond and six GUID hex characters. For example, at
        ' 14:05:09.123 this gives the member id followed by "P140509123" and six more characters,
        ' so two inserts in the same millisecond still differ.
        head.kanri_no = SystemContext.ComMemberID & "P" & DateTime.Now.ToString("HHmmssfff") & Guid.NewGuid().ToString("N").Substring(0, 6)
        head.meisai_no = "1"
        head.meisai_eda_no = "1"
        head.print_no = print_no
        head.todoke_kokyaku_zip = "1000001"
        head.todoke_kokyaku_adr1 = "東京都千代田区千代田"
        head.todoke_kokyaku1_nm = "郵便 太郎"
        head.todoke_kokyaku_tel = "0312345678"
        head.goirai_kokyaku1_nm = "試験商店"
        head.kiji1_nm = "書籍"
        head.unchin_amn = "1200"
        ' "1" marks a deleted record. The first test uses it to check that the del_kbn = '0'
        ' filter drops such records.
        head.del_kbn = del_kbn
        Dim ent As New T070DpcPlnTrxHer
        Dim dAccess As DataAccess = DataAccess.GetInstance()
        ' All three head parts are written in one transaction, and the kanri_no is recorded only
        ' after the commit.
        dAccess.BeginTransaction()
        ent.InsertHeadData_1(dAccess, head)
        ent.InsertHeadData_2(dAccess, head)
        ent.InsertHeadData_3(dAccess, head)
        dAccess.Commit()
        m_Inserted.Add(head.kanri_no)
        Return head.kanri_no
    End Function

    ''' <summary>Puts the records in this machine's print queue, as the register job does (no records empties it).</summary>
    Private Shared Sub Queue(ByVal ParamArray kanri_no As String())
        Dim queueTable As New DataTable
        queueTable.Columns.Add("sort_seq")
        queueTable.Columns.Add("value01")
        For i As Integer = 0 To kanri_no.Length - 1
            ' sort_seq is 1-based and follows argument order; value01 carries the kanri_no that
            ' the print condition joins on.
            queueTable.Rows.Add((i + 1).ToString, kanri_no(i))
        Next
        ' Asserting here stops a test at once if the queue write fails, instead of later with a
        ' misleading print result.
        Assert.True(T070WrkTblFwdDat.UpdateT070WrkTblFwdDat(queueTable, PROCESS_ID))
    End Sub

    ''' <summary>The folder AutoPrint looks for the center's error files in (the executable's folder).</summary>
    Private Shared ReadOnly Property ExeFolder As String
        Get
            ' ApplicationBase.Info.DirectoryPath is the folder of the running executable, which is
            ' where the center's IF_*.dat error files are written.
            Return New ApplicationServices.ApplicationBase().Info.DirectoryPath
        End Get
    End Property

    Private Shared Function ErrorFiles(ByVal pattern As String) As String()
        Return Directory.GetFiles(ExeFolder, pattern)
    End Function

    Private Shared Sub DeleteErrorFiles()
        For Each pattern As String In {"IF_TIMEOUT_*.dat", "IF_ERROR_01_*.dat", "IF_ERROR_03_*.dat"}
            For Each file As String In ErrorFiles(pattern)
                IO.File.Delete(file)
            Next
        Next
    End Sub

    Private Function LabelPages() As String()
        ' If AutoPrint printed nothing, the folder is never created, so this returns an empty
        ' array instead of throwing.
        If Not Directory.Exists(m_OutputFolder) Then Return New String() {}
        Return Directory.GetFiles(m_OutputFolder, "*.png")
    End Function

    Private Shared Function PrintFlags() As Z02I01V01.CenterServiceAction.ExecuteFlg
        ' Turns on three linkage actions; the center records them as
        ' "action=YUPAC_YOYAKU,YUBIN_YOYAKU,MAIL_RENKEI".
        Return New Z02I01V01.CenterServiceAction.ExecuteFlg With {.YUPAC_YOYAKU = True, .YUBIN_YOYAKU = True, .MAIL_RENKEI = True}
    End Function

    ''' <summary>
    ''' While AutoPrint runs: presses "印刷" on the print screen when it opens and closes every other dialog (the
    ''' message boxes), keeping their captions.
    ''' </summary>
    Private NotInheritable Class PrintAnswer
        Implements IDisposable

        ''' <summary>
        ''' A Windows Forms timer ticks on the UI thread, so its ticks also run inside a modal
        ''' dialog's message loop while AutoPrint is blocked in it.
        ''' </summary>
        Private ReadOnly m_Timer As New Timer With {.Interval = 50}
        Public ReadOnly Captions As New List(Of String)
        Public PrintScreenShown As Boolean

        Public Sub New()
            AddHandler m_Timer.Tick,
                Sub()
                    ' ToList takes a snapshot, because closing a form changes OpenForms while the
                    ' loop is running.
                    For Each open As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso f.Modal).ToList()
                        If TypeOf open Is P01P01V02.Frm420107P01P01V02 Then
                            ' The print screen stays open until printing ends, so this flag makes
                            ' sure "印刷" is clicked only once.
                            If PrintScreenShown Then Continue For
                            PrintScreenShown = True
                            DirectCast(open.Controls.Find("btnPrint", True)(0), Button).PerformClick()
                        Else
                            Captions.Add(open.Text)
                            ' Setting DialogResult on a modal form closes it; its caption is kept
                            ' first so tests can assert which messages appeared.
                            open.DialogResult = DialogResult.OK
                        End If
                    Next
                End Sub
            m_Timer.Start()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            m_Timer.Dispose()
        End Sub
    End Class

#End Region

    <Fact>
    Public Sub SelectTransactionData_QueuedUndeletedRecords_ComeWithTheirLabelFields()
        Dim printed As String = InsertShipment("101")
        Dim deleted As String = InsertShipment("101", "1")
        InsertShipment("101")                                   ' not queued
        ' Of the three records, only the first is both queued and not deleted, so it is the only
        ' one expected back.
        Queue(printed, deleted)
        ' the condition and filter as AutoPrint builds them
        Dim cond As String = "exists (select 1 from T070WrkTblFwdDat as wrk where " &
                             " wrk.machine_id = " & SqlHelper.GetSqlCharForString(SystemContext.MachineId) &
                             " and wrk.process_id = " & SqlHelper.GetSqlCharForString(PROCESS_ID) &
                             " and T070DpcPlnTrxHer_1.kanri_no = wrk.value01)"
        Dim where As String = "T070DpcPlnTrxHer_3.del_kbn = '0'"

        Dim dt As DataTable = Nothing
        Assert.True(P01P01V02.EntT070DpcPlnTrxHer.SelectTransactionData(dt, cond, where))

        ' Assert.Single shows that both the deleted record and the unqueued record are excluded.
        Dim row As DataRow = Assert.Single(dt.Rows.Cast(Of DataRow)())
        Assert.Equal(printed, DBHelper.GetString(row("kanri_no")).Trim)
        Assert.Equal("101", DBHelper.GetString(row("print_no")).Trim)
        Assert.Equal("郵便 太郎", DBHelper.GetString(row("todoke_kokyaku1_nm")))
        Assert.Equal("書籍", DBHelper.GetString(row("kiji1_nm")))
        Assert.Equal(1200D, DBHelper.GetDecimal(row("unchin_amn")))

        ' nothing queued: False, and dt is not filled
        Queue()
        Dim none As DataTable = Nothing
        ' With an empty queue the call returns False and leaves the table as Nothing rather than
        ' an empty table.
        Assert.False(P01P01V02.EntT070DpcPlnTrxHer.SelectTransactionData(none, cond, where))
        Assert.Null(none)
    End Sub

    <Fact>
    Public Sub AutoPrint_OneDistinctPrintNumber_PrintsOneLabelPerRecordWithATrackingNumber()
        ' "101" and " 101 " are one print number (trimmed, lower-cased)
        Dim first As String = InsertShipment("101")
        Dim second As String = InsertShipment(" 101 ")
        Queue(first, second)

        ' The answerer is created before AutoPrint starts, so its timer is already ticking when
        ' the first modal dialog opens.
        Using answer As New PrintAnswer, form As New BaseEntryForm
            form.AutoPrint(PROCESS_ID, Z02I01V01.StartMode.Normal)
            Assert.True(answer.PrintScreenShown)
            Assert.Equal(New String() {"情報"}, answer.Captions.ToArray())              ' the completion message (not production: no linkage)
        End Using

        ' One PNG page per queued record: two records give two pages.
        Assert.Equal(2, LabelPages().Length)
        Using query As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery("SELECT tsuiseki_no FROM T070DpcPlnTrxHer_1 WHERE kanri_no = :kanri_no")
            query.SetString("kanri_no", first)
            ' After printing, a 12-digit tracking number has been written back to the record's
            ' first head table.
            Assert.Matches("^[0-9]{12}$", DBHelper.GetString(query.GetFirstRow()("tsuiseki_no")))
        End Using
    End Sub

    <Fact>
    Public Sub AutoPrint_TwoDistinctPrintNumbers_PrintsNothing()
        ' The two records carry different print numbers, so AutoPrint shows neither the print
        ' screen nor any message and writes no pages.
        Queue(InsertShipment("101"), InsertShipment("102"))

        Using answer As New PrintAnswer, form As New BaseEntryForm
            form.AutoPrint(PROCESS_ID, Z02I01V01.StartMode.Normal)
            Assert.False(answer.PrintScreenShown)
            Assert.Empty(answer.Captions)
        End Using

        Assert.Empty(LabelPages())
    End Sub

    <Fact>
    Public Sub CenterLinkage_CenterAccepts_SendsTheQueuedRecordsAndClearsEarlierErrorFiles()
        Dim kanri_no As String = InsertShipment("101")
        Queue(kanri_no)
        ' An old timeout file is planted first; a successful linkage is expected to delete it.
        File.WriteAllLines(Path.Combine(ExeFolder, "IF_TIMEOUT_19990101000000000.dat"), {"TIMEOUT"})

        Dim version As New Hashtable
        ' Checks that the center answers a version request with ReturnCD "0000" before the linkage
        ' itself runs.
        Assert.True(New CenterInterface.VersionInfoNewReq().Request(New DataTable, Nothing, String.Empty, version))
        Assert.Equal("0000", version("ReturnCD"))

        Dim msg As String = String.Empty
        Assert.True(Z02I01V01.CenterServiceAction.ExecuteCenterLinkageAction(PrintFlags(), SystemContext.LoginUserID, PROCESS_ID, msg))

        ' The center writes what it received to its record file: the actions, then one "row=" line
        ' per record, with a tab after the kanri_no.
        Dim received As String = File.ReadAllText(Path.Combine(m_CenterFolder, CenterServer.Server.RECORD_FILE))
        Assert.Contains("action=YUPAC_YOYAKU,YUBIN_YOYAKU,MAIL_RENKEI", received)
        Assert.Contains("row=" & kanri_no.Trim & vbTab, received)
        Assert.Empty(ErrorFiles("IF_TIMEOUT_*.dat"))
    End Sub

    <Fact>
    Public Sub CenterLinkage_CenterRefuses_FailsWithItsMessageAndLeavesAnError03File()
        Queue(InsertShipment("101"))
        ' The fail file makes the center refuse. Its first line is the error code and its second
        ' line is the message returned to the client.
        File.WriteAllLines(Path.Combine(m_CenterFolder, CenterServer.Server.FAIL_FILE), {"9001", "センターは停止中です。"})

        Dim msg As String = String.Empty
        Assert.False(Z02I01V01.CenterServiceAction.ExecuteCenterLinkageAction(PrintFlags(), SystemContext.LoginUserID, PROCESS_ID, msg))

        Assert.Equal("センターは停止中です。", msg)
        ' Exactly one IF_ERROR_03 file is left behind, and its first line is the code the center
        ' returned.
        Assert.Equal("9001", File.ReadAllLines(Assert.Single(ErrorFiles("IF_ERROR_03_*.dat")))(0))
    End Sub

    <Fact>
    Public Sub CenterLinkage_CenterUnreachable_FailsAsATimeoutAndLeavesATimeoutFile()
        Queue(InsertShipment("101"))
        ' Stopping the server means the connection fails outright, which the client reports as a
        ' timeout.
        m_Center.Stop()

        Dim msg As String = String.Empty
        Assert.False(Z02I01V01.CenterServiceAction.ExecuteCenterLinkageAction(PrintFlags(), SystemContext.LoginUserID, PROCESS_ID, msg))

        ' On a timeout the message comes from message E0742019073, not from the center, and
        ' exactly one timeout file is written.
        Assert.Equal(MessageManger.GetMessage("E0742019073"), msg)
        Assert.Equal("TIMEOUT", File.ReadAllLines(Assert.Single(ErrorFiles("IF_TIMEOUT_*.dat")))(0))
    End Sub

End Class
