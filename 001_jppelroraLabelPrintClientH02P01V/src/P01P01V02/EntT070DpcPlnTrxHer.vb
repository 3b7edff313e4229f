Imports Byd.Connection

Namespace Global.jp.pelrora.LabelPrintClient.P01P01V02

    ''' <summary>
    ''' 印刷用の発送予定入力データ（T070DpcPlnTrxHer_1/_2/_3 を結合した1行が、送り状1枚）
    ''' </summary>
    Public Class EntT070DpcPlnTrxHer

        ''' <summary>発送予定入力データのキー</summary>
        Private Shared ReadOnly KEY_COLUMNS As String() = {"com_member_id", "com_pc_id", "login_group_id", "login_user_id", "kanri_no", "meisai_no", "meisai_eda_no"}

        ''' <summary>
        ''' [機能]  印刷するデータを取得します
        ''' </summary>
        ''' <param name="dt">取得したデータ（T070DpcPlnTrxHer_1 の全列と、送り状に載せる _2・_3 の列。管理番号・明細番号順）</param>
        ''' <param name="cond">抽出条件（呼び出し元が組み立てた条件式。T070DpcPlnTrxHer_1/_2/_3 の列を参照できる）</param>
        ''' <param name="where">追加の抽出条件（条件式）</param>
        ''' <returns>True:1件以上取得した／False:該当なし</returns>
        Public Shared Function SelectTransactionData(ByRef dt As DataTable, ByVal cond As String, ByVal where As String) As Boolean
            ' Builds one SELECT that joins the three header tables on all seven KEY_COLUMNS, so a
            ' key that is present in _1 but missing from _2 or _3 yields no row and therefore no
            ' label.
            Dim sbSQL As New System.Text.StringBuilder
            Dim tb As New DataTable

            sbSQL.AppendLine(" SELECT T070DpcPlnTrxHer_1.* ")
            sbSQL.AppendLine("       ,T070DpcPlnTrxHer_2.kiji1_nm ")
            sbSQL.AppendLine("       ,T070DpcPlnTrxHer_2.kiji2_nm ")
            sbSQL.AppendLine("       ,T070DpcPlnTrxHer_2.yuso_kosu ")
            sbSQL.AppendLine("       ,T070DpcPlnTrxHer_3.unchin_amn ")
            sbSQL.AppendLine("       ,T070DpcPlnTrxHer_3.daibiki_shinadai_kingaku ")
            sbSQL.AppendLine("       ,T070DpcPlnTrxHer_3.daibiki_shinashohizei_kingaku ")
            sbSQL.AppendLine("       ,T070DpcPlnTrxHer_3.ryosyu_amn ")
            sbSQL.AppendLine("       ,T070DpcPlnTrxHer_3.input_kbn ")
            sbSQL.AppendLine(" FROM T070DpcPlnTrxHer_1 ")
            sbSQL.AppendLine(" INNER JOIN T070DpcPlnTrxHer_2 ON " & JoinKeys("T070DpcPlnTrxHer_2"))
            sbSQL.AppendLine(" INNER JOIN T070DpcPlnTrxHer_3 ON " & JoinKeys("T070DpcPlnTrxHer_3"))
            ' The always-true condition lets each optional condition below be appended with a
            ' leading AND, whether or not the other one is present; an empty cond or where adds
            ' nothing.
            sbSQL.AppendLine(" WHERE 1 = 1 ")
            If cond <> String.Empty Then
                sbSQL.AppendLine(" AND " & cond)
            End If
            If where <> String.Empty Then
                sbSQL.AppendLine(" AND " & where)
            End If
            ' Rows come back in management number, detail number and branch number order, and the
            ' print form draws them in this order, one page per row.
            sbSQL.AppendLine(" ORDER BY T070DpcPlnTrxHer_1.kanri_no, T070DpcPlnTrxHer_1.meisai_no, T070DpcPlnTrxHer_1.meisai_eda_no ")

            Using pQuery As PreparedQuery = DataAccess.GetInstance.CreatePreparedQuery(sbSQL.ToString)
                pQuery.Fill(tb)
            End Using

            ' When no rows match, the ByRef dt is left exactly as the caller passed it, so callers
            ' must test the return value rather than dt.
            If tb.Rows.Count = 0 Then
                Return False
            End If
            dt = tb
            Return True
        End Function

        ''' <summary>
        ''' [機能]  送り状1枚の追跡番号を更新します
        ''' </summary>
        ''' <param name="dAccess">データアクセス（呼び出し元のトランザクション内で実行する）</param>
        ''' <param name="row">SelectTransactionData で取得した行（キーの列を使う）</param>
        ''' <param name="tsuiseki_no">追跡番号</param>
        Public Shared Sub UpdateTsuisekiNo(ByVal dAccess As DataAccess, ByVal row As DataRow, ByVal tsuiseki_no As String)
            ' The parameter names match KEY_COLUMNS one for one, so a key added to that array must
            ' also be added to this WHERE clause for the bind loop below to have a target.
            Dim sbSQL As New System.Text.StringBuilder
            sbSQL.AppendLine(" UPDATE T070DpcPlnTrxHer_1 ")
            sbSQL.AppendLine(" SET tsuiseki_no = :tsuiseki_no ")
            sbSQL.AppendLine(" WHERE com_member_id = :com_member_id ")
            sbSQL.AppendLine(" AND com_pc_id = :com_pc_id ")
            sbSQL.AppendLine(" AND login_group_id = :login_group_id ")
            sbSQL.AppendLine(" AND login_user_id = :login_user_id ")
            sbSQL.AppendLine(" AND kanri_no = :kanri_no ")
            sbSQL.AppendLine(" AND meisai_no = :meisai_no ")
            sbSQL.AppendLine(" AND meisai_eda_no = :meisai_eda_no ")

            ' Runs on the caller's DataAccess instead of DataAccess.GetInstance, so the update
            ' commits or rolls back together with the caller's transaction.
            Using pQuery As PreparedQuery = dAccess.CreatePreparedQuery(sbSQL.ToString)
                pQuery.SetString("tsuiseki_no", tsuiseki_no)
                For Each key As String In KEY_COLUMNS
                    pQuery.SetString(key, DBHelper.GetString(row(key)))
                Next
                pQuery.ExecuteNoQuery()
            End Using
        End Sub

        ''' <summary>
        ''' ヘッダー2・3を T070DpcPlnTrxHer_1 に結ぶ条件
        ''' </summary>
        Private Shared Function JoinKeys(ByVal table As String) As String
            ' For table T070DpcPlnTrxHer_2 this yields seven equalities joined by AND, the first
            ' being T070DpcPlnTrxHer_2.com_member_id = T070DpcPlnTrxHer_1.com_member_id.
            Dim keys As New List(Of String)
            For Each key As String In KEY_COLUMNS
                keys.Add(table & "." & key & " = T070DpcPlnTrxHer_1." & key)
            Next
            Return String.Join(" AND ", keys)
        End Function

    End Class

End Namespace
