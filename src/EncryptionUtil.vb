Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' 128-bit AES encryption of text for data.dat and the saved password. The key is the first 128
''' bits of the SHA-256 hash of the key string; each result is Base64 text of a fresh IV followed by
''' the cipher text.
''' </summary>
Public Class EncryptionUtil

    Private Function CreateAes(ByVal key As String) As Aes
        Dim aes As Aes = Aes.Create()
        Dim hash() As Byte
        Using sha As SHA256 = SHA256.Create()
            hash = sha.ComputeHash(Encoding.UTF8.GetBytes(key))
        End Using
        ReDim Preserve hash(15)
        aes.Key = hash
        Return aes
    End Function

    Public Function EncryptString128Bit(ByVal text As String, ByVal key As String) As String
        Using aes As Aes = CreateAes(key)
            aes.GenerateIV()
            Dim plain() As Byte = Encoding.UTF8.GetBytes(text)
            Dim cipher() As Byte = aes.CreateEncryptor().TransformFinalBlock(plain, 0, plain.Length)
            Dim result(aes.IV.Length + cipher.Length - 1) As Byte
            aes.IV.CopyTo(result, 0)
            cipher.CopyTo(result, aes.IV.Length)
            Return Convert.ToBase64String(result)
        End Using
    End Function

    ''' <summary>
    ''' An empty string decrypts to an empty string (no password saved).
    ''' </summary>
    Public Function DecryptString128Bit(ByVal cipherText As String, ByVal key As String) As String
        If cipherText = "" Then Return ""
        Dim data() As Byte = Convert.FromBase64String(cipherText)
        Using aes As Aes = CreateAes(key)
            Dim iv(15) As Byte
            Array.Copy(data, iv, 16)
            aes.IV = iv
            Return Encoding.UTF8.GetString(aes.CreateDecryptor().TransformFinalBlock(data, 16, data.Length - 16))
        End Using
    End Function

End Class
