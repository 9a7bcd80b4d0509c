''' <summary>
''' Shows a help text; the caller loads the file into txtInfo.
''' </summary>
Public Class frmInfo
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtInfo As System.Windows.Forms.RichTextBox

    Public Sub New()
        MyBase.New()
        Me.txtInfo = New System.Windows.Forms.RichTextBox
        Me.txtInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtInfo.ReadOnly = True
        Me.txtInfo.Name = "txtInfo"
        Me.ClientSize = New System.Drawing.Size(480, 320)
        Me.Controls.Add(Me.txtInfo)
        Me.Name = "frmInfo"
        Me.Text = "Info"
    End Sub

End Class
