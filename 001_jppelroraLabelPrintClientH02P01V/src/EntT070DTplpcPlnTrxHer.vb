Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

''' <summary>
''' Adds reservation, template and setting reads, part-by-part updates and group fee
''' recalculation to the template header entity. The Shared fields below are common to every
''' instance of this class.
''' </summary>
Public Class EntT070DTplpcPlnTrxHer
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DTplpcPlnTrxHer

#Region "共通項目取得（運賃用）"
    ''' <summary>
    ''' Supplies the GetDaibikiKbnStandard, GetDaibikiKbnSyukka, GetDaibikiKbnShitenCyokusetsu and
    ''' GetDaibikiKbnZenkoku lookups that CalculateYuPackUnchin chooses between by input_kbn. It
    ''' starts as Nothing. A new BizCommon is assigned at the start of every UpdateForComYuso3Unchin
    ''' call, and that method is the only caller of CalculateYuPackUnchin in this class.
    ''' </summary>
    Private Shared m_BizEx As jp.pelrora.LabelPrintClient.Z01I01V01.Biz.BizCommon

    ''' <summary>
    ''' This holds fee results keyed by YupackUnchinParameterToString. It is set to Nothing at
    ''' the start of each group recalculation and recreated on first use.
    ''' </summary>
    Private Shared m_hUnchinParamYupack As System.Collections.Hashtable = Nothing
    ''' <summary>
    ''' Cleared to Nothing together with m_hUnchinParamYupack at the start of each group
    ''' recalculation, so nothing stored under it carries over from one call to the next.
    ''' </summary>
    Private Shared m_hUnchinParamYubin As System.Collections.Hashtable = Nothing

    Private Shared m_Atsusa As DataTable = Nothing

    ''' <summary>
    ''' This maps "corCod|obsCod" to the office DataRow found for that pair. It is replaced with
    ''' an empty table at the start of each group recalculation.
    ''' </summary>
    Private Shared m_OfficeData As Hashtable = Nothing

    ''' <summary>
    ''' This maps print_no to its print-setting DataRow. It is replaced with an empty table at
    ''' the start of each group recalculation.
    ''' </summary>
    Private Shared m_PrintNoData As Hashtable = Nothing

    ''' <summary>
    ''' Replaced with a new empty Hashtable at the start of each group recalculation, together with
    ''' the office and print-setting maps.
    ''' </summary>
    Private Shared m_JigyoshoShishobakoKbn As Hashtable = Nothing

#End Region

    ''' <summary>
    ''' 予約データ数を取得
    ''' 
    ''' </summary>
    Public Function SelectDataCnt(ByVal machineID As String) As Integer

        ' The query is built as text with AppendLine, so each fragment ends in a line break. That
        ' break keeps keywords such as FROM apart from the table names that follow, without any
        ' added spaces.
        Dim sql As New System.Text.StringBuilder

        ' Declared outside the Try so the Finally block can reach it. It stays Nothing until
        ' CreatePreparedQuery succeeds.
        Dim query As Byd.Connection.PreparedQuery = Nothing

        ' Receives the single COUNT row from Fill. The value is read by position at the end, so
        ' the CNT alias is not needed to read it.
        Dim dt As New DataTable

        sql.AppendLine("SELECT ")
        sql.AppendLine(" COUNT(1)  AS CNT")
        sql.AppendLine("FROM ")
        ' Reservation part 1 and the work table are listed with a comma. Nothing ties them
        ' together except the conditions in the WHERE clause.
        sql.AppendLine("T070DpcPlnTrxHer_1")
        sql.AppendLine(",T070WrkTblFwdDat AS WK")

        sql.AppendLine("WHERE")
        ' 1=1 is always true and lets every real condition start with AND. Any of them can then be
        ' added, removed or reordered without touching the first.
        sql.AppendLine(" 1=1")
        ' The work rows are filtered by machine_id and process_id, so other machines and forms
        ' sharing T070WrkTblFwdDat are not counted.
        sql.AppendLine("AND WK.machine_id = " & SqlHelper.GetSqlCharForString(machineID))
        ' FORM_ID is the same value SelectHeadData filters on, so both methods read the same work
        ' rows. The count is taken over joined reservation rows, so a kanri_no with several part-1
        ' lines counts once for each line, not once per work position.
        sql.AppendLine("AND WK.process_id = " & SqlHelper.GetSqlCharForString(Frm420107H02P01V01_1.FORM_ID))
        ' rtrim strips trailing spaces from the stored ids before comparing them with the
        ' context values.
        sql.AppendLine("AND rtrim(T070DpcPlnTrxHer_1.com_member_id) =" & SqlHelper.GetSqlCharForString(Z01I01V01.Configuration.SystemContext.ComMemberID))
        ' Both context values come from SystemContext, so only reservations of the current member
        ' and PC are counted, even when the work table points at kanri_no values that also exist
        ' for others.
        sql.AppendLine("AND rtrim(T070DpcPlnTrxHer_1.com_pc_id) =" & SqlHelper.GetSqlCharForString(Z01I01V01.Configuration.SystemContext.ComPcID))
        ' This join pairs each work row with its reservation through value01. Without it, the
        ' count would be the product of the two row sets.
        sql.AppendLine("AND T070DpcPlnTrxHer_1.kanri_no = WK.value01")

        Try
            ' The statement carries no bind parameters. SqlHelper has already written every value
            ' into the text, so the query runs exactly as built.
            query = Byd.Connection.DataAccess.GetInstance().CreatePreparedQuery(sql.ToString)

            ' Fill loads the result into dt. The COUNT row is read after the Try block, once the
            ' query has been disposed.
            query.Fill(dt)

        Catch ex As Exception
            Throw ex
        Finally
            ' query is still Nothing when CreatePreparedQuery throws. This check keeps Dispose
            ' from being called on Nothing in that case.
            If query IsNot Nothing Then
                query.Dispose()
            End If
        End Try
        ' COUNT always returns exactly one row, so Rows(0) exists even when the queue is
        ' empty. In that case the result is 0.
        Return CInt(dt.Rows(0).Item(0))
    End Function


    ''' <summary>
    ''' 予約ヘッダーデータを取得する
    ''' 
    ''' </summary>
    ''' <remarks>
    ''' [機能]予約ヘッダーテーブルを検索
    ''' </remarks>
    Public Function SelectHeadData(ByVal machineID As String, ByVal NowPage As Integer) As DataTable

        ' Unlike SelectDataCnt, this builder never holds SELECT or FROM text. It holds only the
        ' AND conditions appended below.
        Dim sql As New System.Text.StringBuilder

        ' Holds extra FROM text for the three readers. It stays empty until the work table is
        ' named further down.
        Dim work As String = String.Empty
        Dim query As Byd.Connection.PreparedQuery = Nothing
        Dim dt As New DataTable
        Dim header() As DataRow = Nothing

        Try
            ' These lines form only a condition fragment starting with AND, which is handed to
            ' the three readers. work adds the work table under the alias WK, so that the WK
            ' conditions can refer to it.
            sql.AppendLine("AND rtrim(T070DpcPlnTrxHer_1.com_member_id) =" & SqlHelper.GetSqlCharForString(Z01I01V01.Configuration.SystemContext.ComMemberID))
            ' The member and PC conditions name T070DpcPlnTrxHer_1 directly. Whatever statement
            ' the readers build around this fragment must therefore include that table under that
            ' exact name.
            sql.AppendLine("AND rtrim(T070DpcPlnTrxHer_1.com_pc_id) =" & SqlHelper.GetSqlCharForString(Z01I01V01.Configuration.SystemContext.ComPcID))
            ' This is the only link between the chosen work row and the reservations. Every part-1
            ' row whose kanri_no equals that row's value01 is included, whatever its meisai_no or
            ' meisai_eda_no.
            sql.AppendLine("AND T070DpcPlnTrxHer_1.kanri_no = WK.value01")
            sql.AppendLine("AND WK.machine_id = " & SqlHelper.GetSqlCharForString(machineID))
            sql.AppendLine("AND WK.process_id = " & SqlHelper.GetSqlCharForString(Frm420107H02P01V01_1.FORM_ID))
            ' sort_seq picks one work row for this machine and form. NowPage therefore selects
            ' the reservations whose kanri_no sits at that position in the queue.
            sql.AppendLine("AND WK.sort_seq = " & SqlHelper.GetSqlCharForNumber(NowPage))

            work = ",T070WrkTblFwdDat AS WK"

            ' Worked example: NowPage 3 keeps only the work row with sort_seq 3 for this machine
            ' and form. If its value01 is K1, every part-1 row with kanri_no K1 under the current
            ' member and PC becomes a row of dtHead.
            Dim dtHead As New DataTable
            Dim dtProduct As New DataTable
            Dim dtUnchin As New DataTable

            ' One DataAccess serves all three reads and is disposed at End Using, before the
            ' merge.
            Using dbAcc As Byd.Connection.DataAccess = Byd.Connection.DataAccess.GetInstance()
                ' The same fragment and FROM text go to all three readers. Each part is therefore
                ' filtered identically, and the three results share primary_key values for the
                ' merge below.
                dtHead = Entity.T070DpcPlnTrxHer.GetT070DpcPlnTrxHerData1(dbAcc, sql.ToString, work)
                dtProduct = Entity.T070DpcPlnTrxHer.GetT070DpcPlnTrxHerData2(dbAcc, sql.ToString, work)
                dtUnchin = Entity.T070DpcPlnTrxHer.GetT070DpcPlnTrxHerData3(dbAcc, sql.ToString, work)
            End Using

            ' With no part-1 rows, the table is returned unmerged and has only the part-1
            ' columns.
            If dtHead.Rows.Count > 0 Then
                ' primary_key is set on all three tables so that Merge matches rows by key.
                ' The part-2 and part-3 columns are then added onto the same row instead of
                ' appearing as extra rows. A part-2 or part-3 row whose key has no part-1 row
                ' is added as a new row.
                dtHead.PrimaryKey = New DataColumn() {dtHead.Columns("primary_key")}
                ' AcceptChanges after each step leaves every returned row Unchanged. Callers
                ' that look at RowState do not see the merged values as edits.
                dtHead.AcceptChanges()
                dtProduct.PrimaryKey = New DataColumn() {dtProduct.Columns("primary_key")}
                dtProduct.AcceptChanges()
                dtUnchin.PrimaryKey = New DataColumn() {dtUnchin.Columns("primary_key")}
                dtUnchin.AcceptChanges()
                ' Part 2 is merged before part 3. Where a column name appears in more than one
                ' part, the later merge writes its value over the earlier one on the matched row.
                dtHead.Merge(dtProduct)
                dtHead.AcceptChanges()
                dtHead.Merge(dtUnchin)
                dtHead.AcceptChanges()
            End If

            ' dtHead cannot be Nothing here, because Rows.Count was already read from it. With no
            ' matching reservation, it is the empty part-1 table, so callers test Rows.Count.
            Return dtHead

        Catch ex As Exception
            Throw ex
        Finally
            If query IsNot Nothing Then
                query.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' 予約明細データを取得
    ''' 
    ''' </summary>
    ''' <remarks>
    ''' [機能]予約明細テーブルを管理ＮＯで検索
    ''' </remarks>
    Public Function SelectDetailData(ByVal kanri_no As String) As DataTable
        ' Unlike the header reads, the detail read builds a complete SELECT itself and runs it
        ' directly. There are no part readers and no merge.
        Dim sql As New System.Text.StringBuilder

        Dim query As Byd.Connection.PreparedQuery = Nothing

        Dim dt As New DataTable

        sql.AppendLine("SELECT ")
        ' Sel is a constant 0 placed before all detail columns. SelectDetailDataTable uses the
        ' same select list, so tables from both methods share their column layout.
        sql.AppendLine(" 0 AS Sel")
        sql.AppendLine(" ,T070DpcPlnTrxBDw.*")
        sql.AppendLine("FROM ")
        sql.AppendLine(" T070DpcPlnTrxBDw")
        sql.AppendLine("WHERE")
        sql.AppendLine(" 1=1")
        sql.AppendLine("AND rtrim(T070DpcPlnTrxBDw.com_member_id) =" & SqlHelper.GetSqlCharForString(Z01I01V01.Configuration.SystemContext.ComMemberID))
        sql.AppendLine("AND rtrim(T070DpcPlnTrxBDw.com_pc_id) =" & SqlHelper.GetSqlCharForString(Z01I01V01.Configuration.SystemContext.ComPcID))
        ' The argument is compared with the trimmed stored kanri_no, within the current member and
        ' PC. With no ORDER BY, this query does not fix the order of the detail rows.
        sql.AppendLine("AND rtrim(T070DpcPlnTrxBDw.kanri_no) =" & SqlHelper.GetSqlCharForString(kanri_no))

        Try
            query = Byd.Connection.DataAccess.GetInstance().CreatePreparedQuery(sql.ToString)

            query.Fill(dt)

        Catch ex As Exception
            Throw ex
        Finally
            If query IsNot Nothing Then
                query.Dispose()
            End If
        End Try

        ' An unknown kanri_no gives the table with no rows, not Nothing, because dt was created
        ' before Fill.
        Return dt
    End Function
    ''' <summary>
    ''' The condition 1&lt;&gt;1 matches nothing. The result has the Sel column and the detail
    ''' table's columns but no rows.
    ''' </summary>
    Public Function SelectDetailDataTable() As DataTable
        ' Same SELECT list as SelectDetailData, so both results have the same columns. Only the
        ' WHERE clause differs.
        Dim sql As New System.Text.StringBuilder

        Dim query As Byd.Connection.PreparedQuery = Nothing

        Dim dt As New DataTable

        sql.AppendLine("SELECT ")
        sql.AppendLine(" 0 AS Sel")
        sql.AppendLine(" ,T070DpcPlnTrxBDw.*")
        sql.AppendLine("FROM ")
        sql.AppendLine(" T070DpcPlnTrxBDw")
        sql.AppendLine("WHERE")
        sql.AppendLine(" 1<>1")

        Try
            query = Byd.Connection.DataAccess.GetInstance().CreatePreparedQuery(sql.ToString)

            ' No row can match, so the table gets its columns only from the result schema that
            ' Fill reads. That schema is all this query delivers.
            query.Fill(dt)

        Catch ex As Exception
            Throw ex
        Finally
            If query IsNot Nothing Then
                query.Dispose()
            End If
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' テンプレートデータを取得する
    ''' 
    ''' </summary>
    ''' <remarks>
    ''' [機能]テンプレートーテーブルを検索
    ''' </remarks>
    Public Function SelectTemplateHeadData(ByVal tpl_id As String) As DataTable

        ' As in SelectHeadData, sql holds only AND conditions. Here they name the template parts
        ' under T070DTplpcPlnTrxHer_1 instead of the reservation parts.
        Dim sql As New System.Text.StringBuilder

        Dim query As Byd.Connection.PreparedQuery = Nothing
        Dim dt As New DataTable

        Try

            ' Template rows are limited to the current member and PC before tpl_id is applied. A
            ' template id that belongs to another member or PC therefore gives no rows.
            sql.AppendLine("AND rtrim(T070DTplpcPlnTrxHer_1.com_member_id) =" & SqlHelper.GetSqlCharForString(Z01I01V01.Configuration.SystemContext.ComMemberID))
            sql.AppendLine("AND rtrim(T070DTplpcPlnTrxHer_1.com_pc_id) =" & SqlHelper.GetSqlCharForString(Z01I01V01.Configuration.SystemContext.ComPcID))
            ' tpl_id is formatted by GetSqlCharForNumber, not GetSqlCharForString. It must
            ' therefore hold a value that helper accepts as a number.
            sql.AppendLine("AND rtrim(T070DTplpcPlnTrxHer_1.tpl_id) =" & SqlHelper.GetSqlCharForNumber(tpl_id))

            Dim dtHead As New DataTable
            Dim dtProduct As New DataTable
            Dim dtUnchin As New DataTable

            ' One DataAccess serves the three template reads and is released at End Using. The
            ' merge then works only on the in-memory tables.
            Using dbAcc As Byd.Connection.DataAccess = Byd.Connection.DataAccess.GetInstance()

                ' An empty extra FROM fragment is passed because this query joins no work
                ' table.
                dtHead = GetT070DTplpcPlnTrxHer1(dbAcc, sql.ToString, "")
                dtProduct = GetT070DTplpcPlnTrxHer2(dbAcc, sql.ToString, "")
                dtUnchin = GetT070DTplpcPlnTrxHer3(dbAcc, sql.ToString, "")
            End Using

            ' The merge mirrors SelectHeadData. All three tables are keyed by primary_key, so the
            ' part-2 and part-3 columns attach to the part-1 row with the same key. An empty part
            ' 1 is returned unmerged.
            If dtHead.Rows.Count > 0 Then
                dtHead.PrimaryKey = New DataColumn() {dtHead.Columns("primary_key")}
                dtHead.AcceptChanges()
                dtProduct.PrimaryKey = New DataColumn() {dtProduct.Columns("primary_key")}
                dtProduct.AcceptChanges()
                dtUnchin.PrimaryKey = New DataColumn() {dtUnchin.Columns("primary_key")}
                dtUnchin.AcceptChanges()
                dtHead.Merge(dtProduct)
                dtHead.AcceptChanges()
                dtHead.Merge(dtUnchin)
                dtHead.AcceptChanges()
            End If


            Return dtHead

        Catch ex As Exception
            Throw ex
        Finally
            If query IsNot Nothing Then
                query.Dispose()
            End If
        End Try

    End Function
    ''' <summary>
    ''' テンプレート明細データを取得する
    ''' 
    ''' </summary>
    ''' <remarks>
    ''' [機能]テンプレート明細テーブルを検索
    ''' </remarks>
    Public Function SelectTemplateDetailData(ByVal tpl_id As String) As DataTable
        ' Template details come from T070TplDpcPlnTrxBDw, with the same constant Sel column in
        ' front as in the reservation detail reads.
        Dim sql As New System.Text.StringBuilder

        Dim query As Byd.Connection.PreparedQuery = Nothing

        Dim dt As New DataTable

        sql.AppendLine("SELECT ")
        sql.AppendLine(" 0 AS Sel")
        sql.AppendLine(" ,T070TplDpcPlnTrxBDw.*")
        sql.AppendLine("FROM ")
        sql.AppendLine(" T070TplDpcPlnTrxBDw")
        sql.AppendLine("WHERE")
        sql.AppendLine(" 1=1")
        sql.AppendLine("AND rtrim(T070TplDpcPlnTrxBDw.com_member_id) =" & SqlHelper.GetSqlCharForString(Z01I01V01.Configuration.SystemContext.ComMemberID))
        sql.AppendLine("AND rtrim(T070TplDpcPlnTrxBDw.com_pc_id) =" & SqlHelper.GetSqlCharForString(Z01I01V01.Configuration.SystemContext.ComPcID))
        ' tpl_id goes through GetSqlCharForNumber here too, as in SelectTemplateHeadData and
        ' SelectSettingData. All three template reads therefore accept the same id values.
        sql.AppendLine("AND rtrim(T070TplDpcPlnTrxBDw.tpl_id) =" & SqlHelper.GetSqlCharForNumber(tpl_id))

        Try
            query = Byd.Connection.DataAccess.GetInstance().CreatePreparedQuery(sql.ToString)

            query.Fill(dt)

        Catch ex As Exception
            Throw ex
        Finally
            If query IsNot Nothing Then
                query.Dispose()
            End If
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' 設定データを取得する
    ''' 
    ''' </summary>
    ''' <remarks>
    ''' [機能]テンプレート設定テーブルを検索
    ''' </remarks>
    Public Function SelectSettingData(ByVal tpl_id As String) As DataTable

        ' Settings use the same fragment style as the template header read. The member, PC and
        ' tpl_id conditions name T070TplDpcPlnTrxCnf_1.
        Dim sql As New System.Text.StringBuilder

        Dim query As Byd.Connection.PreparedQuery = Nothing
        Dim dt As New DataTable

        Try

            sql.AppendLine("AND rtrim(T070TplDpcPlnTrxCnf_1.com_member_id) =" & SqlHelper.GetSqlCharForString(Z01I01V01.Configuration.SystemContext.ComMemberID))
            sql.AppendLine("AND rtrim(T070TplDpcPlnTrxCnf_1.com_pc_id) =" & SqlHelper.GetSqlCharForString(Z01I01V01.Configuration.SystemContext.ComPcID))
            sql.AppendLine("AND rtrim(T070TplDpcPlnTrxCnf_1.tpl_id) =" & SqlHelper.GetSqlCharForNumber(tpl_id))

            ' Settings are read in two parts, so there is no part-3 table and only one merge.
            Dim dtHead As New DataTable
            Dim dtProduct As New DataTable

            Using dbAcc As Byd.Connection.DataAccess = Byd.Connection.DataAccess.GetInstance()

                ' Both setting readers get the same fragment and an empty FROM extra, so their
                ' rows share primary_key values for the merge.
                dtHead = Entity.T070TplDpcPlnTrxCnf.GetT070TplDpcPlnTrxCnf1(dbAcc, sql.ToString, "")
                dtProduct = Entity.T070TplDpcPlnTrxCnf.GetT070TplDpcPlnTrxCnf2(dbAcc, sql.ToString, "")
            End Using

            ' With no part-1 setting rows, the part-2 table is dropped and the empty part-1 table
            ' is returned.
            If dtHead.Rows.Count > 0 Then
                dtHead.PrimaryKey = New DataColumn() {dtHead.Columns("primary_key")}
                dtHead.AcceptChanges()
                dtProduct.PrimaryKey = New DataColumn() {dtProduct.Columns("primary_key")}
                dtProduct.AcceptChanges()
                dtHead.Merge(dtProduct)
                dtHead.AcceptChanges()
            End If

            Return dtHead

        Catch ex As Exception
            Throw ex
        Finally
            If query IsNot Nothing Then
                query.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Key(届け団体一括番号)より、対象データを取得する
    ''' </summary>
    Public Function SelectHeadDataFromTodokeGroupBatNo(ByVal argTodoke_group_bat_no As String, ByVal flg As Boolean) As DataTable
        Dim sql As New System.Text.StringBuilder
        Dim query As Byd.Connection.PreparedQuery = Nothing

        Dim dt As New DataTable

        sql.AppendLine("SELECT ")
        ' Only part-1 columns are selected. Parts 2 and 3 are joined to filter rows, and none of
        ' their columns reach the result.
        sql.AppendLine(" T070DpcPlnTrxHer_1.*")
        sql.AppendLine("FROM ")
        sql.AppendLine(" T070DpcPlnTrxHer_1  ")
        sql.AppendLine(",T070DpcPlnTrxHer_2  ")
        sql.AppendLine(",T070DpcPlnTrxHer_3  ")
        sql.AppendLine("WHERE")
        sql.AppendLine(" 1=1")
        ' These seven equalities match each part-1 row to the part-2 row of the same reservation
        ' line, and the next seven do the same for part 3. A part-1 row that lacks either
        ' counterpart is dropped by the join.
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.com_member_id = T070DpcPlnTrxHer_2.com_member_id ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.com_pc_id = T070DpcPlnTrxHer_2.com_pc_id ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.login_group_id = T070DpcPlnTrxHer_2.login_group_id ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.login_user_id = T070DpcPlnTrxHer_2.login_user_id ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.kanri_no = T070DpcPlnTrxHer_2.kanri_no ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.meisai_no = T070DpcPlnTrxHer_2.meisai_no ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.meisai_eda_no = T070DpcPlnTrxHer_2.meisai_eda_no ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.com_member_id = T070DpcPlnTrxHer_3.com_member_id ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.com_pc_id = T070DpcPlnTrxHer_3.com_pc_id ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.login_group_id = T070DpcPlnTrxHer_3.login_group_id ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.login_user_id = T070DpcPlnTrxHer_3.login_user_id ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.kanri_no = T070DpcPlnTrxHer_3.kanri_no ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.meisai_no = T070DpcPlnTrxHer_3.meisai_no ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.meisai_eda_no = T070DpcPlnTrxHer_3.meisai_eda_no ")
        ' Only the member and PC columns are trimmed. The group batch number below is compared as
        ' stored, without rtrim.
        sql.AppendLine("AND rtrim(T070DpcPlnTrxHer_1.com_member_id) =" & SqlHelper.GetSqlCharForString(Z01I01V01.Configuration.SystemContext.ComMemberID))
        sql.AppendLine("AND rtrim(T070DpcPlnTrxHer_1.com_pc_id) =" & SqlHelper.GetSqlCharForString(Z01I01V01.Configuration.SystemContext.ComPcID))
        ' The group batch number is matched on part 1, so one number can return several
        ' reservation lines at once.
        sql.AppendLine("AND T070DpcPlnTrxHer_1.todoke_group_bat_no = " + SqlHelper.GetSqlCharForString(argTodoke_group_bat_no))
        ' With flg True, rows whose part-3 del_kbn is not '0' are left out.
        If flg Then
            ' With flg False this condition is left out, and rows are returned whatever their
            ' part-3 del_kbn holds.
            sql.AppendLine("AND T070DpcPlnTrxHer_3.del_kbn = '0' ")
        End If

        Try
            query = Byd.Connection.DataAccess.GetInstance().CreatePreparedQuery(sql.ToString())

            query.Fill(dt)
        Catch ex As Exception
            Throw ex
        Finally
            If query IsNot Nothing Then
                query.Dispose()
            End If
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Key(輸送伝票番号)より、対象データを取得する
    ''' </summary>
    Public Function SelectHeadDataFromYusoKosuSyuyakuNo(ByVal argYuso_kosu_syuyaku_no As String, ByVal flg As Boolean) As DataTable
        Dim sql As New System.Text.StringBuilder
        Dim query As Byd.Connection.PreparedQuery = Nothing

        Dim dt As New DataTable

        ' Same three-part join and member and PC filters as SelectHeadDataFromTodokeGroupBatNo.
        ' Only the final key condition differs.
        sql.AppendLine("SELECT ")
        sql.AppendLine(" T070DpcPlnTrxHer_1.*")
        sql.AppendLine("FROM ")
        sql.AppendLine(" T070DpcPlnTrxHer_1  ")
        sql.AppendLine(",T070DpcPlnTrxHer_2  ")
        sql.AppendLine(",T070DpcPlnTrxHer_3  ")
        sql.AppendLine("WHERE")
        sql.AppendLine(" 1=1")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.com_member_id = T070DpcPlnTrxHer_2.com_member_id ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.com_pc_id = T070DpcPlnTrxHer_2.com_pc_id ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.login_group_id = T070DpcPlnTrxHer_2.login_group_id ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.login_user_id = T070DpcPlnTrxHer_2.login_user_id ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.kanri_no = T070DpcPlnTrxHer_2.kanri_no ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.meisai_no = T070DpcPlnTrxHer_2.meisai_no ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.meisai_eda_no = T070DpcPlnTrxHer_2.meisai_eda_no ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.com_member_id = T070DpcPlnTrxHer_3.com_member_id ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.com_pc_id = T070DpcPlnTrxHer_3.com_pc_id ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.login_group_id = T070DpcPlnTrxHer_3.login_group_id ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.login_user_id = T070DpcPlnTrxHer_3.login_user_id ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.kanri_no = T070DpcPlnTrxHer_3.kanri_no ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.meisai_no = T070DpcPlnTrxHer_3.meisai_no ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.meisai_eda_no = T070DpcPlnTrxHer_3.meisai_eda_no ")
        sql.AppendLine("AND rtrim(T070DpcPlnTrxHer_1.com_member_id) =" & SqlHelper.GetSqlCharForString(Z01I01V01.Configuration.SystemContext.ComMemberID))
        sql.AppendLine("AND rtrim(T070DpcPlnTrxHer_1.com_pc_id) =" & SqlHelper.GetSqlCharForString(Z01I01V01.Configuration.SystemContext.ComPcID))
        ' This number is stored on part 2, so the part-2 join is needed for this read.
        ' UpdateForComYuso3Unchin groups reservation lines for fee recalculation by the same
        ' column.
        sql.AppendLine("AND T070DpcPlnTrxHer_2.yuso_kosu_syuyaku_no = " + SqlHelper.GetSqlCharForString(argYuso_kosu_syuyaku_no))
        If flg Then
            sql.AppendLine("AND T070DpcPlnTrxHer_3.del_kbn = '0' ")
        End If

        Try
            query = Byd.Connection.DataAccess.GetInstance().CreatePreparedQuery(sql.ToString())

            query.Fill(dt)
        Catch ex As Exception
            Throw ex
        Finally
            If query IsNot Nothing Then
                query.Dispose()
            End If
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Key(管理ＮＯ)より、対象データを取得する
    ''' </summary>
    Public Function SelectHeadDataFromKanriNo(ByVal argKanriNo As String, ByVal flg As Boolean) As DataTable
        Dim sql As New System.Text.StringBuilder
        Dim query As Byd.Connection.PreparedQuery = Nothing

        Dim dt As New DataTable

        ' Same three-part join again. This time the result is keyed on kanri_no.
        sql.AppendLine("SELECT ")
        sql.AppendLine(" T070DpcPlnTrxHer_1.*")
        sql.AppendLine("FROM ")
        sql.AppendLine(" T070DpcPlnTrxHer_1  ")
        sql.AppendLine(",T070DpcPlnTrxHer_2  ")
        sql.AppendLine(",T070DpcPlnTrxHer_3  ")
        sql.AppendLine("WHERE")
        sql.AppendLine(" 1=1")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.com_member_id = T070DpcPlnTrxHer_2.com_member_id ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.com_pc_id = T070DpcPlnTrxHer_2.com_pc_id ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.login_group_id = T070DpcPlnTrxHer_2.login_group_id ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.login_user_id = T070DpcPlnTrxHer_2.login_user_id ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.kanri_no = T070DpcPlnTrxHer_2.kanri_no ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.meisai_no = T070DpcPlnTrxHer_2.meisai_no ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.meisai_eda_no = T070DpcPlnTrxHer_2.meisai_eda_no ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.com_member_id = T070DpcPlnTrxHer_3.com_member_id ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.com_pc_id = T070DpcPlnTrxHer_3.com_pc_id ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.login_group_id = T070DpcPlnTrxHer_3.login_group_id ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.login_user_id = T070DpcPlnTrxHer_3.login_user_id ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.kanri_no = T070DpcPlnTrxHer_3.kanri_no ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.meisai_no = T070DpcPlnTrxHer_3.meisai_no ")
        sql.AppendLine(" AND T070DpcPlnTrxHer_1.meisai_eda_no = T070DpcPlnTrxHer_3.meisai_eda_no ")
        sql.AppendLine("AND rtrim(T070DpcPlnTrxHer_1.com_member_id) =" & SqlHelper.GetSqlCharForString(Z01I01V01.Configuration.SystemContext.ComMemberID))
        sql.AppendLine("AND rtrim(T070DpcPlnTrxHer_1.com_pc_id) =" & SqlHelper.GetSqlCharForString(Z01I01V01.Configuration.SystemContext.ComPcID))
        ' Only kanri_no is fixed, not meisai_no or meisai_eda_no, so one call returns every line
        ' of that reservation that passes the other conditions. kanri_no is compared without
        ' rtrim, unlike the member and PC columns.
        sql.AppendLine("AND T070DpcPlnTrxHer_1.kanri_no = " + SqlHelper.GetSqlCharForString(argKanriNo))
        If flg Then
            sql.AppendLine("AND T070DpcPlnTrxHer_3.del_kbn = '0' ")
        End If

        Try
            query = Byd.Connection.DataAccess.GetInstance().CreatePreparedQuery(sql.ToString())

            query.Fill(dt)
        Catch ex As Exception
            Throw ex
        Finally
            If query IsNot Nothing Then
                query.Dispose()
            End If
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' 予約ヘッダーの項目をアップデートする
    ''' 
    ''' </summary>
    ''' <remarks>
    ''' [機能]ヘッダーテーブルの更新処理を行う
    ''' </remarks>
    Public Sub UpdateForComYuso1(ByVal dAccess As Byd.Connection.DataAccess, ByVal dt As DataTable, ByVal ProductRow As jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.HeadRow)
        Dim sql As New System.Text.StringBuilder
        Dim query As Byd.Connection.PreparedQuery = Nothing

        ' Every SET value is written into the statement as a literal taken from ProductRow.
        ' The seven key parameters are declared by name only. Their values are taken from dt
        ' when Insert runs, so every row addressed through dt receives the same SET values.
        sql.AppendLine("UPDATE T070DpcPlnTrxHer_1 SET")
        ' Each ProductRow value is turned into SQL text and written straight into the SET list.
        ' Text columns use GetSqlCharForString with the same two extra arguments throughout.
        ' Numeric columns such as template_no and syori_no use GetSqlCharForNumber.
        sql.AppendLine("syuyaku_kanri_no            =" & SqlHelper.GetSqlCharForString(ProductRow.syuyaku_kanri_no, False, True))
        sql.AppendLine(",moto_commember_id           =" & SqlHelper.GetSqlCharForString(ProductRow.moto_commember_id, False, True))
        sql.AppendLine(",moto_pc_id                  =" & SqlHelper.GetSqlCharForString(ProductRow.moto_pc_id, False, True))
        sql.AppendLine(",moto_login_group_id         =" & SqlHelper.GetSqlCharForString(ProductRow.moto_login_group_id, False, True))
        sql.AppendLine(",moto_login_user_id          =" & SqlHelper.GetSqlCharForString(ProductRow.moto_login_user_id, False, True))
        sql.AppendLine(",moto_login_group_nm         =" & SqlHelper.GetSqlCharForString(ProductRow.moto_login_group_nm, False, True))
        sql.AppendLine(",moto_login_user_nm          =" & SqlHelper.GetSqlCharForString(ProductRow.moto_login_user_nm, False, True))
        sql.AppendLine(",moto_zip                    =" & SqlHelper.GetSqlCharForString(ProductRow.moto_zip, False, True))
        sql.AppendLine(",moto_tel                    =" & SqlHelper.GetSqlCharForString(ProductRow.moto_tel, False, True))
        sql.AppendLine(",moto_jis                    =" & SqlHelper.GetSqlCharForString(ProductRow.moto_jis, False, True))
        sql.AppendLine(",moto_adr_banchi             =" & SqlHelper.GetSqlCharForString(ProductRow.moto_adr_banchi, False, True))
        sql.AppendLine(",moto_adr_gou                =" & SqlHelper.GetSqlCharForString(ProductRow.moto_adr_gou, False, True))
        sql.AppendLine(",moto_adr_biru               =" & SqlHelper.GetSqlCharForString(ProductRow.moto_adr_biru, False, True))
        sql.AppendLine(",template_no                 =" & SqlHelper.GetSqlCharForNumber(ProductRow.template_no))
        sql.AppendLine(",todoke_group_cd             =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_group_cd, False, True))
        sql.AppendLine(",todoke_group_bat_no         =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_group_bat_no, False, True))
        sql.AppendLine(",syori_no                    =" & SqlHelper.GetSqlCharForNumber(ProductRow.syori_no))
        sql.AppendLine(",okyakusama_kanri_no         =" & SqlHelper.GetSqlCharForString(ProductRow.okyakusama_kanri_no, False, True))
        sql.AppendLine(",tsuiseki_no                 =" & SqlHelper.GetSqlCharForString(ProductRow.tsuiseki_no, False, True))
        sql.AppendLine(",daihyo_tsuiseki_no          =" & SqlHelper.GetSqlCharForString(ProductRow.daihyo_tsuiseki_no, False, True))
        sql.AppendLine(",uketsuke_ymd                =" & SqlHelper.GetSqlCharForString(ProductRow.uketsuke_ymd, False, True))
        sql.AppendLine(",haisoyoteidd_ymd            =" & SqlHelper.GetSqlCharForString(ProductRow.haisoyoteidd_ymd, False, True))
        sql.AppendLine(",haisoyoteitime_kbn          =" & SqlHelper.GetSqlCharForString(ProductRow.haisoyoteitime_kbn, False, True))
        sql.AppendLine(",hassou_ymd                  =" & SqlHelper.GetSqlCharForString(ProductRow.hassou_ymd, False, True))
        sql.AppendLine(",syukka_kigen_ymd            =" & SqlHelper.GetSqlCharForString(ProductRow.syukka_kigen_ymd, False, True))
        sql.AppendLine(",tochaku_kigen_ymd           =" & SqlHelper.GetSqlCharForString(ProductRow.tochaku_kigen_ymd, False, True))
        sql.AppendLine(",yubin_sbt                   =" & SqlHelper.GetSqlCharForString(ProductRow.yubin_sbt, False, True))
        sql.AppendLine(",motochaku_sbt               =" & SqlHelper.GetSqlCharForString(ProductRow.motochaku_sbt, False, True))
        sql.AppendLine(",daibiki_sbt                 =" & SqlHelper.GetSqlCharForString(ProductRow.daibiki_sbt, False, True))
        sql.AppendLine(",kakitome_security_sbt       =" & SqlHelper.GetSqlCharForString(ProductRow.kakitome_security_sbt, False, True))
        sql.AppendLine(",haitatsu_zon_shiteiyubin_sbt       =" & SqlHelper.GetSqlCharForString(ProductRow.haitatsu_zon_shiteiyubin_sbt, False, True))
        ' print_no is stored here as text. CalculateYuPackUnchin reads the stored print_no back
        ' during fee recalculation to fetch the print setting it checks for yobi9_kbn.
        sql.AppendLine(",print_no       =" & SqlHelper.GetSqlCharForString(ProductRow.print_no, False, True))
        '-- 2012/1/18 Append 届け団体コードが空の場合のみ、届け先の項目を更新する
        If ProductRow.todoke_group_cd = String.Empty Then
            ' These 24 columns are exactly the ones UpdateForComTodoke1 writes without condition.
            ' When a group code is set, that method is the one in this class that changes them.
            sql.AppendLine(",todoke_kokyaku_key_cd       =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kokyaku_key_cd, False, True))
            sql.AppendLine(",todoke_kokyaku_zip          =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kokyaku_zip, False, True))
            sql.AppendLine(",todoke_kokyaku_adr1         =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kokyaku_adr1, False, True))
            sql.AppendLine(",todoke_kokyaku_adr2         =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kokyaku_adr2, False, True))
            sql.AppendLine(",todoke_kokyaku_adr3         =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kokyaku_adr3, False, True))
            sql.AppendLine(",todoke_kokyaku1_nm          =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kokyaku1_nm, False, True))
            sql.AppendLine(",todoke_kokyaku2_nm          =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kokyaku2_nm, False, True))
            sql.AppendLine(",todoke_kokyakukana1_kn      =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kokyakukana1_kn, False, True))
            sql.AppendLine(",todoke_kokyakukana2_kn      =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kokyakukana2_kn, False, True))
            sql.AppendLine(",todoke_keisho_kbn           =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_keisho_kbn, False, True))
            sql.AppendLine(",todoke_kokyaku_tel          =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kokyaku_tel, False, True))
            sql.AppendLine(",todoke_mail1_adr            =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_mail1_adr, False, True))
            sql.AppendLine(",todoke_mail1_sbt            =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_mail1_sbt, False, True))
            sql.AppendLine(",todoke_mail2_adr            =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_mail2_adr, False, True))
            sql.AppendLine(",todoke_mail2_sbt            =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_mail2_sbt, False, True))
            sql.AppendLine(",todoke_kyokudome_kbn        =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kyokudome_kbn, False, True))
            sql.AppendLine(",todoke_kyokudome_zip        =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kyokudome_zip, False, True))
            sql.AppendLine(",todoke_kyokudome_shiten_nm  =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kyokudome_shiten_nm, False, True))
            sql.AppendLine(",todoke_kyokudome_adr        =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kyokudome_adr, False, True))
            sql.AppendLine(",todoke_kyokudomemail_kbn    =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kyokudomemail_kbn, False, True))
            sql.AppendLine(",todoke_haitatsumail_kbn     =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_haitatsumail_kbn, False, True))
            sql.AppendLine(",todoke_saihaitatsumail_kbn  =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_saihaitatsumail_kbn, False, True))
            sql.AppendLine(",todoke_kokyaku_jis          =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kokyaku_jis, False, True))
            sql.AppendLine(",todoke_customerbar_cd       =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_customerbar_cd, False, True))
        End If
        sql.AppendLine(",goirai_kokyaku_key_cd       =" & SqlHelper.GetSqlCharForString(ProductRow.goirai_kokyaku_key_cd, False, True))
        sql.AppendLine(",goirai_riyo_doitsu_kbn      =" & SqlHelper.GetSqlCharForString(ProductRow.goirai_riyo_doitsu_kbn, False, True))
        sql.AppendLine(",goirai_syuka_doitsu_kbn     =" & SqlHelper.GetSqlCharForString(ProductRow.goirai_syuka_doitsu_kbn, False, True))
        sql.AppendLine(",goirai_kokyaku_zip          =" & SqlHelper.GetSqlCharForString(ProductRow.goirai_kokyaku_zip, False, True))
        sql.AppendLine(",goirai_kokyaku_adr1         =" & SqlHelper.GetSqlCharForString(ProductRow.goirai_kokyaku_adr1, False, True))
        sql.AppendLine(",goirai_kokyaku_adr2         =" & SqlHelper.GetSqlCharForString(ProductRow.goirai_kokyaku_adr2, False, True))
        sql.AppendLine(",goirai_kokyaku_adr3         =" & SqlHelper.GetSqlCharForString(ProductRow.goirai_kokyaku_adr3, False, True))
        sql.AppendLine(",goirai_kokyaku1_nm          =" & SqlHelper.GetSqlCharForString(ProductRow.goirai_kokyaku1_nm, False, True))
        sql.AppendLine(",goirai_kokyaku2_nm          =" & SqlHelper.GetSqlCharForString(ProductRow.goirai_kokyaku2_nm, False, True))
        sql.AppendLine(",goirai_kokyakukana1_kn      =" & SqlHelper.GetSqlCharForString(ProductRow.goirai_kokyakukana1_kn, False, True))
        sql.AppendLine(",goirai_kokyakukana2_kn      =" & SqlHelper.GetSqlCharForString(ProductRow.goirai_kokyakukana2_kn, False, True))
        sql.AppendLine(",goirai_keisho_kbn           =" & SqlHelper.GetSqlCharForString(ProductRow.goirai_keisho_kbn, False, True))
        sql.AppendLine(",goirai_kokyaku_tel          =" & SqlHelper.GetSqlCharForString(ProductRow.goirai_kokyaku_tel, False, True))
        sql.AppendLine(",goirai_mail1_adr            =" & SqlHelper.GetSqlCharForString(ProductRow.goirai_mail1_adr, False, True))
        sql.AppendLine(",goirai_mail1_sbt            =" & SqlHelper.GetSqlCharForString(ProductRow.goirai_mail1_sbt, False, True))
        sql.AppendLine(",goirai_mail2_adr            =" & SqlHelper.GetSqlCharForString(ProductRow.goirai_mail2_adr, False, True))
        sql.AppendLine(",goirai_mail2_sbt            =" & SqlHelper.GetSqlCharForString(ProductRow.goirai_mail2_sbt, False, True))
        sql.AppendLine(",goirai_niokurishiji_kbn     =" & SqlHelper.GetSqlCharForString(ProductRow.goirai_niokurishiji_kbn, False, True))
        sql.AppendLine(",goirai_todokemail_kbn       =" & SqlHelper.GetSqlCharForString(ProductRow.goirai_todokemail_kbn, False, True))
        sql.AppendLine(",goirai_todokehagaki_kbn     =" & SqlHelper.GetSqlCharForString(ProductRow.goirai_todokehagaki_kbn, False, True))
        sql.AppendLine(",goirai_kokyaku_jis          =" & SqlHelper.GetSqlCharForString(ProductRow.goirai_kokyaku_jis, False, True))
        sql.AppendLine(",goirai_customerbar_cd       =" & SqlHelper.GetSqlCharForString(ProductRow.goirai_customerbar_cd, False, True))
        sql.AppendLine(",goirai_mailriyo_kbn         =" & SqlHelper.GetSqlCharForString(ProductRow.goirai_mailriyo_kbn, False, True))
        ' All seven key columns are required, so each set of key values addresses one part-1 line.
        ' A key set that matches no stored row changes nothing.
        sql.AppendLine("WHERE 1=1")
        sql.AppendLine("AND com_member_id  = :com_member_id ")
        sql.AppendLine("AND com_pc_id      = :com_pc_id     ")
        sql.AppendLine("AND login_group_id = :login_group_id")
        sql.AppendLine("AND login_user_id  = :login_user_id ")
        sql.AppendLine("AND kanri_no       = :kanri_no      ")
        sql.AppendLine("AND meisai_no      = :meisai_no     ")
        sql.AppendLine("AND meisai_eda_no  = :meisai_eda_no ")

        Try
            query = dAccess.CreatePreparedQuery(sql.ToString)

            ' Each name here matches one :name in the WHERE clause above. Renaming either side
            ' alone would leave a condition without its declared parameter.
            query.SetString("com_member_id")
            query.SetString("com_pc_id")
            query.SetString("login_group_id")
            query.SetString("login_user_id")
            query.SetString("kanri_no")
            query.SetString("meisai_no")
            query.SetString("meisai_eda_no")

            ' dt therefore needs a column for each of the seven key names. Its rows pick the
            ' part-1 lines that receive the SET values.
            query.Insert(dt)

        Catch ex As Exception
            Throw ex
        Finally
            ' Only the query is disposed. dAccess belongs to the caller and is left for the caller
            ' to dispose, so several part updates can run one after another on the same accessor.
            If query IsNot Nothing Then
                query.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Updates the part-2 columns of one reservation from ProductRow. The key values are bound
    ''' from dt in the same way as in UpdateForComYuso1.
    ''' </summary>
    Public Sub UpdateForComYuso2(ByVal dAccess As Byd.Connection.DataAccess, ByVal dt As DataTable, ByVal ProductRow As jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.HeadRow)
        Dim sql As New System.Text.StringBuilder
        Dim query As Byd.Connection.PreparedQuery = Nothing

        ' Same pattern as UpdateForComYuso1, applied to part 2: literal SET values from ProductRow
        ' with no condition on any field, so every column in this list is overwritten.
        sql.AppendLine("UPDATE T070DpcPlnTrxHer_2 SET")
        sql.AppendLine("syuka_kokyaku_key_cd      =" & SqlHelper.GetSqlCharForString(ProductRow.syuka_kokyaku_key_cd, False, True))
        sql.AppendLine(",syuka_renkei_kbn          =" & SqlHelper.GetSqlCharForString(ProductRow.syuka_renkei_kbn, False, True))
        sql.AppendLine(",lin_shop_cop_cd          =" & SqlHelper.GetSqlCharForString(ProductRow.lin_shop_cop_cd, False, True))
        sql.AppendLine(",syuka_iraisaki_tensho_cd  =" & SqlHelper.GetSqlCharForString(ProductRow.syuka_iraisaki_tensho_cd, False, True))
        sql.AppendLine(",syuka_kokyaku_zip         =" & SqlHelper.GetSqlCharForString(ProductRow.syuka_kokyaku_zip, False, True))
        sql.AppendLine(",syuka_kokyaku_adr1        =" & SqlHelper.GetSqlCharForString(ProductRow.syuka_kokyaku_adr1, False, True))
        sql.AppendLine(",syuka_kokyaku_adr2        =" & SqlHelper.GetSqlCharForString(ProductRow.syuka_kokyaku_adr2, False, True))
        sql.AppendLine(",syuka_kokyaku_adr3        =" & SqlHelper.GetSqlCharForString(ProductRow.syuka_kokyaku_adr3, False, True))
        sql.AppendLine(",syuka_kokyaku1_nm         =" & SqlHelper.GetSqlCharForString(ProductRow.syuka_kokyaku1_nm, False, True))
        sql.AppendLine(",syuka_kokyaku2_nm         =" & SqlHelper.GetSqlCharForString(ProductRow.syuka_kokyaku2_nm, False, True))
        sql.AppendLine(",syuka_kokyakukana1_kn     =" & SqlHelper.GetSqlCharForString(ProductRow.syuka_kokyakukana1_kn, False, True))
        sql.AppendLine(",syuka_kokyakukana2_kn     =" & SqlHelper.GetSqlCharForString(ProductRow.syuka_kokyakukana2_kn, False, True))
        sql.AppendLine(",syuka_keisho_kbn          =" & SqlHelper.GetSqlCharForString(ProductRow.syuka_keisho_kbn, False, True))
        sql.AppendLine(",syuka_kokyaku_tel         =" & SqlHelper.GetSqlCharForString(ProductRow.syuka_kokyaku_tel, False, True))
        sql.AppendLine(",syuka_kokyaku_jis         =" & SqlHelper.GetSqlCharForString(ProductRow.syuka_kokyaku_jis, False, True))
        sql.AppendLine(",jyuchu_no                 =" & SqlHelper.GetSqlCharForString(ProductRow.jyuchu_no, False, True))
        ' Weights, amounts and sou_kosu use the number helper, and the rest use the string helper.
        ' A new column needs the helper that matches its type in the table.
        sql.AppendLine(",shohin_jyuryo_amn         =" & SqlHelper.GetSqlCharForNumber(ProductRow.shohin_jyuryo_amn))
        sql.AppendLine(",shikii_jyuryo             =" & SqlHelper.GetSqlCharForNumber(ProductRow.shikii_jyuryo))
        sql.AppendLine(",nimotsu_amn               =" & SqlHelper.GetSqlCharForNumber(ProductRow.nimotsu_amn))
        sql.AppendLine(",haitatsushitei_sbt        =" & SqlHelper.GetSqlCharForString(ProductRow.haitatsushitei_sbt, False, True))
        sql.AppendLine(",haitatsushitei_ymd        =" & SqlHelper.GetSqlCharForString(ProductRow.haitatsushitei_ymd, False, True))
        sql.AppendLine(",haitatsushitei_yobi_sbt   =" & SqlHelper.GetSqlCharForString(ProductRow.haitatsushitei_yobi_sbt, False, True))
        sql.AppendLine(",haitatsushitei_zon_kbn    =" & SqlHelper.GetSqlCharForString(ProductRow.haitatsushitei_zon_kbn, False, True))
        sql.AppendLine(",sashidashi_kbn            =" & SqlHelper.GetSqlCharForString(ProductRow.sashidashi_kbn, False, True))
        sql.AppendLine(",yupack_oufukuwari_kbn     =" & SqlHelper.GetSqlCharForString(ProductRow.yupack_oufukuwari_kbn, False, True))
        sql.AppendLine(",yupack_suryowari_kbn      =" & SqlHelper.GetSqlCharForString(ProductRow.yupack_suryowari_kbn, False, True))
        sql.AppendLine(",yupack_fukusuwari_kbn     =" & SqlHelper.GetSqlCharForString(ProductRow.yupack_fukusuwari_kbn, False, True))
        sql.AppendLine(",yupack_doitsuwari_kbn     =" & SqlHelper.GetSqlCharForString(ProductRow.yupack_doitsuwari_kbn, False, True))
        sql.AppendLine(",yupack_seisakuwari_kbn    =" & SqlHelper.GetSqlCharForString(ProductRow.yupack_seisakuwari_kbn, False, True))
        sql.AppendLine(",sou_kosu                  =" & SqlHelper.GetSqlCharForNumber(ProductRow.sou_kosu))
        sql.AppendLine(",kukoriyo_kbn              =" & SqlHelper.GetSqlCharForString(ProductRow.kukoriyo_kbn, False, True))
        sql.AppendLine(",kuko_delvrydaynumutlmapIds =" & SqlHelper.GetSqlCharForString(ProductRow.kuko_delvrydaynumutlmapIds, False, True))
        sql.AppendLine(",kuko_delvrydaynumpslnum   =" & SqlHelper.GetSqlCharForString(ProductRow.kuko_delvrydaynumpslnum, False, True))
        sql.AppendLine(",kuko_delvrydaynumobscod   =" & SqlHelper.GetSqlCharForString(ProductRow.kuko_delvrydaynumobscod, False, True))
        sql.AppendLine(",kokusya_nm                =" & SqlHelper.GetSqlCharForString(ProductRow.kokusya_nm, False, True))
        sql.AppendLine(",riyobin_nm                =" & SqlHelper.GetSqlCharForString(ProductRow.riyobin_nm, False, True))
        sql.AppendLine(",leisure_kbn               =" & SqlHelper.GetSqlCharForString(ProductRow.leisure_kbn, False, True))
        sql.AppendLine(",play_ymd                  =" & SqlHelper.GetSqlCharForString(ProductRow.play_ymd, False, True))
        sql.AppendLine(",play_hh                   =" & SqlHelper.GetSqlCharForString(ProductRow.play_hh, False, True))
        sql.AppendLine(",club_honsu                =" & SqlHelper.GetSqlCharForString(ProductRow.club_honsu, False, True))
        sql.AppendLine(",fukurosyuka_ymd           =" & SqlHelper.GetSqlCharForString(ProductRow.fukurosyuka_ymd, False, True))
        sql.AppendLine(",okurijyo_place_kbn        =" & SqlHelper.GetSqlCharForString(ProductRow.okurijyo_place_kbn, False, True))
        ' The saki_* columns are written as one block, like the moto_* block in UpdateForComYuso1.
        ' Those moto_* columns are on part 1 and are not touched here.
        sql.AppendLine(",saki_com_member_id        =" & SqlHelper.GetSqlCharForString(ProductRow.saki_com_member_id, False, True))
        sql.AppendLine(",saki_com_pc_id            =" & SqlHelper.GetSqlCharForString(ProductRow.saki_com_pc_id, False, True))
        sql.AppendLine(",saki_login_group_id       =" & SqlHelper.GetSqlCharForString(ProductRow.saki_login_group_id, False, True))
        sql.AppendLine(",saki_login_user_id        =" & SqlHelper.GetSqlCharForString(ProductRow.saki_login_user_id, False, True))
        sql.AppendLine(",saki_login_group_nm       =" & SqlHelper.GetSqlCharForString(ProductRow.saki_login_group_nm, False, True))
        sql.AppendLine(",saki_login_user_nm        =" & SqlHelper.GetSqlCharForString(ProductRow.saki_login_user_nm, False, True))
        sql.AppendLine(",saki_zip                  =" & SqlHelper.GetSqlCharForString(ProductRow.saki_zip, False, True))
        sql.AppendLine(",saki_tel                  =" & SqlHelper.GetSqlCharForString(ProductRow.saki_tel, False, True))
        sql.AppendLine(",saki_jis                  =" & SqlHelper.GetSqlCharForString(ProductRow.saki_jis, False, True))
        sql.AppendLine(",saki_adr_banchi           =" & SqlHelper.GetSqlCharForString(ProductRow.saki_adr_banchi, False, True))
        sql.AppendLine(",saki_adr_gou              =" & SqlHelper.GetSqlCharForString(ProductRow.saki_adr_gou, False, True))
        sql.AppendLine(",saki_adr_biru             =" & SqlHelper.GetSqlCharForString(ProductRow.saki_adr_biru, False, True))
        sql.AppendLine(",saki_okuri_inf_kbn        =" & SqlHelper.GetSqlCharForString(ProductRow.saki_okuri_inf_kbn, False, True))
        sql.AppendLine(",saki_okuri_inf_mail_adr   =" & SqlHelper.GetSqlCharForString(ProductRow.saki_okuri_inf_mail_adr, False, True))
        ' The WHERE clause is the same as in the other part updates. The same dt therefore
        ' addresses the matching line in every part.
        sql.AppendLine("WHERE 1=1")
        sql.AppendLine("AND com_member_id  = :com_member_id ")
        sql.AppendLine("AND com_pc_id      = :com_pc_id     ")
        sql.AppendLine("AND login_group_id = :login_group_id")
        sql.AppendLine("AND login_user_id  = :login_user_id ")
        sql.AppendLine("AND kanri_no       = :kanri_no      ")
        sql.AppendLine("AND meisai_no      = :meisai_no     ")
        sql.AppendLine("AND meisai_eda_no  = :meisai_eda_no ")

        Try
            query = dAccess.CreatePreparedQuery(sql.ToString)

            query.SetString("com_member_id")
            query.SetString("com_pc_id")
            query.SetString("login_group_id")
            query.SetString("login_user_id")
            query.SetString("kanri_no")
            query.SetString("meisai_no")
            query.SetString("meisai_eda_no")

            ' As in UpdateForComYuso1, dt supplies the key values. Passing the same dt to
            ' UpdateForComYuso1, 2 and 3 updates all three parts of the same reservation lines.
            query.Insert(dt)

        Catch ex As Exception
            Throw ex
        Finally
            If query IsNot Nothing Then
                query.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Updates the part-3 columns, including all fee amounts and dates, from ProductRow. The
    ''' key values are bound from dt.
    ''' </summary>
    Public Sub UpdateForComYuso3(ByVal dAccess As Byd.Connection.DataAccess, ByVal dt As DataTable, ByVal ProductRow As jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.HeadRow)
        Dim sql As New System.Text.StringBuilder
        Dim query As Byd.Connection.PreparedQuery = Nothing

        ' Part 3 holds the fee amounts, processing dates, status codes and del_kbn. The whole list
        ' is overwritten from ProductRow, except del_kbn and koshin_ymd, which are fixed further
        ' down.
        sql.AppendLine("UPDATE T070DpcPlnTrxHer_3 SET")
        sql.AppendLine("syuka_kibou_kbn                      =" & SqlHelper.GetSqlCharForString(ProductRow.syuka_kibou_kbn, False, True))
        sql.AppendLine(",syuka_ymd                           =" & SqlHelper.GetSqlCharForString(ProductRow.syuka_ymd, False, True))
        sql.AppendLine(",syuka_zon_kbn                       =" & SqlHelper.GetSqlCharForString(ProductRow.syuka_zon_kbn, False, True))
        sql.AppendLine(",shiten_renkei_kbn                   =" & SqlHelper.GetSqlCharForString(ProductRow.shiten_renkei_kbn, False, True))
        ' The daibiki goods amounts are written here independently of the fee amounts below, each
        ' through the number helper.
        sql.AppendLine(",daibiki_shinakazei_kingaku          =" & SqlHelper.GetSqlCharForNumber(ProductRow.daibiki_shinakazei_kingaku))
        sql.AppendLine(",daibiki_shinainshizei_kingaku       =" & SqlHelper.GetSqlCharForNumber(ProductRow.daibiki_shinainshizei_kingaku))
        sql.AppendLine(",daibiki_shinasokin_amn              =" & SqlHelper.GetSqlCharForNumber(ProductRow.daibiki_shinasokin_amn))
        sql.AppendLine(",daibiki_shinasokin_kingaku          =" & SqlHelper.GetSqlCharForNumber(ProductRow.daibiki_shinasokin_kingaku))
        sql.AppendLine(",daibiki_matome_kbn                  =" & SqlHelper.GetSqlCharForString(ProductRow.daibiki_matome_kbn, False, True))
        sql.AppendLine(",hikikaekin_syuyaku_kbn              =" & SqlHelper.GetSqlCharForString(ProductRow.hikikaekin_syuyaku_kbn, False, True))
        sql.AppendLine(",daibiki_sokin_kbn                   =" & SqlHelper.GetSqlCharForString(ProductRow.daibiki_sokin_kbn, False, True))
        ' All fee amounts are written exactly as ProductRow holds them.
        ' UpdateForComYuso3Unchin is the method that recalculates them for a whole shipment
        ' group.
        sql.AppendLine(",unchin_amn                          =" & SqlHelper.GetSqlCharForNumber(ProductRow.unchin_amn))
        sql.AppendLine(",fukurounchin_amn                    =" & SqlHelper.GetSqlCharForNumber(ProductRow.fukurounchin_amn))
        sql.AppendLine(",kihonryokin_amn                     =" & SqlHelper.GetSqlCharForNumber(ProductRow.kihonryokin_amn))
        sql.AppendLine(",warimashi_amn                       =" & SqlHelper.GetSqlCharForNumber(ProductRow.warimashi_amn))
        sql.AppendLine(",sokutatsushitei_amn                 =" & SqlHelper.GetSqlCharForNumber(ProductRow.sokutatsushitei_amn))
        sql.AppendLine(",horei_amn                           =" & SqlHelper.GetSqlCharForNumber(ProductRow.horei_amn))
        sql.AppendLine(",waribiki_amn                        =" & SqlHelper.GetSqlCharForNumber(ProductRow.waribiki_amn))
        sql.AppendLine(",yuubinsyokei_amn                    =" & SqlHelper.GetSqlCharForNumber(ProductRow.yuubinsyokei_amn))
        sql.AppendLine(",kakitome_amn                        =" & SqlHelper.GetSqlCharForNumber(ProductRow.kakitome_amn))
        sql.AppendLine(",shizai_amn                          =" & SqlHelper.GetSqlCharForNumber(ProductRow.shizai_amn))
        sql.AppendLine(",daibiki_hikikae_amn                 =" & SqlHelper.GetSqlCharForNumber(ProductRow.daibiki_hikikae_amn))
        sql.AppendLine(",chosei_amn                          =" & SqlHelper.GetSqlCharForNumber(ProductRow.chosei_amn))
        sql.AppendLine(",sonota_amn                          =" & SqlHelper.GetSqlCharForNumber(ProductRow.sonota_amn))
        sql.AppendLine(",unchinshohizei_amn                  =" & SqlHelper.GetSqlCharForNumber(ProductRow.unchinshohizei_amn))
        sql.AppendLine(",ryosyu_amn                          =" & SqlHelper.GetSqlCharForNumber(ProductRow.ryosyu_amn))
        sql.AppendLine(",tomeoki_kikan                       =" & SqlHelper.GetSqlCharForNumber(ProductRow.tomeoki_kikan))
        sql.AppendLine(",zip_error_kbn                       =" & SqlHelper.GetSqlCharForString(ProductRow.zip_error_kbn, False, True))
        sql.AppendLine(",comgyoshu_kbn                       =" & SqlHelper.GetSqlCharForString(ProductRow.comgyoshu_kbn, False, True))
        sql.AppendLine(",kamotsushohin_cd                    =" & SqlHelper.GetSqlCharForString(ProductRow.kamotsushohin_cd, False, True))
        sql.AppendLine(",tokushuyuso_kbn                     =" & SqlHelper.GetSqlCharForString(ProductRow.tokushuyuso_kbn, False, True))
        sql.AppendLine(",shiwake_no                          =" & SqlHelper.GetSqlCharForString(ProductRow.shiwake_no, False, True))
        sql.AppendLine(",haiten_cd                           =" & SqlHelper.GetSqlCharForString(ProductRow.haiten_cd, False, True))
        sql.AppendLine(",jigyoshoshishobako_kbn              =" & SqlHelper.GetSqlCharForString(ProductRow.jigyoshoshishobako_kbn, False, True))
        sql.AppendLine(",chakuunchin_cd                      =" & SqlHelper.GetSqlCharForString(ProductRow.chakuunchin_cd, False, True))
        sql.AppendLine(",shiharai_kbn                        =" & SqlHelper.GetSqlCharForString(ProductRow.shiharai_kbn, False, True))
        sql.AppendLine(",tokuryokin_sbt                      =" & SqlHelper.GetSqlCharForString(ProductRow.tokuryokin_sbt, False, True))
        sql.AppendLine(",ryokin_taikei_kbn                   =" & SqlHelper.GetSqlCharForString(ProductRow.ryokin_taikei_kbn, False, True))
        sql.AppendLine(",ryokin_sizeorjyuryo                 =" & SqlHelper.GetSqlCharForNumber(ProductRow.ryokin_sizeorjyuryo))
        sql.AppendLine(",ryokin_calc_kbn                     =" & SqlHelper.GetSqlCharForString(ProductRow.ryokin_calc_kbn, False, True))
        sql.AppendLine(",ryokin_calc_error_kbn               =" & SqlHelper.GetSqlCharForString(ProductRow.ryokin_calc_error_kbn, False, True))
        sql.AppendLine(",shohizei_bear_kbn                   =" & SqlHelper.GetSqlCharForString(ProductRow.shohizei_bear_kbn, False, True))
        sql.AppendLine(",shohizei_calc_kbn                   =" & SqlHelper.GetSqlCharForString(ProductRow.shohizei_calc_kbn, False, True))
        sql.AppendLine(",hikikaekin_calc_sbt                 =" & SqlHelper.GetSqlCharForString(ProductRow.hikikaekin_calc_sbt, False, True))
        sql.AppendLine(",sashidashi_zip                      =" & SqlHelper.GetSqlCharForString(ProductRow.sashidashi_zip, False, True))
        sql.AppendLine(",sashidashi_ken_jis                  =" & SqlHelper.GetSqlCharForString(ProductRow.sashidashi_ken_jis, False, True))
        sql.AppendLine(",sashidashi_shiku_jis                =" & SqlHelper.GetSqlCharForString(ProductRow.sashidashi_shiku_jis, False, True))
        sql.AppendLine(",chitai_kbn                          =" & SqlHelper.GetSqlCharForString(ProductRow.chitai_kbn, False, True))
        sql.AppendLine(",kofu_sbt                            =" & SqlHelper.GetSqlCharForString(ProductRow.kofu_sbt, False, True))
        sql.AppendLine(",kanyusya_nm                         =" & SqlHelper.GetSqlCharForString(ProductRow.kanyusya_nm, False, True))
        sql.AppendLine(",furikae_account                     =" & SqlHelper.GetSqlCharForString(ProductRow.furikae_account, False, True))
        sql.AppendLine(",sogo_account                        =" & SqlHelper.GetSqlCharForString(ProductRow.sogo_account, False, True))
        sql.AppendLine(",matome_sokin_amn                    =" & SqlHelper.GetSqlCharForNumber(ProductRow.matome_sokin_amn))
        sql.AppendLine(",matome_sokin_kingaku                =" & SqlHelper.GetSqlCharForNumber(ProductRow.matome_sokin_kingaku))
        sql.AppendLine(",matome_kakikomi_ymd                 =" & SqlHelper.GetSqlCharForString(ProductRow.matome_kakikomi_ymd, False, True))
        sql.AppendLine(",matome_nyukin_ymd                   =" & SqlHelper.GetSqlCharForString(ProductRow.matome_nyukin_ymd, False, True))
        sql.AppendLine(",matome_keiri_ymd                    =" & SqlHelper.GetSqlCharForString(ProductRow.matome_keiri_ymd, False, True))
        sql.AppendLine(",matome_kessai_sbt                   =" & SqlHelper.GetSqlCharForString(ProductRow.matome_kessai_sbt, False, True))
        sql.AppendLine(",torikomi_ymd                        =" & SqlHelper.GetSqlCharForString(ProductRow.torikomi_ymd, False, True))
        sql.AppendLine(",saki_renkeijushin_ymd               =" & SqlHelper.GetSqlCharForString(ProductRow.saki_renkeijushin_ymd, False, True))
        sql.AppendLine(",syuyaku_ymd                         =" & SqlHelper.GetSqlCharForString(ProductRow.syuyaku_ymd, False, True))
        sql.AppendLine(",saki_renkeisoshin_ymd               =" & SqlHelper.GetSqlCharForString(ProductRow.saki_renkeisoshin_ymd, False, True))
        sql.AppendLine(",okuriprint_ymd                      =" & SqlHelper.GetSqlCharForString(ProductRow.okuriprint_ymd, False, True))
        sql.AppendLine(",hikaeprint_ymd                      =" & SqlHelper.GetSqlCharForString(ProductRow.hikaeprint_ymd, False, True))
        sql.AppendLine(",yoyakumake_ymd                      =" & SqlHelper.GetSqlCharForString(ProductRow.yoyakumake_ymd, False, True))
        sql.AppendLine(",khikiukemake_ymd                    =" & SqlHelper.GetSqlCharForString(ProductRow.khikiukemake_ymd, False, True))
        sql.AppendLine(",unchincalc_ymd                      =" & SqlHelper.GetSqlCharForString(ProductRow.unchincalc_ymd, False, True))
        sql.AppendLine(",todoke_mailmake_ymd                 =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_mailmake_ymd, False, True))
        sql.AppendLine(",goirai_mailsoshin_ymd               =" & SqlHelper.GetSqlCharForString(ProductRow.goirai_mailsoshin_ymd, False, True))
        sql.AppendLine(",sashidashiprint_ymd                 =" & SqlHelper.GetSqlCharForString(ProductRow.sashidashiprint_ymd, False, True))
        sql.AppendLine(",juryosyoprint_ymd                   =" & SqlHelper.GetSqlCharForString(ProductRow.juryosyoprint_ymd, False, True))
        sql.AppendLine(",oguchifdmake_ymd                    =" & SqlHelper.GetSqlCharForString(ProductRow.oguchifdmake_ymd, False, True))
        sql.AppendLine(",okuripreprint_ymd                   =" & SqlHelper.GetSqlCharForString(ProductRow.okuripreprint_ymd, False, True))
        sql.AppendLine(",khikiuke_sagyo_ymd                  =" & SqlHelper.GetSqlCharForString(ProductRow.khikiuke_sagyo_ymd, False, True))
        sql.AppendLine(",haikan_sagyo_ymd                    =" & SqlHelper.GetSqlCharForString(ProductRow.haikan_sagyo_ymd, False, True))
        sql.AppendLine(",jiko_sagyo_ymd                      =" & SqlHelper.GetSqlCharForString(ProductRow.jiko_sagyo_ymd, False, True))
        sql.AppendLine(",daibikisokin_sagyo_ymd              =" & SqlHelper.GetSqlCharForString(ProductRow.daibikisokin_sagyo_ymd, False, True))
        sql.AppendLine(",hai_statussyuyaku_cd                =" & SqlHelper.GetSqlCharForString(ProductRow.hai_statussyuyaku_cd, False, True))
        sql.AppendLine(",hai_statusmeisai_cd                 =" & SqlHelper.GetSqlCharForString(ProductRow.hai_statusmeisai_cd, False, True))
        sql.AppendLine(",syukkamotosaki_kbn                  =" & SqlHelper.GetSqlCharForString(ProductRow.syukkamotosaki_kbn, False, True))
        ' input_kbn is written here. CalculateYuPackUnchin reads this stored value during
        ' recalculation to choose which lookup it runs.
        sql.AppendLine(",input_kbn                           =" & SqlHelper.GetSqlCharForString(ProductRow.input_kbn, False, True))
        sql.AppendLine(",input_hojo_kbn                      =" & SqlHelper.GetSqlCharForString(ProductRow.input_hojo_kbn, False, True))
        sql.AppendLine(",unchin_siyo_kbn                     =" & SqlHelper.GetSqlCharForString(ProductRow.unchin_siyo_kbn, False, True))
        sql.AppendLine(",yumail_spsiyo_kbn                   =" & SqlHelper.GetSqlCharForString(ProductRow.yumail_spsiyo_kbn, False, True))
        sql.AppendLine(",trans_sokosu_suryo                  =" & SqlHelper.GetSqlCharForNumber(ProductRow.trans_sokosu_suryo))
        sql.AppendLine(",trans_fukusuko_suryo                =" & SqlHelper.GetSqlCharForNumber(ProductRow.trans_fukusuko_suryo))
        sql.AppendLine(",trans_daibiki_shinadai_kingaku      =" & SqlHelper.GetSqlCharForNumber(ProductRow.trans_daibiki_shinadai_kingaku))
        sql.AppendLine(",trans_daibiki_shinashohizei_kingaku =" & SqlHelper.GetSqlCharForNumber(ProductRow.trans_daibiki_shinashohizei_kingaku))
        sql.AppendLine(",trans_kamotsu_amn                   =" & SqlHelper.GetSqlCharForNumber(ProductRow.trans_kamotsu_amn))
        sql.AppendLine(",trans_shohin_jyuryo                 =" & SqlHelper.GetSqlCharForNumber(ProductRow.trans_shohin_jyuryo))
        sql.AppendLine(",trans_shikii_jyuryo                 =" & SqlHelper.GetSqlCharForNumber(ProductRow.trans_shikii_jyuryo))
        sql.AppendLine(",trans_songaiyosyo_amn               =" & SqlHelper.GetSqlCharForNumber(ProductRow.trans_songaiyosyo_amn))
        ' del_kbn is always reset to '0'. A row flagged as deleted becomes visible again to
        ' the selects that filter on del_kbn = '0'.
        sql.AppendLine(",del_kbn                             = '0' ")
        ' The update date is produced by SqlHelper.ConvertSqlDate, not taken from ProductRow.
        sql.AppendLine(",koshin_ymd                          = " & SqlHelper.ConvertSqlDate() & " ")
        ' The two koshin_login columns come from ProductRow, while koshin_ymd does not. The caller
        ' must fill these two on ProductRow for the row to record who updated it.
        sql.AppendLine(",koshin_login_group_id               =" & SqlHelper.GetSqlCharForString(ProductRow.koshin_login_group_id, False, True))
        sql.AppendLine(",koshin_login_user_id                =" & SqlHelper.GetSqlCharForString(ProductRow.koshin_login_user_id, False, True))
        sql.AppendLine(",yoyaku_shikibetsu_cd                =" & SqlHelper.GetSqlCharForString(ProductRow.yoyaku_shikibetsu_cd, False, True))
        sql.AppendLine(",cvs_hanbetsu_cd                     =" & SqlHelper.GetSqlCharForString(ProductRow.cvs_hanbetsu_cd, False, True))
        sql.AppendLine(",cvs_gyosya_cd                       =" & SqlHelper.GetSqlCharForString(ProductRow.cvs_gyosya_cd, False, True))
        sql.AppendLine(",cvs_cvs_cd                          =" & SqlHelper.GetSqlCharForString(ProductRow.cvs_cvs_cd, False, True))
        sql.AppendLine(",cvs_cvs_nm                          =" & SqlHelper.GetSqlCharForString(ProductRow.cvs_cvs_nm, False, True))
        sql.AppendLine(",cvs_tenpo_cd                        =" & SqlHelper.GetSqlCharForString(ProductRow.cvs_tenpo_cd, False, True))
        sql.AppendLine(",cvs_tenpo_nm                        =" & SqlHelper.GetSqlCharForString(ProductRow.cvs_tenpo_nm, False, True))
        sql.AppendLine(",cvs_ninsho_no                       =" & SqlHelper.GetSqlCharForString(ProductRow.cvs_ninsho_no, False, True))
        sql.AppendLine(",matome_shinadai_kingaku             =" & SqlHelper.GetSqlCharForNumber(ProductRow.matome_shinadai_kingaku))
        sql.AppendLine(",matome_shinashohizei_kingaku        =" & SqlHelper.GetSqlCharForNumber(ProductRow.matome_shinashohizei_kingaku))
        sql.AppendLine(",matome_shinainshizei_kingaku        =" & SqlHelper.GetSqlCharForNumber(ProductRow.matome_shinainshizei_kingaku))
        sql.AppendLine(",matome_shinakazei_kingaku           =" & SqlHelper.GetSqlCharForNumber(ProductRow.matome_shinakazei_kingaku))
        ' All ten field_yobi columns are overwritten. Whatever ProductRow holds for them, even
        ' unset values, replaces what was stored.
        sql.AppendLine(",field_yobi01                        =" & SqlHelper.GetSqlCharForString(ProductRow.field_yobi01, False, True))
        sql.AppendLine(",field_yobi02                        =" & SqlHelper.GetSqlCharForString(ProductRow.field_yobi02, False, True))
        sql.AppendLine(",field_yobi03                        =" & SqlHelper.GetSqlCharForString(ProductRow.field_yobi03, False, True))
        sql.AppendLine(",field_yobi04                        =" & SqlHelper.GetSqlCharForString(ProductRow.field_yobi04, False, True))
        sql.AppendLine(",field_yobi05                        =" & SqlHelper.GetSqlCharForString(ProductRow.field_yobi05, False, True))
        sql.AppendLine(",field_yobi06                        =" & SqlHelper.GetSqlCharForString(ProductRow.field_yobi06, False, True))
        sql.AppendLine(",field_yobi07                        =" & SqlHelper.GetSqlCharForString(ProductRow.field_yobi07, False, True))
        sql.AppendLine(",field_yobi08                        =" & SqlHelper.GetSqlCharForString(ProductRow.field_yobi08, False, True))
        sql.AppendLine(",field_yobi09                        =" & SqlHelper.GetSqlCharForString(ProductRow.field_yobi09, False, True))
        sql.AppendLine(",field_yobi10                        =" & SqlHelper.GetSqlCharForString(ProductRow.field_yobi10, False, True))
        sql.AppendLine("WHERE 1=1")
        sql.AppendLine("AND com_member_id  = :com_member_id ")
        sql.AppendLine("AND com_pc_id      = :com_pc_id     ")
        sql.AppendLine("AND login_group_id = :login_group_id")
        sql.AppendLine("AND login_user_id  = :login_user_id ")
        sql.AppendLine("AND kanri_no       = :kanri_no      ")
        sql.AppendLine("AND meisai_no      = :meisai_no     ")
        sql.AppendLine("AND meisai_eda_no  = :meisai_eda_no ")

        Try
            query = dAccess.CreatePreparedQuery(sql.ToString)

            query.SetString("com_member_id")
            query.SetString("com_pc_id")
            query.SetString("login_group_id")
            query.SetString("login_user_id")
            query.SetString("kanri_no")
            query.SetString("meisai_no")
            query.SetString("meisai_eda_no")

            query.Insert(dt)

        Catch ex As Exception
            Throw ex
        Finally
            If query IsNot Nothing Then
                query.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' 運賃を再計算し、予約データの運賃項目をアップデートする
    ''' 
    ''' </summary>
    ''' <remarks>
    ''' [機能]輸送個数集約番号が同じ予約データの運賃計算と更新処理を行う
    ''' </remarks>
    Public Sub UpdateForComYuso3Unchin(ByVal dAccess As Byd.Connection.DataAccess, ByVal dt As DataTable, ByVal ProductRow As jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.HeadRow)

        ' The group is read fresh from the database by ProductRow.yuso_kosu_syuyaku_no. Values
        ' held only in ProductRow count for the fees only if the caller has already written them
        ' with the part updates.
        Dim sql As New System.Text.StringBuilder
        Dim sqlWhere As System.Text.StringBuilder
        Dim query As Byd.Connection.PreparedQuery = Nothing
        Dim dtHead As DataTable
        Dim dtProduct As DataTable
        Dim dtUnchin As DataTable

        'パラメータ条件分を追加
        sqlWhere = New System.Text.StringBuilder
        dtHead = New DataTable
        dtProduct = New DataTable
        dtUnchin = New DataTable
        'UPDATE、DELETE、SELECT時は状態に応じて入力パラメータによるWHERE句の書換を追記
        sqlWhere.Append(" AND T070DpcPlnTrxHer_2.yuso_kosu_syuyaku_no = " & SqlHelper.GetSqlCharForString(ProductRow.yuso_kosu_syuyaku_no, False, True))

        ' The fragment carries no member or PC condition, so every stored line with this group
        ' number is read, whatever member or PC it belongs to. Each reader gets its own accessor
        ' from GetInstance.
        dtHead = Entity.T070DpcPlnTrxHer.GetT070DpcPlnTrxHerData1(Byd.Connection.DataAccess.GetInstance(), sqlWhere.ToString, String.Empty)
        dtProduct = Entity.T070DpcPlnTrxHer.GetT070DpcPlnTrxHerData2(Byd.Connection.DataAccess.GetInstance(), sqlWhere.ToString, String.Empty)
        dtUnchin = Entity.T070DpcPlnTrxHer.GetT070DpcPlnTrxHerData3(Byd.Connection.DataAccess.GetInstance(), sqlWhere.ToString, String.Empty)

        ' The merge only runs when part 1 has rows. An empty group leaves dtHead empty and the
        ' loop below does nothing.
        If dtHead.Rows.Count > 0 Then
            dtHead.PrimaryKey = New DataColumn() {dtHead.Columns("primary_key")}
            dtHead.AcceptChanges()
            dtProduct.PrimaryKey = New DataColumn() {dtProduct.Columns("primary_key")}
            dtProduct.AcceptChanges()
            dtUnchin.PrimaryKey = New DataColumn() {dtUnchin.Columns("primary_key")}
            dtUnchin.AcceptChanges()
            dtHead.Merge(dtProduct)
            dtHead.AcceptChanges()
            dtHead.Merge(dtUnchin)
            dtHead.AcceptChanges()
        End If

        ' These shared caches are rebuilt on every call. Within one call, repeated office,
        ' print-setting and fee lookups are served from memory. The next call starts empty, so
        ' master data changed between calls is read again. CalculateYuPackUnchin relies on
        ' m_BizEx being set here first.
        m_hUnchinParamYupack = Nothing
        m_hUnchinParamYubin = Nothing
        m_BizEx = New jp.pelrora.LabelPrintClient.Z01I01V01.Biz.BizCommon
        m_OfficeData = New Hashtable
        m_PrintNoData = New Hashtable
        m_JigyoshoShishobakoKbn = New Hashtable

        Dim intUnchinCondCount As Integer = 0   '運賃計算条件数
        Dim intUnchinCondIndex As Integer = -1  '運賃計算条件入力インデックス

        ' Each row runs in its own Try. A failure in one row is logged and the loop moves on.
        ' This method opens no transaction, so updates already written for earlier rows stay
        ' in place.
        For Each headrow As DataRow In dtHead.Rows
            Try
                ' kyes holds the seven key values that UpdateTable turns into cnd_* conditions, so
                ' each fee update reaches only the part-3 row of this line. Null keys become empty
                ' strings rather than DBNull, which setQueryParameter would reject.
                Dim kyes As New Dictionary(Of String, Object)()
                Dim values As New Dictionary(Of String, Object)()
                Dim unchinvalues As New Dictionary(Of String, Object)()

                '主キー設定

                kyes.Add("com_member_id", Utility.Core.ReplaceNullValueAsString(headrow("com_member_id"), String.Empty))
                kyes.Add("com_pc_id", Utility.Core.ReplaceNullValueAsString(headrow("com_pc_id"), String.Empty))
                kyes.Add("login_group_id", Utility.Core.ReplaceNullValueAsString(headrow("login_group_id"), String.Empty))
                kyes.Add("login_user_id", Utility.Core.ReplaceNullValueAsString(headrow("login_user_id"), String.Empty))
                kyes.Add("kanri_no", Utility.Core.ReplaceNullValueAsString(headrow("kanri_no"), String.Empty))
                kyes.Add("meisai_no", Utility.Core.ReplaceNullValueAsString(headrow("meisai_no"), String.Empty))
                kyes.Add("meisai_eda_no", Utility.Core.ReplaceNullValueAsString(headrow("meisai_eda_no"), String.Empty))

                '郵便種別チェック
                Dim yubin_sbt As String = Utility.Core.ReplaceNullValueAsString(headrow("yubin_sbt"), String.Empty)

                '運賃を計算
                'ゆうぱっく
                If yubin_sbt = "0" Then
                    ' Only lines with yubin_sbt "0" are priced. Any other value, including a null
                    ' turned into an empty string, leaves the line's fee columns untouched. The
                    ' call may return a result cached for an earlier line with the same
                    ' parameters.
                    Dim resultPack As Utility.YuPackUnchinResult = CalculateYuPackUnchin(headrow)
                    '2012/05/29 ゆうぱっく計算（契約非対応文言OK）
                    If resultPack.Result = True Then
                        ' Each dictionary key is written into the SQL as a column name and
                        ' parameter name by UpdateTableSql. A key must therefore be an exact
                        ' column name of T070DpcPlnTrxHer_3.
                        unchinvalues.Add("unchin_amn", resultPack.Unchin_amn)
                        unchinvalues.Add("fukurounchin_amn", resultPack.fukurounchin_amn)
                        unchinvalues.Add("kihonryokin_amn", resultPack.Kihonryokin_amn)
                        unchinvalues.Add("warimashi_amn", resultPack.Warimashi_amn)
                        unchinvalues.Add("horei_amn", resultPack.horei_amn)
                        unchinvalues.Add("waribiki_amn", resultPack.Waribiki_amn)
                        unchinvalues.Add("yuubinsyokei_amn", resultPack.Yuubinsyokei_amn)
                        unchinvalues.Add("daibiki_hikikae_amn", resultPack.Daibiki_hikikae_amn)
                        unchinvalues.Add("chosei_amn", resultPack.chosei_amn)
                        unchinvalues.Add("sonota_amn", resultPack.Sonota_amn)
                        unchinvalues.Add("unchinshohizei_amn", resultPack.unchinshohizei_amn)
                        unchinvalues.Add("ryosyu_amn", resultPack.Ryosyu_amn)
                        ' Twelve fee columns are written. Other part-3 amounts, such as
                        ' sokutatsushitei_amn, kakitome_amn and shizai_amn, keep their stored
                        ' values.
                        UpdateTable(Byd.Connection.DataAccess.GetInstance(), "T070DpcPlnTrxHer_3", unchinvalues, kyes)
                    Else
                        '2012/05/29 ゆうぱっく計算（契約非対応文言OK）
                        unchinvalues.Add("unchin_amn", 0)
                        ' The literal 0 is an Integer, so setQueryParameter binds these
                        ' through SetInt. A Short, Byte or Boolean value here would throw
                        ' ArgumentException instead.
                        unchinvalues.Add("fukurounchin_amn", 0)
                        unchinvalues.Add("kihonryokin_amn", 0)
                        unchinvalues.Add("warimashi_amn", 0)
                        unchinvalues.Add("horei_amn", 0)
                        unchinvalues.Add("waribiki_amn", 0)
                        unchinvalues.Add("yuubinsyokei_amn", 0)
                        unchinvalues.Add("daibiki_hikikae_amn", 0)
                        unchinvalues.Add("chosei_amn", 0)
                        unchinvalues.Add("sonota_amn", 0)
                        unchinvalues.Add("unchinshohizei_amn", 0)
                        unchinvalues.Add("ryosyu_amn", 0)
                        ' On a failed calculation the same twelve columns are written as 0, so
                        ' amounts from an earlier calculation do not remain on the line.
                        UpdateTable(Byd.Connection.DataAccess.GetInstance(), "T070DpcPlnTrxHer_3", unchinvalues, kyes)
                    End If
                End If

            Catch ex As Exception
                'エラーログの書き込み
                Utility.WriteErrLog.Write(ex, False)
                '書込みエラーが発生した場合でも，運賃計算結果の書込み処理は続行する
            End Try
        Next

    End Sub
    ''' <summary>
    ''' 任意のテーブル更新処理を行う
    ''' </summary>
    ''' <param name="accessor">データベースアクセス オブジェクト</param>
    ''' <param name="tableName">テーブル名</param>
    ''' <param name="values">更新値 項目名とバインド値のマップ型コレクション</param>
    ''' <param name="conditions">更新条件 項目名と一致を検証するバインド値のマップ型コレクション</param>
    ''' <returns>成功/失敗(True/False)</returns>
    ''' <history>2012/02/06 「キー値と更新値が不一致なら更新時エラー」とする対応（不正値対応）</history>
    Private Shared Function UpdateTable( _
        ByVal accessor As Byd.Connection.DataAccess, _
        ByVal tableName As String, _
        ByVal values As Generic.Dictionary(Of String, Object), _
        ByVal conditions As Generic.Dictionary(Of String, Object) _
    ) As Boolean

        ' Starts False and becomes True only after the statement has run.
        Dim result As Boolean = False
        Dim sql As String = Nothing

        ' SQL生成
        sql = UpdateTableSql(tableName, values, conditions)

        ' バインド値設定
        Using statement As Byd.Connection.PreparedQuery = accessor.CreatePreparedQuery(sql)
            Try
                ' 更新値
                For Each value As KeyValuePair(Of String, Object) In values.ToArray()
                    ' SET values are bound as prm_<column> and conditions as cnd_<column>. A
                    ' column that appears in both the SET list and the WHERE list therefore
                    ' gets two separate parameters.
                    setQueryParameter(statement, String.Format("prm_{0}", value.Key), value.Value)
                Next

                ' 条件値
                For Each condition As KeyValuePair(Of String, Object) In conditions.ToArray()
                    ' For the key kanri_no the bound name is cnd_kanri_no, the same text
                    ' UpdateTableSql placed after the colon in the WHERE clause. The prefixes in
                    ' the two methods must therefore stay in step.
                    setQueryParameter(statement, String.Format("cnd_{0}", condition.Key), condition.Value)
                Next

                ' SQL実行
                statement.ExecuteNoQuery()
                result = True

            Catch e As Exception
                Throw e

            Finally
                ' Close runs even when binding or execution throws. Disposal then follows at
                ' End Using.
                statement.Close()
            End Try
        End Using

        ' The method never returns False. Any failure leaves through the rethrown exception, so
        ' callers see either True or an exception.
        Return result
    End Function

    ''' <summary>
    ''' For example, values {unchin_amn, ryosyu_amn} and conditions {kanri_no} on
    ''' T070DpcPlnTrxHer_3 give "update T070DpcPlnTrxHer_3 set unchin_amn = :prm_unchin_amn,
    ''' ryosyu_amn = :prm_ryosyu_amn where kanri_no = :cnd_kanri_no". The table name and keys
    ''' are inserted as they are, so they must be real identifiers. values must hold at least
    ''' one entry, or the statement ends right after "set".
    ''' </summary>
    Private Shared Function UpdateTableSql( _
        ByVal tableName As String, _
        ByVal values As Generic.Dictionary(Of String, Object), _
        ByVal conditions As Generic.Dictionary(Of String, Object) _
    ) As String

        ' 更新値リスト
        Dim vals As IEnumerable(Of String) = values.Select(Function(value) String.Format("{0} = :prm_{0}", value.Key))

        ' 更新SQL生成
        Dim sql As New Text.StringBuilder

        ' tableName is placed into the text with AppendFormat, not bound, because a table name
        ' cannot be a SQL parameter.
        sql.AppendFormat("update {0} set ", tableName)
        ' Dictionary order sets the column order in the SET list. The order does not change the
        ' result, because each value is bound by name.
        sql.Append(String.Join(", ", vals.ToArray()))

        ' 条件指定時
        If conditions.Count > 0 Then
            ' 条件リスト
            Dim cnds As IEnumerable(Of String) = conditions.Select(Function(condition) String.Format("{0} = :cnd_{0}", condition.Key))

            ' 更新SQL生成
            sql.Append(" where ")
            ' With no conditions, no WHERE clause is added and the update applies to every row of
            ' the table. UpdateForComYuso3Unchin always passes the seven keys it collects.
            sql.Append(String.Join(" and ", cnds.ToArray()))

        End If

        Return sql.ToString()
    End Function

    ''' <summary>
    ''' バインド変数をセットする
    ''' </summary>
    ''' <param name="statement">SQL実行オブジェクト</param>
    ''' <param name="key">項目名</param>
    ''' <param name="value">セットする値</param>
    Private Shared Sub setQueryParameter(ByRef statement As Byd.Connection.PreparedQuery, ByVal key As String, ByVal value As Object)

        ' The tests check the boxed runtime type. A Long holding 5 goes to SetLong and an Integer
        ' holding 5 goes to SetInt, even though both carry the same number.
        If TypeOf value Is Integer Then
            statement.SetInt(key, CType(value, Integer))

        ElseIf TypeOf value Is Long Then
            statement.SetLong(key, CType(value, Long))

        ElseIf TypeOf value Is Decimal Then
            statement.SetDecimal(key, CType(value, Decimal))

        ElseIf TypeOf value Is Double OrElse TypeOf value Is Single Then
            ' A Single is converted to Double before binding. A Single 1.1 therefore arrives as
            ' about 1.1000000238, the stored Single value widened, not as the Double 1.1.
            statement.SetDouble(key, CType(value, Double))

        ElseIf TypeOf value Is String Then
            ' A String is bound as it is, including the empty strings that replace null keys in
            ' UpdateForComYuso3Unchin.
            statement.SetString(key, CType(value, String))

        ElseIf TypeOf value Is DateTime Then
            statement.SetDate(key, CType(value, DateTime))

        Else
            ' IIf evaluates both arguments and returns Object, so a Nothing value is shown as
            ' the text "null".
            Dim msg As String = String.Format("{0}の値に誤りがあります。 設定値 : {1}", key, IIf(value Is Nothing, "null", value))
            ' DBNull.Value is not among the tested types and lands here, so a null cannot be
            ' written through UpdateTable. The key in the message already carries its prm_ or cnd_
            ' prefix, for example prm_unchin_amn.
            Throw New ArgumentException(msg)

        End If

    End Sub

    ''' <summary>
    ''' ゆうパックの運賃計算
    ''' </summary>
    Private Shared Function CalculateYuPackUnchin(ByVal head As DataRow) As Utility.YuPackUnchinResult
        Dim result As Utility.YuPackUnchinResult = Nothing
        If m_hUnchinParamYupack Is Nothing Then
            m_hUnchinParamYupack = New Hashtable
        End If

        ' param collects every input the calculator reads. Its hassou_ymd comes from the row's
        ' haisoyoteidd_ymd column, not from the row's hassou_ymd column.
        Dim param As New Utility.YuPackUnchinParameter
        'データセット反映
        param.hassou_ymd = Utility.Core.ReplaceNullValueAsString(head("haisoyoteidd_ymd"), String.Empty).Trim

        '代引きフラグ
        Dim resultOpen As Boolean = False

        '代引きチェック用DataRow
        Dim rowDaibiki As DataRow = Nothing

        '代引き民間業者チェック用DataTable
        Dim dtMinkan As DataTable = Nothing

        '代引き以外SQL用DataTable
        Dim dtNoneDaibiki As New DataTable

        '代引き以外（全国）SQL用DataTable
        Dim dtNoneDaibikiZenkoku As New DataTable

        '代引き区分
        Dim strDaibikiKbn As String = String.Empty

        '入力区分によるSQL発行
        Dim layoutdata As jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData = Entity.T070DpcPlnTrxHer.CreateTransactionStructure(head)

        '運賃計算フラグ
        Dim unchinCalcFlg As Boolean = False

        ' input_kbn picks the lookup. "1" and "3" use the standard lookup, "5" the syukka
        ' lookup, and "7" one of two lookups chosen by syuka_renkei_kbn. Any other input_kbn,
        ' or "7" with a renkei value other than "1" or "2", leaves resultOpen False. That row
        ' then falls to the blank-parameter branch.
        If layoutdata.Head.input_kbn = "1" OrElse _
           layoutdata.Head.input_kbn = "3" Then
            '入力区分='1','3'の場合
            'SQl発行
            resultOpen = m_BizEx.GetDaibikiKbnStandard(layoutdata, rowDaibiki, dtMinkan, strDaibikiKbn, 1)

        ElseIf layoutdata.Head.input_kbn = "5" Then
            '入力区分='5'の場合
            'SQL発行
            resultOpen = m_BizEx.GetDaibikiKbnSyukka(layoutdata, rowDaibiki, dtMinkan, strDaibikiKbn, 1)

        ElseIf layoutdata.Head.input_kbn = "7" Then
            '入力区分='7'の場合
            Select Case layoutdata.Head.syuka_renkei_kbn
                ' Renkei "1" passes dtNoneDaibiki to its lookup, and that table later supplies all
                ' codes for this case. Renkei "2" also passes dtNoneDaibikiZenkoku, which later
                ' supplies the sender JIS pair.
                Case "1"
                    '支店直接
                    'SQL発行
                    resultOpen = m_BizEx.GetDaibikiKbnShitenCyokusetsu(layoutdata, rowDaibiki, dtMinkan, dtNoneDaibiki, strDaibikiKbn, 1)
                Case "2"
                    '全国
                    'SQL発行
                    resultOpen = m_BizEx.GetDaibikiKbnZenkoku(layoutdata, rowDaibiki, dtMinkan, dtNoneDaibiki, dtNoneDaibikiZenkoku, strDaibikiKbn, 1)

            End Select
        End If

        ' When resultOpen is True, dtMinkan.Rows(0) is read straight away. The GetDaibiki*
        ' call that returned True must therefore have filled dtMinkan with at least one row.
        ' rowDaibiki must also be set, because every branch below reads kamotsu_shohin_cd from
        ' it.
        If resultOpen Then

            '代引きOPENしてる場合
            If dtMinkan.Rows(0).Item("fpd_shinnsei098").ToString = "1" Then
                ' This is the only place where unchinCalcFlg becomes True. A line whose lookup
                ' fails, or whose fpd_shinnsei098 holds anything other than "1", is priced by
                ' CalculateUnchinNG instead of CalculateYuPackUnchin.
                unchinCalcFlg = True
            End If


            ' The three branches differ in where the codes come from. Non-"7" input takes the
            ' codes from dtMinkan and the sender JIS codes from the office table. Renkei "1"
            ' takes everything from dtNoneDaibiki. Renkei "2" takes the codes from dtMinkan
            ' and the sender JIS codes from dtNoneDaibikiZenkoku.
            If layoutdata.Head.input_kbn <> "7" Then
                param.kamotsushohin_cd = Utility.Core.ReplaceNullValueAsString(rowDaibiki.Item("kamotsu_shohin_cd"), String.Empty)
                param.EntCod = Utility.Core.ReplaceNullValueAsString(dtMinkan.Rows(0).Item("fpd_ent_cod"), String.Empty) 'EntCod
                param.BEsCod = Utility.Core.ReplaceNullValueAsString(dtMinkan.Rows(0).Item("fpd_bes_cod"), String.Empty) 'BEsCod
                param.Dep001Cod = Utility.Core.ReplaceNullValueAsString(dtMinkan.Rows(0).Item("fpd_dep001_cod"), String.Empty) 'Dep001Cod
                param.Dep002Cod = Utility.Core.ReplaceNullValueAsString(dtMinkan.Rows(0).Item("fpd_dep002_cod"), String.Empty) 'Dep002Cod

                '******************************************************************************************
                '２．(2)ウ．管轄事務所より統括局・支社、ブロックコードを取得
                '******************************************************************************************
                Dim bKanriRtn As Boolean = False
                ' ToString runs before the null check, so a DBNull code becomes an empty string at
                ' that point. Two empty codes give the cache key "|".
                Dim strLbrCorCod As String = Utility.Core.ReplaceNullValueAsString(dtMinkan.Rows(0).Item("fd_LbrCorCod").ToString, String.Empty)
                Dim strLbrOBsCod As String = Utility.Core.ReplaceNullValueAsString(dtMinkan.Rows(0).Item("fd_LbrOBsCod").ToString, String.Empty)

                ' The key joins the two office codes with "|" so different pairs cannot
                ' collide. For example, "1" and "23" give "1|23", while "12" and "3" give
                ' "12|3".
                Dim value As Object = m_OfficeData(strLbrCorCod & "|" & strLbrOBsCod)

                ' A miss means this pair has not been found yet in the current recalculation, so
                ' the office table is queried.
                If value Is Nothing Then
                    Dim office As New Entity.T021Office
                    Dim dtOffice As DataTable = office.GetT021OfficeData(strLbrCorCod, strLbrOBsCod)
                    If dtOffice.Rows.Count > 0 Then
                        param.sashidashi_ken_jis = Utility.Core.ReplaceNullValueAsString(dtOffice.Rows(0).Item("AllPfcCod"), String.Empty)     'sashidashi_ken_jis
                        param.sashidashi_shiku_jis = Utility.Core.ReplaceNullValueAsString(dtOffice.Rows(0).Item("CtyDivWadTwnVlgCod"), String.Empty)     'sashidashi_shiku_jis
                        ' Only offices that were found are cached. An office with no row is
                        ' queried again for every reservation that points to it, and each time
                        ' the sender JIS codes are set to empty.
                        m_OfficeData.Add(strLbrCorCod & "|" & strLbrOBsCod, dtOffice.Rows(0))
                    Else
                        param.sashidashi_ken_jis = String.Empty
                        param.sashidashi_shiku_jis = String.Empty
                    End If
                Else
                    ' A hit reuses the cached office row. For pairs that were found, the office
                    ' table is queried only once per recalculation.
                    Dim row As Data.DataRow = CType(value, Data.DataRow)
                    param.sashidashi_ken_jis = Utility.Core.ReplaceNullValueAsString(row.Item("AllPfcCod"), String.Empty)     'sashidashi_ken_jis
                    param.sashidashi_shiku_jis = Utility.Core.ReplaceNullValueAsString(row.Item("CtyDivWadTwnVlgCod"), String.Empty)     'sashidashi_shiku_jis
                End If

            ElseIf layoutdata.Head.syuka_renkei_kbn = "1" Then
                param.kamotsushohin_cd = Utility.Core.ReplaceNullValueAsString(rowDaibiki.Item("kamotsu_shohin_cd"), String.Empty)
                param.EntCod = Utility.Core.ReplaceNullValueAsString(dtNoneDaibiki.Rows(0).Item("ent_cod"), String.Empty)
                param.BEsCod = Utility.Core.ReplaceNullValueAsString(dtNoneDaibiki.Rows(0).Item("bes_cod"), String.Empty)
                param.Dep001Cod = Utility.Core.ReplaceNullValueAsString(dtNoneDaibiki.Rows(0).Item("dep001_cod"), String.Empty)
                param.Dep002Cod = Utility.Core.ReplaceNullValueAsString(dtNoneDaibiki.Rows(0).Item("dep002_cod"), String.Empty)
                If dtNoneDaibiki.Rows.Count > 0 Then
                    ' For renkei "1", the sender pair comes from shop_cop_cd and shop_cd of the
                    ' same dtNoneDaibiki row that supplied the other codes.
                    param.sashidashi_ken_jis = Utility.Core.ReplaceNullValueAsString(dtNoneDaibiki.Rows(0).Item("shop_cop_cd"), String.Empty)     'sashidashi_ken_jis
                    param.sashidashi_shiku_jis = Utility.Core.ReplaceNullValueAsString(dtNoneDaibiki.Rows(0).Item("shop_cd"), String.Empty)     'sashidashi_shiku_jis
                Else
                    param.sashidashi_ken_jis = String.Empty
                    param.sashidashi_shiku_jis = String.Empty
                End If

            Else
                param.kamotsushohin_cd = Utility.Core.ReplaceNullValueAsString(rowDaibiki.Item("kamotsu_shohin_cd"), String.Empty)
                param.EntCod = Utility.Core.ReplaceNullValueAsString(dtMinkan.Rows(0).Item("fpd_ent_cod"), String.Empty) 'EntCod
                param.BEsCod = Utility.Core.ReplaceNullValueAsString(dtMinkan.Rows(0).Item("fpd_bes_cod"), String.Empty) 'BEsCod
                param.Dep001Cod = Utility.Core.ReplaceNullValueAsString(dtMinkan.Rows(0).Item("fpd_dep001_cod"), String.Empty) 'Dep001Cod
                param.Dep002Cod = Utility.Core.ReplaceNullValueAsString(dtMinkan.Rows(0).Item("fpd_dep002_cod"), String.Empty) 'Dep002Cod
                If dtNoneDaibikiZenkoku.Rows.Count > 0 Then
                    ' For renkei "2", the sender pair comes from InChrgCorCod and InChrgOBsCod of
                    ' the first dtNoneDaibikiZenkoku row. Without such a row both stay empty,
                    ' while the other codes still come from dtMinkan.
                    param.sashidashi_ken_jis = Utility.Core.ReplaceNullValueAsString(dtNoneDaibikiZenkoku.Rows(0).Item("InChrgCorCod"), String.Empty) 'sashidashi_ken_jis
                    param.sashidashi_shiku_jis = Utility.Core.ReplaceNullValueAsString(dtNoneDaibikiZenkoku.Rows(0).Item("InChrgOBsCod"), String.Empty) 'sashidashi_shiku_jis
                Else
                    param.sashidashi_ken_jis = String.Empty
                    param.sashidashi_shiku_jis = String.Empty
                End If

            End If

            '同時代を制御
            If layoutdata.Head.daibiki_sbt = "1" Then
                ' Worked cases for daibiki_sbt "1": strDaibikiKbn "1" gives daibiki_sbt "0" and
                ' tudodai_sbt "1". strDaibikiKbn "2" gives "1" and "0", unless the print setting's
                ' yobi9_kbn is "1", which changes them to "0" and "1". Any other strDaibikiKbn
                ' leaves both fields unset, so they add nothing to the cache key.
                If strDaibikiKbn = "2" Then
                    '代引き区分が２（民間）の時
                    param.daibiki_sbt = "1"
                    param.tudodai_sbt = "0"

                    '同時代を制御部分追加。
                    If Not (layoutdata.Head.print_no.Equals(String.Empty)) Then
                        ' m_PrintNoData is keyed by print_no alone, so one print-setting row
                        ' serves every line of the group that carries that print_no.
                        Dim updata As Object = m_PrintNoData(layoutdata.Head.print_no)
                        Dim updatardr As DataRow
                        If updata Is Nothing Then
                            ' A print_no with no setting row is not cached. It is looked up again
                            ' for each line that carries it, and daibiki_sbt stays "1" each time.
                            Dim dtPrintNo As DataTable = Entity.T070PrtLblCnfMst.GetPrintNoData(layoutdata, layoutdata.Head.print_no)

                            If dtPrintNo.Rows.Count > 0 Then
                                '20120702 履歴１ add start
                                If Utility.Core.ReplaceNullValueAsString(dtPrintNo.Rows(0).Item("yobi9_kbn"), String.Empty).Trim.Equals("1") Then
                                    param.daibiki_sbt = "0"
                                    param.tudodai_sbt = "1"
                                End If
                                '20120702 履歴１ add end
                                '以降検索は発生しない
                                m_PrintNoData.Add(layoutdata.Head.print_no, dtPrintNo.Rows(0))
                            End If
                        Else
                            'データがあった場合（２件目以降）
                            updatardr = CType(updata, DataRow)
                            '20120702 履歴１ add start
                            If Utility.Core.ReplaceNullValueAsString(updatardr.Item("yobi9_kbn"), String.Empty).Trim.Equals("1") Then
                                ' A cached row is checked the same way as a fresh one. The first
                                ' line and later lines with the same print_no therefore reach the
                                ' same daibiki_sbt and tudodai_sbt.
                                param.daibiki_sbt = "0"
                                param.tudodai_sbt = "1"
                            End If
                            '20120702 履歴１ add end
                        End If
                    End If
                ElseIf strDaibikiKbn = "1" Then
                    '代引き区分が１（官製）の時
                    param.daibiki_sbt = "0"
                    param.tudodai_sbt = "1"
                End If
            Else
                '代引き種別属性が１以外の時
                param.daibiki_sbt = "0"
                ' Any daibiki_sbt other than "1", including an empty one, sets both flags to "0".
                param.tudodai_sbt = "0"
            End If

        Else
            '代引きOPENしてない場合
            param.kamotsushohin_cd = ""
            ' With the lookup closed, every code is blank. All such lines share one lookup part of
            ' the cache key and, since unchinCalcFlg stays False, share one CalculateUnchinNG
            ' result when their other parameters are equal.
            param.EntCod = ""
            param.BEsCod = ""
            param.Dep001Cod = ""
            param.Dep002Cod = ""
            param.sashidashi_ken_jis = String.Empty
            param.sashidashi_shiku_jis = String.Empty
            param.daibiki_sbt = ""
            param.tudodai_sbt = ""
        End If


        'todoke_jis_cd、sashidashi_jis_cdの項目が有線化を行っていないので下記で設定2011/07/01
        '届け先の電話番号にて住所JIS化する
        Dim allJIS As String = String.Empty
        Call SearchJisBridge.ShrJIS_GetJis(Utility.Core.ReplaceNullValueAsString(layoutdata.Head.todoke_kokyaku_tel, ""), _
                        Utility.Core.ReplaceNullValueAsString(layoutdata.Head.todoke_kokyaku_adr1, ""), _
                        Utility.Core.ReplaceNullValueAsString(layoutdata.Head.todoke_kokyaku_adr2, ""), _
                        Utility.Core.ReplaceNullValueAsString(layoutdata.Head.todoke_kokyaku_adr3, ""), _
                        allJIS)

        If Not String.IsNullOrEmpty(allJIS) AndAlso allJIS <> "00000000000" AndAlso allJIS.Length = 11 Then
            param.todoke_jis_cd = allJIS.Substring(0, 8)     'todoke_jis_cd
        Else
            param.todoke_jis_cd = String.Empty
        End If

        ' motochaku_sbt is read from the row and trimmed. A null becomes an empty string.
        param.motochaku_sbt = Utility.Core.ReplaceNullValueAsString(head("motochaku_sbt"), String.Empty).Trim       'motochaku_sbt
        ' oufuku_sbt starts at "0" and becomes "1" below only when fukurosyuka_ymd parses as a
        ' date.
        param.oufuku_sbt = "0"     'oufuku_sbt

        '---------- 2012/1/18 Append ----------
        Dim fukuro_shuka_ymd As String = Utility.Core.ReplaceNullValueAsString(head("fukurosyuka_ymd"), String.Empty).Trim

        ' An empty fukurosyuka_ymd, or one in any other form, fails both formats and leaves
        ' oufuku_sbt at "0" from the line above.
        Dim dtFukuro As DateTime = DateTime.Now
        ' The format "yyyy/MM/dd" is parsed with CurrentCulture, and "/" in a .NET format
        ' string means the culture's date separator. So the slash form parses only where that
        ' separator is "/". The eight-digit form parses under any culture. Only success
        ' matters here: oufuku_sbt becomes "1", and the parsed dtFukuro value is not used.
        If DateTime.TryParseExact(fukuro_shuka_ymd, {"yyyyMMdd", "yyyy/MM/dd"}, System.Globalization.CultureInfo.CurrentCulture, System.Globalization.DateTimeStyles.AssumeLocal, dtFukuro) Then
            param.oufuku_sbt = "1"
        End If

        ' A null column is replaced with the second argument before Trim. These flags
        ' therefore default to "0", while size_kbn defaults to empty.
        param.horei_sbt = Utility.Core.ReplaceNullValueAsString(head("horei_sbt"), "0").Trim       'horei_sbt
        param.kukoriyo_kbn = Utility.Core.ReplaceNullValueAsString(head("kukoriyo_kbn"), "0").Trim 'kukoriyo_kbn
        param.leisure_kbn = Utility.Core.ReplaceNullValueAsString(head("leisure_kbn"), "0").Trim   'leisure_kbn
        param.kakitome_security_sbt = Utility.Core.ReplaceNullValueAsString(head("kakitome_security_sbt"), "0").Trim     'kakitome_security_sbt
        ' honnin_sbt is fixed at "0" for every line and is not read from the row.
        param.honnin_sbt = "0"
        param.over_25kg_kbn = Utility.Core.ReplaceNullValueAsString(head("over_25kg_kbn"), "0").Trim 'over_25kg_kbn
        param.size_kbn = Utility.Core.ReplaceNullValueAsString(head("size_kbn"), String.Empty).Trim 'size_kbn
        ' A null yuso_kosu counts as one parcel. Null goods amount and goods tax default to 0.
        param.yuso_kosu = Utility.Core.ReplaceNullValueAsInteger(head("yuso_kosu"), 1)     'yuso_kosu
        param.daibiki_shinadai_kingaku = Utility.Core.ReplaceNullValueAsInteger(head("daibiki_shinadai_kingaku"), 0)     'daibiki_shinadai_kingaku
        param.daibiki_shinashohizei_kingaku = Utility.Core.ReplaceNullValueAsInteger(head("daibiki_shinashohizei_kingaku"), 0)     'daibiki_shinashohizei_kingaku
        param.sashidashi_kbn = Utility.Core.ReplaceNullValueAsString(head("sashidashi_kbn"), "0").Trim 'sashidashi_kbn
        param.yupack_oufukuwari_kbn = Utility.Core.ReplaceNullValueAsString(head("yupack_oufukuwari_kbn"), "0").Trim       'yupack_oufukuwari_kbn
        param.yupack_suryowari_kbn = Utility.Core.ReplaceNullValueAsString(head("yupack_suryowari_kbn"), "0").Trim       'yupack_suryowari_kbn
        param.yupack_fukusuwari_kbn = Utility.Core.ReplaceNullValueAsString(head("yupack_fukusuwari_kbn"), "0").Trim     'yupack_fukusuwari_kbn
        param.yupack_doitsuwari_kbn = Utility.Core.ReplaceNullValueAsString(head("yupack_doitsuwari_kbn"), "0").Trim     'yupack_doitsuwari_kbn
        param.yupack_seisakuwari_kbn = Utility.Core.ReplaceNullValueAsString(head("yupack_seisakuwari_kbn"), "0").Trim   'yupack_seisakuwari_kbn

        ' The cache key covers only the fields in YupackUnchinParameterToString. unchinCalcFlg
        ' is not part of it. So the first result stored for a key, whether a real fee or a
        ' CalculateUnchinNG result, is returned for every later row with the same key in this
        ' run.
        If m_hUnchinParamYupack(YupackUnchinParameterToString(param)) Is Nothing Then
            '---------- 2013/02/22 Change ----------
            If unchinCalcFlg Then
                result = Utility.UnchinCalculator.CalculateYuPackUnchin(param)
            Else
                Dim obj As Utility.IUnchinResult = Utility.UnchinCalculator.CalculateUnchinNG(param)
                result = obj
            End If
            ' The key is rebuilt from the unchanged param, so it is the same string that missed in
            ' the test above.
            m_hUnchinParamYupack.Add(YupackUnchinParameterToString(param), result)
        Else
            ' A cached result object is shared by all lines with that key. UpdateForComYuso3Unchin
            ' only reads its fields, so sharing does not carry values from one line to another.
            result = m_hUnchinParamYupack(YupackUnchinParameterToString(param))
        End If
        Return result
    End Function

    ''' <summary>
    ''' Builds the cache key for m_hUnchinParamYupack from every parameter field that feeds the
    ''' fee. A field added to YuPackUnchinParameter must also be added here. Otherwise rows that
    ''' differ only in that field share one cached result. Each field is prefixed with "|", so
    ''' the key starts with "|" and fields left as Nothing add nothing between the separators.
    ''' For example, yuso_kosu 1 with both daibiki amounts 0 adds "|1|0|0" in the middle of the
    ''' key.
    ''' </summary>
    Private Shared Function YupackUnchinParameterToString(ByVal param As Utility.YuPackUnchinParameter) As String
        Dim message As String = String.Empty

        With param
            message &= "|" & .hassou_ymd
            message &= "|" & .EntCod
            message &= "|" & .BEsCod
            message &= "|" & .Dep001Cod
            message &= "|" & .Dep002Cod
            message &= "|" & .sashidashi_ken_jis
            message &= "|" & .sashidashi_shiku_jis
            message &= "|" & .todoke_jis_cd
            message &= "|" & .kamotsushohin_cd
            message &= "|" & .motochaku_sbt
            message &= "|" & .oufuku_sbt
            message &= "|" & .daibiki_sbt
            message &= "|" & .tudodai_sbt
            message &= "|" & .horei_sbt
            message &= "|" & .kukoriyo_kbn
            message &= "|" & .leisure_kbn
            message &= "|" & .kakitome_security_sbt
            message &= "|" & .honnin_sbt
            message &= "|" & .over_25kg_kbn
            message &= "|" & .size_kbn
            ' Numeric fields are turned into text with ToString, so yuso_kosu 2 contributes "|2".
            message &= "|" & .yuso_kosu.ToString
            message &= "|" & .daibiki_shinadai_kingaku.ToString
            message &= "|" & .daibiki_shinashohizei_kingaku.ToString
            message &= "|" & .sashidashi_kbn
            message &= "|" & .yupack_oufukuwari_kbn
            message &= "|" & .yupack_suryowari_kbn
            message &= "|" & .yupack_fukusuwari_kbn
            message &= "|" & .yupack_doitsuwari_kbn
            message &= "|" & .yupack_seisakuwari_kbn
        End With
        ' With 29 fields, the key holds 29 "|" characters as long as no field contains one. A
        ' param whose strings are all empty and whose three numbers are 1, 0 and 0 gives twenty
        ' "|", then "|1|0|0", then six more "|".
        Return message
    End Function


    ''' <summary>
    ''' 予約ヘッダーの届け先項目をアップデートする
    ''' 
    ''' </summary>
    ''' <remarks>
    ''' [機能]ヘッダーテーブルの更新処理を行う
    ''' </remarks>
    Public Sub UpdateForComTodoke1(ByVal dAccess As Byd.Connection.DataAccess, ByVal dt As DataTable, ByVal ProductRow As jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.HeadRow)
        Dim sql As New System.Text.StringBuilder
        Dim query As Byd.Connection.PreparedQuery = Nothing

        sql.AppendLine("UPDATE T070DpcPlnTrxHer_1 SET")
        sql.AppendLine("todoke_kokyaku_key_cd       =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kokyaku_key_cd, False, True))
        sql.AppendLine(",todoke_kokyaku_zip          =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kokyaku_zip, False, True))
        sql.AppendLine(",todoke_kokyaku_adr1         =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kokyaku_adr1, False, True))
        sql.AppendLine(",todoke_kokyaku_adr2         =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kokyaku_adr2, False, True))
        sql.AppendLine(",todoke_kokyaku_adr3         =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kokyaku_adr3, False, True))
        sql.AppendLine(",todoke_kokyaku1_nm          =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kokyaku1_nm, False, True))
        sql.AppendLine(",todoke_kokyaku2_nm          =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kokyaku2_nm, False, True))
        sql.AppendLine(",todoke_kokyakukana1_kn      =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kokyakukana1_kn, False, True))
        sql.AppendLine(",todoke_kokyakukana2_kn      =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kokyakukana2_kn, False, True))
        sql.AppendLine(",todoke_keisho_kbn           =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_keisho_kbn, False, True))
        sql.AppendLine(",todoke_kokyaku_tel          =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kokyaku_tel, False, True))
        sql.AppendLine(",todoke_mail1_adr            =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_mail1_adr, False, True))
        sql.AppendLine(",todoke_mail1_sbt            =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_mail1_sbt, False, True))
        sql.AppendLine(",todoke_mail2_adr            =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_mail2_adr, False, True))
        sql.AppendLine(",todoke_mail2_sbt            =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_mail2_sbt, False, True))
        sql.AppendLine(",todoke_kyokudome_kbn        =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kyokudome_kbn, False, True))
        sql.AppendLine(",todoke_kyokudome_zip        =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kyokudome_zip, False, True))
        sql.AppendLine(",todoke_kyokudome_shiten_nm  =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kyokudome_shiten_nm, False, True))
        sql.AppendLine(",todoke_kyokudome_adr        =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kyokudome_adr, False, True))
        sql.AppendLine(",todoke_kyokudomemail_kbn    =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kyokudomemail_kbn, False, True))
        sql.AppendLine(",todoke_haitatsumail_kbn     =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_haitatsumail_kbn, False, True))
        sql.AppendLine(",todoke_saihaitatsumail_kbn  =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_saihaitatsumail_kbn, False, True))
        sql.AppendLine(",todoke_kokyaku_jis          =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_kokyaku_jis, False, True))
        sql.AppendLine(",todoke_customerbar_cd       =" & SqlHelper.GetSqlCharForString(ProductRow.todoke_customerbar_cd, False, True))
        ' The key conditions and their declarations match UpdateForComYuso1, so the same dt can
        ' address lines for both updates.
        sql.AppendLine("WHERE 1=1")
        sql.AppendLine("AND com_member_id  = :com_member_id ")
        sql.AppendLine("AND com_pc_id      = :com_pc_id     ")
        sql.AppendLine("AND login_group_id = :login_group_id")
        sql.AppendLine("AND login_user_id  = :login_user_id ")
        sql.AppendLine("AND kanri_no       = :kanri_no      ")
        sql.AppendLine("AND meisai_no      = :meisai_no     ")
        sql.AppendLine("AND meisai_eda_no  = :meisai_eda_no ")

        Try
            query = dAccess.CreatePreparedQuery(sql.ToString)

            query.SetString("com_member_id")
            query.SetString("com_pc_id")
            query.SetString("login_group_id")
            query.SetString("login_user_id")
            query.SetString("kanri_no")
            query.SetString("meisai_no")
            query.SetString("meisai_eda_no")

            ' dt supplies the key values, so only the lines it addresses receive the new delivery
            ' fields.
            query.Insert(dt)

        Catch ex As Exception
            Throw ex
        Finally
            If query IsNot Nothing Then
                query.Dispose()
            End If
        End Try

    End Sub

End Class
