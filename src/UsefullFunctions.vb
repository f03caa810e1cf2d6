''' <summary>
''' Swaps bytes between host and network order for 16- and 32-bit integers, whatever the host's byte
''' order, and passes strings to EncryptionUtil under one module-level key that Encrypt and Decrypt
''' both use.
''' </summary>
Module UsefullFunctions
    Private EncryptionKey As String = "FirewallFortify"
    Public Function ntohs(ByVal myBigEndian As UInt16) As UInt16
        ' Swaps the two bytes, so &H1234 becomes &H3412.
        Return ((myBigEndian >> 8) And &HFF) Or ((myBigEndian << 8) And &HFF00)
    End Function


    Public Function ntohl(ByVal nLongNumber As UInt32) As UInt32
        ' Mirrors the four bytes, so &H12345678 becomes &H78563412; the masked parts never
        ' overlap, so adding them acts like Or.
        ntohl = ((nLongNumber And &HFF&) << 24) + _
                ((nLongNumber And &HFF00&) << 8) + _
                ((nLongNumber And &HFF0000) >> 8) + _
                ((nLongNumber And &HFF000000) >> 24)
    End Function

    Public Function htons(ByVal hostshort As UInt16) As UInt16
        Return ntohs(hostshort)
    End Function


    Public Function htonl(ByVal hostlong As UInt32) As UInt32
        Return ntohl(hostlong)
    End Function


#Region "Encryption and Decryption"

    Public Function Encrypt(ByVal Text As String) As String
        Return New EncryptionUtil().EncryptString128Bit(Text, EncryptionKey)
    End Function

    Public Function Decrypt(ByVal CryptedText As String) As String
        Return New EncryptionUtil().DecryptString128Bit(CryptedText, EncryptionKey)
    End Function

#End Region

End Module
