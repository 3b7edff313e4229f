Imports Byd.Connection

Namespace Entity

    ''' <summary>
    ''' 発送予定入力テンプレート項目設定クラス
    ''' </summary>
    ''' <remarks>
    ''' One row per template (key com_member_id, com_pc_id, tpl_id), split over T070TplDpcPlnTrxCnf_1 and _2.
    ''' Each setting column is named after a screen group (grp_*) or a field and holds two characters:
    ''' the first is "1" enabled / expanded or "0" disabled / minimized, the second "0" when continuous
    ''' register clears the field.
    ''' </remarks>
    Public Class T070TplDpcPlnTrxCnf

        ''' <summary>
        ''' テンプレート項目設定_1 を取得する
        ''' </summary>
        ''' <param name="dAccess">データアクセス</param>
        ''' <param name="argWhere">追加条件（"AND ..."。2テーブルの列を参照できる）</param>
        ''' <param name="argFrom">追加テーブル（",テーブル AS 別名"）</param>
        ''' <returns>T070TplDpcPlnTrxCnf_1 の全列と primary_key（2テーブルで共通の行キー）</returns>
        Public Shared Function GetT070TplDpcPlnTrxCnf1(ByVal dAccess As DataAccess, ByVal argWhere As String, ByVal argFrom As String) As DataTable
            Return GetSettingData(dAccess, "T070TplDpcPlnTrxCnf_1", argWhere, argFrom)
        End Function

        ''' <summary>
        ''' テンプレート項目設定_2 を取得する（引数は GetT070TplDpcPlnTrxCnf1 と同じ）
        ''' </summary>
        Public Shared Function GetT070TplDpcPlnTrxCnf2(ByVal dAccess As DataAccess, ByVal argWhere As String, ByVal argFrom As String) As DataTable
            Return GetSettingData(dAccess, "T070TplDpcPlnTrxCnf_2", argWhere, argFrom)
        End Function

        ''' <summary>
        ''' 2テーブルを結合し、指定テーブルの列を取得する
        ''' </summary>
        Private Shared Function GetSettingData(ByVal dAccess As DataAccess, ByVal tableName As String, ByVal argWhere As String, ByVal argFrom As String) As DataTable
            Dim tb As New DataTable
            Dim pQuery As PreparedQuery = Nothing
            Dim sbSQL As New System.Text.StringBuilder

            sbSQL.AppendLine(" SELECT ")
            sbSQL.AppendLine("  " & tableName & ".* ")
            sbSQL.AppendLine(" ,CONCAT(T070TplDpcPlnTrxCnf_1.com_member_id, '|', T070TplDpcPlnTrxCnf_1.com_pc_id, '|', T070TplDpcPlnTrxCnf_1.tpl_id) AS primary_key ")
            sbSQL.AppendLine(" FROM ")
            sbSQL.AppendLine("  T070TplDpcPlnTrxCnf_1 ")
            sbSQL.AppendLine(" ,T070TplDpcPlnTrxCnf_2 ")
            sbSQL.AppendLine(argFrom)
            sbSQL.AppendLine(" WHERE 1 = 1 ")
            sbSQL.AppendLine(" AND T070TplDpcPlnTrxCnf_1.com_member_id = T070TplDpcPlnTrxCnf_2.com_member_id ")
            sbSQL.AppendLine(" AND T070TplDpcPlnTrxCnf_1.com_pc_id = T070TplDpcPlnTrxCnf_2.com_pc_id ")
            sbSQL.AppendLine(" AND T070TplDpcPlnTrxCnf_1.tpl_id = T070TplDpcPlnTrxCnf_2.tpl_id ")
            sbSQL.AppendLine(argWhere)

            Try
                pQuery = dAccess.CreatePreparedQuery(sbSQL.ToString)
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
