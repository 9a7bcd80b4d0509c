Imports System.Runtime.InteropServices
''' <summary>
''' Sends with NetMessageBufferSend and turns the numeric result into an English status text.
''' </summary>
Public Class NetSend
    ''' <summary>
    ''' Win32 system error codes, declared As Long to match the parameter of
    ''' GetNetSendMessageStatus, which receives the API's Integer result after Send widens it to
    ''' Long.
    ''' </summary>
    Const ERROR_ACCESS_DENIED As Long = 5
    Const ERROR_BAD_NETPATH As Long = 53
    Const ERROR_INVALID_PARAMETER As Long = 87
    Const ERROR_NOT_SUPPORTED As Long = 50
    Const ERROR_INVALID_NAME As Long = 123
    ''' <summary>
    ''' Each NERR_ constant below is NERR_BASE plus an offset, so a change here shifts all three of
    ''' their values.
    ''' </summary>
    Const NERR_BASE As Long = 2100
    '
    Const NERR_SUCCESS As Long = 0
    Const NERR_NetworkError As Long = NERR_BASE + 36   ' 2136
    Const NERR_NameNotFound As Long = NERR_BASE + 173    ' 2273
    Const NERR_UseNotFound As Long = NERR_BASE + 150 ' 2250
    '
    ' Declarations
    '
    Declare Unicode Function NetMessageBufferSend Lib "NETAPI32.dll" ( _
        <MarshalAs(UnmanagedType.LPWStr)> ByVal servername As String, _
        <MarshalAs(UnmanagedType.LPWStr)> ByVal msgname As String, _
        <MarshalAs(UnmanagedType.LPWStr)> ByVal fromname As String, _
        <MarshalAs(UnmanagedType.LPWStr)> ByVal buf As String, ByVal buflen As Integer) As Integer
    '
    Public Shared Function Send(ByVal destination As String, ByVal From As String, ByVal message As String) As String
        '
        ' Send a network message
        Dim lret As Long
        ' Nothing as servername runs the send on the local computer.
        Dim NetworkName As String = Nothing
        '
        lret = NetMessageBufferSend(NetworkName, destination, From, message, message.Length * 2)
        '
        Return GetNetSendMessageStatus(lret)
    End Function
    ' Return message status
    Public Shared Function GetNetSendMessageStatus(ByVal nError As Long) As String
        ' Codes not listed here fall through to the unknown-error text.
        Select Case nError
            ' Zero is the only value reported as success, and because every constant holds a
            ' distinct value, reordering these cases does not change the returned text.
            Case NERR_SUCCESS
                Return "The message was successfully sent"
            ' This text refers to the destination argument of Send, which is passed to the API as
            ' the message name.
            Case NERR_NameNotFound
                Return "Send To not found"
            Case NERR_NetworkError
                Return "General network error occurred"
            Case NERR_UseNotFound
                Return "Network connection not found"
            Case ERROR_ACCESS_DENIED
                Return "Access to computer denied"
            Case ERROR_BAD_NETPATH
                Return "Sent From server name not found."
            ' One parameter Send supplies is the buffer length in bytes, two per UTF-16 character,
            ' so a five-character message is passed with a length of 10.
            Case ERROR_INVALID_PARAMETER
                Return "Invalid parameter(s) specified."
            Case ERROR_NOT_SUPPORTED
                Return "Network request not supported."
            Case ERROR_INVALID_NAME
                Return "Illegal character or malformed name."
            ' A negative result or any unlisted positive code lands here with the same text, so
            ' the numeric code is not returned to the caller.
            Case Else
                Return "Unknown error executing command."
        End Select
    End Function
End Class
