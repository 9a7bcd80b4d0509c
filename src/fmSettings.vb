#Region " Imports "

Imports System
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.IO.Directory
Imports System.IO.File
Imports System.Configuration

#End Region

''' <summary>
''' Edits the configuration file of the running program through an AppSettings object. The program
''' loads the file when the form opens and lists each key/value pair in lvSettings. The user can
''' then add, update and save entries taken from the two text boxes. mcustAppSettings is the shared
''' state: loading replaces it, every edit works on it, and unloading or closing disposes it.
''' Loading enables the edit buttons and unloading disables them. A value can be passed through
''' encryptionKey's encrypt, or through its decrypt for a fixed set of accounts only. A Schedule
''' entry can be filled from fmCheck through the clipboard, then updated and saved in one step.
''' </summary>
Public Class fmSettings
    Inherits System.Windows.Forms.Form

#Region " Code "

    ''' <summary>
    ''' Path of the running AppDomain's configuration file. It is set once in Load and reused by
    ''' every reload.
    ''' </summary>
    Private mstrCFGFile As String
    Private mAppSet As NameValueCollection
    Private mcustAppSettings As AppSettings
    ''' <summary>
    ''' Scratch AppSetting shared by add, update and the loop in ListCustomSettings, so after a
    ''' listing it holds the last entry shown.
    ''' </summary>
    Private mcustAppSet As AppSetting


#Region " Methoden Section - Form "

    Private Sub fmsettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim dom As System.AppDomain = System.AppDomain.CurrentDomain
        ' ConfigurationFile is the .config path the running application was set up with, so
        ' AppSettings is pointed at the program's own settings file.
        mstrCFGFile = dom.SetupInformation.ConfigurationFile
        ' Called directly: the form is not visible yet, and PerformClick clicks only a visible button.
        cmdLoadCfg_Click(cmdLoadCfg, EventArgs.Empty)
        ListCustomSettings()

    End Sub

    Private Sub cmdLoadCfg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoadCfg.Click

        Try
            Dim blnAutoSave As Boolean
            ' Only Checked gives True; Indeterminate counts as False. The flag goes to the
            ' AppSettings constructor.
            If chkAutoSave.CheckState = CheckState.Checked Then blnAutoSave = True Else blnAutoSave = False
            ' The old instance is disposed before it is replaced. If the constructor then throws,
            ' the field stays Nothing and the buttons keep their earlier state.
            If Not mcustAppSettings Is Nothing Then
                mcustAppSettings.Dispose()
                mcustAppSettings = Nothing
            End If
            mcustAppSettings = New AppSettings(mstrCFGFile, blnAutoSave)
            ' The list is only emptied here. Load refills it afterwards, and otherwise the list
            ' button does.
            If lvSettings.Items.Count > 0 Then
                lvSettings.Items.Clear()
            End If
            cmdListAllSettings.Enabled = True
            cmdAddNew.Enabled = True
            cmdUpdate.Enabled = True
            cmdSave.Enabled = True
            cmdUnload.Enabled = True
        Catch objException As Exception
            MessageBox.Show(objException.Message, objException.Source, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub cmdListAllSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdListAllSettings.Click

        ListCustomSettings()

    End Sub

    Private Sub lvSettings_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvSettings.SelectedIndexChanged

        ' Only a single selection fills the boxes. When the selection is cleared the boxes keep
        ' their last values, so Update still targets that key.
        If lvSettings.SelectedItems.Count = 1 Then
            txtSettingKey.Text = lvSettings.SelectedItems.Item(0).SubItems(0).Text
            txtSettingValue.Text = lvSettings.SelectedItems.Item(0).SubItems(1).Text
        End If


        ' The match is case-sensitive, so a key typed as schedule leaves btnCheck disabled.
        If txtSettingKey.Text = "Schedule" Then
            btnCheck.Enabled = True
        Else
            btnCheck.Enabled = False
        End If

    End Sub


    Private Sub cmdAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddNew.Click
        Try
            ' Both fields must be non-empty. The first empty one gets focus and nothing is added.
            If txtSettingKey.Text = String.Empty Then
                MessageBox.Show("You must enter a value for the key.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtSettingKey.Select()
                Exit Sub
            End If
            If txtSettingValue.Text = String.Empty Then
                MessageBox.Show("You must enter a value for the value field.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtSettingValue.Select()
                Exit Sub
            End If
            mcustAppSet = New AppSetting(txtSettingKey.Text, txtSettingValue.Text)
            mcustAppSettings.Add(mcustAppSet)
            ' The list is rebuilt from the collection rather than appended to, so it shows what
            ' AppSettings now holds.
            ListCustomSettings()
            MessageBox.Show("New setting added.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch objException As Exception
            MessageBox.Show(objException.Message, objException.Source, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ListCustomSettings()

        ' With nothing loaded, the list is left as it is.
        If Not mcustAppSettings Is Nothing Then
            Try
                Dim objListItem As ListViewItem
                ' Every listing starts from an empty view, so any selection is lost and the boxes
                ' keep their text.
                lvSettings.Items.Clear()
                For Each mcustAppSet In mcustAppSettings
                    objListItem = lvSettings.Items.Add(mcustAppSet.Key)
                    objListItem.SubItems.Add(mcustAppSet.Value)
                    objListItem = Nothing
                Next
            Catch objException As Exception
                MessageBox.Show(objException.Message, objException.Source, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

    End Sub

    Private Sub fmSettings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' True disposes the settings without resetting controls that are being torn down.
        UnloadConfigSettings(True)

    End Sub

#End Region

#Region " Methoden Section - Update and Save "

    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        Try
            If txtSettingKey.Text = String.Empty Then
                MessageBox.Show("You must enter a value for the key.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtSettingKey.Select()
                Exit Sub
            End If
            If txtSettingValue.Text = String.Empty Then
                MessageBox.Show("You must enter a value for the value field.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtSettingValue.Select()
                Exit Sub
            End If
            mcustAppSet = New AppSetting(txtSettingKey.Text, txtSettingValue.Text)
            ' Validation and refresh match cmdAddNew_Click; only the AppSettings method called
            ' differs.
            mcustAppSettings.Update(mcustAppSet)
            ListCustomSettings()
            MessageBox.Show("Existing setting updated.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch objException As Exception
            MessageBox.Show(objException.Message, objException.Source, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If Not mcustAppSettings Is Nothing Then
            Try
                ' The success message appears only after Save returns without throwing.
                mcustAppSettings.Save()
                MessageBox.Show("Konfiguration Datei gespeichert..", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch objException As Exception
                MessageBox.Show(objException.Message, objException.Source, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    Private Sub cmdUnload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUnload.Click

        UnloadConfigSettings(False)

    End Sub

    Private Sub UnloadConfigSettings(ByVal FormClosing As Boolean)

        Try
            If Not mcustAppSettings Is Nothing Then
                mcustAppSettings.Dispose()
                mcustAppSettings = Nothing
                ' Only the unload button passes False, which returns the form to its unloaded
                ' state.
                If FormClosing = False Then
                    lvSettings.Items.Clear()
                    txtSettingKey.Text = String.Empty
                    txtSettingValue.Text = String.Empty
                    cmdListAllSettings.Enabled = False
                    cmdAddNew.Enabled = False
                    cmdUpdate.Enabled = False
                    cmdSave.Enabled = False
                    ' Focus is moved off the unload button, which holds it after being clicked,
                    ' before that button is disabled.
                    cmdLoadCfg.Select()
                    cmdUnload.Enabled = False
                End If
            End If
        Catch objException As Exception
            MessageBox.Show(objException.Message, objException.Source, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            ' Close raises Closing, which calls UnloadConfigSettings again. The field is already
            ' Nothing by then, so that second call does nothing.
            UnloadConfigSettings(True)
            Me.Close()
        Catch ex As Exception
        End Try

    End Sub

    Private Sub btnDecrypt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDecrypt.Click
        Dim blnAccess As Boolean
        ' Any failure, whether reading the identity or decrypting, is swallowed with no message.
        Try
            ' The account the process runs as, from the operating system without its domain:
            ' Environment.UserName can be taken from the environment (USER under Mono).
            Dim strUser As String = System.Security.Principal.WindowsIdentity.GetCurrent().Name
            ' GetCurrent().Name has the form DOMAIN\name. For CORP\someone, LastIndexOf gives 4
            ' and Substring(5) gives someone. With no backslash, -1 + 1 = 0 keeps the whole name.
            strUser = strUser.Substring(strUser.LastIndexOf("\") + 1)
            ' Comparisons are exact and case-sensitive, so only these four spellings pass.
            If strUser = "jdoe.a" Then blnAccess = True
            If strUser = "Jdoe.A" Then blnAccess = True
            If strUser = "jdoe" Then blnAccess = True
            If strUser = "Jdoe" Then blnAccess = True
            If blnAccess Then
                Dim strResult As String
                ' DeCrypttxt is declared without a type and returns Object, hence the CStr.
                strResult = CStr(DeCrypttxt)
                MsgBox(strResult)
            Else
                MessageBox.Show("Sorry", "Access denied", MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
            End If

        Catch ex As Exception
        End Try
    End Sub

    Function DeCrypttxt()
        Dim cText As String = txtSettingValue.Text
        ' Decrypts whatever the value box shows, using the same fixed second argument that
        ' btnCrypt passes to encrypt.
        Dim cTextback As String = PortObserver.encryptionKey.decrypt(cText, "9A")
        Return cTextback
    End Function

    Private Sub btnCrypt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCrypt.Click
        Try
            Dim NeuerText As String
            ' InputBox returns an empty string on Cancel, and that empty string is still encrypted
            ' into the box.
            NeuerText = InputBox("Bitte geben Sie den neuen Wert an!", "Neue Verschluesselung")
            ' Only the box changes. The encrypted value reaches the file after Update and Save.
            txtSettingValue.Text = encryptionKey.encrypt(NeuerText, "9A")
        Catch
        End Try
    End Sub

    Private Sub btnCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheck.Click

        Dim f As fmCheck = New fmCheck
        Dim k
        Try
            ' Cancel leaves the value as it is, and nothing is saved.
            Dim blnOK As Boolean = (f.ShowDialog() = DialogResult.OK)
            ' A form shown with ShowDialog is hidden, not disposed, on closing, so it is disposed
            ' here once its result is read.
            f.Dispose()
            If Not blnOK Then Exit Sub
            k = System.Windows.Forms.Clipboard.GetDataObject.GetData(DataFormats.Text)
            Me.txtSettingValue.Focus()
            ' Paste puts the clipboard text at the caret in the value box, replacing any selected
            ' text.
            Me.txtSettingValue.Paste()
        Catch ex As Exception
        End Try

        ' Separate Try blocks let update and save run even if pasting failed, each using the value
        ' box as it then stands.
        Try
            ' PerformClick does nothing while the button is disabled, as after unloading. The
            ' chain then changes nothing, and each step that runs shows its own message.
            cmdUpdate.PerformClick()
        Catch ex As Exception
        End Try

        Try
            cmdSave.PerformClick()
        Catch exsa As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Does the same as cmdUpdate_Click but without the success message. Declared without a type,
    ''' it returns Nothing.
    ''' </summary>
    Function UpDateSettings()
        Try
            If txtSettingKey.Text = String.Empty Then
                MessageBox.Show("You must enter a value for the key.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtSettingKey.Select()
                Exit Function
            End If
            If txtSettingValue.Text = String.Empty Then
                MessageBox.Show("You must enter a value for the value field.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtSettingValue.Select()
                Exit Function
            End If
            mcustAppSet = New AppSetting(txtSettingKey.Text, txtSettingValue.Text)
            mcustAppSettings.Update(mcustAppSet)
            ListCustomSettings()

        Catch objException As Exception
            MessageBox.Show(objException.Message, objException.Source, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Does the same as cmdSave_Click but without the success message, and does nothing when no
    ''' settings are loaded.
    ''' </summary>
    Function SaveSettings()
        If Not mcustAppSettings Is Nothing Then
            Try
                mcustAppSettings.Save()
            Catch objException As Exception
                MessageBox.Show(objException.Message, objException.Source, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Function


#End Region

End Class
