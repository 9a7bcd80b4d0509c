Option Strict On
Imports system.net
''' <summary>
''' Runs on its own worker thread, one per scanned address, and writes its MAC result into the
''' shared list item.
''' </summary>
Public Class GetMACUI
    Public IP As String
    Public lvi As System.Windows.Forms.ListViewItem 
    Public tc As ThreadCounter
    Public Seperator As String
    Public Sub main()
        Try
        Dim gm As New GetMac
        gm.Seperator = Seperator
        Dim strMac As String = gm.GetMACStringHex(gm.GetMacAddress(IP))
        Dim lvsi As System.Windows.Forms.ListViewItem.ListViewSubItem
        lvsi = New System.Windows.Forms.ListViewItem.ListViewSubItem
        lvsi.Text = strMac
        ' When no MAC is found the added text is empty. That empty sub-item is what later marks
        ' the device as missing.
        lvi.SubItems.Add(lvsi)
        Catch ex As Exception
            
        End Try
        ' The caller waits until this shared count reaches the number of started workers, so it
        ' is raised on every path.
        Threading.Interlocked.Increment(tc.Tc)
    End Sub
End Class
