' Stand-in for the Windows Firewall's COM manager (ProgId "HNetCfg.FwMgr"), for running
' PortObserver under Mono on Linux: CreateObject finds this class by its ProgId. The authorized
' applications of each profile are read from FirewallApplications.txt beside the program.
' Compiled in on non-Windows only.
Imports System.IO
Imports System.Runtime.InteropServices

<ProgId("HNetCfg.FwMgr")> Public Class FirewallManager

    Public ReadOnly Property LocalPolicy() As FirewallPolicy
        Get
            Return New FirewallPolicy
        End Get
    End Property

End Class

Public Class FirewallPolicy

    ''' <summary>The domain profile (0) on a machine joined to a domain, else the standard one (1).</summary>
    Public ReadOnly Property CurrentProfile() As FirewallProfile
        Get
            Return GetProfileByType(If(File.Exists("/etc/krb5.keytab"), 0, 1))
        End Get
    End Property

    Public Function GetProfileByType(ByVal profileType As Integer) As FirewallProfile
        Return New FirewallProfile(profileType)
    End Function

End Class

Public Class FirewallProfile
    Private ReadOnly profileType As Integer

    Public Sub New(ByVal profileType As Integer)
        Me.profileType = profileType
    End Sub

    Public ReadOnly Property AuthorizedApplications() As List(Of AuthorizedApplication)
        Get
            Dim list As New List(Of AuthorizedApplication)
            For Each line As String In File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FirewallApplications.txt"))
                Dim f As String() = line.Split(ControlChars.Tab)
                If line.StartsWith("#") OrElse f.Length < 7 OrElse f(0) <> CStr(profileType) Then Continue For
                list.Add(New AuthorizedApplication With {.Name = f(1), .Enabled = Boolean.Parse(f(2)), .IPVersion = CInt(f(3)),
                         .ProcessImageFileName = f(4), .RemoteAddresses = f(5), .Scope = CInt(f(6))})
            Next
            Return list
        End Get
    End Property
End Class

Public Class AuthorizedApplication
    Public Property Name As String
    Public Property Enabled As Boolean
    Public Property IPVersion As Integer
    Public Property ProcessImageFileName As String
    Public Property RemoteAddresses As String
    Public Property Scope As Integer
End Class
