' Stand-in for the maker's CryptoRegLib.clsCrypto. The .ZZZ format here is our own, not the
' maker's: AES-256-CBC with PKCS7 padding, the key being the SHA-256 and the IV the MD5 of the
' key string (UTF-8), as `openssl enc -aes-256-cbc -K <sha256> -iv <md5>` writes it.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Public Class clsCrypto

    ''' <summary>Decrypts the file strSource into the file strTarget with the key string strKey.</summary>
    Public Sub FileDecrypt(ByVal strSource As String, ByVal strTarget As String, ByVal strKey As String)
        Dim bytKey As Byte() = Encoding.UTF8.GetBytes(strKey)
        Using aes As Aes = Aes.Create(), sha As SHA256 = SHA256.Create(), md5 As MD5 = MD5.Create()
            aes.Key = sha.ComputeHash(bytKey)
            aes.IV = md5.ComputeHash(bytKey)
            Using input As New FileStream(strSource, FileMode.Open, FileAccess.Read),
                  output As New FileStream(strTarget, FileMode.Create, FileAccess.Write),
                  decrypt As New CryptoStream(input, aes.CreateDecryptor(), CryptoStreamMode.Read)
                decrypt.CopyTo(output)
            End Using
        End Using
    End Sub

End Class
