Imports System.IO
Imports System.Reflection
Imports System.Threading

''' <summary>
''' The scans from the main window's menu, in the lab of scripts/lab.sh: this machine is
''' 192.0.2.10 ("scanner"), the test hosts are 192.0.2.21 ("labhost1") and 192.0.2.22 ("labhost2").
''' </summary>
Public Class ScanTests
    Inherits MainWindowTests

    ''' <summary>
    ''' Starts a scan from a menu on the window's thread and waits up to two minutes for the thread
    ''' that RunScan started. whileRunning runs in between, while the scan goes on.
    ''' </summary>
    Private Sub Scan(ByVal menu As MenuItem, Optional ByVal whileRunning As Action = Nothing)
        Ui.OnUi(window, Sub()
                            ' The scan replaces only the last part, so any address in 192.0.2
                            ' scans the whole lab subnet.
                            window.txtSubnet.Text = "192.0.2.99"
                            menu.PerformClick()
                        End Sub)
        If whileRunning IsNot Nothing Then whileRunning()
        Assert.True(window.scanThread.Join(120000))
    End Sub

    ''' <summary>
    ''' Returns all cell texts of the first row whose IP is ip. First throws when no row has it.
    ''' </summary>
    Private Function Row(ByVal ip As String) As String()
        Dim item As ListViewItem = window.lvResult.Items.Cast(Of ListViewItem).First(Function(i) i.Text = ip)
        Return item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).ToArray()
    End Function

    <Fact>
    Public Sub MacScanListsTheHostsAndStrikesOutTheSilentOnes()
        Scan(window.mnuScanMac)
        ' There is one row for each address from 1 to 255, whether it answers or not.
        Assert.Equal(255, window.lvResult.Items.Count)
        Assert.Equal({"192.0.2.10", "02-00-00-00-00-10", "scanner"}, Row("192.0.2.10"))
        Assert.Equal({"192.0.2.21", "02-00-00-00-00-21", "labhost1"}, Row("192.0.2.21"))
        Assert.Equal({"192.0.2.22", "02-00-00-00-00-22", "labhost2"}, Row("192.0.2.22"))
        ' A silent host gets an empty MAC and no name cell.
        Assert.Equal({"192.0.2.50", ""}, Row("192.0.2.50"))
        Assert.Contains("IP-Adresse:192.0.2.21", window.rtfLog.Text)
        Dim silent As ListViewItem = window.lvResult.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "192.0.2.50")
        ' Waited for, because the scan's thread has ended but EndScan still runs later on the
        ' window's thread through BeginInvoke.
        Ui.WaitUntil(Function() silent.ImageIndex = 1)
        Assert.Equal(Drawing.Color.Red, silent.ForeColor)
        Assert.True(silent.Font.Strikeout)
        Assert.Equal(0, window.lvResult.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "192.0.2.21").ImageIndex)
    End Sub

    <Fact>
    Public Sub InventoryScanAsksWmiOfThisMachineOnly()
        Scan(window.mnuScanInventory)
        Dim own As String() = Row("192.0.2.10")
        Dim model As String = File.ReadAllLines("/proc/cpuinfo").FirstOrDefault(Function(l) l.StartsWith("model name"))
        If model IsNot Nothing Then Assert.Equal(model.Substring(model.IndexOf(":") + 1).Trim(), own(3))
        Assert.Contains(own(4), File.ReadAllText("/etc/os-release"))
        Assert.Equal(File.ReadAllText("/etc/machine-id").Trim(), own(5))
        Assert.Equal(File.ReadAllText("/proc/sys/kernel/osrelease").Trim(), own(6))
        Assert.NotEqual("", own(7))
        Assert.Contains(" / ", own(8))
        Assert.All(own, Sub(text) Assert.NotEqual("", text))
        Assert.Equal({"192.0.2.21", "02-00-00-00-00-21", "labhost1", "", "", "", "", "", ""}, Row("192.0.2.21"))
    End Sub

    <Fact>
    Public Sub RoleScanShowsThisMachinesRole()
        Scan(window.mnuScanRoles)
        Assert.Equal({"192.0.2.10", "02-00-00-00-00-10", "scanner", "Standalone Workstation"}, Row("192.0.2.10"))
        Assert.Equal({"192.0.2.22", "02-00-00-00-00-22", "labhost2", ""}, Row("192.0.2.22"))
    End Sub

    <Fact>
    Public Sub StopEndsTheInventoryBeforeItsLaterStages()
        Scan(window.mnuScanInventory, Sub()
                                           ' Stop is clicked once the status bar shows this text,
                                           ' which sets the inventory's _StopRequest.
                                           Ui.WaitUntil(Function() window.StatusBar1.Panels(0).Text = "Suche nach MAC-Adressen...")
                                           Ui.OnUi(window, Sub() window.mnuScanStop.PerformClick())
                                       End Sub)
        ' The stopped scan leaves a lab host with only its IP and MAC.
        Assert.Equal({"192.0.2.21", "02-00-00-00-00-21"}, Row("192.0.2.21"))
    End Sub

    <Fact>
    Public Sub ColumnClickSortsByThatColumn()
        Scan(window.mnuScanMac)
        Dim onColumnClick As MethodInfo = GetType(ListView).GetMethod("OnColumnClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' OnColumnClick is protected. Invoking it raises ColumnClick, whose handler sets a
        ' ListviewItemComparer for column 1, the MAC.
        Ui.OnUi(window, Sub() onColumnClick.Invoke(window.lvResult, New Object() {New ColumnClickEventArgs(1)}))
        ' These are the last 3 of 255 rows. The silent hosts' empty MACs sort first, then
        ' 02-00-00-00-00-10, -21 and -22.
        Dim last = window.lvResult.Items.Cast(Of ListViewItem).Skip(252).Select(Function(i) i.Text)
        Assert.Equal({"192.0.2.10", "192.0.2.21", "192.0.2.22"}, last)
        ' Sorting by column 0 compares the IP texts.
        Ui.OnUi(window, Sub() onColumnClick.Invoke(window.lvResult, New Object() {New ColumnClickEventArgs(0)}))
        ' Text order: "192.0.2.10" comes before "192.0.2.2".
        Assert.Equal({"192.0.2.1", "192.0.2.10", "192.0.2.100"}, window.lvResult.Items.Cast(Of ListViewItem).Take(3).Select(Function(i) i.Text))
    End Sub

End Class
