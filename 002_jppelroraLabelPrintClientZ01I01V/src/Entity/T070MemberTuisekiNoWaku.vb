Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity

    ''' <summary>
    ''' 会員追跡番号枠クラス
    ''' </summary>
    ''' <remarks>
    ''' 会員・PC の、識別コードと商品ごとの追跡番号の残り個数（tsuiseki_no_kosu）。
    ''' </remarks>
    Public Class T070MemberTuisekiNoWaku

        ''' <summary>
        ''' ログイン中の会員・PC の追跡番号枠を取得する
        ''' </summary>
        ''' <param name="shikibetsu_cd">識別コード</param>
        ''' <param name="shohin_cd">商品コード</param>
        ''' <returns>T070MemberTuisekiNoWaku の行（tsuiseki_no_kosu）</returns>
        Public Shared Function SelectRecord(ByVal shikibetsu_cd As String, ByVal shohin_cd As String) As DataTable
            ' The member and PC keys are read from SystemContext, so callers supply only the
            ' identification code and product code, and the result is always scoped to the
            ' logged-in member and PC.
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT *                ")
            sql.AppendLine(" FROM T070MemberTuisekiNoWaku ")
            sql.AppendLine(" WHERE com_member_id = :com_member_id ")
            sql.AppendLine(" AND com_pc_id = :com_pc_id ")
            sql.AppendLine(" AND shikibetsu_cd = :shikibetsu_cd ")
            sql.AppendLine(" AND shohin_cd = :shohin_cd ")
            prms("com_member_id") = SystemContext.ComMemberID
            prms("com_pc_id") = SystemContext.ComPcID
            prms("shikibetsu_cd") = shikibetsu_cd
            prms("shohin_cd") = shohin_cd
            ' The result is a table rather than a single row, so callers must handle zero rows,
            ' which is the case when no quota row exists for this code and product pair.
            Return MasterQuery.Fill(Nothing, sql.ToString, prms)
        End Function

    End Class
End Namespace
