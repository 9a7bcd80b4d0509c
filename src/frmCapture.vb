''' <summary>
''' The main window. The constructor only lays the window out; Main shows the splash with its
''' licence checks first and then runs this window.
''' </summary>
Public Class frmCapture

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    <STAThread()> Public Shared Sub Main()
        Dim splash As New fmSplash
        splash.ShowDialog()
        Application.Run(New frmCapture)
    End Sub

    ''' <summary>The running scan; tests wait for it to end.</summary>
    Friend scanThread As Threading.Thread
    Private inventoryScan As mainXInterface
    Private progress As New InProgress

    ''' <summary>
    ''' Runs a scan's mainStart on a worker thread, since it waits for its own workers, while the
    ''' progress panel moves. The list is not painted until the scan has ended: under Mono a
    ''' control takes no painting and changing from two threads at once.
    ''' </summary>
    Private Sub RunScan(ByVal mainStart As Threading.ThreadStart)
        progress.progressPanel = progressPanel
        progress.StartProgress()
        ' The list's scroll bars are made here, on the window's thread: under Mono a window made on
        ' a scan's thread is never painted.
        lvResult.Columns.Add("", lvResult.Width * 2, HorizontalAlignment.Left)
        For i As Integer = 1 To lvResult.Height
            lvResult.Items.Add("")
        Next
        lvResult.Refresh()
        lvResult.Clear()
        lvResult.BeginUpdate()
        scanThread = New Threading.Thread(Sub()
                                              Try
                                                  mainStart()
                                              Catch ex As Exception
                                                  StatusBar1.Panels(0).Text = ex.Message
                                              End Try
                                              BeginInvoke(New MethodInvoker(AddressOf EndScan))
                                          End Sub)
        scanThread.IsBackground = True
        scanThread.Start()
    End Sub

    Private Sub EndScan()
        progress.StopProgress()
        lvResult.EndUpdate()
    End Sub

    Private Sub mnuScanMac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuScanMac.Click
        Dim scan As New mainInterface
        scan.subnet = txtSubnet.Text
        scan.listv = lvResult
        scan.sbar = StatusBar1
        scan.rtf = rtfLog
        scan.Seperator = "-"
        RunScan(AddressOf scan.mainStart)
    End Sub

    Private Sub mnuScanInventory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuScanInventory.Click
        inventoryScan = New mainXInterface
        inventoryScan.subnet = txtSubnet.Text
        inventoryScan.listv = lvResult
        inventoryScan.sbar = StatusBar1
        inventoryScan.rtf = rtfLog
        inventoryScan.PBAR = ProgressBar1
        inventoryScan.Seperator = "-"
        ProgressBar1.Visible = True
        RunScan(AddressOf inventoryScan.mainStart)
    End Sub

    Private Sub mnuScanRoles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuScanRoles.Click
        Dim scan As New mainRoleInterface
        scan.subnet = txtSubnet.Text
        scan.listv = lvResult
        scan.sbar = StatusBar1
        scan.rtf = rtfLog
        scan.Seperator = "-"
        RunScan(AddressOf scan.mainStart)
    End Sub

    Private Sub mnuScanStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuScanStop.Click
        If Not inventoryScan Is Nothing Then inventoryScan._StopRequest = True
    End Sub

    Private Sub lvResult_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvResult.ColumnClick
        lvResult.ListViewItemSorter = New ListviewItemComparer(e.Column)
    End Sub

    Private Sub mnuFwCurrent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFwCurrent.Click
        Dim f As New frmFirewallAuthoApps
        f.Authorized_Applications()
        f.Show()
    End Sub

    Private Sub mnuFwStandard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFwStandard.Click
        Dim f As New frmFirewallAuthoApps
        f.listApplicationAuthoriziesed()
        f.Show()
    End Sub

    Private Sub mnuNetSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNetSend.Click
        Dim destination As String = InputBox("Send to (computer or user name):", "Net send")
        If destination = "" Then Exit Sub
        Dim message As String = InputBox("Message:", "Net send")
        MessageBox.Show(NetSend.Send(destination, Environment.MachineName, message), "Net send")
    End Sub

    Private Sub mnuInternet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInternet.Click
        Dim check As New CheckInternetConnection
        MessageBox.Show(check.ConnectionTypeMsg(), "Internet connection")
    End Sub

    Private Sub mnuOpenFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenFiles.Click
        Dim files As New NetFile
        If Not files.Open() Then Exit Sub
        lvResult.Clear()
        For Each header As String In New String() {"Id", "Path", "User", "Locks", "Permissions"}
            lvResult.Columns.Add(header, 120, HorizontalAlignment.Left)
        Next
        Dim count As Integer = files.Count()
        For i As Integer = 1 To count
            Dim info As NetFile.NetFileInfo = files.Next()
            lvResult.Items.Add(New ListViewItem(New String() {CStr(info.FileId), info.PathName, info.UserName, CStr(info.NumLocks), CStr(info.Permissions)})).Tag = info.FileId
        Next
        files.Close()
    End Sub

    Private Sub mnuDisconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisconnect.Click
        ' Only a row that Open files listed holds a file's id.
        If lvResult.SelectedItems.Count <> 1 OrElse lvResult.SelectedItems(0).Tag Is Nothing Then Exit Sub
        Dim files As New NetFile
        If files.Disconnect(lvResult.SelectedItems(0).Tag) Then
            MessageBox.Show("The file was closed.", "Disconnect file")
        Else
            MessageBox.Show("The file could not be closed.", "Disconnect file")
        End If
    End Sub

    Private Sub mnuCounters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCounters.Click
        Dim categoryName As String = InputBox("Category:", "Performance counters", "Processor")
        If categoryName = "" Then Exit Sub
        Try
            Dim category As New PerformanceCounterCategory(categoryName)
            lstCounters.Items.Clear()
            For Each instance As String In category.GetInstanceNames()
                For Each counter As PerformanceCounter In category.GetCounters(instance)
                    lstCounters.Items.Add(New CounterDisplayItem(counter))
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Performance counters")
        End Try
    End Sub

    Private Sub lstCounters_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCounters.SelectedIndexChanged
        Dim item As CounterDisplayItem = lstCounters.SelectedItem
        If item Is Nothing Then Exit Sub
        StatusBar1.Panels(0).Text = item.ToString() & ": " & item.Counter.NextValue() & "   IsCustom: " & item.IsCustom
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub mnuSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSettings.Click
        Dim f As New fmSettings
        f.ShowDialog()
    End Sub

    Private Sub mnuLicence_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLicence.Click
        Dim f As New frmEnterLicenseKey
        f.ShowDialog()
    End Sub

End Class

''' <summary>
''' The inventory scan's progress bar. Under Mono, setting Value repaints at once on the calling
''' thread; the scan sets it from its worker thread, so the repaint is handed to the window's thread.
''' So is hiding it at the scan's end, which lays out the window and resizes the list.
''' </summary>
Public Class ScanProgressBar
    Inherits ProgressBar

    Public Overrides Sub Refresh()
        If InvokeRequired Then
            BeginInvoke(New MethodInvoker(AddressOf MyBase.Refresh))
        Else
            MyBase.Refresh()
        End If
    End Sub

    Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
        If InvokeRequired Then
            Invoke(New MethodInvoker(Sub() MyBase.SetVisibleCore(value)))
        Else
            MyBase.SetVisibleCore(value)
        End If
    End Sub
End Class

''' <summary>
''' The scans' log. They write its text from their worker thread; under Mono the text is changed
''' on the window's thread, so that it is not changed while it is painted.
''' </summary>
Public Class ScanLog
    Inherits RichTextBox

    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            If InvokeRequired Then
                Invoke(New MethodInvoker(Sub() MyBase.Text = value))
            Else
                MyBase.Text = value
            End If
        End Set
    End Property
End Class
