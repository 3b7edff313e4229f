Imports System.Globalization
Imports System.Runtime.CompilerServices

Namespace Utility
    ''' <summary>
    '''     DataRow の値の取り出し
    ''' </summary>
    Public Module SqlHelperExtension

        ''' <summary>
        '''     列の値を T にして返す。DBNull は T の既定値（String なら Nothing）
        ''' </summary>
        <Extension()>
        Public Function GetValue(Of T)(ByVal row As DataRow, ByVal columnName As String) As T
            Dim value As Object = row(columnName)
            If IsDBNull(value) Then Return Nothing
            Return DirectCast(Convert.ChangeType(value, GetType(T), CultureInfo.InvariantCulture), T)
        End Function

    End Module
End Namespace
