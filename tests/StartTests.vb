Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.CloseAll()
    End Sub

    Private Sub FreshTrial()
        ' Points XDG_CONFIG_HOME at a new, random temp folder, so the per-user files the program
        ' writes there, including the trial's start file, begin empty for this test.
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()))
    End Sub

    ''' <summary>Starts the program as a user does, runs the checks, and closes its main window.</summary>
    Private Sub RunToMainWindow(ByVal duringStart As Action)
        ' Main runs on an STA thread and returns once its main window closes; the Join below waits
        ' up to ten seconds for that.
        Dim main = Ui.Start(AddressOf frmCapture.Main)
        duringStart()
        Dim window As frmCapture = Ui.WaitFor(Of frmCapture)()
        Ui.OnUi(window, Sub() window.Close())
        Assert.True(main.Join(10000))
    End Sub

    <Fact>
    Public Sub FreshTrialShowsTenDaysThenTheMainWindow()
        FreshTrial()
        RunToMainWindow(Sub()
                            ' Matches on the status text, since the splash can be visible before
                            ' the trial days are written into its label.
                            Dim splash As fmSplash = Ui.WaitFor(Function(f) TypeOf f Is fmSplash AndAlso DirectCast(f, fmSplash).lblstatus.Text.Contains("Days left"))
                            Assert.Contains("Trial valid until", splash.lblstatus.Text)
                            Assert.Contains("10 Days left!", splash.lblstatus.Text)
                        End Sub)
    End Sub

    <Fact>
    Public Sub ExpiredTrialAsksForTheLicenceKey()
        FreshTrial()
        ' This first run only lets the program create its trial files.
        RunToMainWindow(Sub()
                        End Sub)
        ' The trial's start date, as the first start wrote it, is moved 11 days back.
        Dim startFile As String = Directory.GetFiles(Environment.GetEnvironmentVariable("XDG_CONFIG_HOME"), "10VS1105.I8S", SearchOption.AllDirectories).Single()
        File.WriteAllText(startFile, DateTime.Now.AddDays(-11).ToString() & vbCrLf)
        RunToMainWindow(Sub()
                            ' Answering Yes leads, after one more box, to the licence key dialog;
                            ' closing it lets the start go on to the main window.
                            Assert.Equal("Would you please enter your license key?", Ui.Answer(Ui.WaitForMessage(), DialogResult.Yes))
                            Ui.Answer(Ui.WaitForMessage(), DialogResult.OK)
                            Dim dialog As frmEnterLicenseKey = Ui.WaitFor(Of frmEnterLicenseKey)()
                            Ui.OnUi(dialog, Sub() dialog.Close())
                        End Sub)
    End Sub

End Class
