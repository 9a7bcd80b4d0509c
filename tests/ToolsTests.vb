Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System.Threading

''' <summary>The tools of the main window's menu, on the scanning side of the lab.</summary>
Public Class ToolsTests
    Inherits MainWindowTests

    Private Sub Choose(ByVal menu As MenuItem)
        ' Posted so that menu items which open modal windows or message boxes do not block the
        ' test thread.
        Ui.Post(window, Sub() menu.PerformClick())
    End Sub

    Private Function Rows(ByVal list As ListView) As String()
        ' Joins each row's subitem texts with a bar, read on the list's UI thread, so a row with
        ' Remote Assistance, True, 2, ... becomes "Remote Assistance|True|2|...".
        Return Ui.OnUi(list, Function() list.Items.Cast(Of ListViewItem).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))).ToArray())
    End Function

    <Fact>
    Public Sub FirewallCommandsListTheProfilesApplications()
        ' Both firewall profiles are expected to list the same three applications.
        For Each menu As MenuItem In New MenuItem() {window.mnuFwCurrent, window.mnuFwStandard}
            Choose(menu)
            Dim f As frmFirewallAuthoApps = Ui.WaitFor(Of frmFirewallAuthoApps)()
            Assert.Equal({"Remote Assistance|True|2|C:\WINDOWS\system32\sessmgr.exe|*|0",
                          "File and Printer Sharing|True|2|C:\WINDOWS\system32\svchost.exe|LocalSubnet|1",
                          "PortObserver|True|2|C:\Program Files\PortObserver\PortObserver.exe|*|0"}, Rows(f.ListView1))
            Ui.OnUi(f, Sub() f.Close())
            ' The next pass waits for a new frmFirewallAuthoApps, so this one must be hidden first
            ' or WaitFor could return it again.
            Ui.WaitUntil(Function() Not f.Visible)
        Next
    End Sub

    <Fact>
    Public Sub NetSendDeliversTheTextOrFindsNoReceiver()
        ' Binding port 138 before the menu is chosen makes sure the datagram has a listener; the
        ' five-second receive timeout then bounds the wait.
        Using receiver As New UdpClient(New IPEndPoint(IPAddress.Any, 138))
            Choose(window.mnuNetSend)
            Ui.FillInput("Net send", "localhost")
            Ui.FillInput("Net send", "Server geht um 18 Uhr aus")
            Assert.Equal("The message was successfully sent", Ui.Answer(Ui.WaitForMessage(), DialogResult.OK))
            receiver.Client.ReceiveTimeout = 5000
            Dim from As IPEndPoint = Nothing
            ' The datagram carries the machine name, a colon and a space, then the text, in UTF-8.
            Assert.Equal(Environment.MachineName & ": Server geht um 18 Uhr aus", Text.Encoding.UTF8.GetString(receiver.Receive(from)))
        End Using
        Choose(window.mnuNetSend)
        ' A name under the reserved .invalid domain never resolves, which gives the not-found
        ' answer.
        Ui.FillInput("Net send", "no-such-host.invalid")
        Ui.FillInput("Net send", "Hallo")
        Assert.Equal("Send To not found", Ui.Answer(Ui.WaitForMessage(), DialogResult.OK))
    End Sub

    <DllImport("libc", SetLastError:=True)>
    Private Shared Function unshare(ByVal flags As Integer) As Integer
    End Function

    <Fact>
    Public Sub InternetConnectionWithAndWithoutADefaultRoute()
        Choose(window.mnuInternet)
        Dim text As String = Ui.Answer(Ui.WaitForMessage(), DialogResult.OK)
        Assert.Contains("Eine Internet-Verbindung ist eingerichtet.", text)
        Assert.Contains("LAN", text)
        ' A thread of its own in a fresh network namespace has no default route.
        Dim offline As String = Nothing
        Dim t As New Thread(Sub()
                                ' unshare acts only on the calling thread, so the check runs on
                                ' this separate thread; a nonzero result means no new namespace
                                ' was made.
                                Assert.Equal(0, unshare(&H40000000))
                                offline = New CheckInternetConnection().ConnectionTypeMsg()
                            End Sub)
        t.Start()
        t.Join()
        ' The offline message ends in a line break.
        Assert.Equal("Sie sind gegenwärtig nicht mit dem Internet verbunden." & vbCrLf, offline)
    End Sub

    <Fact>
    Public Sub OpenFilesGivesTheUnsupportedSystemAnswerUnderMono()
        Choose(window.mnuOpenFiles)
        Assert.Equal("Unsupported operating system", Ui.Answer(Ui.WaitForMessage(), DialogResult.OK))
    End Sub

    <Fact>
    Public Sub DisconnectLeavesARowThatOpenFilesDidNotList()
        Ui.OnUi(window, Sub()
                            window.lvResult.Items.Add("192.0.2.162").Selected = True
                            window.mnuDisconnect.PerformClick()
                        End Sub)
        ' The expected outcome is that no message box appears, so there is no condition to wait
        ' for; a fixed pause gives one time to show.
        Thread.Sleep(500)
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(f) f.GetType().Name = "MessageBoxForm")
    End Sub

    <Fact>
    Public Sub CountersListTheCategorysCountersAndShowAValue()
        Choose(window.mnuCounters)
        Ui.FillInput("Performance counters", "Processor")
        Ui.WaitUntil(Function() window.lstCounters.Items.Count > 0)
        Dim category As New PerformanceCounterCategory("Processor")
        ' The list's first entry is expected to pair the category's first instance with that
        ' instance's first counter.
        Dim instance As String = category.GetInstanceNames()(0)
        Assert.Equal(instance & " - " & category.GetCounters(instance)(0).CounterName, window.lstCounters.Items(0).ToString())
        Ui.OnUi(window, Sub() window.lstCounters.SelectedIndex = 0)
        ' Selecting a counter writes its details into the status bar's first panel.
        Assert.Contains("IsCustom: ", window.StatusBar1.Panels(0).Text)
    End Sub

End Class
