' Reports a remote machine's domain role in a list view row. MainRoleNames reverse-resolves IP to
' a host name. CurrentRole queries DomainRole from Win32_ComputerSystem in the root\cimv2
' namespace on that host and maps the code to a label. The label is appended as a subitem and tc
' bumped, so IP, lvi and tc must be set first.
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports System.Management
Public Class modRole
    Public IP As String
    Public lvi As ListViewItem
    Public tc As ThreadCounter
    Public rtf As RichTextBox

    Private host As String
    Private dns As System.Net.Dns
    Private entry As System.Net.IPHostEntry
    Dim ainfo As New AssemblyInfo

    Private s As String
    Private stdbl, sselect As String

    Private objWMI As Object ' Object für das WMI Objekt 
    Private objErgebnis As Object ' Ergebnisobjekt 
    Private objInstances As Object ' Objektzähler 
    Private strComputer As String = Environment.MachineName ' Rechnername 

    Private cpuid, s2, s3, s3SR, s4, s6, Family, CPUType, MemType, StatusInfo As String
    Private strUser, strPassword, strIndex As String
    Private strWQL As New System.Management.ObjectQuery()
    Private collResult, collResult2 As Object
    Private objDevice As Object
    Private s4DT As String

    ' Unterschlüssel adressieren über SubKey und anschließend mit Subkey.Getvalue auslesen
    Private reg, key, subkey As Microsoft.Win32.RegistryKey

    Public Sub MainRoleNames()

        Try
            entry = System.Net.Dns.GetHostByAddress(IP)
            host = CStr(CurrentRole(entry.HostName))
        Catch ex As Exception
            host = "unbekannt/n.a."
        End Try

        Dim NewItem As New ListViewItem.ListViewSubItem()
        NewItem.Text = host
        lvi.SubItems.Add(NewItem)

        Threading.Interlocked.Increment(tc.Tc)
    End Sub

    ''' <summary>
    ''' The parameter strComputer shadows the class field of the same name, so the moniker uses the
    ''' resolved host, not the local machine name.
    ''' </summary>
    Function CurrentRole(ByVal strComputer As String)
        ' Objekt initalisieren
        Dim colItems As Object
        Dim objItem As Object
        Dim objWMIService As Object
        Dim retval As String
        Dim sRet As String
        Dim RoleCode As Object

        Try
            ' impersonationLevel=impersonate has the remote WMI service act under the caller's
            ' identity.
            objWMIService = GetObject _
            ("winmgmts:{impersonationLevel=impersonate}!\\" & strComputer & "\root\cimv2")
            colItems = objWMIService.ExecQuery("Select DomainRole from Win32_ComputerSystem")

            For Each objItem In colItems
                RoleCode = objItem.DomainRole
                ' Maps the numeric DomainRole to a label; for example, a code of 3 gives "Member
                ' Server". A code outside 0 to 5 leaves sRet unchanged from the previous instance,
                ' or Nothing on the first.
                If RoleCode = 0 Then
                    sRet = "Standalone Workstation"
                ElseIf RoleCode = 1 Then
                    sRet = "Member Workstation"
                ElseIf RoleCode = 2 Then
                    sRet = "Standalone Server"
                ElseIf RoleCode = 3 Then
                    sRet = "Member Server"
                ElseIf RoleCode = 4 Then
                    sRet = "Backup Domain Controller"
                ElseIf RoleCode = 5 Then
                    sRet = "Primary Domain Controller"
                End If
                retval = sRet
            Next
            ' Errors from the moniker or the query are swallowed by the Catch, and the function
            ' then returns Nothing.
            Return retval
        Catch ex As Exception
        End Try
    End Function

End Class
