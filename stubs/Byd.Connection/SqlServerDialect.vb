' Byd.Connection の代替（スタンドイン）: プログラムの SQL Server 向け SQL を PostgreSQL で動く形に直す。
' 文字列の + 連結（演算子 +）、ISNULL(a, b)（関数 isnull）は db/schema/10_core.sql がデータベース側で受け持つ。
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions

Namespace Byd.Connection

    Friend Module SqlServerDialect

        ''' <summary>文字列リテラルを退避した目印（\u0001番号\u0002）</summary>
        Private ReadOnly LiteralMark As New Regex(ChrW(1) & "(\d+)" & ChrW(2))
        Private ReadOnly LockHint As New Regex(
            "\bWITH\s*\(\s*(?<hints>(?:NOLOCK|XLOCK|HOLDLOCK|UPDLOCK|ROWLOCK|PAGLOCK|TABLOCK|TABLOCKX|READPAST)(?:\s*,\s*(?:NOLOCK|XLOCK|HOLDLOCK|UPDLOCK|ROWLOCK|PAGLOCK|TABLOCK|TABLOCKX|READPAST))*)\s*\)",
            RegexOptions.IgnoreCase)
        Private ReadOnly GetDateCall As New Regex("\bGETDATE\s*\(\s*\)", RegexOptions.IgnoreCase)
        Private ReadOnly ConvertCall As New Regex("\bCONVERT\s*\(", RegexOptions.IgnoreCase)

        ''' <summary>
        '''     SQL Server の構文を PostgreSQL の構文に直す
        ''' </summary>
        ''' <remarks>
        '''     [名前] → "名前"、WITH(XLOCK,HOLDLOCK) などのロックヒント → 末尾の FOR UPDATE、
        '''     CONVERT(型, 式[, 112]) → CAST / to_char、GETDATE() → LOCALTIMESTAMP(3)。
        '''     文字列リテラルの中は変えない。
        ''' </remarks>
        Public Function ToPostgreSql(ByVal sql As String) As String
            Dim literals As New List(Of String)
            Dim text As String = HideLiterals(sql, literals)

            ' [名前] の引用
            text = Regex.Replace(text, "\[([^\[\]]*)\]", """$1""")

            ' ロックヒント（排他ロックは行ロック FOR UPDATE で取る）
            Dim forUpdate As Boolean = False
            text = LockHint.Replace(text,
                Function(m As Match)
                    If Regex.IsMatch(m.Groups("hints").Value, "XLOCK|UPDLOCK|HOLDLOCK", RegexOptions.IgnoreCase) Then forUpdate = True
                    Return " "
                End Function)
            ' Lock hints are only removed, and FOR UPDATE is added only to a statement that starts
            ' with SELECT. FOR UPDATE takes row locks, so the range locks of SQL Server's HOLDLOCK
            ' and the dirty reads of NOLOCK have no counterpart here.
            If forUpdate AndAlso Regex.IsMatch(text, "^\s*SELECT\b", RegexOptions.IgnoreCase) Then
                text = text.TrimEnd(" "c, ControlChars.Cr, ControlChars.Lf, ControlChars.Tab, ";"c) & " FOR UPDATE"
            End If

            text = ReplaceConvert(text, literals)
            ' LOCALTIMESTAMP(3) is the start time of the current transaction, so every call within
            ' one transaction repeats one value, unlike SQL Server's GETDATE().
            text = GetDateCall.Replace(text, "LOCALTIMESTAMP(3)")

            Return LiteralMark.Replace(text, Function(m As Match) literals(Integer.Parse(m.Groups(1).Value)))
        End Function

        ''' <summary>
        '''     '...' の文字列リテラルを目印に置き換えて退避する
        ''' </summary>
        Private Function HideLiterals(ByVal sql As String, ByVal literals As List(Of String)) As String
            Return Regex.Replace(sql, "'(?:[^']|'')*'",
                Function(m As Match)
                    literals.Add(m.Value)
                    Return ChrW(1) & (literals.Count - 1).ToString(CultureInfo.InvariantCulture) & ChrW(2)
                End Function)
        End Function

        ''' <summary>
        '''     CONVERT(型, 式[, スタイル]) を直す。スタイル 112（yyyymmdd）は to_char、
        '''     GETDATE() の 112 はその日の日付の型なしリテラル（文字列列とも数値列とも比べられる）
        ''' </summary>
        Private Function ReplaceConvert(ByVal text As String, ByVal literals As List(Of String)) As String
            Dim m As Match = ConvertCall.Match(text)
            While m.Success
                Dim args As New List(Of String)
                Dim depth As Integer = 0
                Dim start As Integer = m.Index + m.Length
                Dim pos As Integer = start
                Do
                    Dim c As Char = text(pos)
                    If c = "("c Then
                        depth += 1
                    ElseIf c = ")"c AndAlso depth > 0 Then
                        depth -= 1
                    ElseIf (c = ","c OrElse c = ")"c) AndAlso depth = 0 Then
                        args.Add(text.Substring(start, pos - start).Trim())
                        start = pos + 1
                        If c = ")"c Then Exit Do
                    End If
                    pos += 1
                Loop

                Dim typeName As String = args(0)
                Dim expression As String = ReplaceConvert(args(1), literals)
                Dim replacement As String
                If args.Count > 2 AndAlso args(2) = "112" Then
                    If GetDateCall.IsMatch(expression) AndAlso GetDateCall.Replace(expression, "").Trim() = "" Then
                        ' This date comes from the client clock when the SQL is translated, not
                        ' from the database server as with SQL Server's GETDATE().
                        literals.Add("'" & Date.Now.ToString("yyyyMMdd", CultureInfo.InvariantCulture) & "'")
                        replacement = ChrW(1) & (literals.Count - 1).ToString(CultureInfo.InvariantCulture) & ChrW(2)
                    Else
                        replacement = "to_char(" & expression & ", 'YYYYMMDD')"
                    End If
                Else
                    ' Any style other than 112 is dropped here, unlike SQL Server's CONVERT, where
                    ' the style changes the format.
                    replacement = "CAST(" & expression & " AS " & PostgreSqlType(typeName) & ")"
                End If

                text = text.Substring(0, m.Index) & replacement & text.Substring(pos + 1)
                m = ConvertCall.Match(text, m.Index + replacement.Length)
            End While
            Return text
        End Function

        Private Function PostgreSqlType(ByVal typeName As String) As String
            Dim t As String = Regex.Replace(typeName, "\s+", "").ToLowerInvariant()
            If t.StartsWith("nvarchar") Then Return t.Substring(1)
            If t.StartsWith("nchar") Then Return t.Substring(1)
            If t = "datetime" OrElse t = "smalldatetime" Then Return "timestamp"
            If t = "tinyint" Then Return "smallint"
            Return t
        End Function

    End Module

End Namespace
