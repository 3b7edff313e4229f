' Stand-in for the outside address engine SHRJIS_DLL (SUB_SHRJIS.SUB_SHRJIS_SHR), which the library calls
' through SearchJisBridge. The engine itself can't be had; this replacement does the same lookups for real
' on the small postal data file it ships, SHRJIS_POSTAL.csv (UTF-8; zip, jis, pref, city, town, aza), read
' from the data folder the caller passes.
' The JIS code is 11 digits: the 5-digit local government code, then a 3-digit town number and a 3-digit
' chome number ("000" when there is none); the town numbers are this data file's own.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Namespace SHRJIS_DLL

    Public Class SUB_SHRJIS

        ''' <summary>Name of the postal data file in the data folder.</summary>
        Public Const DATA_FILE As String = "SHRJIS_POSTAL.csv"

        ''' <summary>One row of the postal data file.</summary>
        Private Class PostalEntry
            Public Zip As String
            Public Jis As String
            ''' <summary>Prefecture + city + town, normalized for comparison.</summary>
            Public Town As String
            ''' <summary>Town + aza / chome, normalized for comparison.</summary>
            Public TownAndAza As String
            ''' <summary>Town without the prefecture, normalized for comparison.</summary>
            Public TownNoPref As String
            Public TownAndAzaNoPref As String
        End Class

        ''' <summary>Loaded libraries ("ZIP", "JIS"), each holding the postal data it was initialized with.</summary>
        Private Shared ReadOnly m_Libraries As New Dictionary(Of String, List(Of PostalEntry))

        Private Shared ReadOnly m_Lock As New Object

        ''' <summary>
        ''' Single entry of the engine.
        ''' </summary>
        ''' <param name="LIB">Folder of the engine (not used: this stand-in is a managed assembly).</param>
        ''' <param name="FUN">Library: "ZIP" (address to zip) or "JIS" (address to JIS code).</param>
        ''' <param name="MODE_">"INIT" loads the library's data, "SHR" looks up, "FIN" releases the library, "END" ends the engine (releases every library).</param>
        ''' <param name="DATA_DIR">Folder holding SHRJIS_POSTAL.csv (a trailing separator, "\" or "/", is allowed).</param>
        ''' <param name="FUKA">Additional-information flag (not used).</param>
        ''' <param name="TEL">Phone number (not used: this stand-in looks up by address only).</param>
        ''' <param name="JUSHO1">Address 1.</param>
        ''' <param name="JUSHO2">Address 2.</param>
        ''' <param name="JUSHO3">Address 3.</param>
        ''' <param name="OPT">Option (not used).</param>
        ''' <param name="ZIP">SHR: the zip found.</param>
        ''' <param name="JIS">SHR: the 11-digit JIS code found.</param>
        ''' <param name="OPT_PNT">Not used.</param>
        ''' <returns>0: done / found; 1: SHR found nothing (ZIP and JIS are set to ""); -1: error (no data file, library not initialized, unknown FUN or MODE_).</returns>
        Public Shared Function SUB_SHRJIS_SHR(ByVal [LIB] As String, ByVal FUN As String, ByVal MODE_ As String, ByVal DATA_DIR As String, ByVal FUKA As String,
                                              ByVal TEL As String, ByVal JUSHO1 As String, ByVal JUSHO2 As String, ByVal JUSHO3 As String, ByVal OPT As String,
                                              ByRef ZIP As String, ByRef JIS As String, ByRef OPT_PNT As String) As Long
            If FUN <> "ZIP" AndAlso FUN <> "JIS" Then
                Return -1
            End If

            SyncLock m_Lock
                Select Case MODE_
                    Case "INIT"
                        Dim entries As List(Of PostalEntry) = Load(DATA_DIR)
                        If entries Is Nothing Then
                            Return -1
                        End If
                        m_Libraries(FUN) = entries
                        Return 0

                    Case "FIN"
                        m_Libraries.Remove(FUN)
                        Return 0

                    Case "END"
                        m_Libraries.Clear()
                        Return 0

                    Case "SHR"
                        If Not m_Libraries.ContainsKey(FUN) Then
                            Return -1
                        End If
                        Dim entry As PostalEntry = Search(m_Libraries(FUN), JUSHO1 & JUSHO2 & JUSHO3)
                        If entry Is Nothing Then
                            ZIP = String.Empty
                            JIS = String.Empty
                            Return 1
                        End If
                        ZIP = entry.Zip
                        JIS = entry.Jis
                        Return 0

                    Case Else
                        Return -1
                End Select
            End SyncLock
        End Function

        ''' <summary>
        ''' The entry of the address: the longest match of prefecture + city + town [+ aza] (the prefecture
        ''' may be left out of the address); Nothing for an empty or unknown address.
        ''' </summary>
        Private Shared Function Search(ByVal entries As List(Of PostalEntry), ByVal address As String) As PostalEntry
            Dim key As String = Normalize(address)
            If key = String.Empty Then
                Return Nothing
            End If

            Dim found As PostalEntry = Nothing
            Dim foundScore As Integer = 0
            For Each e As PostalEntry In entries
                ' A match down to aza / chome wins over a match down to the town; within one town an
                ' entry without aza / chome wins.
                Dim score As Integer = 0
                For Each candidate As String() In {New String() {e.TownAndAza, e.Town}, New String() {e.TownAndAzaNoPref, e.TownNoPref}}
                    If key.StartsWith(candidate(0)) Then
                        score = Math.Max(score, candidate(0).Length * 2 + 1)
                    ElseIf key.StartsWith(candidate(1)) Then
                        score = Math.Max(score, candidate(1).Length * 2)
                    End If
                Next
                If score > foundScore Then
                    found = e
                    foundScore = score
                End If
            Next
            Return found
        End Function

        ''' <summary>
        ''' Reads the postal data file; Nothing when it is missing.
        ''' </summary>
        Private Shared Function Load(ByVal dataDir As String) As List(Of PostalEntry)
            Dim folder As String = If(dataDir, String.Empty).Replace("\"c, Path.DirectorySeparatorChar).Replace("/"c, Path.DirectorySeparatorChar)
            Dim file As String = Path.Combine(folder.TrimEnd(Path.DirectorySeparatorChar), DATA_FILE)
            If Not IO.File.Exists(file) Then
                Return Nothing
            End If

            Dim entries As New List(Of PostalEntry)
            Dim lines As String() = IO.File.ReadAllLines(file, Encoding.UTF8)
            For i As Integer = 1 To lines.Length - 1
                Dim f As String() = lines(i).Split(","c)
                If f.Length < 6 Then
                    Continue For
                End If
                Dim e As New PostalEntry
                e.Zip = f(0).Trim()
                e.Jis = f(1).Trim()
                e.TownNoPref = Normalize(f(3) & f(4))
                e.TownAndAzaNoPref = Normalize(f(3) & f(4) & f(5))
                e.Town = Normalize(f(2)) & e.TownNoPref
                e.TownAndAza = Normalize(f(2)) & e.TownAndAzaNoPref
                entries.Add(e)
            Next
            Return entries
        End Function

        ''' <summary>Full-width letters and digits to half-width, blanks removed.</summary>
        Private Shared Function Normalize(ByVal value As String) As String
            Return Regex.Replace(value.Normalize(NormalizationForm.FormKC), "\s", String.Empty)
        End Function

    End Class

End Namespace
