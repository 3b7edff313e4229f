Imports System.Globalization
Imports Byd.Connection

Namespace Utility
    ''' <summary>
    '''     SQL 文の組み立て用（SQL Server の構文で書く）
    ''' </summary>
    Public Class SqlHelper

        Private Sub New()
        End Sub

        ''' <summary>
        '''     文字列リテラル（'...'、' は '' に）にする。Nothing・DBNull は NULL
        ''' </summary>
        ''' <param name="argValue">値</param>
        ''' <param name="argUnicode">True のとき N'...'（Unicode 文字列）</param>
        ''' <param name="argBlankAsNull">True のとき空・空白だけの値も NULL</param>
        Public Shared Function GetSqlCharForString(ByVal argValue As Object, Optional ByVal argUnicode As Boolean = False, Optional ByVal argBlankAsNull As Boolean = False) As String
            If argValue Is Nothing OrElse IsDBNull(argValue) Then Return "NULL"
            Dim text As String = argValue.ToString()
            If argBlankAsNull AndAlso text.Trim() = String.Empty Then Return "NULL"
            Return If(argUnicode, "N", "") & "'" & text.Replace("'", "''") & "'"
        End Function

        ''' <summary>
        '''     数値を SQL の値にする。Nothing・DBNull・空は NULL、数値として読めない値は FormatException
        ''' </summary>
        ''' <remarks>
        '''     数値は引用符で囲む（SQL Server でも PostgreSQL でも比べる列の型に合わせて読まれる）
        ''' </remarks>
        Public Shared Function GetSqlCharForNumber(ByVal argValue As Object) As String
            If argValue Is Nothing OrElse IsDBNull(argValue) OrElse argValue.ToString().Trim() = String.Empty Then Return "NULL"
            Dim number As Decimal = Decimal.Parse(argValue.ToString().Trim(), NumberStyles.Number, CultureInfo.InvariantCulture)
            Return "'" & number.ToString(CultureInfo.InvariantCulture) & "'"
        End Function

        ''' <summary>
        '''     LIKE などに埋め込む文字列の ' を '' にする
        ''' </summary>
        Public Shared Function ConvertSingleQuot(ByVal argValue As String) As String
            If argValue Is Nothing Then Return String.Empty
            Return argValue.Replace("'", "''")
        End Function

        ''' <summary>
        '''     値の後ろに付ける「 BETWEEN 開始列 AND 終了列 」
        ''' </summary>
        Public Shared Function ConvertSqlBetween(ByVal argStartColumn As String, ByVal argEndColumn As String) As String
            Return " BETWEEN " & argStartColumn & " AND " & argEndColumn & " "
        End Function

        ''' <summary>
        '''     NULL のとき既定値にする式
        ''' </summary>
        Public Shared Function NvlFunction(ByVal argColumn As String, ByVal argDefault As String) As String
            Return "ISNULL(" & argColumn & ", " & argDefault & ")"
        End Function

        ''' <summary>
        '''     データベースの現在日時の式
        ''' </summary>
        Public Shared Function ConvertSqlDate() As String
            Return " GETDATE() "
        End Function

        ''' <summary>
        '''     データベースの今日の日付（yyyymmdd）の式。数値の列と比べると数値として比べられる
        ''' </summary>
        Public Shared Function ConvertSqlDataToLng() As String
            Return " CONVERT(varchar(8), GETDATE(), 112) "
        End Function

        ''' <summary>
        '''     データベースの現在日時
        ''' </summary>
        Public Shared Function GetNowDate() As Date
            Using query As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery("SELECT GETDATE()")
                Return CDate(query.ExecuteScalar())
            End Using
        End Function

    End Class
End Namespace
