Option Strict Off
Option Explicit On
Imports System.Net.Dns


Public Class GetSubnetList


    Public Function GetIPListInCollection(ByVal subnet As String) As Collection

        Dim x() As String = Split(subnet, ".")
        If UBound(x) = 3 Then
            Dim ips As New Collection
            Dim i As Integer ' declare a local variable for count
            ' Skips .0 but includes .255, which gives 255 entries in a 1-based Collection.
            For i = 1 To 255
                x(3) = CStr(i)
                ips.Add(Join(x, "."))
            Next i
            ' return the contents of Ips to the calling code
            Return ips
        End If

    End Function

    Public Function GetIPListInArray(ByVal subnet As String) As String()

        Dim x() As String = Split(subnet, ".")
        If UBound(x) = 3 Then
            ' ips(254) has 255 slots, filled at index i - 1.
            Dim ips(254) As String
            Dim i As Integer ' declare a local variable for count
            For i = 1 To 255
                x(3) = CStr(i)
                ips(i - 1) = Join(x, ".")
            Next i
            ' return the contents of Ips to the calling code
            Return ips
        End If

    End Function
    Public Function GetIPAddressListInArray(ByVal subnet As String) As System.Net.IPAddress()

        Dim x() As String = Split(subnet, ".")
        If UBound(x) = 3 Then
            Dim ips(254) As System.Net.IPAddress
            Dim i As Integer ' declare a local variable for count
            For i = 1 To 255
                x(3) = CStr(i)
                ' Parse throws a FormatException when the first three parts do not form a valid
                ' address.
                ips(i - 1) = System.Net.IPAddress.Parse(Join(x, "."))
            Next i
            ' return the contents of Ips to the calling code
            Return ips
        End If

    End Function
    Public Function GetIPAddressListInCollection(ByVal subnet As String) As Collection

        Dim x() As String = Split(subnet, ".")
        If UBound(x) = 3 Then
            Dim ips As New Collection
            Dim i As Integer ' declare a local variable for count
            For i = 1 To 255
                x(3) = CStr(i)
                ips.Add(System.Net.IPAddress.Parse(Join(x, ".")))
            Next i
            ' return the contents of Ips to the calling code
            Return ips
        End If

    End Function

End Class
