Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility


Namespace Entity

    ''' <summary>
    ''' 情報取り込みマスタクラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class T070MstStgInpOupHer
        ''' <summary>
        ''' 情報取り込みマスタデータを取得する
        ''' </summary>
        ''' <param name="inpOupKbn">入出力区分</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetMstStgInpOupHerData(ByVal inpOupKbn As String) As DataTable
            ' Passing an empty data pattern makes the two-argument overload omit the data_ptn
            ' condition, so this returns every row of the given io_kbn within the current member,
            ' PC, group and user.
            Return GetMstStgInpOupHerData(inpOupKbn, "")
        End Function

        ''' <summary>
        ''' 情報取り込みマスタデータを取得する
        ''' </summary>
        ''' <param name="inpOupKbn">入出力区分</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetMstStgInpOupHerData(ByVal inpOupKbn As String, ByVal dataPtn As String) As DataTable
            ' Builds one SELECT over T070MstStgInpOupHer for the current member, PC, group and
            ' user from SystemContext, fills a new DataTable and returns it. The table is empty
            ' when nothing matches. A query error is rethrown after the query object is disposed.
            Dim tb As DataTable = New DataTable
            Dim pQuery As PreparedQuery = Nothing
            Dim sbSQL As New System.Text.StringBuilder

            sbSQL.AppendLine(" SELECT               ")
            sbSQL.AppendLine(" com_member_id        ")
            sbSQL.AppendLine(" ,com_pc_id           ")
            sbSQL.AppendLine(" ,login_group_id      ")
            sbSQL.AppendLine(" ,login_user_id       ")
            sbSQL.AppendLine(" ,data_nm             ")
            sbSQL.AppendLine(" ,io_kbn              ")
            sbSQL.AppendLine(" ,display_seq         ")
            sbSQL.AppendLine("  ,filter_sbt         ")
            ' SQLType picks the syntax for the derived filter_sbt_nm column: only the value 1 gets
            ' the CASE form, and every other value gets nested IIF. Both map alike, e.g.
            ' filter_sbt '2' gives '詳細編集', '1' gives '簡易編集', and any other value, NULL included,
            ' gives ''. GetMstStgInpOupDetailSet branches on SQLType = 0 instead.
            If Not SystemContext.SysInfo.SQLType = 1 Then
                sbSQL.AppendLine(" ,IIF(filter_sbt='1','簡易編集',IIF(filter_sbt='2','詳細編集','')) AS filter_sbt_nm  ")
            Else
                sbSQL.AppendLine(" ,CASE filter_sbt WHEN '1' THEN '簡易編集' WHEN '2' THEN '詳細編集' ELSE '' END AS filter_sbt_nm ")
            End If

            sbSQL.AppendLine(" ,data_ptn            ")
            sbSQL.AppendLine(" ,data_form           ")
            sbSQL.AppendLine(" ,header_umu          ")
            sbSQL.AppendLine(" ,colheader_line_cnt  ")
            sbSQL.AppendLine(" ,kaigyo_kbn          ")
            sbSQL.AppendLine(" ,kugiri_kbn          ")
            sbSQL.AppendLine(" ,custom_separator    ")
            sbSQL.AppendLine(" ,kakomi_kbn          ")
            sbSQL.AppendLine(" ,number_boxed_kbn    ")
            sbSQL.AppendLine(" ,file_path           ")
            sbSQL.AppendLine(" ,sheet_nm            ")
            sbSQL.AppendLine(" ,data_type           ")
            sbSQL.AppendLine(" ,rec_len             ")
            sbSQL.AppendLine(" ,charset             ")
            sbSQL.AppendLine(" ,kotei_pos           ")
            sbSQL.AppendLine(" ,kotei_len           ")
            sbSQL.AppendLine(" ,kotei_reccnt        ")
            sbSQL.AppendLine(" ,kotei_itemcnt       ")
            sbSQL.AppendLine(" ,rech_pos            ")
            sbSQL.AppendLine(" ,rech_size           ")
            sbSQL.AppendLine(" ,rech_kbn            ")
            sbSQL.AppendLine(" ,recb_kbn            ")
            sbSQL.AppendLine(" ,yuubin_sbt_trs_kbn  ")
            sbSQL.AppendLine(" ,todokesaki_upd_kbn  ")
            sbSQL.AppendLine(" ,goirainushi_upd_kbn ")
            sbSQL.AppendLine(" ,syukasaki_upd_kbn   ")
            sbSQL.AppendLine(" ,shohin_upd_kbn      ")
            sbSQL.AppendLine(" ,torikomi_cnd_kbn    ")
            sbSQL.AppendLine(" ,ins_ymd             ")
            sbSQL.AppendLine(" ,upd_ymd             ")
            sbSQL.AppendLine("FROM                     ")
            sbSQL.AppendLine(" T070MstStgInpOupHer     ")
            ' The always-true 1 = 1 lets every following condition, the optional data_ptn one
            ' included, begin with AND.
            sbSQL.AppendLine(" WHERE 1 = 1             ")
            sbSQL.AppendLine(" AND io_kbn  =" & SqlHelper.GetSqlCharForString(inpOupKbn))
            ' dataPtn must not be Nothing, since Equals is called on it; an empty string leaves
            ' data_ptn unfiltered.
            If Not dataPtn.Equals("") Then
                sbSQL.AppendLine(" AND data_ptn  =" & SqlHelper.GetSqlCharForString(dataPtn))
            End If
            '--会社ID
            sbSQL.AppendLine("		AND com_member_id   =" & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
            '--端末識別子
            sbSQL.AppendLine("		AND com_pc_id       =" & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
            '--ログイングループID
            sbSQL.AppendLine("		AND login_group_id  =" & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
            '--ログインユーザーID
            sbSQL.AppendLine("		AND login_user_id =" & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
            ' Rows come back ordered by display_seq, with ties broken by data_nm.
            sbSQL.AppendLine(" ORDER BY")
            sbSQL.AppendLine("   display_seq,data_nm")
            Try
                pQuery = DataAccess.GetInstance.CreatePreparedQuery(sbSQL.ToString)
                pQuery.Fill(tb)
            Catch ex As Exception
                Throw ex
            Finally
                ' The Finally disposes the query whether Fill succeeded or threw; pQuery is still
                ' Nothing if CreatePreparedQuery itself failed, hence the check.
                If pQuery IsNot Nothing Then
                    pQuery.Dispose()
                End If
            End Try
            Return tb
        End Function

        ''' <summary>
        ''' 情報取り込みマスタデータを取得する
        ''' </summary>
        ''' <param name="dataNm">データ名称</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetMstStgInpOupHerDataByKey(ByVal dataNm As String) As DataTable
            ' Returns every column of the rows whose data_nm matches within the current member,
            ' PC, group and user. Unlike GetMstStgInpOupHerData there is no io_kbn condition and
            ' no ORDER BY, so rows sharing a name under different io_kbn values all come back, in
            ' no fixed order.
            Dim tb As DataTable = New DataTable
            Dim pQuery As PreparedQuery = Nothing
            Dim sbSQL As New System.Text.StringBuilder

            sbSQL.AppendLine(" SELECT *                ")
            sbSQL.AppendLine("FROM                     ")
            sbSQL.AppendLine(" T070MstStgInpOupHer     ")
            sbSQL.AppendLine(" WHERE 1 = 1             ")
            sbSQL.AppendLine(" AND data_nm  =" & SqlHelper.GetSqlCharForString(dataNm))
            '--会社ID
            sbSQL.AppendLine("	AND com_member_id   =" & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
            '--端末識別子
            sbSQL.AppendLine("	AND com_pc_id       =" & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
            '--ログイングループID
            sbSQL.AppendLine("	AND login_group_id  =" & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
            '--ログインユーザーID
            sbSQL.AppendLine("	AND login_user_id =" & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))

            Try
                pQuery = DataAccess.GetInstance.CreatePreparedQuery(sbSQL.ToString)
                pQuery.Fill(tb)
            Catch ex As Exception
                Throw ex
            Finally
                If pQuery IsNot Nothing Then
                    pQuery.Dispose()
                End If
            End Try
            Return tb
        End Function

        ''' <summary>
        ''' 表示順Maxを取得する
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetMaxDisplaySeq() As Integer
            ' Returns the largest display_seq in the whole table; the query has no member, PC,
            ' group or user conditions, so rows of every scope count toward the maximum.
            Dim tb As DataTable = New DataTable
            Dim maxValue As Integer
            Dim pQuery As PreparedQuery = Nothing
            Dim sbSQL As New System.Text.StringBuilder

            maxValue = 0
            sbSQL.AppendLine(" SELECT                  ")
            sbSQL.AppendLine("  Max(display_seq) AS display_seq  ")
            sbSQL.AppendLine("FROM                     ")
            sbSQL.AppendLine(" T070MstStgInpOupHer     ")
            Try
                pQuery = DataAccess.GetInstance.CreatePreparedQuery(sbSQL.ToString)
                pQuery.Fill(tb)
                ' MAX without GROUP BY yields one row even for an empty table, so this check
                ' normally holds and maxValue keeps its initial 0 only when no row comes back;
                ' what a NULL maximum turns into is decided by DBHelper.GetInt.
                If tb.Rows.Count > 0 Then
                    maxValue = DBHelper.GetInt(tb.Rows(0).Item("display_seq"))
                End If
            Catch ex As Exception
                Throw ex
            Finally
                If pQuery IsNot Nothing Then
                    pQuery.Dispose()
                End If
            End Try
            Return maxValue
        End Function

        ''' <summary>
        ''' 「情報取り込みマスタ」を更新する
        ''' </summary>
        ''' <param name="dAccess"></param>
        ''' <param name="dt"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function UpdateData(ByVal dAccess As DataAccess, ByVal dt As DataTable) As Boolean
            ' Replaces the saved rows for one data name: it deletes by the first row's data_nm,
            ' then inserts every row of dt column by column. Delete and inserts all go through the
            ' caller's dAccess, so whatever transaction the caller opened there covers them
            ' together; nothing here commits or rolls back. The method returns True once all
            ' statements have run and rethrows any failure, so it never returns False. An empty dt
            ' runs no statement and returns True.
            Dim sbSQL As New System.Text.StringBuilder
            Dim pQuery As PreparedQuery = Nothing
            Dim result As Boolean = False
            Try
                Dim sbColumn As System.Text.StringBuilder = New System.Text.StringBuilder()
                '列リストを生成する
                Dim i As Integer = 0
                ' The column list is built once, in table order, from each DataColumn's Caption,
                ' with no comma before the first, e.g. columns data_nm and io_kbn give "data_nm"
                ' then ",io_kbn". Captions are used verbatim, so each must be a real column of
                ' T070MstStgInpOupHer.
                For Each col As DataColumn In dt.Columns
                    sbColumn.AppendLine(IIf(i = 0, "", ",").ToString + col.Caption)
                    i = i + 1
                Next

                ' Only the first row's data_nm is deleted, so dt is expected to hold rows of a
                ' single data name; a row carrying another name would be inserted beside that
                ' name's existing rows.
                If dt.Rows.Count > 0 Then
                    'DELETEを実行する
                    DeleteData(dAccess, DBHelper.GetString(dt.Rows(0).Item("data_nm")))
                End If
                For Each Row As DataRow In dt.Rows
                    'Insert文の再作成は必要（Insert文のカラムリストは動的とするため）
                    sbSQL = New System.Text.StringBuilder
                    sbSQL.AppendLine("INSERT INTO T070MstStgInpOupHer ")
                    sbSQL.AppendLine("( ")
                    'カラムリストを追加する
                    sbSQL.AppendLine(sbColumn.ToString)
                    sbSQL.AppendLine(") VALUES ( ")
                    ' Values are emitted in the same column order and with the same comma rule as
                    ' the column list, which keeps each value aligned with its column.
                    i = 0
                    For Each col As DataColumn In dt.Columns
                        ' The four scope columns always take the current SystemContext values
                        ' whatever the row holds, so inserted rows belong to the logged-in member,
                        ' PC, group and user; captions are compared trimmed and lower-cased.
                        If col.Caption.Trim.ToLower.Equals("com_member_id") Then
                            sbSQL.AppendLine(IIf(i = 0, "", ",").ToString + SqlHelper.GetSqlCharForString(SystemContext.ComMemberID, False, True))
                        ElseIf col.Caption.Trim.ToLower.Equals("com_pc_id") Then
                            sbSQL.AppendLine(IIf(i = 0, "", ",").ToString + SqlHelper.GetSqlCharForString(SystemContext.ComPcID, False, True))
                        ElseIf col.Caption.Trim.ToLower.Equals("login_group_id") Then
                            sbSQL.AppendLine(IIf(i = 0, "", ",").ToString + SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID, False, False))
                        ElseIf col.Caption.Trim.ToLower.Equals("login_user_id") Then
                            sbSQL.AppendLine(IIf(i = 0, "", ",").ToString + SqlHelper.GetSqlCharForString(SystemContext.LoginUserID, False, True))
                        Else
                            ' Every other value is read from the row by Caption, so a Caption that
                            ' differs from the column's ColumnName would fail at this lookup.
                            sbSQL.AppendLine(IIf(i = 0, "", ",").ToString + SqlHelper.GetSqlCharForString(Row(col.Caption), False, True))
                        End If
                        i = i + 1
                    Next
                    sbSQL.AppendLine(") ")
                    ' Each row builds a new query; the previous one is disposed before it is
                    ' replaced, and the last one is disposed in Finally.
                    If pQuery IsNot Nothing Then pQuery.Dispose()
                    pQuery = dAccess.CreatePreparedQuery(sbSQL.ToString)
                    pQuery.ExecuteNoQuery()
                Next
                result = True

            Catch ex As Exception
                Throw ex
            Finally
                If pQuery IsNot Nothing Then
                    pQuery.Dispose()
                End If
            End Try

            Return result
        End Function

        ''' <summary>
        ''' 情報取り込みマスタから1レコードを削除する
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function DeleteData(ByVal dAccess As DataAccess, ByVal filterNm As String) As Boolean
            ' Deletes every row of the current member, PC, group and user whose data_nm equals
            ' filterNm; zero matching rows is not an error. It runs on the caller's dAccess
            ' without committing, and returns True or rethrows.
            Dim sbSQL As New System.Text.StringBuilder
            Dim pQuery As PreparedQuery = Nothing
            Dim result As Boolean = False
            Try
                '該当データを削除する
                sbSQL = New System.Text.StringBuilder
                sbSQL.AppendLine("DELETE FROM T070MstStgInpOupHer ")
                sbSQL.AppendLine("WHERE  ")
                '会社ID
                sbSQL.AppendLine("com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
                '端末識別子
                sbSQL.AppendLine("AND com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))

                'ログイングループID
                sbSQL.AppendLine("AND login_group_id =" & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
                'ログインユーザーID
                sbSQL.AppendLine("AND login_user_id =" & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))

                'フィルター名称
                sbSQL.AppendLine("AND data_nm =" & SqlHelper.GetSqlCharForString(filterNm))

                pQuery = dAccess.CreatePreparedQuery(sbSQL.ToString)
                pQuery.ExecuteNoQuery()
                result = True
            Catch ex As Exception
                Throw ex
            Finally
                If pQuery IsNot Nothing Then
                    pQuery.Dispose()
                End If
            End Try
            Return result
        End Function

        ''' <summary>
        ''' 情報取り込みの項目設定を取得する
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetMstStgInpOupDetailSet(ByVal dataNm As String, ByVal filterSbt As String) As DataTable

            ' Lists every field defined in T070MstDefInpOupDbs for filterSbt, together with the
            ' current user's saved settings for data name dataNm and the field type text taken
            ' from T070SigStgMst rows with SYS_CODE_ID '23'. The left joins keep a defined field
            ' that has no saved setting; its TMS columns are then NULL, and format_kbn,
            ' header_break, check_not_null and check_repeat fall back to 0.
            Dim sbSQL = New System.Text.StringBuilder
            Dim dAccess As DataAccess = DataAccess.GetInstance
            Dim returnTable As New DataTable

            ' dataNm and filterSbt are placed into the SQL text exactly as given, not through
            ' SqlHelper, so the caller must pass them already written as SQL literals. SQLType 0
            ' uses IIF with one-argument ISNULL and a parenthesised join; every other value uses
            ' two-argument ISNULL.
            If SystemContext.SysInfo.SQLType = 0 Then
                sbSQL.AppendLine("	SELECT DISTINCT ")
                sbSQL.AppendLine("	TMD.field_janm ")
                sbSQL.AppendLine("	, TMD.field_nm ")
                sbSQL.AppendLine("	, SSM.CONSTANT01 AS field_type ")
                sbSQL.AppendLine("	, TMD.field_size_sys ")
                sbSQL.AppendLine("	, TMS.hd_kbn ")
                sbSQL.AppendLine("	, TMS.item_pos ")
                sbSQL.AppendLine("	, TMS.item_len ")
                sbSQL.AppendLine("	, RTRIM(IIF(ISNULL(TMS.format_kbn),0,TMS.format_kbn)) as format_kbn ")
                sbSQL.AppendLine("	, IIF(ISNULL(TMS.header_break),0,TMS.header_break) AS header_break ")
                sbSQL.AppendLine("	, IIF(ISNULL(TMS.check_not_null),0,TMS.check_not_null) AS check_not_null ")
                sbSQL.AppendLine("	, IIF(ISNULL(TMS.check_repeat),0,TMS.check_repeat) AS check_repeat ")
                sbSQL.AppendLine("	, TMS.trim_kbn ")
                sbSQL.AppendLine("	, TMS.item_fix ")
                sbSQL.AppendLine("	, TMD.order_no ")
                ' These four columns are added to the result with '' in every row, so the returned
                ' table always carries them.
                sbSQL.AppendLine("	, '' AS auxinfo ")
                sbSQL.AppendLine("	, '' AS chk_sel ")
                sbSQL.AppendLine("	, '' AS set_value ")
                sbSQL.AppendLine("	, '' AS set_value_val ")
                sbSQL.AppendLine("	FROM ")
                ' In this form the saved settings are first narrowed in the derived table TMS. It
                ' pairs each T070MstStgInpOupBDw row with the header row that has the same scope
                ' columns and whose data_nm equals its filter_nm. TMS is then joined to the
                ' definitions on field name, on data_ptn = filter_sbt and on the requested data
                ' name.
                sbSQL.AppendLine("	(T070MstDefInpOupDbs AS TMD                 ")
                sbSQL.AppendLine("	LEFT OUTER JOIN ( 						    ")
                sbSQL.AppendLine("	SELECT                                      ")
                sbSQL.AppendLine("	B.hd_kbn                                    ")
                sbSQL.AppendLine("	,B.item_pos                                 ")
                sbSQL.AppendLine("	,B.item_len                                 ")
                sbSQL.AppendLine("	,B.format_kbn                               ")
                sbSQL.AppendLine("	,B.header_break                           ")
                sbSQL.AppendLine("	,B.check_not_null                         ")
                sbSQL.AppendLine("	,B.check_repeat                           ")
                sbSQL.AppendLine("	,B.trim_kbn                               ")
                sbSQL.AppendLine("	,B.item_fix                               ")
                sbSQL.AppendLine("	,B.field_nm                               ")
                sbSQL.AppendLine("	,H.data_ptn                               ")
                sbSQL.AppendLine("	,H.data_nm                                ")
                sbSQL.AppendLine("	FROM T070MstStgInpOupBDw AS B             ")
                sbSQL.AppendLine("	,T070MstStgInpOupHer AS H                 ")
                sbSQL.AppendLine("	WHERE                                     ")
                sbSQL.AppendLine("	H.com_member_id = B.com_member_id         ")
                sbSQL.AppendLine("	AND H.com_pc_id = B.com_pc_id             ")
                sbSQL.AppendLine("	AND H.login_group_id = B.login_group_id     ")
                sbSQL.AppendLine("	AND H.login_user_id = B.login_user_id       ")
                '--会社ID
                sbSQL.AppendLine("	AND H.com_member_id   =" & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
                '--端末識別子
                sbSQL.AppendLine("	AND H.com_pc_id       =" & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
                '--ログイングループID
                sbSQL.AppendLine("	AND H.login_group_id  =" & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
                '--ログインユーザーID
                sbSQL.AppendLine("	AND H.login_user_id =" & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
                sbSQL.AppendLine("	AND B.filter_nm = H.data_nm )               ")
                sbSQL.AppendLine("	AS TMS                                      ")
                sbSQL.AppendLine("	ON (TMS.field_nm = TMD.field_nm             ")
                sbSQL.AppendLine("	AND TMD.filter_sbt = TMS.data_ptn           ")
                sbSQL.AppendLine("	AND TMS.data_nm = " & dataNm & "))          ")
                ' The code master join only supplies CONSTANT01 as field_type; a definition whose
                ' field_type has no matching code gets NULL.
                sbSQL.AppendLine("	LEFT OUTER JOIN T070SigStgMst AS SSM  ")
                sbSQL.AppendLine("	ON (SSM.CODE_NO = TMD.field_type  ")
                sbSQL.AppendLine("	AND SSM.SYS_CODE_ID = '23')  ")
                sbSQL.AppendLine("	WHERE TMD.filter_sbt = " & filterSbt)
                sbSQL.AppendLine("	ORDER BY TMD.ORDER_NO ")
            Else
                ' DISTINCT collapses identical output rows that the joins could otherwise repeat.
                sbSQL.AppendLine("	SELECT DISTINCT ")
                sbSQL.AppendLine("	TMD.field_janm ")
                sbSQL.AppendLine("	, TMD.field_nm ")
                sbSQL.AppendLine("	, SSM.CONSTANT01 AS field_type ")
                sbSQL.AppendLine("	, TMD.field_size_sys ")
                sbSQL.AppendLine("	, TMS.hd_kbn ")
                sbSQL.AppendLine("	, TMS.item_pos ")
                sbSQL.AppendLine("	, TMS.item_len ")
                sbSQL.AppendLine("	, RTRIM(ISNULL(TMS.format_kbn,0)) as format_kbn ")
                sbSQL.AppendLine("	, ISNULL(TMS.header_break, 0) AS header_break ")
                sbSQL.AppendLine("	, ISNULL(TMS.check_not_null, 0) AS check_not_null ")
                sbSQL.AppendLine("	, ISNULL(TMS.check_repeat,0) AS check_repeat ")
                sbSQL.AppendLine("	, TMS.trim_kbn ")
                sbSQL.AppendLine("	, TMS.item_fix ")
                sbSQL.AppendLine("	, TMD.order_no ")
                sbSQL.AppendLine("	, '' AS auxinfo ")
                sbSQL.AppendLine("	, '' AS chk_sel ")
                sbSQL.AppendLine("	, '' AS set_value ")
                sbSQL.AppendLine("	, '' AS set_value_val ")
                sbSQL.AppendLine("	FROM ")
                sbSQL.AppendLine("	T070MstDefInpOupDbs AS TMD ")
                ' This form first joins the header table on data_ptn = filter_sbt and on the
                ' requested data name. It then attaches the T070MstStgInpOupBDw settings that
                ' share the header's scope columns, belong to the current member, PC, group and
                ' user, have filter_nm equal to the header's data_nm and match the field name.
                sbSQL.AppendLine("	LEFT OUTER JOIN T070MstStgInpOupHer AS HER  ")
                sbSQL.AppendLine("	ON TMD.filter_sbt = HER.data_ptn ")
                sbSQL.AppendLine("	AND HER.data_nm = " & dataNm)
                sbSQL.AppendLine("	LEFT OUTER JOIN T070MstStgInpOupBDw AS TMS  ")
                sbSQL.AppendLine("	ON TMS.com_member_id = HER.com_member_id  ")
                sbSQL.AppendLine("	AND TMS.com_pc_id = HER.com_pc_id  ")
                sbSQL.AppendLine("	AND TMS.login_group_id = HER.login_group_id  ")
                sbSQL.AppendLine("	AND TMS.login_user_id = HER.login_user_id  ")
                '--会社ID
                sbSQL.AppendLine("	AND TMS.com_member_id   =" & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
                '--端末識別子
                sbSQL.AppendLine("	AND TMS.com_pc_id       =" & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
                '--ログイングループID
                sbSQL.AppendLine("	AND TMS.login_group_id  =" & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
                '--ログインユーザーID
                sbSQL.AppendLine("	AND TMS.login_user_id =" & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
                sbSQL.AppendLine("	AND TMS.filter_nm = HER.data_nm ")
                sbSQL.AppendLine("	AND TMD.field_nm = TMS.field_nm ")
                sbSQL.AppendLine("	LEFT OUTER JOIN T070SigStgMst AS SSM  ")
                sbSQL.AppendLine("	ON SSM.SYS_CODE_ID = '23'  ")
                sbSQL.AppendLine("	AND SSM.CODE_NO = TMD.field_type  ")
                sbSQL.AppendLine("	WHERE TMD.filter_sbt = " & filterSbt)
                ' Both forms return fields in the definition's order_no order.
                sbSQL.AppendLine("	ORDER BY TMD.ORDER_NO ")
            End If

            Dim pQuery As PreparedQuery = Nothing
            Try
                ' The query runs on the shared DataAccess.GetInstance; it is disposed in Finally
                ' and any error is rethrown.
                pQuery = dAccess.CreatePreparedQuery(sbSQL.ToString())
                pQuery.Fill(returnTable)
            Catch ex As Exception
                Throw ex
            Finally
                If pQuery IsNot Nothing Then
                    pQuery.Dispose()
                End If
            End Try
            Return returnTable
        End Function

    End Class

    ''' <summary>
    ''' 採番マスタテーブルクラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class T070Numbering

        ''' <summary>
        ''' 管理ＮＯの採番
        ''' </summary>
        ''' <remarks></remarks>
        Public Const KANRI_NO As String = "001"

        ''' <summary>
        ''' 国際お客様コードの採番
        ''' </summary>
        ''' <remarks></remarks>
        Public Const KOKYAKU_LONG_CD As String = "002"

        ''' <summary>
        ''' 国際お客様コード_2の採番
        ''' </summary>
        ''' <remarks></remarks>
        Public Const KOKYAKU_LONG_CD2 As String = "003"

        ''' <summary>
        ''' ログインユーザIDの採番
        ''' </summary>
        ''' <remarks></remarks>
        Public Const LOGIN_USER_ID As String = "004"

        ''' <summary>
        ''' ログイングループIDの採番
        ''' </summary>
        ''' <remarks></remarks>
        Public Const LOGIN_GROUP_ID As String = "005"

        ''' <summary>
        ''' 受信番号の採番
        ''' </summary>
        ''' <remarks></remarks>
        Public Const JYUSIN_NO As String = "006"

        ''' <summary>
        ''' 送信番号の採番
        ''' </summary>
        ''' <remarks></remarks>
        Public Const SOUSIN_NO As String = "007"

        ''' <summary>
        ''' 個数枝番号の採番
        ''' </summary>
        ''' <remarks></remarks>
        Public Const KOSU_EDA_NO As String = "008"

        ''' <summary>
        ''' 届け先グループコードの採番
        ''' </summary>
        ''' <remarks></remarks>
        Public Const TODOKE_GROUP_CD As String = "009"

        ''' <summary>
        ''' 集約番号の採番
        ''' </summary>
        ''' <remarks></remarks>
        Public Const SHUYAKU_NO As String = "010"

        ''' <summary>
        ''' 20桁バーコード用連番
        ''' </summary>
        ''' <remarks></remarks>
        Public Const JURYOSHO_ID_RENBAN As String = "012"

        ''' <summary>
        ''' 採番用メソッド
        ''' </summary>
        ''' <param name="kanri_cd">採番コード</param>
        ''' <returns>採番結果</returns>
        ''' <remarks> </remarks>
        Public Shared Function GetNo(ByVal dAccess As DataAccess, ByVal kanri_cd As String) As Integer

            ' Advances one counter row of T070Numbering, chosen by kanri_cd within the current
            ' member and PC, and returns the new value. Read and update both run on the caller's
            ' dAccess. When no counter row exists the method returns -1 and creates none.
            Dim NumberingResult As Integer = 0
            Dim recNo As DataRow = Nothing
            Dim strSQL As New System.Text.StringBuilder
            Dim pQuery As PreparedQuery = Nothing

            Try
                ' 管理Noを取得する
                strSQL.AppendLine(" SELECT  kanri_no    ")
                strSQL.AppendLine(" FROM  T070Numbering ")
                strSQL.AppendLine(" WHERE 1=1           ")
                strSQL.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
                strSQL.AppendLine(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
                strSQL.AppendLine(" AND kanri_cd = " & SqlHelper.GetSqlCharForString(kanri_cd))
                pQuery = dAccess.CreatePreparedQuery(strSQL.ToString())
                recNo = pQuery.GetFirstRow

                ' A missing counter row returns -1 at once; the Finally still disposes the query.
                If recNo Is Nothing Then
                    Return -1
                Else
                    strSQL = New System.Text.StringBuilder
                    ' The new number is the stored kanri_no plus one, e.g. 41 gives 42.
                    NumberingResult = DBHelper.GetInt(recNo("kanri_no")) + 1
                    Select Case kanri_cd
                        Case T070Numbering.JURYOSHO_ID_RENBAN
                            ' Only JURYOSHO_ID_RENBAN wraps: a stored 999 gives 1000, which
                            ' becomes 1, so that counter restarts at 1 after 999; every other code
                            ' keeps growing.
                            If NumberingResult > 999 Then
                                NumberingResult = 1
                            End If
                    End Select
                    strSQL.AppendLine(" UPDATE  T070Numbering ")
                    strSQL.AppendLine(" SET   ")
                    ' The new value is written back under the same member, PC and code, so the
                    ' next call continues from the number returned now.
                    strSQL.AppendLine(" kanri_no  = " & SqlHelper.GetSqlCharForNumber(NumberingResult))
                    strSQL.AppendLine(" WHERE 1=1           ")
                    strSQL.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
                    strSQL.AppendLine(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
                    strSQL.AppendLine(" AND kanri_cd = " & SqlHelper.GetSqlCharForString(kanri_cd))

                    pQuery = dAccess.CreatePreparedQuery(strSQL.ToString())
                    pQuery.ExecuteNoQuery()
                End If

            Catch ex As Exception

                ' Rolling back undoes all pending work on dAccess, including work the caller did
                ' before this call, and the exception then propagates.
                dAccess.Rollback()
                Throw ex
            Finally
                If pQuery IsNot Nothing Then
                    pQuery.Dispose()
                End If
            End Try

            Return NumberingResult

        End Function

        ''' <summary>
        ''' 採番用メソッド
        ''' </summary>
        ''' <param name="kanri_cd">採番コード</param>
        ''' <returns>採番結果</returns>
        ''' <remarks> </remarks>
        Public Shared Function GetNo(ByVal kanri_cd As String) As Integer

            ' Opens its own DataAccess through ConnectionUtility.GetDataAccessAlone and wraps the
            ' single increment in its own transaction, committing it apart from any other work. On
            ' failure the inner overload has already rolled back and rethrown, so Commit is
            ' skipped. A -1 for a missing counter row is committed with nothing changed and
            ' returned as it is.
            Dim NumberingResult As Integer = 0
            Dim dAccess As DataAccess = Nothing

            dAccess = Z01I01V01.Connection.ConnectionUtility.GetDataAccessAlone
            dAccess.BeginTransaction()
            NumberingResult = GetNo(dAccess, kanri_cd)
            dAccess.Commit()
            Return NumberingResult
        End Function
    End Class
End Namespace
