Public Class mainInterface
    Public subnet As String
    Public listv As System.Windows.Forms.ListView
    Public sbar As System.Windows.Forms.StatusBar
    Public rtf As System.Windows.Forms.RichTextBox
    Private tc As New ThreadCounter
    Private c As String
    Private mcol As New Microsoft.VisualBasic.Collection
    Public Seperator As String
    ''' <summary>
    ''' Blocks until every MAC and host-name worker has reported through the shared counter.
    ''' </summary>
    Public Sub mainStart()
    System.GC.Collect()
        'Get SubnetList and store in col
        Dim subnetList As New GetSubnetList
        Dim scol As Microsoft.VisualBasic.Collection = subnetList.GetIPListInCollection(subnet)
        Dim cGetmacUI As GetMACUI
        'Clear ListView
        listv.Clear()
        sbar.Panels(0).Text = "..Suche Läuft... /...searching..."
        'Add Column Headers
        Dim cols As String() = {"    IP-Address   ", "        MAC-Address       ", "System Name"}
        For Each c In cols
            Dim ch As New System.Windows.Forms.ColumnHeader
            ch.Text = c
            ch.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
            listv.Columns.Add(ch)
        Next
        sbar.Panels(0).Text = "Suche nach MAC-Adressen... / Searching for MAC-Addresses"
        ' Starts one thread per address, so a four-part subnet launches 255 threads at once.
        For Each c In scol
            cGetmacUI = New GetMACUI
            cGetmacUI.Seperator = Seperator
            cGetmacUI.IP = c
            Dim lvi As New System.Windows.Forms.ListViewItem(c)
            With lvi
                .ImageIndex = 0
            End With
            listv.Items.Add(lvi)
            'We nedd the listviewitem handle to fill it with value vom cGetmacUI
            'reference to the obj in Collection cGetmacUI
            cGetmacUI.lvi = lvi
            cGetmacUI.tc = tc
            ' Every started worker goes into mcol, and mcol.Count is the target the counter waits
            ' for.
            mcol.Add(cGetmacUI)
            Dim th As New System.Threading.Thread(AddressOf cGetmacUI.main)
            th.Start()

        Next

        ' Wait for all treads
        Do Until tc.Tc >= mcol.Count
            ' Polls every 200 ms until the count is reached.
            System.Threading.Thread.Sleep(200)
        Loop
        'Get hostnames
        sbar.Panels(0).Text = "Hostnamen werden ermittelt..."
        Dim mhn As modHostName

        For Each m As System.Windows.Forms.ListViewItem In listv.Items
            mhn = New modHostName
            ' Only addresses with a non-empty MAC get a host name lookup.
            If m.SubItems(1).Text.Length > 0 Then
                mhn.IP = m.SubItems(0).Text
                mhn.lvi = m
                mhn.tc = tc
                mcol.Add(mhn)
                Dim mth As New System.Threading.Thread(AddressOf mhn.MainHostNames)
                mth.Start()
                rtf.Text &= "IP-Adresse:" & mhn.IP.ToString & "	  MAC-Adresse:" & m.SubItems(1).Text & vbCrLf
            End If
        Next
        ' Wait for all treads
        Do Until tc.Tc >= mcol.Count
            ' mcol keeps the first-phase workers, so this target is cumulative: 255 MAC workers
            ' plus 40 lookups wait for 295.
            System.Threading.Thread.Sleep(200)
        Loop

        ' Runs only after both waits, so every MAC sub-item is already filled.
        ' The window's thread recolours the list: under Mono a list changed or redrawn from two threads at once corrupts the heap.
        listv.Invoke(New MethodInvoker(AddressOf ChangeColor))
        Try
            sbar.Panels(0).Text = " "
            Dim i As Integer
            ' Auto-sizes each column to fit both its header and its contents.
            For i = 0 To (listv.Columns.Count - 1)
                pelvaLia.API.SendMessage(listv.Handle, _
                pelvaLia.ListViewMsg.LVM_SETCOLUMNWIDTH, _
                 i,  _
                pelvaLia.ListViewMsg.LVSCW_AUTOSIZE_USEHEADER)
            Next
        Catch ex As Exception

        End Try
        
    End Sub
    Private Sub ChangeColor()
        listv.BeginUpdate()
        For Each i As System.Windows.Forms.ListViewItem In listv.Items
            ' An empty MAC means the address gave no ARP reply. It is shown with image 1, in red
            ' and struck through.
            If i.SubItems(1).Text.Length <= 0 Then
                Try
                    
                    i.ImageIndex = 1
                    i.ForeColor = System.Drawing.Color.Red
                    i.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Strikeout)
                Catch ex As Exception

                End Try
                
            End If
        Next
        listv.EndUpdate()
        
    End Sub
End Class
