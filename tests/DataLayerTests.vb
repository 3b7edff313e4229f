Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

''' <summary>
'''     データ層: 起動時の初期化、会員区分辞書、SQL Server の構文の SQL、トランザクション。
'''     プロジェクトのデータベース（db/dbctl.sh）をクラスの最初に作り直して使う。
''' </summary>
Public Class DataLayerTests
    Implements IClassFixture(Of DataLayerTests.Database)

    ''' <summary>クラスの最初に一度だけデータベースを作り直す</summary>
    Public Class Database
        ''' <summary>
        ''' xUnit creates this fixture once for the whole class, so Reset rebuilds the database once
        ''' and not before each test.
        ''' </summary>
        Public Sub New()
            TestDb.Reset()
        End Sub
    End Class

    ''' <summary>
    ''' xUnit builds a new instance for each test, so Initialize runs before every test while Reset
    ''' runs only once.
    ''' </summary>
    Public Sub New()
        TestDb.Initialize()
    End Sub

    ''' <summary>
    ''' The values are bound in order as parameters p0, p1 and so on, each turned into a string by
    ''' CStr, to match the :p0… placeholders in the SQL.
    ''' </summary>
    Private Shared Sub Execute(ByVal sql As String, ByVal ParamArray values As Object())
        Using query As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery(sql)
            For i As Integer = 0 To values.Length - 1
                query.SetString("p" & i, CStr(values(i)))
            Next
            query.ExecuteNoQuery()
        End Using
    End Sub

    <Fact>
    Public Sub Initialize_PassesOnThisMachine()
        Assert.True(SystemContext.Initialize())
        Assert.False(String.IsNullOrEmpty(SystemContext.PCCode))
    End Sub

    <Fact>
    Public Sub SettingMemberAndPc_FillsMemberDicFromDatabase()
        ' Clearing the member id first is expected to leave MemberDic empty, with env_kbn "". The
        ' values asserted afterwards can therefore only come from the padded ids set next.
        SystemContext.ComMemberID = ""
        Assert.Equal("", SystemContext.MemberDic.env_kbn)

        ' The ids are passed padded with spaces, eight characters for the member and four for the
        ' PC.
        SystemContext.ComMemberID = "001     "
        SystemContext.ComPcID = "001 "

        Assert.Equal("1", SystemContext.MemberDic.env_kbn)
        Assert.Equal("1", SystemContext.MemberDic.FrzUtlPbyFlg)
        Assert.Equal("試験会員", SystemContext.MemberDic.com_member_nm)
    End Sub

    <Fact>
    Public Sub MemberWithEndedPeriod_LeavesMemberDicUnfilled()
        ' The inserted row, whose period ran from 20000101 to 20001231, exists only inside this
        ' transaction. The Finally rolls it back and then runs Initialize again, because the test
        ' changed SystemContext.
        DataAccess.GetInstance().BeginTransaction()
        Try
            Execute("INSERT INTO T070MemberDic (com_member_id, com_pc_id, apl_stt_ymd, apl_tmt_ymd, com_member_nm, env_kbn, FrzUtlPbyFlg)" &
                    " VALUES (:p0, :p1, 20000101, 20001231, '終了会員', '0', '0')", "077", "077")

            SystemContext.ComMemberID = ""
            ' The id is cleared first here too, so MemberDic cannot keep values from an earlier
            ' test.
            SystemContext.ComMemberID = "077     "
            SystemContext.ComPcID = "077 "

            Assert.Equal("", SystemContext.MemberDic.com_member_nm)
        Finally
            DataAccess.GetInstance().Rollback()
            TestDb.Initialize()
        End Try
    End Sub

    <Fact>
    Public Sub GivenSqlServerSql_ListsTodaysLinkedDestinations()
        ' 連結（+）、[別名]、RTRIM、CONVERT(varchar(8), GETDATE(), 112) を使う SQL
        Dim insert As String = "INSERT INTO T070MemberHndlngPlcLnkageDic (com_member_id, com_pc_id, login_user_id," &
                               " syu_com_member_id, syu_com_pc_id, syu_login_user_id, syu_entry_nm, apl_stt_ymd, apl_tmt_ymd)" &
                               " VALUES (:p0, :p1, :p2, :p3, :p4, :p5, :p6, :p7, :p8)"
        Dim list As DataTable
        DataAccess.GetInstance().BeginTransaction()
        Try
            ' Of the two rows, 081 runs from 19900101 to 99991231 and so covers today, while 082
            ' ended on 20001231. The list filters on today's date, so only 081 is expected.
            ' VALUE_MEMBER holds the three destination ids joined by commas.
            Execute(insert, "001", "001", "usr", "081", "081", "usr81", "今の出荷先", "19900101", "99991231")
            Execute(insert, "001", "001", "usr", "082", "082", "usr82", "終わった出荷先", "20000101", "20001231")

            ' The list is read inside the transaction, so it sees the inserted rows. The DataTable
            ' it returns is still filled after the rollback, and the assertions run on it.
            list = T070MemberHndlngPlcLnkageDic.GetSakiMemberUserList()
        Finally
            DataAccess.GetInstance().Rollback()
        End Try

        Dim values As List(Of String) = (From row As DataRow In list.Rows Select CStr(row("VALUE_MEMBER"))).ToList()
        Assert.Contains("081,081,usr81", values)
        Assert.DoesNotContain("082,082,usr82", values)
        Assert.Equal("今の出荷先", list.Select("VALUE_MEMBER = '081,081,usr81'")(0)("DISPLAY_MEMBER"))
    End Sub

End Class
