' Reverse-resolves the IP field to a host name and appends it, or a placeholder on failure, as a
' subitem of lvi. It then atomically bumps tc so finished lookups can be counted across threads.
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports System.Management
Public Class modHostName
    Public IP As String
    Public lvi As ListViewItem
    Public tc As ThreadCounter
    Public rtf As RichTextBox

    Private host As String
    Private dns As System.Net.Dns
    Private entry As System.Net.IPHostEntry

    Public Sub MainHostNames()

        Try
            entry = System.Net.Dns.GetHostByAddress(IP)
            host = entry.HostName
        Catch ex As Exception
            host = "n.a. / unbekannt / unknown"
        End Try

        Dim NewItem As New ListViewItem.ListViewSubItem()
        NewItem.Text = host
        lvi.SubItems.Add(NewItem)

        Threading.Interlocked.Increment(tc.Tc)
    End Sub

End Class
