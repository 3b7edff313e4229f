Imports System.Globalization

Namespace Controls

    ''' <summary>
    ''' 日付入力用テキストボックス
    ''' </summary>
    ''' <remarks>
    ''' 数字と "/" だけを受け付ける。フォーカスを失うとき、数字だけの入力（例 "20240131"）が
    ''' 正しい日付なら DateFormat の形（例 "2024/01/31"）で表示し直す。Value に Date を入れても同じ形になる。
    ''' </remarks>
    Public Class EditDate
        Inherits EditBase

        ''' <summary>
        ''' Defaults to year-month-day with a four-digit year.
        ''' </summary>
        Private m_DateFormat As NH_DateTimeFormat = NH_DateTimeFormat.YYYYMMDD

        Public Property DateFormat() As NH_DateTimeFormat
            Get
                Return m_DateFormat
            End Get
            Set(ByVal value As NH_DateTimeFormat)
                m_DateFormat = value
            End Set
        End Property

        ''' <summary>値（表示されている文字列）。Date を入れると DateFormat の形にする</summary>
        Public Overrides Property Value() As Object
            Get
                Return Me.Text
            End Get
            Set(ByVal value As Object)
                If TypeOf value Is Date Then
                    ' InvariantCulture keeps "/" a literal slash rather than the culture's date
                    ' separator, so a date shows as yyyy/MM/dd, or yy/MM/dd with YYMMDD.
                    Me.Text = DirectCast(value, Date).ToString(DisplayPattern(), CultureInfo.InvariantCulture)
                Else
                    ' Any other value goes through FormatText, so a digit string of a valid date
                    ' is shown with slashes and anything else is kept as given.
                    Me.Text = FormatText(ToText(value))
                End If
            End Set
        End Property

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            ' Control characters such as Backspace pass through; text pasted into the box is not
            ' filtered here.
            If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) AndAlso e.KeyChar <> "/"c Then
                e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            ' Text is only reassigned when it changes, so leaving an already formatted box raises
            ' no TextChanged.
            Dim formatted As String = FormatText(Me.Text)
            If formatted <> Me.Text Then Me.Text = formatted
            MyBase.OnLeave(e)
        End Sub

        ''' <summary>表示の形（"yyyy/MM/dd" など）</summary>
        Private Function DisplayPattern() As String
            Select Case m_DateFormat
                Case NH_DateTimeFormat.YYMMDD : Return "yy/MM/dd"
                Case NH_DateTimeFormat.YYYYMM : Return "yyyy/MM"
                Case NH_DateTimeFormat.YYMM : Return "yy/MM"
                Case Else : Return "yyyy/MM/dd"
            End Select
        End Function

        ''' <summary>数字だけの正しい日付なら表示の形にする。それ以外はそのまま</summary>
        Private Function FormatText(ByVal text As String) As String
            Dim pattern As String = DisplayPattern()
            Dim digits As String = text.Trim()
            Dim d As Date
            ' The length must equal the pattern without slashes, for example 8 for yyyyMMdd or 6
            ' for yyyyMM; text that already has slashes, or names an impossible day such as month
            ' 13, is returned unchanged.
            If digits.Length = pattern.Replace("/", String.Empty).Length AndAlso _
               Date.TryParseExact(digits, pattern.Replace("/", String.Empty), CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then
                Return d.ToString(pattern, CultureInfo.InvariantCulture)
            End If
            Return text
        End Function

    End Class

End Namespace
