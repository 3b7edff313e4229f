Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.H02P01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

''' <summary>
''' Shipment records, their templates, numbering and the record lock.
''' Runs against the project's database (db/dbctl.sh start) with the seed member, PC, group and user.
''' </summary>
<Collection("Database")>
Public Class TrxEntityTests

    ''' <summary>
    ''' Program ID of the entry screens. Both the paging queue written by UpdateT070WrkTblFwdDat and
    ''' the record locks taken by LockRec are keyed by it.
    ''' </summary>
    Private Const MAIN_PG_ID As String = "420107H02P01V01"

    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test starts with SystemContext loaded and
    ''' the seed IDs restored. The database itself is not rebuilt here, so each test cleans up its
    ''' own rows.
    ''' </summary>
    Public Sub New()
        TestDb.Initialize()
    End Sub

    ''' <summary>A record as the register job builds it: values in each of the three head parts and two lines.</summary>
    Private Shared Function NewShipment(ByVal kanri_no As String) As T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' Every head part and every line carries the same four context IDs and the same kanri_no,
        ' which the later reads and Remove use to find the record again.
        Dim data As New T070DpcPlnTrxHer.T070DpcPlnTrxData
        data.Head.com_member_id = SystemContext.ComMemberID
        data.Head.com_pc_id = SystemContext.ComPcID
        data.Head.login_group_id = SystemContext.LoginGroupID
        data.Head.login_user_id = SystemContext.LoginUserID
        data.Head.kanri_no = kanri_no
        data.Head.meisai_no = "1"
        data.Head.meisai_eda_no = "1"
        data.Head.todoke_kokyaku1_nm = "郵便 太郎"          ' part 1
        data.Head.template_no = "3"
        data.Head.yuso_kosu = "2"                          ' part 2
        data.Head.kuko_delvrydaynumutlmapIds = "A1"
        data.Head.input_kbn = "3"                          ' part 3
        data.Head.unchin_amn = "1200"
        data.Head.tomeoki_kikan = ""                       ' a blank number stays blank
        data.Head.del_kbn = "0"
        data.Detail = New ArrayList
        For i As Integer = 1 To 2
            Dim line As New T070DpcPlnTrxBDw
            line.m_Detail.com_member_id = data.Head.com_member_id
            line.m_Detail.com_pc_id = data.Head.com_pc_id
            line.m_Detail.login_group_id = data.Head.login_group_id
            line.m_Detail.login_user_id = data.Head.login_user_id
            line.m_Detail.kanri_no = kanri_no
            line.m_Detail.meisai_no = i.ToString
            line.m_Detail.shohin_nm = "品物" & i
            line.m_Detail.shohin_suryo = (i * 3).ToString
            data.Detail.Add(line)
        Next
        Return data
    End Function

    ''' <summary>
    ''' The head is spread over three tables, each written by its own method, and the lines go to a
    ''' fourth table. All four writes run in one transaction on the shared DataAccess instance, and
    ''' Commit comes only after the last insert.
    ''' </summary>
    Private Shared Sub Insert(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData)
        Dim ent As New T070DpcPlnTrxHer
        Dim dAccess As DataAccess = DataAccess.GetInstance()
        dAccess.BeginTransaction()
        ent.InsertHeadData_1(dAccess, data.Head)
        ent.InsertHeadData_2(dAccess, data.Head)
        ent.InsertHeadData_3(dAccess, data.Head)
        ent.InsertDetailData(dAccess, data.Detail)
        dAccess.Commit()
    End Sub

    ''' <summary>
    ''' Deletes the record's rows from the three head tables and the detail table by kanri_no, in
    ''' one transaction. Tests call it from Finally, so a record is removed even when an assertion
    ''' fails.
    ''' </summary>
    Private Shared Sub Remove(ByVal kanri_no As String)
        Dim ent As New T070DpcPlnTrxHer
        Dim dAccess As DataAccess = DataAccess.GetInstance()
        dAccess.BeginTransaction()
        For Each table As String In {"T070DpcPlnTrxHer_1", "T070DpcPlnTrxHer_2", "T070DpcPlnTrxHer_3", "T070DpcPlnTrxBDw"}
            ent.DeleteTableData(dAccess, kanri_no, table)
        Next
        dAccess.Commit()
    End Sub

    ''' <summary>
    ''' Builds the member ID, "T", the time to the millisecond and six hex digits of a new GUID. For
    ''' example, member "001     " at 12:34:56.789 gives "001     T123456789" followed by six hex
    ''' characters, so repeated runs do not collide.
    ''' </summary>
    Private Shared Function NewKanriNo() As String
        Return SystemContext.ComMemberID & "T" & DateTime.Now.ToString("HHmmssfff") & Guid.NewGuid().ToString("N").Substring(0, 6)
    End Function

    <Fact>
    Public Sub Shipment_WrittenInThreePartsWithDetails_ReadsBackThroughPaging()
        Dim kanri_no As String = NewKanriNo()
        Dim written As T070DpcPlnTrxHer.T070DpcPlnTrxData = NewShipment(kanri_no)
        ' The paging queue is a DataTable with the columns sort_seq and value01. The single row
        ' puts this record at position 0.
        Dim queue As New DataTable
        queue.Columns.Add("sort_seq")
        queue.Columns.Add("value01")
        queue.Rows.Add("0", kanri_no)
        Try
            Insert(written)
            ' Writing the queue under MAIN_PG_ID is what lets the per-machine reads below find the
            ' record.
            Assert.True(T070WrkTblFwdDat.UpdateT070WrkTblFwdDat(queue, MAIN_PG_ID))

            Dim ent As New EntT070DTplpcPlnTrxHer
            ' The count is taken for this machine's queue, so exactly one record is expected, and
            ' page 0 returns its head.
            Assert.Equal(1, ent.SelectDataCnt(SystemContext.MachineId))
            Dim head As DataTable = ent.SelectHeadData(SystemContext.MachineId, 0)
            Assert.Equal(1, head.Rows.Count)

            ' CreateTransactionStructure turns the joined head row back into the same data
            ' structure that was written, so CompareRow can set the two side by side.
            Dim readBack As T070DpcPlnTrxHer.T070DpcPlnTrxData = T070DpcPlnTrxHer.CreateTransactionStructure(head.Rows(0))
            Assert.Equal("郵便 太郎", readBack.Head.todoke_kokyaku1_nm)
            Assert.Equal("2", readBack.Head.yuso_kosu)
            Assert.Equal("1200", readBack.Head.unchin_amn)
            ' Every head field (unset ones read back as "") equals what was written.
            Dim headOnly As T070DpcPlnTrxHer.T070DpcPlnTrxData = written
            ' Detail is replaced by an empty list so that only the head fields take part in the
            ' comparison.
            headOnly.Detail = New ArrayList
            Assert.True(New T070DpcPlnTrxHer().CompareRow(headOnly, readBack))

            Dim lines As DataTable = ent.SelectDetailData(kanri_no)
            Assert.Equal(2, lines.Rows.Count)
            Assert.Equal(6D, DBHelper.GetDecimal(lines.Select("meisai_no = '2'")(0)("shohin_suryo")))
        Finally
            ' The cleanup writes an empty clone of the queue (same columns, no rows) under
            ' MAIN_PG_ID, then removes the record.
            T070WrkTblFwdDat.UpdateT070WrkTblFwdDat(queue.Clone(), MAIN_PG_ID)
            Remove(kanri_no)
        End Try
    End Sub

    <Fact>
    Public Sub Shipment_EditRewritesEachPartAndDeleteFlagRetiresIt()
        Dim kanri_no As String = NewKanriNo()
        Dim data As T070DpcPlnTrxHer.T070DpcPlnTrxData = NewShipment(kanri_no)
        Try
            Insert(data)
            ' Changes one field in each of the three head parts and drops the second line, so each
            ' update and the line rewrite has a visible effect.
            data.Head.todoke_kokyaku1_nm = "変更 次郎"
            data.Head.yuso_kosu = "3"
            data.Head.unchin_amn = "900"
            data.Detail.RemoveAt(1)

            Dim ent As New T070DpcPlnTrxHer
            Dim dAccess As DataAccess = DataAccess.GetInstance()
            dAccess.BeginTransaction()
            ent.UpdateHeadData_1(dAccess, data.Head)
            ent.UpdateHeadData_2(dAccess, data.Head)
            ent.UpdateHeadData_3(dAccess, data.Head, True)
            ' Lines are not updated in place. All lines of the record are deleted, then the one
            ' remaining line is inserted again, inside the same transaction as the head updates.
            ent.DeleteTableData(dAccess, kanri_no, "T070DpcPlnTrxBDw")
            ent.InsertDetailData(dAccess, data.Detail)
            dAccess.Commit()

            ' The same filter, qualified with T070DpcPlnTrxHer_1, is passed to all three part
            ' reads, so each read returns this record only.
            Dim where As String = " AND T070DpcPlnTrxHer_1.kanri_no = '" & kanri_no & "'"
            Assert.Equal("変更 次郎", DBHelper.GetString(T070DpcPlnTrxHer.GetT070DpcPlnTrxHerData1(dAccess, where, "").Rows(0)("todoke_kokyaku1_nm")))
            Assert.Equal(3, DBHelper.GetInt(T070DpcPlnTrxHer.GetT070DpcPlnTrxHerData2(dAccess, where, "").Rows(0)("yuso_kosu")))
            Assert.Equal(900, DBHelper.GetInt(T070DpcPlnTrxHer.GetT070DpcPlnTrxHerData3(dAccess, where, "").Rows(0)("unchin_amn")))
            ' One line remains after the delete-and-insert.
            Assert.Single(New EntT070DTplpcPlnTrxHer().SelectDetailData(kanri_no).Rows)

            ' The save of an edit retires the old rows (del_kbn "1"); the selects that skip retired rows no longer see them.
            Dim template As New EntT070DTplpcPlnTrxHer
            dAccess.BeginTransaction()
            ' UpdateDelKbn is given the head rows exactly as the selecting read returns them. That
            ' read runs inside the same transaction, before the flag is set.
            ent.UpdateDelKbn(dAccess, template.SelectHeadDataFromKanriNo(kanri_no, True))
            dAccess.Commit()
            Assert.Empty(template.SelectHeadDataFromKanriNo(kanri_no, True).Rows)
            ' The read with False still returns the row, so retiring flags the record without
            ' deleting it.
            Assert.Single(template.SelectHeadDataFromKanriNo(kanri_no, False).Rows)
        Finally
            Remove(kanri_no)
        End Try
    End Sub

    <Fact>
    Public Sub GetNo_CountsUpPerCodeAndAnswersMinusOneForAnUnknownCode()
        ' Two calls in a row for the same code must give consecutive numbers, for example 41 then
        ' 42. The test does not put the numbers back, so each run moves this sequence on by two.
        Dim first As Integer = T070Numbering.GetNo(T070Numbering.KANRI_NO)
        Dim second As Integer = T070Numbering.GetNo(T070Numbering.KANRI_NO)
        Assert.True(first > 0)
        Assert.Equal(first + 1, second)
        ' An unknown numbering code answers -1 rather than throwing.
        Assert.Equal(-1, T070Numbering.GetNo("999"))
    End Sub

    <Fact>
    Public Sub LockRec_RefusesASecondHolderUntilTheFirstReleases()
        ' A fresh key, so no lock left by an earlier run can collide with this one.
        Dim key As String = NewKanriNo()
        Dim msg As String = String.Empty
        Dim firstUser As String = SystemContext.LoginUserID
        Try
            ' The same key is passed as both lock keys. On a refused lock, msg receives the
            ' refusal text that is checked below.
            Assert.True(T070XclCtl.LockRec(MAIN_PG_ID, "03", "2", key, key, msg))

            ' Switching LoginUserID makes the next request come from a second holder while the
            ' first lock is still held.
            SystemContext.LoginUserID = "usr2".PadRight(30)
            Assert.False(T070XclCtl.LockRec(MAIN_PG_ID, "03", "2", key, key, msg))
            Assert.NotEmpty(msg)
            ' The second user's unlock releases only its own locks.
            Assert.True(T070XclCtl.UnLockRec(MAIN_PG_ID, "03", msg))
            ' The first user's lock survives the second user's unlock, so the request is still
            ' refused.
            Assert.False(T070XclCtl.LockRec(MAIN_PG_ID, "03", "2", key, key, msg))

            ' Only after the first user unlocks can the second user take the lock.
            SystemContext.LoginUserID = firstUser
            Assert.True(T070XclCtl.UnLockRec(MAIN_PG_ID, "03", msg))
            SystemContext.LoginUserID = "usr2".PadRight(30)
            Assert.True(T070XclCtl.LockRec(MAIN_PG_ID, "03", "2", key, key, msg))
        Finally
            ' Both users unlock in Finally, so a failed assertion leaves no lock of either user
            ' behind. The original user is restored last.
            T070XclCtl.UnLockRec(MAIN_PG_ID, "03", msg)
            SystemContext.LoginUserID = firstUser
            T070XclCtl.UnLockRec(MAIN_PG_ID, "03", msg)
        End Try
    End Sub

    <Fact>
    Public Sub Template_ListedPerScreenTypeAndReadWithItsSettings()
        ' With these arguments the seed yields one template. Its VALUE_MEMBER is the template ID
        ' used by the reads that follow.
        Dim list As DataTable = T070DTplpcPlnTrxHer.GetTemplateList("2", "03")
        Assert.Equal(1, list.Rows.Count)
        Dim tpl_id As String = list.Rows(0)("VALUE_MEMBER").ToString()
        Assert.NotNull(T070DTplpcPlnTrxHer.FindByPrimaryKey(SystemContext.ComMemberID, SystemContext.ComPcID, tpl_id))
        ' ID "0" matches no template, and FindByPrimaryKey answers Nothing rather than throwing.
        Assert.Null(T070DTplpcPlnTrxHer.FindByPrimaryKey(SystemContext.ComMemberID, SystemContext.ComPcID, "0"))

        Dim ent As New EntT070DTplpcPlnTrxHer
        Dim head As DataTable = ent.SelectTemplateHeadData(tpl_id)
        Assert.Equal(1, head.Rows.Count)
        Assert.Equal("3", DBHelper.GetString(head.Rows(0)("input_kbn")))
        Assert.Equal(1, DBHelper.GetInt(head.Rows(0)("yuso_kosu")))
        Dim settings As DataTable = ent.SelectSettingData(tpl_id)
        Assert.Equal(1, settings.Rows.Count)
        ' Only the first character of grp_todoke is compared.
        Assert.Equal("1", DBHelper.GetString(settings.Rows(0)("grp_todoke")).Substring(0, 1))
    End Sub

    <Fact>
    Public Sub DefaultTemplate_SetThenFoundThenCleared()
        ' A default-template setting for entry_type "06" with template 6, for the current member,
        ' PC, group and user.
        Dim setting As New T070DTplCnf.TplCnf
        setting.com_member_id = SystemContext.ComMemberID
        setting.com_pc_id = SystemContext.ComPcID
        setting.login_group_id = SystemContext.LoginGroupID
        setting.login_user_id = SystemContext.LoginUserID
        setting.entry_type = "06"
        setting.template_no = "6"
        Dim ent As New T070DTplCnf
        Dim dAccess As DataAccess = DataAccess.GetInstance()
        Try
            dAccess.BeginTransaction()
            ent.InsertData(dAccess, setting)
            dAccess.Commit()
            Dim found As DataTable = T070DTplCnf.FindByPrimaryKey(SystemContext.ComMemberID, SystemContext.ComPcID, SystemContext.LoginUserID, "06")
            ' default_template_kbn was never set on the structure, yet it reads back as "1" after
            ' InsertData.
            Assert.Equal("1", DBHelper.GetString(found.Rows(0)("default_template_kbn")))
            Assert.Equal("6", DBHelper.GetString(found.Rows(0)("template_no")))
        Finally
            ' The delete runs in Finally on the same DataAccess, so the setting goes even when an
            ' assertion fails. The read after the Try then confirms that no row is left.
            dAccess.BeginTransaction()
            ent.DeleteData(dAccess, setting)
            dAccess.Commit()
        End Try
        Assert.Empty(T070DTplCnf.FindByPrimaryKey(SystemContext.ComMemberID, SystemContext.ComPcID, SystemContext.LoginUserID, "06").Rows)
    End Sub

    <Fact>
    Public Sub TransactionData_IsNothingOnlyWhileNoFieldAndNoDetailIsSet()
        ' isNothing answers True for Nothing. It answers False as soon as one head field is set,
        ' and also False for a Detail list that is empty but not Nothing.
        Assert.True(T070DpcPlnTrxHer.isNothing(Nothing))
        Dim notes As New T070DpcPlnTrxHer.T070DpcPlnTrxData
        notes.Head.kiji1_nm = "天地無用"
        Assert.False(T070DpcPlnTrxHer.isNothing(notes))
        Dim lines As New T070DpcPlnTrxHer.T070DpcPlnTrxData
        lines.Detail = New ArrayList
        Assert.False(T070DpcPlnTrxHer.isNothing(lines))
    End Sub

End Class
