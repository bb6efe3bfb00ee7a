' Stand-in for WMI and for the VB run-time's GetObject with "winmgmts:" monikers
' (GetObject("winmgmts:\\.\root\cimv2"), GetObject("WinMgmts:Root\Cimv2")), which fail outside Windows
' ("Cannot create ActiveX component"). Linked into PrivoLix (root namespace), so the VB name lookup
' finds this GetObject before Microsoft.VisualBasic.Interaction.GetObject. Off Unix, and for any other
' moniker, it hands the call to the VB run-time's GetObject.
' ExecQuery("Select * from Win32_Process [where name = '...']") answers from the real process table:
' Process.GetProcesses, /proc/<pid>/exe and /proc/<pid>/cmdline (its arguments, each quoted where it
' holds a space). A Mono program is listed with the .exe
' it runs as its ExecutablePath, as Windows lists a .NET program. A path that can't be read, or whose
' file is gone, is "".
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions

Public Module Wmi
    Public Function GetObject(path As String) As Object
        If Environment.OSVersion.Platform = PlatformID.Unix AndAlso path IsNot Nothing AndAlso path.ToLower().StartsWith("winmgmts:") Then
            Return New WmiService
        End If
        Return Microsoft.VisualBasic.Interaction.GetObject(path)
    End Function
End Module

Public Class WmiService
    Public Function ExecQuery(query As String) As WmiObjectSet
        Dim items As New List(Of WmiProcess)
        If Not Regex.IsMatch(query, "from\s+Win32_Process\b", RegexOptions.IgnoreCase) Then Return New WmiObjectSet(items)
        Dim filter As Match = Regex.Match(query, "where\s+name\s*=\s*'([^']*)'", RegexOptions.IgnoreCase)
        For Each p As Process In Process.GetProcesses()
            Dim item As WmiProcess = WmiProcess.Read(p)
            If filter.Success AndAlso Not String.Equals(item.Name, filter.Groups(1).Value, StringComparison.OrdinalIgnoreCase) Then Continue For
            items.Add(item)
        Next
        Return New WmiObjectSet(items)
    End Function
End Class

Public Class WmiObjectSet
    Implements IEnumerable
    Private ReadOnly items As List(Of WmiProcess)

    Public Sub New(items As List(Of WmiProcess))
        Me.items = items
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return items.Count
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return items.GetEnumerator()
    End Function
End Class

Public Class WmiProcess
    Public Property ExecutablePath As String = ""
    Public Property Name As String = ""
    Public Property CommandLine As String = ""
    Public Property Processid As Integer

    <DllImport("libc", SetLastError:=True)>
    Private Shared Function readlink(path As String, buf As Byte(), size As IntPtr) As IntPtr
    End Function

    Private Shared Function Link(path As String) As String
        Dim buf(4095) As Byte
        Dim n As Integer = readlink(path, buf, New IntPtr(buf.Length)).ToInt32()
        If n <= 0 Then Return ""
        Return Encoding.UTF8.GetString(buf, 0, n)
    End Function

    Friend Shared Function Read(p As Process) As WmiProcess
        Dim item As New WmiProcess With {.Processid = p.Id}
        Dim args As New List(Of String)
        Try
            item.ExecutablePath = Link("/proc/" & p.Id & "/exe")
            ' An image that is gone ("... (deleted)", memfd) has no path, as WMI gives none.
            If Not File.Exists(item.ExecutablePath) Then item.ExecutablePath = ""
            Dim raw As String = Encoding.UTF8.GetString(File.ReadAllBytes("/proc/" & p.Id & "/cmdline"))
            args.AddRange(raw.TrimEnd(ChrW(0)).Split(ChrW(0)))
            If Path.GetFileName(item.ExecutablePath).StartsWith("mono") Then
                For i As Integer = 1 To args.Count - 1
                    If args(i).StartsWith("-") Then Continue For
                    If args(i).EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then
                        item.ExecutablePath = Path.GetFullPath(Path.Combine(Link("/proc/" & p.Id & "/cwd"), args(i)))
                        args.RemoveRange(0, i)
                    End If
                    Exit For
                Next
            End If
        Catch ex As Exception
        End Try
        ' As typed where it was started: an argument is quoted where it holds a space.
        item.CommandLine = String.Join(" ", args.Where(Function(a) a <> "").Select(Function(a) If(a.Contains(" "), """" & a & """", a)))
        If item.ExecutablePath <> "" Then
            item.Name = Path.GetFileName(item.ExecutablePath)
        Else
            Try
                item.Name = p.ProcessName
            Catch ex As Exception
            End Try
        End If
        Return item
    End Function
End Class
