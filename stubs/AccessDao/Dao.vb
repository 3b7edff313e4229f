' Stand-in for Microsoft.Office.Interop.Access.Dao (the Access database engine, a host program that can't
' be had here), with the members SystemContext.CompactDB calls. There is no Access engine to compact a
' database with, so CompactDatabase copies the source file to the destination as it is.
Imports System.IO

Namespace Microsoft.Office.Interop.Access.Dao

    ''' <summary>Database file format versions.</summary>
    Public Enum DatabaseTypeEnum
        dbVersion120 = 128
    End Enum

    ''' <summary>The database engine.</summary>
    Public Interface _DBEngine
        Sub CompactDatabase(ByVal SrcName As String, ByVal DstName As String, Optional ByVal DstLocale As Object = Nothing,
                            Optional ByVal Options As Object = Nothing, Optional ByVal SrcLocale As Object = Nothing)
    End Interface

    Public Class DBEngineClass
        Implements _DBEngine

        ''' <summary>
        ''' Writes DstName from SrcName (a plain copy; locale, version and password are not used).
        ''' DstName must not exist yet, as with the engine.
        ''' </summary>
        Public Sub CompactDatabase(ByVal SrcName As String, ByVal DstName As String, Optional ByVal DstLocale As Object = Nothing,
                                   Optional ByVal Options As Object = Nothing, Optional ByVal SrcLocale As Object = Nothing) Implements _DBEngine.CompactDatabase
            File.Copy(SrcName, DstName, False)
        End Sub

    End Class

End Namespace
