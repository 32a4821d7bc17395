Imports System.Configuration
Imports System.Security.Cryptography

''' <summary>
''' Stored values such as a payer's TaxId are kept encrypted: AES-256-CBC with PKCS7 padding,
''' Base64 text, under the key and IV of the settings TaxIdKey and TaxIdIV (hexadecimal).
''' </summary>
Public Class DataEncryption
    Public Shared Function Decrypt(cipherText As String) As String
        Using aes As Aes = Aes.Create()
            aes.Key = Hex(ConfigurationManager.AppSettings("TaxIdKey"))
            aes.IV = Hex(ConfigurationManager.AppSettings("TaxIdIV"))
            Dim data = Convert.FromBase64String(cipherText)
            Using decryptor = aes.CreateDecryptor()
                Return Text.Encoding.UTF8.GetString(decryptor.TransformFinalBlock(data, 0, data.Length))
            End Using
        End Using
    End Function

    Private Shared Function Hex(text As String) As Byte()
        Return Enumerable.Range(0, text.Length \ 2).Select(Function(i) Convert.ToByte(text.Substring(i * 2, 2), 16)).ToArray()
    End Function
End Class
