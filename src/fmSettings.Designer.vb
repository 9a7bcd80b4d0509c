<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Public Class fmSettings
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(fmSettings))
        Me.cmdUnload = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdUpdate = New System.Windows.Forms.Button
        Me.lblSettingValue = New System.Windows.Forms.Label
        Me.txtSettingValue = New System.Windows.Forms.TextBox
        Me.lblSettingKey = New System.Windows.Forms.Label
        Me.txtSettingKey = New System.Windows.Forms.TextBox
        Me.lvSettings = New System.Windows.Forms.ListView
        Me.chKey = New System.Windows.Forms.ColumnHeader
        Me.chValue = New System.Windows.Forms.ColumnHeader
        Me.cmdListAllSettings = New System.Windows.Forms.Button
        Me.chkAutoSave = New System.Windows.Forms.CheckBox
        Me.cmdLoadCfg = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.cmdAddNew = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.btnDecrypt = New System.Windows.Forms.Button
        Me.btnCrypt = New System.Windows.Forms.Button
        Me.btnCheck = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cmdUnload
        '
        Me.cmdUnload.Enabled = False
        Me.cmdUnload.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdUnload.Location = New System.Drawing.Point(544, 152)
        Me.cmdUnload.Name = "cmdUnload"
        Me.cmdUnload.Size = New System.Drawing.Size(140, 23)
        Me.cmdUnload.TabIndex = 23
        Me.cmdUnload.Text = "&Entladen"
        '
        'cmdSave
        '
        Me.cmdSave.Enabled = False
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSave.Location = New System.Drawing.Point(544, 128)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(140, 23)
        Me.cmdSave.TabIndex = 17
        Me.cmdSave.Text = "&Speichern"
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Enabled = False
        Me.cmdUpdate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdUpdate.Location = New System.Drawing.Point(544, 104)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(140, 23)
        Me.cmdUpdate.TabIndex = 16
        Me.cmdUpdate.Text = "&Aktualisieren"
        '
        'lblSettingValue
        '
        Me.lblSettingValue.Location = New System.Drawing.Point(7, 289)
        Me.lblSettingValue.Name = "lblSettingValue"
        Me.lblSettingValue.Size = New System.Drawing.Size(50, 23)
        Me.lblSettingValue.TabIndex = 21
        Me.lblSettingValue.Text = "&Wert"
        '
        'txtSettingValue
        '
        Me.txtSettingValue.Location = New System.Drawing.Point(66, 289)
        Me.txtSettingValue.Name = "txtSettingValue"
        Me.txtSettingValue.Size = New System.Drawing.Size(472, 20)
        Me.txtSettingValue.TabIndex = 22
        Me.txtSettingValue.Text = ""
        '
        'lblSettingKey
        '
        Me.lblSettingKey.Location = New System.Drawing.Point(7, 265)
        Me.lblSettingKey.Name = "lblSettingKey"
        Me.lblSettingKey.Size = New System.Drawing.Size(56, 23)
        Me.lblSettingKey.TabIndex = 19
        Me.lblSettingKey.Text = "&Schlüssel"
        '
        'txtSettingKey
        '
        Me.txtSettingKey.Location = New System.Drawing.Point(66, 265)
        Me.txtSettingKey.Name = "txtSettingKey"
        Me.txtSettingKey.Size = New System.Drawing.Size(472, 20)
        Me.txtSettingKey.TabIndex = 20
        Me.txtSettingKey.Text = ""
        '
        'lvSettings
        '
        Me.lvSettings.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chKey, Me.chValue})
        Me.lvSettings.FullRowSelect = True
        Me.lvSettings.Location = New System.Drawing.Point(3, 7)
        Me.lvSettings.MultiSelect = False
        Me.lvSettings.Name = "lvSettings"
        Me.lvSettings.Size = New System.Drawing.Size(536, 249)
        Me.lvSettings.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvSettings.TabIndex = 18
        Me.lvSettings.View = System.Windows.Forms.View.Details
        '
        'chKey
        '
        Me.chKey.Text = "Key"
        Me.chKey.Width = 100
        '
        'chValue
        '
        Me.chValue.Text = "Value"
        Me.chValue.Width = 420
        '
        'cmdListAllSettings
        '
        Me.cmdListAllSettings.Enabled = False
        Me.cmdListAllSettings.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdListAllSettings.Location = New System.Drawing.Point(544, 32)
        Me.cmdListAllSettings.Name = "cmdListAllSettings"
        Me.cmdListAllSettings.Size = New System.Drawing.Size(140, 23)
        Me.cmdListAllSettings.TabIndex = 14
        Me.cmdListAllSettings.Text = "Settin&gs auflisten"
        '
        'chkAutoSave
        '
        Me.chkAutoSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAutoSave.Location = New System.Drawing.Point(552, 232)
        Me.chkAutoSave.Name = "chkAutoSave"
        Me.chkAutoSave.Size = New System.Drawing.Size(128, 23)
        Me.chkAutoSave.TabIndex = 13
        Me.chkAutoSave.Text = "A&utosave aktivieren ?"
        '
        'cmdLoadCfg
        '
        Me.cmdLoadCfg.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdLoadCfg.Location = New System.Drawing.Point(544, 8)
        Me.cmdLoadCfg.Name = "cmdLoadCfg"
        Me.cmdLoadCfg.Size = New System.Drawing.Size(140, 23)
        Me.cmdLoadCfg.TabIndex = 12
        Me.cmdLoadCfg.Text = "&Konfiguration laden"
        '
        'cmdDelete
        '
        Me.cmdDelete.Enabled = False
        Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDelete.Location = New System.Drawing.Point(544, 80)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(140, 23)
        Me.cmdDelete.TabIndex = 24
        Me.cmdDelete.Text = "&Löschen"
        '
        'cmdAddNew
        '
        Me.cmdAddNew.Enabled = False
        Me.cmdAddNew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAddNew.Location = New System.Drawing.Point(544, 56)
        Me.cmdAddNew.Name = "cmdAddNew"
        Me.cmdAddNew.Size = New System.Drawing.Size(140, 23)
        Me.cmdAddNew.TabIndex = 15
        Me.cmdAddNew.Text = "&Hinzufügen"
        '
        'btnClose
        '
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnClose.Location = New System.Drawing.Point(544, 288)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(140, 23)
        Me.btnClose.TabIndex = 25
        Me.btnClose.Text = "&Beenden"
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 318)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(688, 16)
        Me.StatusBar1.TabIndex = 26
        '
        'btnDecrypt
        '
        Me.btnDecrypt.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDecrypt.Location = New System.Drawing.Point(544, 176)
        Me.btnDecrypt.Name = "btnDecrypt"
        Me.btnDecrypt.Size = New System.Drawing.Size(140, 23)
        Me.btnDecrypt.TabIndex = 27
        Me.btnDecrypt.Text = "Daten entschlüsseln"
        '
        'btnCrypt
        '
        Me.btnCrypt.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCrypt.Location = New System.Drawing.Point(544, 200)
        Me.btnCrypt.Name = "btnCrypt"
        Me.btnCrypt.Size = New System.Drawing.Size(140, 24)
        Me.btnCrypt.TabIndex = 28
        Me.btnCrypt.Text = "Daten verschlüsseln"
        '
        'btnCheck
        '
        Me.btnCheck.Enabled = False
        Me.btnCheck.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCheck.Location = New System.Drawing.Point(544, 264)
        Me.btnCheck.Name = "btnCheck"
        Me.btnCheck.Size = New System.Drawing.Size(140, 23)
        Me.btnCheck.TabIndex = 29
        Me.btnCheck.Text = "Check Tasks"
        '
        'fmSettings
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(688, 334)
        Me.Controls.Add(Me.btnCheck)
        Me.Controls.Add(Me.btnCrypt)
        Me.Controls.Add(Me.btnDecrypt)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdUnload)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdUpdate)
        Me.Controls.Add(Me.cmdAddNew)
        Me.Controls.Add(Me.lblSettingValue)
        Me.Controls.Add(Me.txtSettingValue)
        Me.Controls.Add(Me.lblSettingKey)
        Me.Controls.Add(Me.txtSettingKey)
        Me.Controls.Add(Me.lvSettings)
        Me.Controls.Add(Me.cmdListAllSettings)
        Me.Controls.Add(Me.chkAutoSave)
        Me.Controls.Add(Me.cmdLoadCfg)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fmSettings"
        Me.Text = "Einstellungen"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdUnload As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents lblSettingValue As System.Windows.Forms.Label
    Friend WithEvents txtSettingValue As System.Windows.Forms.TextBox
    Friend WithEvents lblSettingKey As System.Windows.Forms.Label
    Friend WithEvents txtSettingKey As System.Windows.Forms.TextBox
    Friend WithEvents lvSettings As System.Windows.Forms.ListView
    Friend WithEvents chKey As System.Windows.Forms.ColumnHeader
    Friend WithEvents chValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdListAllSettings As System.Windows.Forms.Button
    Friend WithEvents chkAutoSave As System.Windows.Forms.CheckBox
    Friend WithEvents cmdLoadCfg As System.Windows.Forms.Button
    Friend WithEvents cmdAddNew As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents btnDecrypt As System.Windows.Forms.Button
    Friend WithEvents btnCrypt As System.Windows.Forms.Button
    Friend WithEvents btnCheck As System.Windows.Forms.Button

End Class
