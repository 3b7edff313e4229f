Imports System.IO
Imports jp.pelrora.LabelPrintClient.Z01I01V01

''' <summary>
''' The library's jobs for callers beyond this program (issue 14).
''' </summary>
Public Class LibraryJobTests

    <Fact>
    Public Sub ZipUtility_ZipsAndUnzipsTextWithPassword()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "lpc-zip-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Try
            Dim zipPath As String = Path.Combine(dir, "text.zip")
            ZipUtility.ZipFile("ゆうパック 123", zipPath, "text.txt", 9, "secret")

            Dim stream As MemoryStream = ZipUtility.UnZip(zipPath, "secret")
            Dim bytes As Byte() = stream.ToArray()

            ' The entry starts with the UTF-16LE byte order mark written by ZipFile.
            Assert.Equal(&HFF, CInt(bytes(0)))
            Assert.Equal(&HFE, CInt(bytes(1)))
            Assert.Equal("ゆうパック 123", System.Text.Encoding.Unicode.GetString(bytes, 2, bytes.Length - 2))
        Finally
            Directory.Delete(dir, True)
        End Try
    End Sub

End Class
