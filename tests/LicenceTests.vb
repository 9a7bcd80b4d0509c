Imports System.IO
Imports System.Reflection
Imports System.Threading

Public Class LicenceTests
    Implements IDisposable

    Private form As frmEnterLicenseKey
    Private thread As Thread

    ''' <summary>
    ''' Each test gets its own licence dialog, shown modally on a thread of its own that Ui.Start
    ''' runs.
    ''' </summary>
    Public Sub New()
        thread = Ui.Start(Sub()
                              Dim f As New frmEnterLicenseKey
                              f.ShowDialog()
                          End Sub)
        ' Without a Windows product key the dialog first says why it cannot read one.
        Ui.Answer(Ui.WaitForMessage(), DialogResult.OK)
        ' Waits until TextBox2 holds the sys id, so each test starts with the dialog loaded.
        form = Ui.WaitFor(Function(f) TypeOf f Is frmEnterLicenseKey AndAlso DirectCast(f, frmEnterLicenseKey).TextBox2.Text <> "")
    End Sub

    ''' <summary>
    ''' Closing the dialog ends ShowDialog and so ends the thread. The join is bounded to five
    ''' seconds.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.CloseAll()
        thread.Join(5000)
    End Sub

    <Fact>
    Public Sub ShowsTheSysId()
        Assert.NotEqual("", form.TextBox2.Text)
    End Sub

    <Fact>
    Public Sub KeyFieldOpensOnlyForTheRightPrefix()
        ' Of two prefixes that differ only in their last character, only the second is to enable
        ' the key box and the OK button.
        Ui.OnUi(form, Sub() form.TextBox3.Text = "23Oct0E18")
        Assert.False(form.TextBox1.Enabled)
        Assert.False(form.Button1.Enabled)
        Ui.OnUi(form, Sub() form.TextBox3.Text = "23Oct0E19")
        Assert.True(form.TextBox1.Enabled)
        Assert.True(form.Button1.Enabled)
    End Sub

    <Fact>
    Public Sub WrongKeysAreRefused()
        Ui.OnUi(form, Sub() form.TextBox3.Text = "23Oct0E19")
        ' Three wrong keys: the sys id itself, plain text, and a text in the Base64 cipher form
        ' that encryptionKey.encrypt makes.
        For Each key As String In New String() {form.TextBox2.Text, "not a key", encryptionKey.encrypt("ABCDE", "8103")}
            ' The click shows a modal message box, which AnswerUntil answers next, so the change
            ' and the click are posted.
            Ui.Post(form, Sub()
                              form.TextBox1.Text = key
                              form.Button1.PerformClick()
                          End Sub)
            Assert.StartsWith("The key is not valid", Ui.AnswerUntil("The key is not valid", DialogResult.OK))
        Next
        ' After every refusal the stored licence is still "-", which readLic reports while the
        ' trial runs.
        Assert.Equal("-", licKeys.readLic())
    End Sub

    <Fact>
    Public Sub InfoPictureOpensTheHelpText()
        ' The test host's base directory has no trailing separator, unlike the program's, so the
        ' dialog's BaseDirectory & "Infofiles\..." points beside it: the help file is put there too.
        Dim baseDir As String = AppDomain.CurrentDomain.BaseDirectory
        If Not baseDir.EndsWith("/") Then
            Directory.CreateDirectory(baseDir & "Infofiles")
            ' With a baseDir of "/x/bin", the copy goes to "/x/binInfofiles/Licresult.rtf", where
            ' the dialog looks.
            File.Copy(Path.Combine(baseDir, "Infofiles", "Licresult.rtf"), Path.Combine(baseDir & "Infofiles", "Licresult.rtf"), True)
        End If
        ' OnClick is protected, so it is invoked by reflection to raise the picture's Click as a
        ' user's click would.
        Ui.Post(form, Sub() GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.pbGpResult, New Object() {EventArgs.Empty}))
        Dim info As frmInfo = Ui.WaitFor(Of frmInfo)()
        Assert.Contains("Get Key", info.txtInfo.Text)
        ' Closed here so that only the licence dialog is left for Dispose.
        Ui.OnUi(info, Sub() info.Close())
    End Sub

End Class
