Imports System.Threading

''' <summary>Tests that begin with the program's main window open, as a user has it after the start.</summary>
Public MustInherit Class MainWindowTests
    Implements IDisposable

    Protected window As frmCapture
    Protected thread As Thread

    Public Sub New()
        thread = Ui.Start(Sub() Application.Run(New frmCapture))
        window = Ui.WaitFor(Of frmCapture)()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.CloseAll()
        thread.Join(5000)
    End Sub

End Class
