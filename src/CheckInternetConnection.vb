''' <summary>
''' Reports the machine's internet connection state by calling the WinINet function
''' InternetGetConnectedState and testing single bits of the flags it writes back. Each query method
''' makes its own fresh call and keeps no state, so two calls in a row can see different states.
''' ConnectionTypeMsg turns every set bit into one German sentence.
''' </summary>
Public Class CheckInternetConnection

    ''' <summary>
    ''' Each constant is a distinct single bit, so any combination can be set at once, and each
    ''' method tests its bit on its own.
    ''' </summary>
    Public Const ProxyConnection As Int32 = &H4
    Public Const ModemConnectionIsBusy As Int32 = &H8
    Public Const InternetIsOffline As Int32 = &H20
    Public Const InternetConnectionIsConfigured As Int32 = &H40

    Public Const ModemConnection As Int32 = &H1
    Public Const RasInstalled As Int32 = &H10
    Public Const LanConnection As Int32 = &H2

    ''' <summary>
    ''' ByRef lets the native call write the flags into the caller's variable; every caller here
    ''' passes 0 as the second argument.
    ''' </summary>
    Public Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef lpdwFlags As Int32, ByVal dwReserved As Int32) As Int32

    Public Function IsLanConnection() As Boolean

        Dim flags As Int32

        InternetGetConnectedState(flags, 0)
        ' The masked value converts to True when it is nonzero: with flags &H12, &H12 And &H2
        ' gives 2, so True, while IsModemConnection would get &H12 And &H1 = 0, so False.
        IsLanConnection = flags And LanConnection

    End Function
    Public Function IsModemConnection() As Boolean

        Dim flags As Int32

        InternetGetConnectedState(flags, 0)
        IsModemConnection = (flags And ModemConnection)

    End Function

    Public Function IsProxyConnection() As Boolean

        Dim flags As Int32

        InternetGetConnectedState(flags, 0)
        IsProxyConnection = (flags And ProxyConnection)

    End Function

    Public Function IsConnected() As Boolean

        Dim flags As Int32

        ' Only the return value is used: nonzero becomes True, and the flags are discarded.
        IsConnected = InternetGetConnectedState(flags, 0)

    End Function
    Public Function IsRasInstalled() As Boolean

        Dim flags As Int32

        InternetGetConnectedState(flags, 0)
        IsRasInstalled = (flags And RasInstalled)

    End Function
    Public Function ConnectionTypeMsg() As String

        Dim flags As Int32
        Dim Msg As String
        ' Sentences are appended one per set bit, in this fixed order. Msg starts as Nothing,
        ' which concatenation treats as empty, so flags &H12 give the LAN line followed by the RAS
        ' line.
        If InternetGetConnectedState(flags, 0) Then
            If flags And InternetConnectionIsConfigured Then Msg &= "Eine Internet-Verbindung ist eingerichtet." & vbCrLf
            If flags And LanConnection Then Msg &= "Die Verbindung wird über ein LAN (Local Area Network) hergestellt." & vbCrLf
            If flags And ProxyConnection Then
                Msg &= "Die Verbindung verwendet einen Proxy-Server" & vbCrLf
            Else
                Msg &= ""
            End If
            If flags And ModemConnection Then Msg &= " Die Verbindung wird über ein Modem hergestellt." & vbCrLf
            
            If flags And InternetIsOffline Then Msg &= "Die Verbindung ist offline." & vbCrLf
            If flags And ModemConnectionIsBusy Then Msg &= "Das Modem ist zur Zeit beschäftigt, jedoch nicht mit einer Internet-Verbindung." & vbCrLf
            If flags And RasInstalled Then Msg &= "Remote Access Services sind auf dem lokalen System vorhanden." & vbCrLf
        Else
            ' A zero return skips every flag test, so the result is only this sentence.
            Msg &= "Sie sind gegenwärtig nicht mit dem Internet verbunden." & vbCrLf

        End If

        ConnectionTypeMsg = Msg

    End Function

End Class
