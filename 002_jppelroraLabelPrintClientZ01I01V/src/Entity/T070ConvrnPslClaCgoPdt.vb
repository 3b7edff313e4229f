Imports System.Text

Namespace Entity

    ''' <summary>
    ''' 郵便種別・オプションの組から貨物商品・ラベル印字商品を引くクラス
    ''' </summary>
    ''' <remarks>
    ''' キーの15項目はそれぞれ一致する値か "*"（どの値にも当たる）の行に当たる。当たる行が複数あるときは
    ''' sort_no の小さい行を使う。
    ''' </remarks>
    Public Class T070ConvrnPslClaCgoPdt

        ''' <summary>
        ''' 郵便種別・オプションの組に当たる行を取得する
        ''' </summary>
        ''' <returns>T070ConvrnPslClaCgoPdt の行（kamotsu_shohin_cd、label_print_shohin_cd）。無いときは Nothing</returns>
        Public Shared Function FindByPrimaryKey(ByVal yubin_sbt As String, ByVal horei_sbt As String, ByVal motochaku_sbt As String, _
                                                ByVal daibiki_sbt As String, ByVal kakitome_security_sbt As String, _
                                                ByVal osw_syuka_tanen_code As String, ByVal kukoriyo_kbn As String, ByVal leisure_kbn As String, _
                                                ByVal over_25kg_kbn As String, ByVal haitatsu_zon_shiteiyubin_sbt As String, _
                                                ByVal haitatsushitei_sbt As String, ByVal haitatsushitei_yobi_sbt As String, _
                                                ByVal jigyoshoshishobako_kbn As String, ByVal daibiki_matome_kbn As String, _
                                                ByVal yumail_spsiyo_kbn As String) As DataRow
            ' The parameters are filled before the SQL because the loop below builds the WHERE
            ' clause from the dictionary keys. Each key is both a column name and a parameter
            ' name, so adding a criterion needs only one more prms line whose key matches a
            ' column.
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            prms("yubin_sbt") = yubin_sbt
            prms("horei_sbt") = horei_sbt
            prms("motochaku_sbt") = motochaku_sbt
            prms("daibiki_sbt") = daibiki_sbt
            prms("kakitome_security_sbt") = kakitome_security_sbt
            prms("osw_syuka_tanen_code") = osw_syuka_tanen_code
            prms("kukoriyo_kbn") = kukoriyo_kbn
            prms("leisure_kbn") = leisure_kbn
            prms("over_25kg_kbn") = over_25kg_kbn
            prms("haitatsu_zon_shiteiyubin_sbt") = haitatsu_zon_shiteiyubin_sbt
            prms("haitatsushitei_sbt") = haitatsushitei_sbt
            prms("haitatsushitei_yobi_sbt") = haitatsushitei_yobi_sbt
            prms("jigyoshoshishobako_kbn") = jigyoshoshishobako_kbn
            prms("daibiki_matome_kbn") = daibiki_matome_kbn
            prms("yumail_spsiyo_kbn") = yumail_spsiyo_kbn

            sql.AppendLine(" SELECT *                ")
            sql.AppendLine(" FROM T070ConvrnPslClaCgoPdt ")
            sql.AppendLine(" WHERE 1 = 1             ")
            ' Each key adds "(col = :col OR col = '*')". For example, yubin_sbt "1" matches rows
            ' holding "1" or "*" and skips rows holding "2". A row with "*" in all 15 columns
            ' matches every combination.
            For Each name As String In prms.Keys
                sql.AppendLine(" AND (" & name & " = :" & name & " OR " & name & " = '*') ")
            Next
            ' FirstRow keeps only the lowest sort_no among all matching rows. A catch-all row
            ' therefore needs a larger sort_no than the specific rows it should not hide. The
            ' order of rows with equal sort_no is not fixed.
            sql.AppendLine(" ORDER BY sort_no        ")
            Return MasterQuery.FirstRow(Nothing, sql.ToString, prms)
        End Function

    End Class
End Namespace
