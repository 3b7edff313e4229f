' Stand-in for WMI (namespace System.Management), with the members SystemContext calls (GetPCCode,
' GetOSVersion, GetRAM, Detect3264). Mono's own System.Management throws NotImplementedException, so the
' library references this assembly (WmiStandIn) instead. It answers from this machine:
'   Win32_LogicalDisk="<path>"  VolumeSerialNumber: file system id (statvfs f_fsid) of the file system
'                               holding <path>, as 8 hexadecimal digits
'   Win32_OperatingSystem       Caption: PRETTY_NAME of /etc/os-release; ServicePackMajorVersion: 0;
'                               TotalVisibleMemorySize: MemTotal of /proc/meminfo (KB)
'   Win32_Processor             AddressWidth: address width of this process (IntPtr.Size * 8)
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Namespace System.Management

    ''' <summary>A WQL "select * from &lt;class&gt;" query.</summary>
    Public Class SelectQuery
        Public Sub New(ByVal className As String)
            Me.ClassName = className
        End Sub

        Public Property ClassName As String
    End Class

    ''' <summary>Value of one property.</summary>
    Public Class PropertyData
        Friend Sub New(ByVal value As Object)
            Me.Value = value
        End Sub

        Public ReadOnly Property Value As Object
    End Class

    ''' <summary>The properties of a management object.</summary>
    Public Class PropertyDataCollection
        Private ReadOnly m_Values As Dictionary(Of String, Object)

        Friend Sub New(ByVal values As Dictionary(Of String, Object))
            m_Values = values
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As PropertyData
            Get
                If Not m_Values.ContainsKey(propertyName) Then
                    Throw New KeyNotFoundException("Not found: " & propertyName)
                End If
                Return New PropertyData(m_Values(propertyName))
            End Get
        End Property
    End Class

    ''' <summary>One instance of a WMI class.</summary>
    Public Class ManagementObject

        Private ReadOnly m_Values As Dictionary(Of String, Object)

        ''' <summary>
        ''' The instance named by a path, e.g. Win32_LogicalDisk="C:" (here the key is a folder path).
        ''' </summary>
        Public Sub New(ByVal path As String)
            Dim m As Match = Regex.Match(path, "^\s*(\w+)\s*=\s*""(.*)""\s*$")
            If Not m.Success OrElse m.Groups(1).Value <> "Win32_LogicalDisk" Then
                Throw New NotSupportedException("Not supported: " & path)
            End If
            m_Values = LogicalDisk(m.Groups(2).Value)
        End Sub

        Friend Sub New(ByVal values As Dictionary(Of String, Object))
            m_Values = values
        End Sub

        Public ReadOnly Property Properties As PropertyDataCollection
            Get
                Return New PropertyDataCollection(m_Values)
            End Get
        End Property

        Public Function GetPropertyValue(ByVal propertyName As String) As Object
            Return Properties(propertyName).Value
        End Function

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                Return GetPropertyValue(propertyName)
            End Get
        End Property

        <DllImport("libc", EntryPoint:="statvfs", SetLastError:=True)>
        Private Shared Function statvfs(ByVal path As String, ByVal buf As IntPtr) As Integer
        End Function

        Private Shared Function LogicalDisk(ByVal drivePath As String) As Dictionary(Of String, Object)
            If Not Directory.Exists(drivePath) AndAlso Not File.Exists(drivePath) Then
                Throw New DirectoryNotFoundException("Not found: " & drivePath)
            End If
            ' struct statvfs: f_bsize, f_frsize, f_blocks, f_bfree, f_bavail, f_files, f_ffree, f_favail,
            ' then f_fsid; each field is a C long wide.
            Dim buf As IntPtr = Marshal.AllocHGlobal(256)
            Try
                If statvfs(drivePath, buf) <> 0 Then
                    Throw New IOException("statvfs failed (errno " & Marshal.GetLastWin32Error() & "): " & drivePath)
                End If
                Dim fsid As Long = If(IntPtr.Size = 8, Marshal.ReadInt64(buf, 8 * 8), Marshal.ReadInt32(buf, 8 * 4))
                Dim values As New Dictionary(Of String, Object)
                values("DeviceID") = drivePath
                values("VolumeSerialNumber") = (fsid And &HFFFFFFFFL).ToString("X8")
                Return values
            Finally
                Marshal.FreeHGlobal(buf)
            End Try
        End Function

    End Class

    ''' <summary>The instances a searcher found.</summary>
    Public Class ManagementObjectCollection
        Implements IEnumerable

        Private ReadOnly m_Items As List(Of ManagementObject)

        Friend Sub New(ByVal items As List(Of ManagementObject))
            m_Items = items
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Items.GetEnumerator()
        End Function
    End Class

    ''' <summary>Finds the instances of the class a query names.</summary>
    Public Class ManagementObjectSearcher

        Private ReadOnly m_Query As SelectQuery

        Public Sub New(ByVal query As SelectQuery)
            m_Query = query
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim values As New Dictionary(Of String, Object)
            Select Case m_Query.ClassName
                Case "Win32_OperatingSystem"
                    values("Caption") = OsReleaseValue("PRETTY_NAME")
                    values("ServicePackMajorVersion") = 0
                    values("TotalVisibleMemorySize") = MemInfoValue("MemTotal")
                Case "Win32_Processor"
                    values("AddressWidth") = IntPtr.Size * 8
                Case Else
                    Throw New NotSupportedException("Not supported: " & m_Query.ClassName)
            End Select
            Return New ManagementObjectCollection(New List(Of ManagementObject) From {New ManagementObject(values)})
        End Function

        ''' <summary>A value of /etc/os-release (quotes removed).</summary>
        Private Shared Function OsReleaseValue(ByVal name As String) As String
            For Each line As String In File.ReadAllLines("/etc/os-release")
                If line.StartsWith(name & "=") Then
                    Return line.Substring(name.Length + 1).Trim(""""c, "'"c)
                End If
            Next
            Return String.Empty
        End Function

        ''' <summary>A value of /proc/meminfo, in KB.</summary>
        Private Shared Function MemInfoValue(ByVal name As String) As Long
            For Each line As String In File.ReadAllLines("/proc/meminfo")
                Dim m As Match = Regex.Match(line, "^" & name & ":\s*(\d+)")
                If m.Success Then
                    Return Long.Parse(m.Groups(1).Value)
                End If
            Next
            Return 0
        End Function

    End Class

End Namespace
