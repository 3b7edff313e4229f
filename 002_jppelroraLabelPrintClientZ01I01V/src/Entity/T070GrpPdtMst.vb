Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity

    ''' <summary>
    ''' セット商品マスタクラス
    ''' </summary>
    ''' <remarks>
    ''' セット商品コードごとの構成商品（meisai_no 順）。持ち主の決め方は商品マスタと同じ（CommonPdt）。
    ''' </remarks>
    Public Class T070GrpPdtMst

        ''' <summary>
        ''' セット商品の構成商品を取得する
        ''' </summary>
        ''' <param name="setshohin_cd">セット商品コード</param>
        ''' <returns>
        ''' 商品一覧（明細グリッド）の形の行：Sel（0）、shohin_cd、shohin_nm、shohin_suryo、shohin_jyuryo、
        ''' shohin_tanka、tax_rate_kbn、shohin_kingaku（0）。セット商品でないコードは 0 件
        ''' </returns>
        Public Shared Function GetSetShohinData(ByVal setshohin_cd As String) As DataTable
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT                  ")
            sql.AppendLine("  0 AS Sel               ")
            sql.AppendLine(" ,shohin_cd              ")
            sql.AppendLine(" ,shohin_nm              ")
            sql.AppendLine(" ,shohin_suryo           ")
            sql.AppendLine(" ,shohin_jyuryo          ")
            sql.AppendLine(" ,shohin_tanka           ")
            sql.AppendLine(" ,tax_rate_kbn           ")
            sql.AppendLine(" ,0 AS shohin_kingaku    ")
            sql.AppendLine(" FROM T070GrpPdtMst      ")
            sql.AppendLine(" WHERE setshohin_cd = :setshohin_cd ")
            prms("setshohin_cd") = setshohin_cd
            MasterQuery.AppendOwnerCondition(sql, prms, SystemContext.CommonPdt)
            sql.AppendLine(" ORDER BY meisai_no      ")
            Return MasterQuery.Fill(Nothing, sql.ToString, prms)
        End Function

        ''' <summary>
        ''' セット商品名を取得する
        ''' </summary>
        ''' <param name="setshohin_cd">セット商品コード</param>
        ''' <returns>セット商品名。無いときは空文字</returns>
        Public Shared Function GetSetShohinNm(ByVal setshohin_cd As String) As String
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT setshohin_nm     ")
            sql.AppendLine(" FROM T070GrpPdtMst      ")
            sql.AppendLine(" WHERE setshohin_cd = :setshohin_cd ")
            prms("setshohin_cd") = setshohin_cd
            MasterQuery.AppendOwnerCondition(sql, prms, SystemContext.CommonPdt)
            sql.AppendLine(" ORDER BY meisai_no      ")
            Dim row As DataRow = MasterQuery.FirstRow(Nothing, sql.ToString, prms)
            If row Is Nothing Then
                Return String.Empty
            End If
            Return Byd.Connection.DBHelper.GetString(row("setshohin_nm"))
        End Function

    End Class
End Namespace
