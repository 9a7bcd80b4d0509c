' Looks up the CPU name of one remote host and appends it as a subitem to that host's ListView
' row, running as one worker thread in a scan stage. MainCPUNames resolves the address to a host
' name, asks CPUINFO for the processor name over WMI, and then increments the shared counter so
' the stage's wait can end.
Imports System.Management
Imports System.Net.Dns

Public Class modCPU

    Public IP As String
    Public lvi As ListViewItem
    Public tc As ThreadCounter
    Public rtf As RichTextBox
    Private host As String
    Private dnsResolver As System.Net.Dns
    Private entry As Net.IPHostEntry
    Dim ainfo As New AssemblyInfo

    Private s As String
    Private stdbl As String
    Private sselect As String
    Private objWMI As Object
    Private objErgebnis As Object
    Private objInstances As Object
    Dim strComputer As String = Environment.MachineName
    Private cpuid As String
    Private s2 As String
    Private s3 As String
    Private s3SR As String
    Private s4 As String
    Private s6 As String
    Private Family As String
    Private CPUType As String
    Private MemType As String
    Private StatusInfo As String
    Private strUser As String, strPassword As String
    Private strIndex As String
    Private strWQL As New System.Management.ObjectQuery()
    Private collResult, collResult2 As Object
    Private objDevice As Object
    Private s4DT As String


    Private reg As Microsoft.Win32.RegistryKey
    Private key As Microsoft.Win32.RegistryKey
    Private subkey As Microsoft.Win32.RegistryKey

    Public Sub MainCPUNames()
        Try
            ' A failed reverse lookup lands in the Catch, and the row gets the fallback text;
            ' CPUINFO catches its own errors and then returns Nothing.
            entry = Net.Dns.GetHostByAddress(IP)
            host = CPUINFO(entry.HostName)
        Catch ex As Exception
            host = "unbekannt/n.a."
        End Try
        Dim NewItem As New ListViewItem.ListViewSubItem
        NewItem.Text = host
        lvi.SubItems.Add(NewItem)
        ' The increment comes after the subitem is added and runs on success and failure alike,
        ' which is what lets the caller's wait loop finish.
        Threading.Interlocked.Increment(tc.Tc)
    End Sub
    Public Function CPUINFO(ByVal Hostname As String)
        Try

            ' GetObject with a winmgmts moniker binds late to the host's WMI service, and
            ' InstancesOf yields one object per processor.
            objWMI = GetObject("winmgmts:\\" & Hostname)
            objErgebnis = objWMI.InstancesOf("Win32_Processor")
            ' s is overwritten for each processor, so on a machine with several processors the
            ' last name is returned.
            For Each objInstances In objErgebnis
                Try
                    Dim strName As String = objInstances.Name.ToString()

                    If strName.StartsWith(" ") Then
                        strName = LTrim(strName)
                    End If

                    'this variable is needed for the singlequery in the viewingform

                    s = strName

                Catch ex As Exception
                End Try
            Next

            Return s

        Catch ex As Exception

        End Try

    End Function


End Class
