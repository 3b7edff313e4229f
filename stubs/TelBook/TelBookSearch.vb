' Stand-in for the outside phone-book product that TelCodeUtility.TELCDCALL looks phone numbers up in
' (phone number to zip, name and address). The product can't be had; this replacement does the lookup for
' real on the small data file it ships, TELBOOK.csv (UTF-8; tel, eda, zip, name, adr1, adr2), read from the
' data folder the caller passes. Its numbers are made up (no real subscriber's number).
Imports System.IO
Imports System.Text

Namespace TelBook

    Public Class TelBookSearch

        ''' <summary>Name of the phone-book data file in the data folder.</summary>
        Public Const DATA_FILE As String = "TELBOOK.csv"

        ''' <summary>
        ''' Looks a phone number up.
        ''' </summary>
        ''' <param name="dataDir">Folder holding TELBOOK.csv (a trailing separator, "\" or "/", is allowed).</param>
        ''' <param name="telNo">Phone number, digits only.</param>
        ''' <param name="eda">Branch number among the entries of one phone number ("" is "0").</param>
        ''' <returns>0: found; 1: not found (the outputs are set to ""); -1: no data file.</returns>
        Public Shared Function Search(ByVal dataDir As String, ByVal telNo As String, ByVal eda As String,
                                      ByRef zip As String, ByRef name As String, ByRef adr1 As String, ByRef adr2 As String) As Integer
            zip = String.Empty
            name = String.Empty
            adr1 = String.Empty
            adr2 = String.Empty

            Dim folder As String = If(dataDir, String.Empty).Replace("\"c, Path.DirectorySeparatorChar).Replace("/"c, Path.DirectorySeparatorChar)
            Dim dataFile As String = Path.Combine(folder.TrimEnd(Path.DirectorySeparatorChar), DATA_FILE)
            If Not File.Exists(dataFile) Then
                Return -1
            End If

            Dim key As String = If(telNo, String.Empty).Trim()
            Dim branch As String = If(String.IsNullOrEmpty(If(eda, String.Empty).Trim()), "0", eda.Trim())
            Dim lines As String() = File.ReadAllLines(dataFile, Encoding.UTF8)
            For i As Integer = 1 To lines.Length - 1
                Dim f As String() = lines(i).Split(","c)
                If f.Length >= 6 AndAlso key <> String.Empty AndAlso f(0).Trim() = key AndAlso f(1).Trim() = branch Then
                    zip = f(2).Trim()
                    name = f(3).Trim()
                    adr1 = f(4).Trim()
                    adr2 = f(5).Trim()
                    Return 0
                End If
            Next
            Return 1
        End Function

    End Class

End Namespace
