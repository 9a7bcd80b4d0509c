' Shows a remote machine's last boot time in a list view row. MainLastBoot reverse-resolves IP,
' and LastBootINFO reads LastBootUpTime from Win32_OperatingSystem over WMI on that host. WmiToDT
' turns the WMI datetime string into date and time text. The subitem is then appended and tc
' bumped, so IP, lvi and tc must be set first.
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports System.Management
Public Class modLastBoot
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

    ' Unterschlüssel adressieren über SubKey und anschließend mit Subkey.Getvalue lesen
    Private reg, key, subkey As Microsoft.Win32.RegistryKey

    Public Sub MainLastBoot()

        Try
            entry = System.Net.Dns.GetHostByAddress(IP)
            ' A failed reverse lookup lands in the Catch below, while WMI or conversion errors are
            ' swallowed further down and yield Nothing instead of the placeholder.
            host = CStr(LastBootINFO(entry.HostName))
        Catch ex As Exception
            host = "unbekannt/n.a."
        End Try

        Dim NewItem As New ListViewItem.ListViewSubItem()
        NewItem.Text = host
        lvi.SubItems.Add(NewItem)

        Threading.Interlocked.Increment(tc.Tc)
    End Sub

    Function LastBootINFO(ByVal Hostname As String)
        ' Objekt initalisieren
        Dim strLastBootUpTime As String ' Hilfsvariable (Exemplare)
        Try
            objWMI = GetObject("winmgmts:\\" & Hostname)
            ' Instances eines Objektes holen
            objErgebnis = objWMI.InstancesOf("Win32_OperatingSystem")
            For Each objInstances In objErgebnis
                Try
                    strLastBootUpTime = objInstances.LastBootUpTime.ToString
                    If strLastBootUpTime.StartsWith("") Then
                        strLastBootUpTime = LTrim(strLastBootUpTime)
                    End If
                    ' Stores the converted text, so s ends up with the last instance that
                    ' converted without throwing.
                    s = CStr(WmiToDT(strLastBootUpTime))
                Catch ex As Exception
                End Try
            Next
            Return s
        Catch ex As Exception
        End Try
    End Function

    Public Function WmiToDT(ByVal dtInfo)
        ' needed since WMI uses 4yd2hms(ms)
        ' need to convert to standard DT format
        ' (1/10/10 3:40 PM)
        Try
            ' WMI datetime strings start with fixed-width digits: characters 1-4 are the year, 5-6
            ' the month, 7-8 the day, 9-10 the hour, 11-12 the minute and 13-14 the second.
            ' Fractional seconds and the offset after them are ignored.
            WmiToDT = DateSerial(CInt(Left(dtInfo, 4)), CInt(Mid(dtInfo, 5, 2)), CInt(Mid(dtInfo, 7, 2)))
            ' Concatenation turns the Date into culture-formatted text joined to the time by " /
            ' ". If the time parts throw, the result keeps just the Date from the line above. If
            ' the date parts throw, it stays Nothing.
            WmiToDT = WmiToDT & (" / " & TimeSerial(CInt(Mid(dtInfo, 9, 2)), CInt(Mid(dtInfo, 11, 2)), _
                CInt(Mid(dtInfo, 13, 2))))
        Catch ex As Exception

        End Try
    End Function

End Class
