Imports System.Text

Namespace Entity

    ''' <summary>
    ''' 郵便番号一覧クラス
    ''' </summary>
    Public Class T021PostalCodeList

        ''' <summary>
        ''' 郵便番号1件の住所（郵便番号・住所の変換結果）
        ''' </summary>
        ''' <remarks>
        ''' Kokyaku_adr1～3 は住所から郵便番号を引いたとき、住所を画面の住所1～3に分けたもの。
        ''' </remarks>
        Public Structure PostalRow
            ''' <summary>郵便番号（7桁）</summary>
            Public PslNum As String
            ''' <summary>都道府県名</summary>
            Public AllPfcNme As String
            ''' <summary>市区町村名</summary>
            Public D20CtyDivWadTwnVlgNme As String
            ''' <summary>町域名</summary>
            Public LclAdrNme As String
            ''' <summary>字・丁目名</summary>
            Public D62AzaChoumeNme As String
            ''' <summary>大口事業所名</summary>
            Public LrgLotCliNme As String
            ''' <summary>
            ''' Nothing in this class fills these three fields.
            ''' </summary>
            Public Kokyaku_adr1 As String
            Public Kokyaku_adr2 As String
            Public Kokyaku_adr3 As String
        End Structure

        ''' <summary>
        ''' 郵便番号の行を取得する
        ''' </summary>
        ''' <param name="PslNum">郵便番号（ハイフンなし7桁）</param>
        ''' <returns>T021PostalCodeList の行（PslNum、LclPbcBdyCod、AllPfcNme ...、BEsPrvMilBoxDiv）</returns>
        Public Shared Function SelectDataFromPostalCode(ByVal PslNum As String) As DataTable
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT *                ")
            sql.AppendLine(" FROM T021PostalCodeList ")
            ' Exact match, so callers must pass the code without hyphens; GetPfcCod strips them
            ' first.
            sql.AppendLine(" WHERE PslNum = :PslNum  ")
            ' One zip can have several rows, and this order fixes which one comes first: the
            ' lowest LclPbcBdyCod, then LclAdrNme.
            sql.AppendLine(" ORDER BY LclPbcBdyCod, LclAdrNme ")
            prms("PslNum") = PslNum
            Return MasterQuery.Fill(Nothing, sql.ToString, prms)
        End Function

    End Class
End Namespace
