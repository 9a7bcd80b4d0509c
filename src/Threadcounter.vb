''' <summary>
''' Holds a count that each worker object raises atomically when it finishes.
''' </summary>
Public Class ThreadCounter
    Public Tc As Integer = 0
End Class
