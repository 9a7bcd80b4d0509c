' Resolves an IPv4 address string to a MAC address with an ARP request sent through SendARP, and
' formats the six bytes as lowercase hex joined by Seperator. GetMacAddress returns Nothing when
' the request fails or throws, and GetMACStringHex then returns an empty string, which callers
' test by its length.
Imports System.Runtime.InteropServices
Public Class GetMac
  Public Seperator As String
    Private Declare Function SendARP Lib "iphlpapi.dll" (ByVal DestIP As Int32, _
        ByVal SrcIP As Int32, ByRef pMacAddr As Int64, ByRef PhyAddrLen As Integer) _
        As Integer

    Private Declare Function inet_addr Lib "wsock32.dll" (ByVal s As String) As Int32
    Public Function GetMacAddress(ByVal IP As String) As Byte()
        Dim DestIP As Int32
        Dim SrcIP As Int32
        Dim MacAddr As Int64
        Dim MacAddrLen As Integer
        DestIP = inet_addr(IP)
        ' The buffer length is set to six bytes before the call, and SendARP returns 0 on success.
        MacAddrLen = 6
        SrcIP = 0
        Try
            If SendARP(DestIP, SrcIP, MacAddr, MacAddrLen) = 0 Then
                If Not MacAddrLen = 0 And Not IsNothing(MacAddr) Then
                    ' Get value
                    Dim f As IntegerTypes = Nothing
                    f.Long0 = MacAddr
                    GetMacAddress = {f.Byte0, f.Byte1, f.Byte2, f.Byte3, _
                                     f.Byte4, f.Byte5}
                End If
            End If
        Catch e As Exception
        End Try
    End Function
    Public Function GetMACStringHex(ByVal tab() As Byte) As String
        If IsNothing(tab) Then Return ""
        Dim i As Integer
        i = 0
        Dim conv As String
        Do
            conv = conv & customformat(tab(i)) & Seperator
            i = i + 1
        Loop Until i >= 6
        ' Drops the one trailing character, so bytes {0, 26, 43, 60, 77, 94} with ":" go from
        ' "00:1a:2b:3c:4d:5e:" to "00:1a:2b:3c:4d:5e".
        Return Left(conv, Len(conv) - 1)
    End Function
    Public Function customformat(ByVal c As Byte) As String
        Dim temp As String
        temp = Format(c, "x")
        ' Format with "x" gives unpadded hex, so 10 becomes "a" and then "0a".
        Select Case Len(temp)
            Case 0 : temp = "00"
            Case 1 : temp = "0" & temp
        End Select
        Return temp
    End Function
End Class
