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
        ''' shohin_tanka、tax_rate_kbn、shohin_kingaku（0）、shohin_biko01～10（構成商品の商品マスタの備考。
        ''' 商品マスタに無い商品は DBNull）。セット商品でないコードは 0 件
        ''' </returns>
        Public Shared Function GetSetShohinData(ByVal setshohin_cd As String) As DataTable
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            ' The columns match the detail grid's layout; Sel and shohin_kingaku are constant 0
            ' here, so the grid starts with nothing selected and no amount.
            sql.AppendLine(" SELECT                  ")
            sql.AppendLine("  0 AS Sel               ")
            sql.AppendLine(" ,G.shohin_cd            ")
            sql.AppendLine(" ,G.shohin_nm            ")
            sql.AppendLine(" ,G.shohin_suryo         ")
            sql.AppendLine(" ,G.shohin_jyuryo        ")
            sql.AppendLine(" ,G.shohin_tanka         ")
            sql.AppendLine(" ,G.tax_rate_kbn         ")
            sql.AppendLine(" ,0 AS shohin_kingaku    ")
            sql.AppendLine(" ,P.shohin_biko01, P.shohin_biko02, P.shohin_biko03, P.shohin_biko04, P.shohin_biko05 ")
            sql.AppendLine(" ,P.shohin_biko06, P.shohin_biko07, P.shohin_biko08, P.shohin_biko09, P.shohin_biko10 ")
            ' The owner filter applies only to the set rows inside this subquery; the product
            ' master is then matched through each set row's own owner columns.
            sql.AppendLine(" FROM (SELECT * FROM T070GrpPdtMst ")
            sql.AppendLine(" WHERE setshohin_cd = :setshohin_cd ")
            prms("setshohin_cd") = setshohin_cd
            ' This call must stay between the WHERE line and the closing ") AS G" so that its
            ' terms restrict the subquery.
            MasterQuery.AppendOwnerCondition(sql, prms, SystemContext.CommonPdt)
            sql.AppendLine(" ) AS G                  ")
            ' LEFT JOIN keeps a component that is missing from T070PdtMst and gives it DBNull
            ' remarks. Matching on all four owner columns plus shohin_cd makes the remarks come
            ' from the same owner's product master.
            sql.AppendLine(" LEFT JOIN T070PdtMst AS P ON P.com_member_id = G.com_member_id AND P.com_pc_id = G.com_pc_id ")
            sql.AppendLine(" AND P.login_group_id = G.login_group_id AND P.login_user_id = G.login_user_id ")
            sql.AppendLine(" AND P.shohin_cd = G.shohin_cd ")
            ' meisai_no gives the component order that the grid shows.
            sql.AppendLine(" ORDER BY G.meisai_no    ")
            Return MasterQuery.Fill(Nothing, sql.ToString, prms)
        End Function

        ''' <summary>
        ''' セット商品名を取得する
        ''' </summary>
        ''' <param name="setshohin_cd">セット商品コード</param>
        ''' <returns>セット商品名。無いときは空文字</returns>
        Public Shared Function GetSetShohinNm(ByVal setshohin_cd As String) As String
            ' Each component row has a setshohin_nm column; the name is taken from the row with
            ' the smallest meisai_no, through ORDER BY and FirstRow.
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT setshohin_nm     ")
            sql.AppendLine(" FROM T070GrpPdtMst      ")
            sql.AppendLine(" WHERE setshohin_cd = :setshohin_cd ")
            prms("setshohin_cd") = setshohin_cd
            MasterQuery.AppendOwnerCondition(sql, prms, SystemContext.CommonPdt)
            sql.AppendLine(" ORDER BY meisai_no      ")
            Dim row As DataRow = MasterQuery.FirstRow(Nothing, sql.ToString, prms)
            ' An unknown code, or one with no row for this owner, gives an empty string.
            If row Is Nothing Then
                Return String.Empty
            End If
            Return Byd.Connection.DBHelper.GetString(row("setshohin_nm"))
        End Function

    End Class
End Namespace
