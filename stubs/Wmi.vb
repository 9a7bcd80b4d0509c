' Stand-in for WMI ("winmgmts:" monikers of GetObject), for running PortObserver under Mono on
' Linux, where GetObject cannot bind monikers. For this machine (its name, or a name that resolves
' to one of its addresses) InstancesOf and ExecQuery answer from the machine itself; any other
' host fails, as WMI does when a host cannot be reached. Compiled in on non-Windows only: the
' program's unqualified GetObject calls bind to this module before Microsoft.VisualBasic's.
Imports System.IO
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Runtime.InteropServices

Module WmiMonikers

    Public Function GetObject(Optional ByVal PathName As String = Nothing, Optional ByVal [Class] As String = Nothing) As Object
        If PathName Is Nothing OrElse Not PathName.StartsWith("winmgmts:", StringComparison.OrdinalIgnoreCase) Then
            Return Interaction.GetObject(PathName, [Class])
        End If
        ' winmgmts:[{options}!]\\host[\namespace]
        Dim rest As String = PathName.Substring(PathName.IndexOf("\\") + 2)
        Dim host As String = rest.Split("\"c)(0)
        If Not IsThisMachine(host) Then Throw New COMException("The RPC server is unavailable.", &H800706BA)
        Return New WmiService
    End Function

    Private Function IsThisMachine(ByVal host As String) As Boolean
        If host = "." OrElse String.Equals(host, Dns.GetHostName(), StringComparison.OrdinalIgnoreCase) Then Return True
        Dim own As New List(Of IPAddress)
        For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            For Each a As UnicastIPAddressInformation In nic.GetIPProperties().UnicastAddresses
                own.Add(a.Address)
            Next
        Next
        Try
            Return Dns.GetHostAddresses(host).Any(Function(a) own.Contains(a))
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module

''' <summary>The WMI service of this machine.</summary>
Public Class WmiService

    Public Function ExecQuery(ByVal query As String) As Object
        ' Select ... from CLASS
        Dim words As String() = query.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        Return InstancesOf(words(Array.FindIndex(words, Function(w) w.ToLower = "from") + 1))
    End Function

    Public Function InstancesOf(ByVal className As String) As Object
        Select Case className.ToLower
            Case "win32_processor"
                Dim names = ReadLines("/proc/cpuinfo").Where(Function(l) l.StartsWith("model name")).Select(Function(l) l.Substring(l.IndexOf(":") + 1).Trim()).Distinct().ToList()
                If names.Count = 0 Then names.Add(RuntimeInformation.OSArchitecture.ToString() & " processor")
                Return names.Select(Function(n) New Win32_Processor With {.Name = n}).ToList()
            Case "win32_operatingsystem"
                Dim os As New Win32_OperatingSystem
                Dim pretty = ReadLines("/etc/os-release").FirstOrDefault(Function(l) l.StartsWith("PRETTY_NAME="))
                If pretty IsNot Nothing Then os.Caption = pretty.Substring(12).Trim(""""c)
                os.SerialNumber = ReadLines("/etc/machine-id").FirstOrDefault()
                os.CSDVersion = ReadLines("/proc/sys/kernel/osrelease").FirstOrDefault()
                Dim btime = ReadLines("/proc/stat").First(Function(l) l.StartsWith("btime "))
                os.LastBootUpTime = WmiDateTime(New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddSeconds(CLng(btime.Substring(6))).ToLocalTime())
                Return New List(Of Win32_OperatingSystem) From {os}
            Case "win32_networkloginprofile"
                Dim users = LoggedInUsers()
                If users.Count = 0 Then users.Add(Environment.UserName)
                Return users.Select(Function(u) New Win32_NetworkLoginProfile With {.Name = u}).ToList()
            Case "win32_computersystem"
                ' A machine joined to a domain holds the domain's Kerberos keytab.
                Return New List(Of Win32_ComputerSystem) From {New Win32_ComputerSystem With {.DomainRole = If(File.Exists("/etc/krb5.keytab"), 1, 0)}}
        End Select
        Throw New COMException("Invalid class", &H80041010)
    End Function

    Private Shared Function ReadLines(ByVal path As String) As String()
        If Not File.Exists(path) Then Return New String() {}
        Return File.ReadAllLines(path)
    End Function

    ''' <summary>yyyyMMddHHmmss.ffffff and the offset from UTC in minutes, as WMI writes dates.</summary>
    Private Shared Function WmiDateTime(ByVal value As DateTime) As String
        Dim offset As Integer = CInt(TimeZone.CurrentTimeZone.GetUtcOffset(value).TotalMinutes)
        Return value.ToString("yyyyMMddHHmmss.ffffff") & If(offset < 0, "-", "+") & Math.Abs(offset).ToString("000")
    End Function

    ''' <summary>The accounts with a session, as who lists them.</summary>
    Private Shared Function LoggedInUsers() As List(Of String)
        Try
            Dim who As Process = Process.Start(New ProcessStartInfo("who") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim lines As String() = who.StandardOutput.ReadToEnd().Split(New Char() {ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            who.WaitForExit()
            Return lines.Select(Function(l) l.Split(" "c)(0)).Distinct().ToList()
        Catch ex As Exception
            Return New List(Of String)
        End Try
    End Function

End Class

Public Class Win32_Processor
    Public Property Name As String
End Class

Public Class Win32_OperatingSystem
    Public Property Caption As String
    Public Property SerialNumber As String
    Public Property CSDVersion As String
    Public Property LastBootUpTime As String
End Class

Public Class Win32_NetworkLoginProfile
    Public Property Name As String
End Class

Public Class Win32_ComputerSystem
    Public Property DomainRole As Integer
End Class
