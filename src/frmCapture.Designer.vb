Partial Public Class frmCapture
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSettings As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLicence As System.Windows.Forms.MenuItem
    Friend WithEvents mnuScan As System.Windows.Forms.MenuItem
    Friend WithEvents mnuScanMac As System.Windows.Forms.MenuItem
    Friend WithEvents mnuScanInventory As System.Windows.Forms.MenuItem
    Friend WithEvents mnuScanRoles As System.Windows.Forms.MenuItem
    Friend WithEvents mnuScanStop As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFwCurrent As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFwStandard As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNetSend As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInternet As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpenFiles As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDisconnect As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCounters As System.Windows.Forms.MenuItem
    Friend WithEvents lstCounters As System.Windows.Forms.ListBox
    Friend WithEvents pnlSubnet As System.Windows.Forms.Panel
    Friend WithEvents lblSubnet As System.Windows.Forms.Label
    Friend WithEvents txtSubnet As System.Windows.Forms.TextBox
    Friend WithEvents lvResult As System.Windows.Forms.ListView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents rtfLog As ScanLog
    Friend WithEvents ProgressBar1 As ScanProgressBar
    Friend WithEvents progressPanel As System.Windows.Forms.Panel
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.mnuOptions = New System.Windows.Forms.MenuItem
        Me.mnuSettings = New System.Windows.Forms.MenuItem
        Me.mnuLicence = New System.Windows.Forms.MenuItem
        Me.mnuScan = New System.Windows.Forms.MenuItem
        Me.mnuScanMac = New System.Windows.Forms.MenuItem
        Me.mnuScanInventory = New System.Windows.Forms.MenuItem
        Me.mnuScanRoles = New System.Windows.Forms.MenuItem
        Me.mnuScanStop = New System.Windows.Forms.MenuItem
        Me.mnuTools = New System.Windows.Forms.MenuItem
        Me.mnuFwCurrent = New System.Windows.Forms.MenuItem
        Me.mnuFwStandard = New System.Windows.Forms.MenuItem
        Me.mnuNetSend = New System.Windows.Forms.MenuItem
        Me.mnuInternet = New System.Windows.Forms.MenuItem
        Me.mnuOpenFiles = New System.Windows.Forms.MenuItem
        Me.mnuDisconnect = New System.Windows.Forms.MenuItem
        Me.mnuCounters = New System.Windows.Forms.MenuItem
        Me.lstCounters = New System.Windows.Forms.ListBox
        Me.pnlSubnet = New System.Windows.Forms.Panel
        Me.lblSubnet = New System.Windows.Forms.Label
        Me.txtSubnet = New System.Windows.Forms.TextBox
        Me.lvResult = New System.Windows.Forms.ListView
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.rtfLog = New ScanLog
        Me.ProgressBar1 = New ScanProgressBar
        Me.progressPanel = New System.Windows.Forms.Panel
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuScan, Me.mnuTools, Me.mnuOptions})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuExit})
        Me.mnuFile.Text = "&File"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 0
        Me.mnuExit.Text = "E&xit"
        '
        'mnuScan
        '
        Me.mnuScan.Index = 1
        Me.mnuScan.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuScanMac, Me.mnuScanInventory, Me.mnuScanRoles, Me.mnuScanStop})
        Me.mnuScan.Text = "&Scan"
        '
        'mnuScanMac
        '
        Me.mnuScanMac.Index = 0
        Me.mnuScanMac.Text = "&MAC addresses"
        '
        'mnuScanInventory
        '
        Me.mnuScanInventory.Index = 1
        Me.mnuScanInventory.Text = "&Inventory"
        '
        'mnuScanRoles
        '
        Me.mnuScanRoles.Index = 2
        Me.mnuScanRoles.Text = "&Domain roles"
        '
        'mnuScanStop
        '
        Me.mnuScanStop.Index = 3
        Me.mnuScanStop.Text = "S&top"
        '
        'mnuTools
        '
        Me.mnuTools.Index = 2
        Me.mnuTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFwCurrent, Me.mnuFwStandard, Me.mnuNetSend, Me.mnuInternet, Me.mnuOpenFiles, Me.mnuDisconnect, Me.mnuCounters})
        Me.mnuTools.Text = "&Tools"
        '
        'mnuFwCurrent
        '
        Me.mnuFwCurrent.Index = 0
        Me.mnuFwCurrent.Text = "Firewall: &current profile"
        '
        'mnuFwStandard
        '
        Me.mnuFwStandard.Index = 1
        Me.mnuFwStandard.Text = "Firewall: &standard profile"
        '
        'mnuNetSend
        '
        Me.mnuNetSend.Index = 2
        Me.mnuNetSend.Text = "&Net send..."
        '
        'mnuInternet
        '
        Me.mnuInternet.Index = 3
        Me.mnuInternet.Text = "&Internet connection"
        '
        'mnuOpenFiles
        '
        Me.mnuOpenFiles.Index = 4
        Me.mnuOpenFiles.Text = "&Open files"
        '
        'mnuDisconnect
        '
        Me.mnuDisconnect.Index = 5
        Me.mnuDisconnect.Text = "&Disconnect file"
        '
        'mnuCounters
        '
        Me.mnuCounters.Index = 6
        Me.mnuCounters.Text = "&Performance counters"
        '
        'mnuOptions
        '
        Me.mnuOptions.Index = 3
        Me.mnuOptions.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSettings, Me.mnuLicence})
        Me.mnuOptions.Text = "&Options"
        '
        'mnuSettings
        '
        Me.mnuSettings.Index = 0
        Me.mnuSettings.Text = "&Settings"
        '
        'mnuLicence
        '
        Me.mnuLicence.Index = 1
        Me.mnuLicence.Text = "&Licence key"
        '
        'pnlSubnet
        '
        Me.pnlSubnet.Controls.Add(Me.txtSubnet)
        Me.pnlSubnet.Controls.Add(Me.lblSubnet)
        Me.pnlSubnet.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSubnet.Name = "pnlSubnet"
        Me.pnlSubnet.Size = New System.Drawing.Size(792, 32)
        '
        'lblSubnet
        '
        Me.lblSubnet.Location = New System.Drawing.Point(8, 10)
        Me.lblSubnet.Name = "lblSubnet"
        Me.lblSubnet.Size = New System.Drawing.Size(120, 16)
        Me.lblSubnet.Text = "Subnet (any address):"
        '
        'txtSubnet
        '
        Me.txtSubnet.Location = New System.Drawing.Point(136, 6)
        Me.txtSubnet.Name = "txtSubnet"
        Me.txtSubnet.Size = New System.Drawing.Size(160, 20)
        Me.txtSubnet.TabIndex = 0
        '
        'lvResult
        '
        Me.lvResult.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvResult.FullRowSelect = True
        Me.lvResult.Name = "lvResult"
        Me.lvResult.SmallImageList = Me.ImageList1
        Me.lvResult.TabIndex = 1
        Me.lvResult.View = System.Windows.Forms.View.Details
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.Images.Add(New System.Drawing.Bitmap(16, 16))
        Me.ImageList1.Images.Add(New System.Drawing.Bitmap(16, 16))
        '
        'lstCounters
        '
        Me.lstCounters.Dock = System.Windows.Forms.DockStyle.Right
        Me.lstCounters.Name = "lstCounters"
        Me.lstCounters.Size = New System.Drawing.Size(240, 300)
        Me.lstCounters.TabIndex = 3
        '
        'rtfLog
        '
        Me.rtfLog.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.rtfLog.Name = "rtfLog"
        Me.rtfLog.Size = New System.Drawing.Size(792, 96)
        Me.rtfLog.TabIndex = 2
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(792, 12)
        Me.ProgressBar1.Visible = False
        '
        'progressPanel
        '
        Me.progressPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.progressPanel.Name = "progressPanel"
        Me.progressPanel.Size = New System.Drawing.Size(792, 8)
        '
        'StatusBar1
        '
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(792, 20)
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel1.Text = "-"
        '
        'frmCapture
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.lvResult)
        Me.Controls.Add(Me.lstCounters)
        Me.Controls.Add(Me.pnlSubnet)
        Me.Controls.Add(Me.rtfLog)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.progressPanel)
        Me.Controls.Add(Me.StatusBar1)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmCapture"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PortObserver"
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
