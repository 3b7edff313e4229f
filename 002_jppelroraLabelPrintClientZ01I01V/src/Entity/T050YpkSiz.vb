Imports System.Text

Namespace Entity

    ''' <summary>
    ''' ゆうパックのサイズクラス
    ''' </summary>
    Public Class T050YpkSiz

        ''' <summary>
        ''' サイズ区分で選べるサイズを取得する
        ''' </summary>
        ''' <param name="siz_kbn">サイズ区分（"01":通常、"02":チルド、"03":冷凍）</param>
        ''' <returns>コンボボックス用の VALUE（サイズコード）・TEXT（表示名）の行（表示順）</returns>
        Public Shared Function FindByPrimaryKey(ByVal siz_kbn As String) As DataTable
            ' siz_cd and siz_nm are aliased to VALUE and TEXT so the table can be bound to a combo
            ' box without renaming. siz_cd breaks ties in sort_no so the order is stable. An
            ' unknown size category gives an empty table.
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT                  ")
            sql.AppendLine("  siz_cd AS ""VALUE""    ")
            sql.AppendLine(" ,siz_nm AS ""TEXT""     ")
            sql.AppendLine(" FROM T050YpkSiz         ")
            sql.AppendLine(" WHERE siz_kbn = :siz_kbn ")
            sql.AppendLine(" ORDER BY sort_no, siz_cd ")
            prms("siz_kbn") = siz_kbn
            Return MasterQuery.Fill(Nothing, sql.ToString, prms)
        End Function

    End Class
End Namespace
