Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity

    ''' <summary>
    ''' 発送予定入力テンプレート（ヘッダー）クラス
    ''' </summary>
    ''' <remarks>
    ''' A template holds the same columns as a shipment record, split the same way over
    ''' T070DTplpcPlnTrxHer_1/_2/_3 (key com_member_id, com_pc_id, tpl_id); its product lines are in
    ''' T070TplDpcPlnTrxBDw. _1 also holds the template name (tpl_nm), the processing mode
    ''' (syori_mode_kbn) and the screen type it belongs to (entry_type "01".."07").
    ''' The H02 program's EntT070DTplpcPlnTrxHer derives from this class.
    ''' </remarks>
    Public Class T070DTplpcPlnTrxHer

        ''' <summary>
        ''' テンプレートを取得する
        ''' </summary>
        ''' <param name="argComMemberId">会員ID</param>
        ''' <param name="argComPcId">端末識別子</param>
        ''' <param name="argTplId">テンプレートID</param>
        ''' <returns>T070DTplpcPlnTrxHer_1 の行。無い時は Nothing</returns>
        Public Shared Function FindByPrimaryKey(ByVal argComMemberId As String, ByVal argComPcId As String, ByVal argTplId As String) As DataRow
            ' Reads only the _1 table, so the name, mode and screen type are available here but
            ' not the columns held in _2 and _3.
            Dim pQuery As PreparedQuery = Nothing
            Dim sbSQL As New System.Text.StringBuilder

            sbSQL.AppendLine(" SELECT * ")
            sbSQL.AppendLine(" FROM T070DTplpcPlnTrxHer_1 ")
            sbSQL.AppendLine(" WHERE RTRIM(com_member_id) = RTRIM(:com_member_id) ")
            sbSQL.AppendLine(" AND RTRIM(com_pc_id) = RTRIM(:com_pc_id) ")
            ' tpl_id is cast to text so it can be compared with the string argument. "12" matches
            ' id 12, but "012" or " 12" do not.
            sbSQL.AppendLine(" AND CAST(tpl_id AS varchar(10)) = :tpl_id ")
            Try
                pQuery = DataAccess.GetInstance.CreatePreparedQuery(sbSQL.ToString)
                pQuery.SetString("com_member_id", argComMemberId)
                pQuery.SetString("com_pc_id", argComPcId)
                pQuery.SetString("tpl_id", argTplId)
                ' Returning inside Try still runs Finally, so the query is disposed before the row
                ' reaches the caller. When no row matches, the result is Nothing, as the summary
                ' states.
                Return pQuery.GetFirstRow
            Catch ex As Exception
                Throw ex
            Finally
                If pQuery IsNot Nothing Then
                    pQuery.Dispose()
                End If
            End Try
        End Function

        ''' <summary>
        ''' テンプレート一覧を取得する
        ''' </summary>
        ''' <param name="argSyoriModeKbn">処理モード区分（2:発行）</param>
        ''' <param name="argEntryType">入力種別（画面種別 "01".."07"）</param>
        ''' <returns>VALUE_MEMBER（テンプレートID）と DISPLAY_MEMBER（テンプレート名称）のテーブル</returns>
        Public Shared Function GetTemplateList(ByVal argSyoriModeKbn As String, ByVal argEntryType As String) As DataTable
            ' Member and PC come from SystemContext, not from arguments, so only templates of the
            ' current login terminal are listed.
            Dim tb As New DataTable
            Dim pQuery As PreparedQuery = Nothing
            Dim sbSQL As New System.Text.StringBuilder

            sbSQL.AppendLine(" SELECT ")
            ' The aliases let the table bind directly as a list's value and display members.
            ' Casting tpl_id to text makes a selected value usable as argTplId in
            ' FindByPrimaryKey.
            sbSQL.AppendLine("  CAST(tpl_id AS varchar(10)) AS VALUE_MEMBER ")
            sbSQL.AppendLine(" ,tpl_nm AS DISPLAY_MEMBER ")
            sbSQL.AppendLine(" FROM T070DTplpcPlnTrxHer_1 ")
            sbSQL.AppendLine(" WHERE RTRIM(com_member_id) = RTRIM(:com_member_id) ")
            sbSQL.AppendLine(" AND RTRIM(com_pc_id) = RTRIM(:com_pc_id) ")
            sbSQL.AppendLine(" AND syori_mode_kbn = :syori_mode_kbn ")
            sbSQL.AppendLine(" AND entry_type = :entry_type ")
            sbSQL.AppendLine(" ORDER BY tpl_id ")
            Try
                pQuery = DataAccess.GetInstance.CreatePreparedQuery(sbSQL.ToString)
                pQuery.SetString("com_member_id", SystemContext.ComMemberID)
                pQuery.SetString("com_pc_id", SystemContext.ComPcID)
                pQuery.SetString("syori_mode_kbn", argSyoriModeKbn)
                pQuery.SetString("entry_type", argEntryType)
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
        ''' テンプレート_1 を取得する
        ''' </summary>
        ''' <param name="dAccess">データアクセス</param>
        ''' <param name="argWhere">追加条件（"AND ..."。3テーブルの列を参照できる）</param>
        ''' <param name="argFrom">追加テーブル（",テーブル AS 別名"）</param>
        ''' <returns>T070DTplpcPlnTrxHer_1 の全列と primary_key（3テーブルで共通の行キー）</returns>
        Public Shared Function GetT070DTplpcPlnTrxHer1(ByVal dAccess As DataAccess, ByVal argWhere As String, ByVal argFrom As String) As DataTable
            ' The three public methods differ only in the table whose columns are returned; the
            ' join and filters are identical.
            Return GetTemplateData(dAccess, "T070DTplpcPlnTrxHer_1", argWhere, argFrom)
        End Function

        ''' <summary>
        ''' テンプレート_2 を取得する（引数は GetT070DTplpcPlnTrxHer1 と同じ）
        ''' </summary>
        Public Shared Function GetT070DTplpcPlnTrxHer2(ByVal dAccess As DataAccess, ByVal argWhere As String, ByVal argFrom As String) As DataTable
            Return GetTemplateData(dAccess, "T070DTplpcPlnTrxHer_2", argWhere, argFrom)
        End Function

        ''' <summary>
        ''' テンプレート_3 を取得する（引数は GetT070DTplpcPlnTrxHer1 と同じ）
        ''' </summary>
        Public Shared Function GetT070DTplpcPlnTrxHer3(ByVal dAccess As DataAccess, ByVal argWhere As String, ByVal argFrom As String) As DataTable
            Return GetTemplateData(dAccess, "T070DTplpcPlnTrxHer_3", argWhere, argFrom)
        End Function

        ''' <summary>
        ''' 3テーブルを結合し、指定テーブルの列を取得する
        ''' </summary>
        Private Shared Function GetTemplateData(ByVal dAccess As DataAccess, ByVal tableName As String, ByVal argWhere As String, ByVal argFrom As String) As DataTable
            ' The WHERE clause joins the three tables on member, PC and tpl_id, so a template
            ' missing its row in any one table appears in none of the three results.
            Dim tb As New DataTable
            Dim pQuery As PreparedQuery = Nothing
            Dim sbSQL As New System.Text.StringBuilder

            sbSQL.AppendLine(" SELECT ")
            sbSQL.AppendLine("  " & tableName & ".* ")
            ' primary_key joins the three key parts with '|', for example "M001|PC01|5". It is
            ' built from _1, so it is identical in all three results and lets a caller pair rows
            ' from the _1, _2 and _3 queries.
            sbSQL.AppendLine(" ,CONCAT(T070DTplpcPlnTrxHer_1.com_member_id, '|', T070DTplpcPlnTrxHer_1.com_pc_id, '|', T070DTplpcPlnTrxHer_1.tpl_id) AS primary_key ")
            sbSQL.AppendLine(" FROM ")
            sbSQL.AppendLine("  T070DTplpcPlnTrxHer_1 ")
            sbSQL.AppendLine(" ,T070DTplpcPlnTrxHer_2 ")
            sbSQL.AppendLine(" ,T070DTplpcPlnTrxHer_3 ")
            ' argFrom goes straight after the third table, so it must begin with a comma. Its join
            ' conditions belong in argWhere.
            sbSQL.AppendLine(argFrom)
            sbSQL.AppendLine(" WHERE 1 = 1 ")
            sbSQL.AppendLine(" AND T070DTplpcPlnTrxHer_1.com_member_id = T070DTplpcPlnTrxHer_2.com_member_id ")
            sbSQL.AppendLine(" AND T070DTplpcPlnTrxHer_1.com_pc_id = T070DTplpcPlnTrxHer_2.com_pc_id ")
            sbSQL.AppendLine(" AND T070DTplpcPlnTrxHer_1.tpl_id = T070DTplpcPlnTrxHer_2.tpl_id ")
            sbSQL.AppendLine(" AND T070DTplpcPlnTrxHer_1.com_member_id = T070DTplpcPlnTrxHer_3.com_member_id ")
            sbSQL.AppendLine(" AND T070DTplpcPlnTrxHer_1.com_pc_id = T070DTplpcPlnTrxHer_3.com_pc_id ")
            sbSQL.AppendLine(" AND T070DTplpcPlnTrxHer_1.tpl_id = T070DTplpcPlnTrxHer_3.tpl_id ")
            ' argWhere must begin with AND and may refer to any of the three tables or to those
            ' added through argFrom.
            sbSQL.AppendLine(argWhere)
            ' Sorting by tpl_id alone does not guarantee a row order across members or PCs, so
            ' rows from the three results should be paired by primary_key, not by position.
            sbSQL.AppendLine(" ORDER BY T070DTplpcPlnTrxHer_1.tpl_id ")

            Try
                pQuery = dAccess.CreatePreparedQuery(sbSQL.ToString)
                ' No parameters are bound here, so any value used in argWhere or argFrom must
                ' already be written into the SQL text.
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

    End Class
End Namespace
