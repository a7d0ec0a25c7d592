Imports System
Imports System.Security.Cryptography
Imports System.Text

Namespace Crypto
''' <summary>
''' Kryptografischer SHA1-Hash
''' </summary>
''' <remarks>
''' Zwar ein relativ bekannter, fast veralteter Hash-Algorithmus, aber auf
''' Wunsch hin implementiert.</remarks>
Public Class SHA1
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Hashing-Funktion für Strings
    ''' </summary>
    ''' <param name="input">Eingabe-String</param>
    ''' <returns>Hash des Strings</returns>
    Public Shared Function SHA1Hash([input] As String) As String
        Dim byteInput As Byte() = New UnicodeEncoding().GetBytes([input])
        Return SHA1Hash(byteInput)
    End Function

    ''' <summary>
    ''' Hashing-Funktion für Byte-Arrays
    ''' </summary>
    ''' <param name="input">Eingabe-Bytes</param>
    ''' <returns>Hash als Base-64-String</returns>
    Public Shared Function SHA1Hash([input] As Byte()) As String
        Dim hash As Byte() = CType(CryptoConfig.CreateFromName("SHA1"), HashAlgorithm).ComputeHash([input])
        Return Convert.ToBase64String(hash)
    End Function
End Class
End Namespace
