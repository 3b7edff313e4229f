Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity

    ''' <summary>
    ''' 届け先グループマスタクラス
    ''' </summary>
    ''' <remarks>
    ''' 届け先グループコードごとの構成員（顧客マスタの顧客通番 kokyaku_long_cd）。持ち主の決め方は顧客マスタと
    ''' 同じ（CommonCust）。削除区分 del_kbn が "0" の行だけを使う。
    ''' </remarks>
    Public Class T070GrpDlivryPlcMst

        ''' <summary>
        ''' 届け先グループの行を取得する
        ''' </summary>
        ''' <param name="todoke_group_cd">届け先グループコード</param>
        ''' <param name="kokyaku_long_cd">顧客通番（空文字はグループの全員）</param>
        ''' <returns>T070GrpDlivryPlcMst の行（顧客通番順）</returns>
        Public Shared Function FindByPrimaryKey(ByVal todoke_group_cd As String, ByVal kokyaku_long_cd As String) As DataTable
            ' Every condition appended below must come before the ORDER BY line, so the builder
            ' order is WHERE terms, optional customer filter, owner condition, then ORDER BY.
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT *                ")
            sql.AppendLine(" FROM T070GrpDlivryPlcMst ")
            sql.AppendLine(" WHERE todoke_group_cd = :todoke_group_cd ")
            sql.AppendLine(" AND del_kbn = '0'       ")
            prms("todoke_group_cd") = todoke_group_cd
            ' Nothing or an empty string leaves out the customer filter, so all active rows of the
            ' group come back; GetTodokeGroupNm depends on this.
            If Not String.IsNullOrEmpty(kokyaku_long_cd) Then
                sql.AppendLine(" AND kokyaku_long_cd = :kokyaku_long_cd ")
                prms("kokyaku_long_cd") = kokyaku_long_cd
            End If
            ' The owner terms are added after the WHERE terms and before ORDER BY, so they narrow
            ' the same WHERE clause.
            MasterQuery.AppendOwnerCondition(sql, prms, SystemContext.CommonCust)
            sql.AppendLine(" ORDER BY kokyaku_long_cd ")
            Return MasterQuery.Fill(Nothing, sql.ToString, prms)
        End Function

        ''' <summary>
        ''' 届け先グループ名を取得する
        ''' </summary>
        ''' <param name="todoke_group_cd">届け先グループコード</param>
        ''' <returns>届け先グループ名。無いときは空文字</returns>
        Public Shared Function GetTodokeGroupNm(ByVal todoke_group_cd As String) As String
            ' The name is read from the first row in kokyaku_long_cd order, so the row with the
            ' smallest customer number decides it.
            Dim dt As DataTable = FindByPrimaryKey(todoke_group_cd, String.Empty)
            ' If the group has no active row for this owner, the caller gets an empty string, not
            ' Nothing.
            If dt.Rows.Count = 0 Then
                Return String.Empty
            End If
            Return Byd.Connection.DBHelper.GetString(dt.Rows(0)("todoke_group_nm"))
        End Function

    End Class
End Namespace
