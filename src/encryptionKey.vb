Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Symmetric encryption of short texts. The output is Base64, so it can be stored in the settings
''' file; decrypt throws when the text is no such cipher or the key does not fit.
''' </summary>
Module encryptionKey

    Private Function Cipher(ByVal key As String) As TripleDESCryptoServiceProvider
        Dim des As New TripleDESCryptoServiceProvider
        des.Key = New MD5CryptoServiceProvider().ComputeHash(Encoding.UTF8.GetBytes(key))
        des.Mode = CipherMode.ECB
        Return des
    End Function

    Public Function encrypt(ByVal text As String, ByVal key As String) As String
        Dim data As Byte() = Encoding.UTF8.GetBytes(text)
        Return Convert.ToBase64String(Cipher(key).CreateEncryptor().TransformFinalBlock(data, 0, data.Length))
    End Function

    Public Function decrypt(ByVal text As String, ByVal key As String) As String
        Dim data As Byte() = Convert.FromBase64String(text)
        Return Encoding.UTF8.GetString(Cipher(key).CreateDecryptor().TransformFinalBlock(data, 0, data.Length))
    End Function

End Module
