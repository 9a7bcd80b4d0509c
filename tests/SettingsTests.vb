Imports System.IO
Imports System.Threading

''' <summary>
''' Tests the settings dialog against the real configuration file. xUnit builds a new instance for
''' each test, and its constructor opens fmSettings modally on its own STA thread, then waits until
''' the form's list is filled. Tests post clicks that raise modal message boxes, answer those boxes
''' from the test thread, and read the saved file to check what the Update, Add, Save and Check
''' paths wrote. Dispose closes every window, waits for the thread, and writes the file's original
''' text back. The tests assume the file starts with LogDirectory set to Logs and holds a Schedule
''' key.
''' </summary>
Public Class SettingsTests
    Implements IDisposable

    Private ReadOnly configFile As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
    ''' <summary>
    ''' Read once for each test instance, before the form can save anything, so Dispose can undo
    ''' every write the test made.
    ''' </summary>
    Private ReadOnly original As String = File.ReadAllText(configFile)
    Private form As fmSettings
    Private thread As Thread

    Public Sub New()
        thread = Ui.Start(Sub()
                              Dim f As New fmSettings
                              f.ShowDialog()
                          End Sub)
        ' Waiting for a filled list, rather than for any fmSettings, keeps SelectSetting from
        ' running before the settings are loaded.
        form = Ui.WaitFor(Function(f) TypeOf f Is fmSettings AndAlso DirectCast(f, fmSettings).lvSettings.Items.Count > 0)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.CloseAll()
        ' ShowDialog returns once CloseAll has closed the form; the five-second cap keeps a stuck
        ' dialog from hanging teardown.
        thread.Join(5000)
        File.WriteAllText(configFile, original)
    End Sub

    Private Sub SelectSetting(ByVal key As String)
        ' First throws if no list item carries exactly that text.
        Ui.OnUi(form, Sub() form.lvSettings.Items.Cast(Of ListViewItem).First(Function(i) i.Text = key).Selected = True)
    End Sub

    <Fact>
    Public Sub UpdateAndSaveWritesTheFileThenUnload()
        SelectSetting("LogDirectory")
        Assert.Equal("Logs", form.txtSettingValue.Text)
        ' Posted rather than invoked, because the click shows a modal message box and Invoke would
        ' not return until someone answered it.
        Ui.Post(form, Sub()
                          form.txtSettingValue.Text = "NewLogs"
                          form.cmdUpdate.PerformClick()
                      End Sub)
        Assert.Equal("Existing setting updated.", Ui.Answer(Ui.WaitForMessage(), DialogResult.OK))
        Ui.Post(form, Sub() form.cmdSave.PerformClick())
        Ui.Answer(Ui.WaitForMessage(), DialogResult.OK)
        Assert.Contains("<add key=""LogDirectory"" value=""NewLogs"" />", File.ReadAllText(configFile))
        Ui.OnUi(form, Sub() form.cmdUnload.PerformClick())
        Assert.Equal(0, form.lvSettings.Items.Count)
        Assert.False(form.cmdUnload.Enabled)
    End Sub

    <Fact>
    Public Sub AddNewSettingWritesTheFile()
        Ui.Post(form, Sub()
                          form.txtSettingKey.Text = "ReportDirectory"
                          form.txtSettingValue.Text = "Reports"
                          form.cmdAddNew.PerformClick()
                      End Sub)
        Assert.Equal("New setting added.", Ui.Answer(Ui.WaitForMessage(), DialogResult.OK))
        Ui.Post(form, Sub() form.cmdSave.PerformClick())
        Ui.Answer(Ui.WaitForMessage(), DialogResult.OK)
        Assert.Contains("<add key=""ReportDirectory"" value=""Reports"" />", File.ReadAllText(configFile))
    End Sub

    <Fact>
    Public Sub EncryptedValueDecryptsBackButDecryptKeepsItsUserCheck()
        SelectSetting("LogDirectory")
        Ui.Post(form, Sub() form.btnCrypt.PerformClick())
        Ui.FillInput("Neue Verschluesselung", "geheim")
        ' The value changes from Logs to the cipher text only after the input box is answered, so
        ' the test polls until the value is new and not empty.
        Ui.WaitUntil(Function() form.txtSettingValue.Text <> "Logs" AndAlso form.txtSettingValue.Text <> "")
        Dim cipher As String = form.txtSettingValue.Text
        Assert.NotEqual("geheim", cipher)
        Assert.Equal("geheim", encryptionKey.decrypt(cipher, "9A"))
        Ui.Post(form, Sub() form.btnDecrypt.PerformClick())
        ' The decrypt button answers with a Sorry box instead of restoring the value, even right
        ' after encrypting.
        Assert.Equal("Sorry", Ui.Answer(Ui.WaitForMessage(), DialogResult.OK))
    End Sub

    <Fact>
    Public Sub CheckTasksPutsTheChosenTimeIntoSchedule()
        SelectSetting("Schedule")
        Assert.True(form.btnCheck.Enabled)
        Ui.Post(form, Sub() form.btnCheck.PerformClick())
        Dim check As fmCheck = Ui.WaitFor(Of fmCheck)()
        Ui.Post(check, Sub()
                           check.dtpTime.Value = New Date(2026, 1, 1, 7, 45, 0)
                           check.btnOK.PerformClick()
                       End Sub)
        Assert.Equal("Existing setting updated.", Ui.Answer(Ui.WaitForMessage(), DialogResult.OK))
        ' A second box follows the update, and the next line expects the file to hold the new time
        ' by then.
        Ui.Answer(Ui.WaitForMessage(), DialogResult.OK)
        Assert.Contains("<add key=""Schedule"" value=""07:45"" />", File.ReadAllText(configFile))

        ' Cancel keeps the value, whatever the clipboard holds.
        Ui.OnUi(form, Sub() Clipboard.SetText("Feierabend"))
        Ui.Post(form, Sub() form.btnCheck.PerformClick())
        check = Ui.WaitFor(Of fmCheck)()
        Ui.Post(check, Sub() check.btnCancel.PerformClick())
        ' Waiting for the check window to hide makes sure the Cancel handler has run before the
        ' value is read back.
        Ui.WaitUntil(Function() Not check.Visible)
        Assert.Equal("07:45", Ui.OnUi(form, Function() form.txtSettingValue.Text))
    End Sub

End Class
