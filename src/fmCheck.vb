''' <summary>
''' Picks the time of the scheduled task. OK puts it on the clipboard as text, from where the
''' settings form pastes it into the value of "Schedule".
''' </summary>
Public Class fmCheck

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Clipboard.SetDataObject(dtpTime.Value.ToString("HH:mm"), True)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
