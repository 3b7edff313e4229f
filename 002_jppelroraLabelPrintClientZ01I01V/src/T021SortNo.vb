Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

''' <summary>
''' 郵便番号の仕分け番号クラス
''' </summary>
''' <remarks>
''' 呼び出し元は Z01I01V01.T021SortNo（Entity ではなくライブラリの直下）で使う。
''' </remarks>
Public Class T021SortNo

    ''' <summary>
    ''' 郵便番号の仕分け番号・配達店・JIS コードを取得する
    ''' </summary>
    ''' <param name="PslNum">郵便番号（"-"・"_" は除いて引く）</param>
    ''' <returns>T021SortNo の行（SrtNumTmnNum・SrtNumDlvStoNum・SrtNumDlvStoSrt、DlvOBsCod、OfficeName、JISCD）</returns>
    Public Shared Function FindByPrimaryKey(ByVal PslNum As String) As DataTable
        Dim sql As New StringBuilder
        Dim prms As New Dictionary(Of String, String)
        ' All columns of the matching row are returned, including those listed in the returns
        ' comment.
        sql.AppendLine(" SELECT *                ")
        sql.AppendLine(" FROM T021SortNo         ")
        sql.AppendLine(" WHERE PslNum = :PslNum  ")
        ' Nothing becomes an empty key. Hyphens and underscores are removed and then spaces
        ' trimmed, so "123-4567" is looked up as "1234567".
        prms("PslNum") = If(PslNum, String.Empty).Replace("-", String.Empty).Replace("_", String.Empty).Trim()
        Return MasterQuery.Fill(Nothing, sql.ToString, prms)
    End Function

End Class
