Imports System.Text

Namespace Entity

    ''' <summary>
    ''' 送り状（帳票）定義クラス
    ''' </summary>
    Public Class T070DefLdgShtMst

        ''' <summary>
        ''' 送り状番号で定義を取得する
        ''' </summary>
        ''' <param name="comprint_no">送り状番号（前後の空白は除いて比べる）</param>
        ''' <returns>T070DefLdgShtMst の行（report_type_nm、report_file_nm）</returns>
        Public Shared Function FindByPrimaryKey(ByVal comprint_no As String) As DataTable
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT *                ")
            sql.AppendLine(" FROM T070DefLdgShtMst   ")
            sql.AppendLine(" WHERE comprint_no = :comprint_no ")
            ' Nothing becomes an empty string before Trim, so Trim cannot throw. " 01 " is bound
            ' as "01". Only the argument is trimmed; the column is compared as stored.
            prms("comprint_no") = If(comprint_no, String.Empty).Trim()
            Return MasterQuery.Fill(Nothing, sql.ToString, prms)
        End Function

    End Class
End Namespace
