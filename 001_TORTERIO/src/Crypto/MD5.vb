' Hashes input with MD5 and returns the 16-byte digest as a 24-character Base64 string.
Imports System.Text
Imports System.Security.Cryptography
Namespace Crypto
Public Class MD5
    Private Sub New()
    End Sub

    Public Shared Function MD5Hash(ByVal input As String) As String
        ' The text is encoded as UTF-16 little-endian, so "A" is hashed as bytes 41 00.
        Return MD5Hash(New UnicodeEncoding().GetBytes(input))
    End Function

    Public Shared Function MD5Hash(ByVal input As Byte()) As String
        Dim md5cp As HashAlgorithm = CType(CryptoConfig.CreateFromName("MD5"), HashAlgorithm)
        Dim encoded() As Byte = md5cp.ComputeHash(input)

        Return Convert.ToBase64String(encoded)
    End Function
End Class
End Namespace
