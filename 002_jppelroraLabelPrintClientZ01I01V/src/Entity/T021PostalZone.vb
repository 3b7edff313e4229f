Imports System.Text

Namespace Entity

    ''' <summary>
    ''' 郵便番号の担当郵便局クラス
    ''' </summary>
    Public Class T021PostalZone

        ''' <summary>
        ''' 郵便番号の担当郵便局を取得する（今日有効で削除されていない行）
        ''' </summary>
        ''' <param name="PslNum">郵便番号（ハイフンなし7桁）</param>
        ''' <returns>InChrgCorCod・InChrgOBsCod・OBsHdlCla の行</returns>
        Public Shared Function GetChrgCod(ByVal PslNum As String) As DataTable
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT InChrgCorCod, InChrgOBsCod, OBsHdlCla ")
            sql.AppendLine(" FROM T021PostalZone     ")
            sql.AppendLine(" WHERE PslNum = :PslNum  ")
            ' Rows flagged as deleted are excluded.
            sql.AppendLine(" AND SysDelFlg = '0'     ")
            ' BETWEEN includes both ends, so a row whose start or end date equals today still
            ' matches.
            sql.AppendLine(" AND :today BETWEEN RcdAplSttYmd AND RcdAplTmtYmd ")
            ' This order sets which office is first when a zip has more than one valid row.
            sql.AppendLine(" ORDER BY InChrgCorCod, InChrgOBsCod ")
            prms("PslNum") = PslNum
            prms("today") = MasterQuery.Today()
            Return MasterQuery.Fill(Nothing, sql.ToString, prms)
        End Function

    End Class
End Namespace
