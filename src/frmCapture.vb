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
