Imports System.Configuration
Imports Microsoft.Win32

''' <summary>
''' The licence values of the program's config file and the Windows product key that a licence is
''' bound to.
''' </summary>
Module licKeys

    ''' <summary>
    ''' The stored licence key; "-" means that no key was entered and the trial runs.
    ''' </summary>
    Public Function readLic() As String
        Return ConfigurationSettings.AppSettings.Get("LCK")
    End Function

    ''' <summary>
    ''' The company key; "-" when there is none.
    ''' </summary>
    Public Function readCompanyKey() As String
        Return ConfigurationSettings.AppSettings.Get("CompanyKey")
    End Function

    ''' <summary>
    ''' Stores the key prefix from the licence dialog in the config file at once.
    ''' </summary>
    Public Sub writeLCKPreKey(ByVal preKey As String)
        Dim settings As New AppSettings(AppDomain.CurrentDomain.SetupInformation.ConfigurationFile, True)
        settings.Update(New AppSetting("LCKPreKey", preKey))
        settings.Dispose()
    End Sub

    ''' <summary>
    ''' Decodes the Windows product key from DigitalProductId: bytes 52 to 66 hold it as a base-24
    ''' number over the alphabet below, written in groups of five. Throws when the value is missing.
    ''' </summary>
    Public Function ConvertXPKey() As String
        Const chars As String = "BCDFGHJKMPQRTVWXY2346789"
        Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion")
        Dim productId As Byte() = Nothing
        If Not key Is Nothing Then productId = key.GetValue("DigitalProductId")
        If productId Is Nothing Then Throw New ApplicationException("The Windows product key (DigitalProductId) was not found.")
        Dim digits(14) As Byte
        Array.Copy(productId, 52, digits, 0, 15)
        Dim result As String = ""
        For i As Integer = 24 To 0 Step -1
            Dim current As Integer = 0
            For j As Integer = 14 To 0 Step -1
                current = current * 256 Xor digits(j)
                digits(j) = current \ 24
                current = current Mod 24
            Next
            result = chars.Chars(current) & result
            If i Mod 5 = 0 And i <> 0 Then result = "-" & result
        Next
        Return result
    End Function

End Module
