Imports System.Text

Namespace Entity

    ''' <summary>
    ''' 空港の手荷物カウンタークラス
    ''' </summary>
    Public Class T021Airport

        ''' <summary>
        ''' 空港カウンターの一覧を取得する
        ''' </summary>
        ''' <returns>
        ''' コンボボックス用の VALUE_MEMBER（"カウンターID,郵便番号,配達郵便局"）・DISPLAY_MEMBER（空港名）と、
        ''' AirPrtPslNum・AirPrtLggAcePleNme の行（表示順）
        ''' </returns>
        Public Shared Function GetT021AirportData() As DataTable
            ' VALUE_MEMBER joins three trimmed values with commas, for example "12", "1234567" and
            ' "abc" become "12,1234567,abc", which the caller can split on ",".
            Dim sql As New StringBuilder
            sql.AppendLine(" SELECT                  ")
            sql.AppendLine("  RTRIM(UtlMapIds) + ',' + RTRIM(AirPrtPslNum) + ',' + RTRIM(AirPrtOBsCod) AS ""VALUE_MEMBER"" ")
            sql.AppendLine(" ,AirPrtNme AS ""DISPLAY_MEMBER"" ")
            sql.AppendLine(" ,AirPrtPslNum           ")
            sql.AppendLine(" ,AirPrtLggAcePleNme     ")
            sql.AppendLine(" FROM T021Airport        ")
            ' sort_no sets the display order; UtlMapIds breaks ties.
            sql.AppendLine(" ORDER BY sort_no, UtlMapIds ")
            ' No parameters, but Fill iterates the dictionary, so an empty one is passed rather
            ' than Nothing.
            Return MasterQuery.Fill(Nothing, sql.ToString, New Dictionary(Of String, String))
        End Function

    End Class
End Namespace
