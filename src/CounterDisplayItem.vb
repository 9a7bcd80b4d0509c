' Wraps a PerformanceCounter so it can sit in a list control, showing "instance - counter" text
' and testing whether the counter can be opened for writing.
Option Strict On
Option Explicit On 
Imports System
Imports System.Windows.Forms
Imports System.Diagnostics

Public Class CounterDisplayItem
    Private m_Counter As PerformanceCounter

    Public Sub New(ByVal inCounter As PerformanceCounter)
        ' TypeName returns "Nothing" for a null argument, so a null counter takes the Else branch
        ' and is stored as Nothing.
        If TypeName(inCounter) = "PerformanceCounter" Then
            m_Counter = inCounter
        Else
            m_Counter = Nothing
        End If
    End Sub

    Public Property Counter() As PerformanceCounter
        Get
            Return m_Counter
        End Get

        Set(ByVal Value As PerformanceCounter)
            m_Counter = Value
        End Set
    End Property

    ' ToString gets the display name of the counter associated
    ' with this item so that it is properly 
    ' formatted within the list box.

    Public Overrides Function ToString() As String
        If Not (m_Counter Is Nothing) Then
            Return m_Counter.InstanceName & " - " & _
            m_Counter.CounterName
        End If
        Return ""
    End Function

    Public ReadOnly Property IsCustom() As Boolean
        Get
            ' Needs a counter: ReadOnly is read before the Try, and the Finally puts the saved
            ' flag back whether the test read succeeds or throws.
            Dim bOldState As Boolean = m_Counter.ReadOnly

            Try
                m_Counter.ReadOnly = False
                m_Counter.NextValue()
                Return True
            Catch ex As Exception
                Return False
            Finally
                m_Counter.ReadOnly = bOldState
            End Try
        End Get
    End Property

End Class
