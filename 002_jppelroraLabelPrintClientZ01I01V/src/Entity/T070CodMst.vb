Imports System.Text

Namespace Entity

    ''' <summary>
    ''' コードマスタクラス
    ''' </summary>
    ''' <remarks>
    ''' 区分名（syscode1、例 "消費税率区分"）ごとのコード（code_no）・名称（code_nm）・略称（code_ryaku_nm）。
    ''' </remarks>
    Public Class T070CodMst

        ''' <summary>
        ''' 区分のコード一覧をコード順に取得する
        ''' </summary>
        ''' <param name="syscode1">区分名</param>
        ''' <returns>T070CodMst の行（code_no、code_nm、code_ryaku_nm ...）</returns>
        Public Shared Function GetCodeList(ByVal syscode1 As String) As DataTable
            ' Sorted by code_no only, so any sort_no set in the master is ignored here.
            Return SelectCodeList(syscode1, " ORDER BY code_no ")
        End Function

        ''' <summary>
        ''' 区分のコード一覧を表示順（sort_no、同じならコード順）に取得する
        ''' </summary>
        ''' <param name="syscode1">区分名</param>
        ''' <returns>T070CodMst の行（code_no、code_nm、code_ryaku_nm ...）</returns>
        Public Shared Function GetCodeListSort(ByVal syscode1 As String) As DataTable
            ' sort_no sets the display order and code_no breaks ties, so codes that share a
            ' sort_no still come out in a fixed order.
            Return SelectCodeList(syscode1, " ORDER BY sort_no, code_no ")
        End Function

        ''' <summary>
        ''' 区分とコードで1件取得する
        ''' </summary>
        ''' <param name="syscode1">区分名</param>
        ''' <param name="code_no">コード</param>
        ''' <returns>T070CodMst の行。無いときは Nothing</returns>
        Public Shared Function FindByPrimaryKey(ByVal syscode1 As String, ByVal code_no As String) As DataRow
            ' The result is the first matching row or Nothing, so callers must check for Nothing
            ' before reading columns.
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT *                ")
            sql.AppendLine(" FROM T070CodMst         ")
            sql.AppendLine(" WHERE syscode1 = :syscode1 ")
            sql.AppendLine(" AND code_no = :code_no  ")
            prms("syscode1") = syscode1
            prms("code_no") = code_no
            Return MasterQuery.FirstRow(Nothing, sql.ToString, prms)
        End Function

        ''' <summary>
        ''' orderBy is appended verbatim after the WHERE clause, so it must be a complete ORDER BY
        ''' clause or an empty string. An unknown syscode1 gives an empty table.
        ''' </summary>
        Private Shared Function SelectCodeList(ByVal syscode1 As String, ByVal orderBy As String) As DataTable
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT *                ")
            sql.AppendLine(" FROM T070CodMst         ")
            sql.AppendLine(" WHERE syscode1 = :syscode1 ")
            sql.AppendLine(orderBy)
            prms("syscode1") = syscode1
            Return MasterQuery.Fill(Nothing, sql.ToString, prms)
        End Function

    End Class
End Namespace
