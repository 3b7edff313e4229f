Imports System.Text

Namespace Entity

    ''' <summary>
    ''' マスタのバージョン情報クラス
    ''' </summary>
    Public Class T070VerInf

        ''' <summary>
        ''' マスタのバージョンを取得する
        ''' </summary>
        ''' <param name="ver_kbn">バージョン区分（"01":郵便番号・郵便局、"02":料金 ...）の一覧</param>
        ''' <param name="table_name_jp">マスタ名（空文字はすべて）</param>
        ''' <returns>T070VerInf の行（update_ver、table_name_jp）。区分・マスタ名の順</returns>
        Public Shared Function GetMasterVer(ByVal ver_kbn As String(), ByVal table_name_jp As String) As DataTable
            ' The IN list is built with one named placeholder per element, so the values are bound
            ' as parameters and never concatenated into the SQL.
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            Dim names As New List(Of String)
            ' For example, {"01","02"} produces ":ver_kbn0, :ver_kbn1" with those two parameters
            ' bound. ver_kbn must not be Nothing, because .Length is read, and it should hold at
            ' least one element to give a usable IN list.
            For i As Integer = 0 To ver_kbn.Length - 1
                names.Add(":ver_kbn" & i.ToString())
                prms("ver_kbn" & i.ToString()) = ver_kbn(i)
            Next
            sql.AppendLine(" SELECT *                ")
            sql.AppendLine(" FROM T070VerInf         ")
            sql.AppendLine(" WHERE ver_kbn IN (" & String.Join(", ", names.ToArray()) & ") ")
            ' Nothing and "" both mean every master in the listed categories.
            If Not String.IsNullOrEmpty(table_name_jp) Then
                sql.AppendLine(" AND table_name_jp = :table_name_jp ")
                prms("table_name_jp") = table_name_jp
            End If
            ' Rows come back grouped by category and then by master name.
            sql.AppendLine(" ORDER BY ver_kbn, table_name_jp ")
            Return MasterQuery.Fill(Nothing, sql.ToString, prms)
        End Function

    End Class
End Namespace
