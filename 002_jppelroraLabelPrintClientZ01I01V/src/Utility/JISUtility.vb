Imports System.Text
Imports System.Text.RegularExpressions
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

Namespace Utility

    ''' <summary>
    ''' 郵便番号・住所変換クラス（郵便番号一覧 T021PostalCodeList を引く）
    ''' </summary>
    Public Class JISUtility

        ''' <summary>住所の先頭の都道府県名</summary>
        Private Shared ReadOnly m_Prefecture As New Regex("^(北海道|東京都|京都府|大阪府|.{2,3}?県)")

        ''' <summary>
        ''' 郵便番号から住所を取得する
        ''' </summary>
        ''' <param name="zip">郵便番号（ハイフンなし。7 桁未満は前方一致で最初の郵便番号）</param>
        ''' <returns>郵便番号一覧の行。見つからない場合は各項目が空文字の行</returns>
        Public Shared Function ConvertZipToJis(ByVal zip As String) As T021PostalCodeList.PostalRow
            ' Nothing or DBNull becomes empty. A blank code returns the empty row without
            ' querying.
            Dim key As String = Core.ReplaceNullValueAsString(zip, String.Empty).Trim()
            If key = String.Empty Then
                Return ToPostalRow(Nothing)
            End If

            ' The code is matched as a prefix, and results come ordered by PslNum. "100" therefore
            ' returns the lowest postal code starting with 100.
            Dim dt As DataTable = SelectPostalCodeList("PslNum like :PslNum", "PslNum", key & "%")
            If dt.Rows.Count = 0 Then
                Return ToPostalRow(Nothing)
            End If
            Return ToPostalRow(dt.Rows(0))
        End Function

        ''' <summary>
        ''' 住所から郵便番号を取得する
        ''' </summary>
        ''' <param name="adr1">住所１</param>
        ''' <param name="adr2">住所２</param>
        ''' <param name="adr3">住所３</param>
        ''' <returns>
        ''' 住所１～３をつないだ住所が「都道府県＋市区町村＋町域（＋字・丁目）」で始まる郵便番号一覧の行（一致が最も長い行）。
        ''' Kokyaku_adr1～3 には住所を「都道府県＋市区町村」「町域＋字・丁目」「残り（番地・建物名）」に分けて入れる。
        ''' 見つからない場合は各項目が空文字の行
        ''' </returns>
        Public Shared Function ConvertJisToZip(ByVal adr1 As String, ByVal adr2 As String, ByVal adr3 As String) As T021PostalCodeList.PostalRow
            ' The three parts are joined before normalizing, so the result does not depend on
            ' where the caller split the address.
            Dim address As String = Normalize(Core.ReplaceNullValueAsString(adr1, String.Empty) _
                                            & Core.ReplaceNullValueAsString(adr2, String.Empty) _
                                            & Core.ReplaceNullValueAsString(adr3, String.Empty))
            ' The lazy .{2,3}? takes the shortest name that ends in 県. If no prefecture is found
            ' at the start, no query runs and the empty row is returned.
            Dim pref As Match = m_Prefecture.Match(address)
            If Not pref.Success Then
                Return ToPostalRow(Nothing)
            End If

            Dim found As DataRow = Nothing
            Dim foundLength As Integer = 0
            ' Every row of the detected prefecture is fetched, and the best prefix match is chosen
            ' in memory.
            For Each row As DataRow In SelectPostalCodeList("AllPfcNme = :AllPfcNme", "AllPfcNme", pref.Value).Rows
                Dim town As String = Normalize(ColumnText(row, "AllPfcNme") & ColumnText(row, "D20CtyDivWadTwnVlgNme") & ColumnText(row, "LclAdrNme"))
                Dim townAndAza As String = town & Normalize(ColumnText(row, "D62AzaChoumeNme"))
                ' 字・丁目まで一致した行を優先し、町域までの一致では字・丁目のない行を優先する
                Dim length As Integer = 0
                If address.StartsWith(townAndAza) Then
                    ' Doubling makes one more matched character outweigh the +1. For example, with
                    ' a 10-character town, a row whose 3-character aza also matches scores 27. A
                    ' row with no aza scores 21, and a row whose aza does not match scores 20.
                    length = townAndAza.Length * 2 + 1
                ElseIf address.StartsWith(town) Then
                    length = town.Length * 2
                End If
                ' The comparison is strictly greater, so on a tie the earlier row wins, which is
                ' the lower PslNum.
                If length > foundLength Then
                    found = row
                    foundLength = length
                End If
            Next

            Dim result As T021PostalCodeList.PostalRow = ToPostalRow(found)
            If found IsNot Nothing Then
                Dim matched As String = Normalize(ColumnText(found, "AllPfcNme") & ColumnText(found, "D20CtyDivWadTwnVlgNme") & ColumnText(found, "LclAdrNme"))
                ' The aza test is repeated to decide whether the matched prefix, and so the
                ' address split, includes the aza.
                If address.StartsWith(matched & Normalize(ColumnText(found, "D62AzaChoumeNme"))) Then
                    matched &= Normalize(ColumnText(found, "D62AzaChoumeNme"))
                    ' adr1 and adr2 use the column text as stored, not normalized.
                    result.Kokyaku_adr2 = ColumnText(found, "LclAdrNme") & ColumnText(found, "D62AzaChoumeNme")
                Else
                    result.Kokyaku_adr2 = ColumnText(found, "LclAdrNme")
                End If
                result.Kokyaku_adr1 = ColumnText(found, "AllPfcNme") & ColumnText(found, "D20CtyDivWadTwnVlgNme")
                ' adr3 is the rest of the normalized address. For example, "東京都千代田区丸の内１－１" matched
                ' up to "丸の内" gives "1-1".
                result.Kokyaku_adr3 = address.Substring(matched.Length)
            End If
            Return result
        End Function

        ''' <summary>
        ''' 郵便番号一覧を条件（パラメータ 1 つ）で郵便番号順に取得する
        ''' </summary>
        Private Shared Function SelectPostalCodeList(ByVal condition As String, ByVal name As String, ByVal value As String) As DataTable
            Dim sql As New StringBuilder
            sql.Append(" SELECT * FROM T021PostalCodeList ")
            ' Only the value is bound as a parameter; the condition text is put into the SQL as
            ' given, and here it is always a fixed literal.
            sql.Append(" WHERE " & condition)
            sql.Append(" ORDER BY PslNum ")

            Dim dt As New DataTable
            Using query As PreparedQuery = DataAccess.GetInstance.CreatePreparedQuery(sql.ToString)
                query.SetString(name, value)
                query.Fill(dt)
            End Using
            Return dt
        End Function

        ''' <summary>
        ''' 郵便番号一覧の行を PostalRow にする（Nothing は各項目が空文字）
        ''' </summary>
        Private Shared Function ToPostalRow(ByVal row As DataRow) As T021PostalCodeList.PostalRow
            Dim result As New T021PostalCodeList.PostalRow
            result.PslNum = ColumnText(row, "PslNum")
            result.AllPfcNme = ColumnText(row, "AllPfcNme")
            result.D20CtyDivWadTwnVlgNme = ColumnText(row, "D20CtyDivWadTwnVlgNme")
            result.LclAdrNme = ColumnText(row, "LclAdrNme")
            result.D62AzaChoumeNme = ColumnText(row, "D62AzaChoumeNme")
            result.LrgLotCliNme = ColumnText(row, "LrgLotCliNme")
            ' The Kokyaku fields start empty; only ConvertJisToZip fills them.
            result.Kokyaku_adr1 = String.Empty
            result.Kokyaku_adr2 = String.Empty
            result.Kokyaku_adr3 = String.Empty
            Return result
        End Function

        Private Shared Function ColumnText(ByVal row As DataRow, ByVal column As String) As String
            If row Is Nothing Then
                Return String.Empty
            End If
            ' Column values are trimmed, so space padding does not affect comparisons.
            Return Core.ReplaceNullValueAsString(row(column), String.Empty).Trim()
        End Function

        ''' <summary>
        ''' 比較用に住所をそろえる（全角英数字を半角にし、空白を除く）
        ''' </summary>
        Private Shared Function Normalize(ByVal value As String) As String
            ' NFKC turns full-width letters and digits into half-width and half-width katakana
            ' into full-width. \s also removes full-width spaces.
            Return Regex.Replace(value.Normalize(NormalizationForm.FormKC), "\s", String.Empty)
        End Function

    End Class

End Namespace
