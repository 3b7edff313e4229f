Namespace Utility

    ''' <summary>
    ''' 入力文字チェッククラス
    ''' </summary>
    Public Class Validator

        ''' <summary>
        ''' 半角英数字・半角記号・半角スペースだけでできているかどうか（空文字は True）
        ''' </summary>
        Public Shared Function IsDigitOrLetterOrSymbolOrHalfSpace(ByVal value As String) As Boolean
            ' Nothing is accepted, the same as an empty string.
            If value Is Nothing Then
                Return True
            End If
            For Each c As Char In value
                ' The allowed range is space through tilde. Tabs, line breaks, full-width and
                ' other non-ASCII characters all fail.
                If c < " "c OrElse c > "~"c Then
                    Return False
                End If
            Next
            Return True
        End Function

    End Class

End Namespace
