' Reads a remote machine's operating system serial number over WMI and appends it as a subitem of
' a list view row. MainSerialNames reverse-resolves IP to a host name, and SerialINFO reads
' SerialNumber from Win32_OperatingSystem on that host. The shared counter tc is then bumped, so
' IP, lvi and tc must be set before the call.
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports System.Management
Public Class modSerial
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

    Public Sub MainSerialNames()

        Try
            entry = System.Net.Dns.GetHostByAddress(IP)
            ' SerialINFO returns Object, so CStr converts it; only a failed reverse lookup reaches
            ' the Catch below and gives the placeholder.
            host = CStr(SerialINFO(entry.HostName))
        Catch ex As Exception
            host = "unbekannt/n.a."
        End Try

        Dim NewItem As New ListViewItem.ListViewSubItem()
        NewItem.Text = host
        lvi.SubItems.Add(NewItem)

        Threading.Interlocked.Increment(tc.Tc)
    End Sub

    Function SerialINFO(ByVal Hostname As String)
        ' Objekt initalisieren
        Dim SerialNumber As String ' Hilfsvariable (Exemplare)
        Try
            objWMI = GetObject("winmgmts:\\" & Hostname)
            ' Instances eines Objektes holen
            objErgebnis = objWMI.InstancesOf("Win32_OperatingSystem")
            ' Each instance overwrites s, and an instance whose SerialNumber read throws is
            ' skipped, keeping the earlier value.
            For Each objInstances In objErgebnis
                Try
                    SerialNumber = objInstances.SerialNumber.ToString
                    If SerialNumber.StartsWith("") Then
                        SerialNumber = LTrim(SerialNumber)
                    End If
                    s = SerialNumber
                Catch ex As Exception
                End Try
            Next
            ' If connecting or enumerating throws, the Catch swallows it and the function falls
            ' through, returning Nothing.
            Return s
        Catch ex As Exception
        End Try
    End Function

End Class
