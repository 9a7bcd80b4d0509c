Imports System.Reflection
Imports System.Threading

''' <summary>
''' Drives the program's windows from the test thread: the program runs on its own STA thread, as
''' it would for a user, and the test waits for its windows and acts on them on that thread.
''' </summary>
Module Ui

    Public Function Start(ByVal action As ThreadStart) As Thread
        Dim t As New Thread(action)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        Return t
    End Function

    Public Function WaitFor(ByVal match As Func(Of Form, Boolean), Optional ByVal seconds As Integer = 20) As Form
        Dim until As Date = Now.AddSeconds(seconds)
        Do While Now < until
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                If f.Visible AndAlso match(f) Then Return f
            Next
            Thread.Sleep(100)
        Loop
        Throw New TimeoutException("No such window came up; open: " & String.Join(", ", Application.OpenForms.Cast(Of Form).Select(Function(f) f.GetType().Name & " " & f.Text & " " & If(f.GetType().Name = "MessageBoxForm", MessageText(f), ""))))
    End Function

    ''' <summary>
    ''' Closes every window a test left open, so that the next test starts with none.
    ''' </summary>
    Public Sub CloseAll()
        Dim until As Date = Now.AddSeconds(10)
        Do
            Dim open As Form() = Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible).ToArray()
            If open.Length = 0 OrElse Now > until Then Exit Do
            For Each f As Form In open
                Try
                    Post(f, Sub() f.Close())
                Catch ex As Exception
                End Try
            Next
            Thread.Sleep(300)
        Loop
    End Sub

    Public Function WaitFor(Of T As Form)(Optional ByVal seconds As Integer = 20) As T
        Return WaitFor(Function(f) TypeOf f Is T, seconds)
    End Function

    Public Sub WaitUntil(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 20)
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until condition()
            If Now > until Then Throw New TimeoutException("The condition did not come true.")
            Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>Answers the input box of that title with the text, as a user types it and clicks OK.</summary>
    Public Sub FillInput(ByVal title As String, ByVal text As String)
        Dim box As Form = WaitFor(Function(f) f.Text = title AndAlso f.Controls.OfType(Of TextBox).Any())
        OnUi(box, Sub()
                      box.Controls.OfType(Of TextBox).First().Text = text
                      box.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                  End Sub)
        WaitUntil(Function() Not box.Visible)
    End Sub

    ''' <summary>The next message box, with its text.</summary>
    Public Function WaitForMessage(Optional ByVal seconds As Integer = 20) As Form
        Return WaitFor(Function(f) f.GetType().Name = "MessageBoxForm", seconds)
    End Function

    Public Function MessageText(ByVal box As Form) As String
        Return box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
    End Function

    ''' <summary>Closes a message box with the answer given and returns its text.</summary>
    Public Function Answer(ByVal box As Form, ByVal result As DialogResult) As String
        Dim text As String = MessageText(box)
        OnUi(box, Sub() box.DialogResult = result)
        Return text
    End Function

    ''' <summary>Starts an action that opens a modal window, without waiting for it.</summary>
    Public Sub Post(ByVal f As Control, ByVal action As Action)
        f.BeginInvoke(action)
    End Sub

    ''' <summary>Answers every message box up to the one whose text holds the words, and returns it.</summary>
    Public Function AnswerUntil(ByVal words As String, ByVal result As DialogResult) As String
        Do
            Dim text As String = Answer(WaitForMessage(), result)
            If text.Contains(words) Then Return text
        Loop
    End Function

    Public Sub OnUi(ByVal f As Control, ByVal action As Action)
        f.Invoke(action)
    End Sub

    Public Function OnUi(Of T)(ByVal f As Control, ByVal func As Func(Of T)) As T
        Return f.Invoke(func)
    End Function

End Module
