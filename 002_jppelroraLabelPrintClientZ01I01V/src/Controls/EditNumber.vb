Imports System.Globalization

Namespace Controls

    ''' <summary>
    ''' 数値入力用テキストボックス
    ''' </summary>
    ''' <remarks>
    ''' 数字（AllowMinus なら先頭の "-"、DecPlaces が 1 以上なら "."）だけを受け付け、
    ''' DecMinValue～DecMaxValue を外れる入力や小数の桁の多すぎる入力は受け付けない。
    ''' フォーカスを失うと Format（例 "#,##0"）で表示し直す。Value は桁区切りを除いた数字。
    ''' </remarks>
    Public Class EditNumber
        Inherits EditBase

        Private m_AllowMinus As Boolean
        ''' <summary>
        ''' Defaults to the full Decimal range, so no range limit applies until DecMaxValue and
        ''' DecMinValue are set.
        ''' </summary>
        Private m_DecMaxValue As Decimal = Decimal.MaxValue
        Private m_DecMinValue As Decimal = Decimal.MinValue
        ''' <summary>
        ''' 0 by default, which makes OnKeyPress reject "." so only whole numbers can be typed.
        ''' </summary>
        Private m_DecPlaces As Integer
        Private m_Sign As Boolean

        Public Property AllowMinus() As Boolean
            Get
                Return m_AllowMinus
            End Get
            Set(ByVal value As Boolean)
                m_AllowMinus = value
            End Set
        End Property

        Public Property DecMaxValue() As Decimal
            Get
                Return m_DecMaxValue
            End Get
            Set(ByVal value As Decimal)
                m_DecMaxValue = value
            End Set
        End Property

        Public Property DecMinValue() As Decimal
            Get
                Return m_DecMinValue
            End Get
            Set(ByVal value As Decimal)
                m_DecMinValue = value
            End Set
        End Property

        ''' <summary>小数の桁数</summary>
        Public Property DecPlaces() As Integer
            Get
                Return m_DecPlaces
            End Get
            Set(ByVal value As Integer)
                m_DecPlaces = value
            End Set
        End Property

        ''' <summary>正の数に "+" を付けて表示するか</summary>
        Public Property Sign() As Boolean
            Get
                Return m_Sign
            End Get
            Set(ByVal value As Boolean)
                m_Sign = value
            End Set
        End Property

        ''' <summary>値（桁区切りを除いた数字）</summary>
        Public Overrides Property Value() As Object
            Get
                ' Removes the separators and the "+" added by FormatText: "+1,234" gives "1234";
                ' text that is not a number comes back as typed.
                Return Me.Text.Replace(",", String.Empty).Replace("+", String.Empty)
            End Get
            Set(ByVal value As Object)
                Me.Text = FormatText(ToText(value))
            End Set
        End Property

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If Not Char.IsControl(e.KeyChar) Then
                Dim ok As Boolean
                If Char.IsDigit(e.KeyChar) Then
                    ok = True
                ElseIf e.KeyChar = "-"c Then
                    ok = m_AllowMinus
                ElseIf e.KeyChar = "."c Then
                    ok = m_DecPlaces > 0
                End If
                ' Builds the text as it would be after the key: the selection is removed and the
                ' character inserted at the caret. With "12", the caret at the end and DecMaxValue
                ' 99, typing "3" gives "123", which is out of range and rejected; keys other than
                ' digits, "-" and "." leave ok False.
                If ok Then ok = IsInRange(Me.Text.Remove(Me.SelectionStart, Me.SelectionLength).Insert(Me.SelectionStart, e.KeyChar))
                If Not ok Then e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            Dim formatted As String = FormatText(Me.Text)
            ' Reassigns only on change, avoiding a needless TextChanged when leaving.
            If formatted <> Me.Text Then Me.Text = formatted
            MyBase.OnLeave(e)
        End Sub

        ''' <summary>入力途中の文字列が範囲と小数の桁数に収まるか</summary>
        Private Function IsInRange(ByVal text As String) As Boolean
            Dim raw As String = text.Replace(",", String.Empty)
            ' A lone "-" or an empty text counts as in range so the user can start a negative
            ' number or clear the box.
            If raw = "-" OrElse raw = String.Empty Then Return True
            Dim number As Decimal
            If Not Decimal.TryParse(raw, NumberStyles.Number, CultureInfo.InvariantCulture, number) Then Return False
            Dim dot As Integer = raw.IndexOf("."c)
            ' Counts digits after the point: "1.234" has 3 and is rejected when DecPlaces is 2.
            If dot >= 0 AndAlso raw.Length - dot - 1 > m_DecPlaces Then Return False
            ' Both bounds are inclusive.
            Return number <= m_DecMaxValue AndAlso number >= m_DecMinValue
        End Function

        ''' <summary>数値なら Format（と Sign）で整える。数値でなければそのまま</summary>
        Private Function FormatText(ByVal text As String) As String
            ' Commas and "+" are stripped first so already formatted text such as "+1,234" is
            ' parsed again cleanly.
            Dim raw As String = text.Replace(",", String.Empty).Replace("+", String.Empty).Trim()
            Dim number As Decimal
            If raw = String.Empty OrElse Not Decimal.TryParse(raw, NumberStyles.Number, CultureInfo.InvariantCulture, number) Then Return text
            Dim result As String = raw
            ' Without a Format the stripped text is kept; with "#,##0", 1234 becomes "1,234" using
            ' InvariantCulture separators.
            If Not String.IsNullOrEmpty(Me.Format) Then result = number.ToString(Me.Format, CultureInfo.InvariantCulture)
            ' Only positive numbers get "+"; zero and negative values are shown without it.
            If m_Sign AndAlso number > 0 Then result = "+" & result
            Return result
        End Function

    End Class

End Namespace
