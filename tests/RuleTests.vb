Imports System.Globalization
Imports System.Threading

''' <summary>The rules the scans rest on.</summary>
Public Class RuleTests

    <Fact>
    Public Sub MacBytesAreWrittenAsTwoDigitHexWithTheSeparator()
        Dim gm As New GetMac
        gm.Seperator = "-"
        ' Only the first six bytes are written, and the seventh, 9, is left out. Each byte becomes
        ' two lowercase hex digits.
        Assert.Equal("0a-1b-00-ff-01-02", gm.GetMACStringHex(New Byte() {&HA, &H1B, 0, &HFF, 1, 2, 9}))
        Assert.Equal("", gm.GetMACStringHex(Nothing))
        Assert.Equal("0f", gm.customformat(15))
        Assert.Equal("00", gm.customformat(0))
    End Sub

    <Fact>
    Public Sub SubnetListReplacesTheLastPartAndNeedsFourParts()
        Dim list As New GetSubnetList
        ' The last part, 77, is replaced by 1 to 255, in a Collection indexed from 1.
        Dim ips As Collection = list.GetIPListInCollection("192.0.2.77")
        Assert.Equal(255, ips.Count)
        Assert.Equal("192.0.2.1", ips(1))
        Assert.Equal("192.0.2.255", ips(255))
        ' Three or five parts give Nothing.
        Assert.Null(list.GetIPListInCollection("192.0.2"))
        Assert.Null(list.GetIPListInCollection("192.0.2.0.1"))
    End Sub

    <Fact>
    Public Sub WmiDatesBecomeDateAndTime()
        ' The culture is fixed because the expected text is in en-US format.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Dim boot As New modLastBoot
        ' Date and time are joined by " / ", and the +060 offset does not shift the time.
        Assert.Equal("12/15/2026 / 8:30:05 AM", boot.WmiToDT("20261215083005.000000+060"))
        Assert.Null(boot.WmiToDT("no date"))
    End Sub

End Class
