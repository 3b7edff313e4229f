' Wraps SharpZipLib for compressing and extracting. FastCreateZip and FastExtractZip hand whole
' folders to FastZip, and their short overloads pass an empty filter and no password. ZipFile
' writes one string as a single UTF-16 text entry in a new archive. UnZip reads the first entry of
' an archive into memory.
Option Strict On
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip
Imports System
Imports System.IO
Imports System.Text

''' <summary>
''' ZIP解凍圧縮クラス
''' </summary>
Public Class ZipUtility


    Public Shared Sub FastCreateZip(ByVal zipPath As String, ByVal folderPath As String, ByVal fileFilter As String, ByVal password As String)
        Dim zip As New FastZip()
        ' VB compares a string with Nothing as if Nothing were an empty string, so both Nothing
        ' and "" leave the archive without a password.
        If password <> Nothing Then
            zip.Password = password
        End If
        ' Passing True makes the walk recurse into the subfolders of folderPath.
        zip.CreateZip(zipPath, folderPath, True, fileFilter)

    End Sub

    Public Shared Sub FastCreateZip(ByVal zipPath As String, ByVal folderPath As String)
        FastCreateZip(zipPath, folderPath, "", Nothing)
    End Sub

    Public Shared Sub ZipFile(ByVal stringToZip As String, ByVal ZipedFile As String, ByVal ZipEntryName As String, ByVal CompressionLevel As Integer, ByVal password As String)
        ' File.Create overwrites any existing file at ZipedFile.
        Dim fs As FileStream = File.Create(ZipedFile)
        Dim ZFS As New ZipOutputStream(fs)

        Try
            Dim ZipEntry As New ZipEntry(ZipEntryName)
            ZFS.Password = password
            ZFS.PutNextEntry(ZipEntry)
            ZFS.SetLevel(CompressionLevel)

            Dim bData As Byte()
            ' Encoding.Unicode is little-endian UTF-16, and FF FE is its byte order mark. For
            ' example, "AB" becomes 41 00 42 00, so with the mark written first the entry holds
            ' six bytes.
            bData = Encoding.Unicode.GetBytes(stringToZip)

            '指定された書き込み先にByte型配列を書き込む
            Dim bMark As Byte() = New Byte(1) {&HFF, &HFE}
            ZFS.Write(bMark, 0, 2)
            ZFS.Write(bData, 0, bData.Length)


        Catch ex As Exception
            Throw ex
        Finally
            'ZFSをCloseすると、自動的にFSもCloseされる
            ZFS.Finish()
            ZFS.Close()
        End Try
    End Sub

    '解凍系

    ''' <summary>
    ''' 複数のフォルダやファイルをフォルダに解凍する
    ''' </summary>
    Public Shared Sub FastExtractZip(ByVal zipPath As String, ByVal folderPath As String, ByVal fileFilter As String, ByVal password As String)
        Dim unZip As New FastZip()
        If password <> Nothing Then
            unZip.Password = password
        End If
        unZip.ExtractZip(zipPath, folderPath, fileFilter)
    End Sub

    ''' <summary>
    ''' 複数のフォルダやファイルをフォルダに解凍する
    ''' </summary>
    Public Shared Sub FastExtractZip(ByVal zipPath As String, ByVal folderPath As String)
        FastExtractZip(zipPath, folderPath, "", Nothing)
    End Sub
    ''' <summary>
    ''' ファイルを解凍する
    ''' </summary>
    ''' <param name="zipedFile">解凍するファイル名</param>
    ''' <param name="password">解凍パスワード</param>
    Public Shared Function UnZip(ByVal zipedFile As String, ByVal password As String) As MemoryStream
        Dim s As ZipInputStream = New ZipInputStream(File.OpenRead(zipedFile))
        Dim unziped As New MemoryStream()

        Try

            s.Password = password
            ' Only the first entry is read and later ones are ignored. An archive with no entries
            ' returns the empty stream created above.
            Dim theEntry As ZipEntry = s.GetNextEntry()
            If theEntry IsNot Nothing Then
                ' The buffer is sized from the stream's Length converted to Integer, so a Length
                ' of 10 gives indices 0 to 9. A single Read call then fills it.
                Dim data As Byte() = New [Byte](CInt(s.Length) - 1) {}
                s.Read(data, 0, CInt(s.Length))
                ' The new stream wraps the buffer at position 0, so the caller can read it from
                ' the start.
                unziped = New MemoryStream(data)
            End If
        Catch e As System.Exception
            Throw e
        Finally
            s.Close()
        End Try
        Return unziped
    End Function

End Class
