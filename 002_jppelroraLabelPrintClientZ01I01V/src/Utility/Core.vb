Imports System.Text

Namespace Utility

    ''' <summary>
    ''' 共通処理
    ''' </summary>
    ''' <remarks>モジュールなので、名前空間 Utility をインポートした呼出し元からは Core. なしでも呼べる。</remarks>
    Public Module Core

        ''' <summary>
        ''' 値が Nothing / DBNull の場合に置換値を返し、それ以外は文字列にして返す
        ''' </summary>
        Public Function ReplaceNullValueAsString(ByVal value As Object, ByVal replaceValue As String) As String
            If IsNullValue(value) Then
                Return replaceValue
            End If
            ' Non-string values are converted with ToString, which follows the current culture for
            ' numbers and dates.
            Return value.ToString()
        End Function

        ''' <summary>
        ''' 値が Nothing / DBNull / 空白の場合、または数値にできない場合に置換値を返し、それ以外は Integer にして返す
        ''' </summary>
        Public Function ReplaceNullValueAsInteger(ByVal value As Object, ByVal replaceValue As Integer) As Integer
            Dim number As Decimal
            If Not TryGetNumber(value, number) Then
                Return replaceValue
            End If
            ' CInt on a Decimal rounds halves to even, so "2.5" gives 2 and "3.5" gives 4. A
            ' number outside the Integer range raises OverflowException instead of returning
            ' replaceValue.
            Return CInt(number)
        End Function

        ''' <summary>
        ''' 値が Nothing / DBNull / 空白の場合、または数値にできない場合に置換値を返し、それ以外は Long にして返す
        ''' </summary>
        Public Function ReplaceNullValueAsLong(ByVal value As Object, ByVal replaceValue As Long) As Long
            Dim number As Decimal
            If Not TryGetNumber(value, number) Then
                Return replaceValue
            End If
            ' CLng also rounds halves to even, and a number outside the Long range raises
            ' OverflowException.
            Return CLng(number)
        End Function

        ''' <summary>
        ''' 文字列が Nothing、空文字、または空白のみかどうか
        ''' </summary>
        Public Function IsNullOrWhiteSpace(ByVal value As String) As Boolean
            Return String.IsNullOrWhiteSpace(value)
        End Function

        ''' <summary>
        ''' 文字列のバイト数（Shift_JIS：半角 1 バイト、全角 2 バイト）
        ''' </summary>
        Public Function LpcLengthB(ByVal value As String) As Integer
            If value Is Nothing Then
                Return 0
            End If
            ' Code page 932 counts "A" as 1 byte and "あ" as 2, so "Aあ" gives 3.
            Return Encoding.GetEncoding(932).GetByteCount(value)
        End Function

        ''' <summary>
        ''' 税込金額に含まれる消費税額（内税）を計算する
        ''' </summary>
        ''' <param name="amount">税込金額</param>
        ''' <param name="taxRate">税率（%。例：10）</param>
        ''' <param name="taxCalcKbn">消費税計算方式区分（"0"：切捨て、"1"：四捨五入、"2"：切上げ）</param>
        ''' <returns>内消費税額（円未満は計算方式区分で丸める）</returns>
        Public Function In_Tax_Calc(ByVal amount As Decimal, ByVal taxRate As Decimal, ByVal taxCalcKbn As String) As Decimal
            ' For example, 1100 at 10 gives exactly 100. 1000 at 10 gives 90.909…, which becomes
            ' 90 when truncated and 91 when rounded or rounded up.
            Dim tax As Decimal = amount * taxRate / (100D + taxRate)
            Select Case taxCalcKbn
                Case "1"
                    ' AwayFromZero sends .5 up, so 90.5 gives 91.
                    Return Math.Round(tax, MidpointRounding.AwayFromZero)
                Case "2"
                    Return Math.Ceiling(tax)
                Case Else
                    ' Any other code, including Nothing, truncates. Math.Floor rounds a negative
                    ' tax down, so -90.9 becomes -91.
                    Return Math.Floor(tax)
            End Select
        End Function

        Private Function IsNullValue(ByVal value As Object) As Boolean
            Return value Is Nothing OrElse TypeOf value Is DBNull
        End Function

        ''' <summary>
        ''' 値を数値にする。Nothing / DBNull / 空白 / 数値でない文字列は False
        ''' </summary>
        Private Function TryGetNumber(ByVal value As Object, ByRef number As Decimal) As Boolean
            If IsNullValue(value) Then
                Return False
            End If
            ' Parsing uses the invariant culture with NumberStyles.Number. "1,234.5" and "-10"
            ' parse; "¥100" and "1e3" fail.
            Return Decimal.TryParse(value.ToString().Trim(), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, number)
        End Function

    End Module

End Namespace
