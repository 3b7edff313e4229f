' Byd.Connection の代替（スタンドイン）: データベースの値・画面の値を型に直す DBHelper。
Imports System.Globalization

Namespace Byd.Connection

    ''' <summary>
    '''     値の変換。Nothing・DBNull・空文字は文字列なら ""、数値なら 0 として扱う
    ''' </summary>
    Public Class DBHelper

        Private Sub New()
        End Sub

        Public Shared Function GetString(ByVal value As Object) As String
            If IsBlank(value) Then Return String.Empty
            Return value.ToString()
        End Function

        Public Shared Function GetInt(ByVal value As Object) As Integer
            Return CInt(ToNumber(value))
        End Function

        Public Shared Function GetLong(ByVal value As Object) As Long
            Return CLng(ToNumber(value))
        End Function

        Public Shared Function GetDecimal(ByVal value As Object) As Decimal
            Return ToNumber(value)
        End Function

        ''' <summary>
        '''     日付に直す（文字列は "yyyy/MM/dd" など）。空なら Date.MinValue
        ''' </summary>
        Public Shared Function GetDateTime(ByVal value As Object) As Date
            If TypeOf value Is Date Then Return DirectCast(value, Date)
            If IsBlank(value) OrElse value.ToString().Trim() = String.Empty Then Return Date.MinValue
            Return Date.Parse(value.ToString().Trim(), CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        '''     数値に直す。空や数値として読めない文字列は 0
        ''' </summary>
        Private Shared Function ToNumber(ByVal value As Object) As Decimal
            If IsBlank(value) Then Return 0D
            If TypeOf value Is String Then
                Dim result As Decimal
                If Decimal.TryParse(DirectCast(value, String).Trim(), NumberStyles.Number, CultureInfo.InvariantCulture, result) Then Return result
                Return 0D
            End If
            Return Convert.ToDecimal(value, CultureInfo.InvariantCulture)
        End Function

        Private Shared Function IsBlank(ByVal value As Object) As Boolean
            Return value Is Nothing OrElse IsDBNull(value)
        End Function

    End Class

End Namespace
