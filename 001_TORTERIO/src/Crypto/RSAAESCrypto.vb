Imports System.Security.Cryptography
Namespace Crypto
''' <summary>
''' Kombinierte AES- RSA Verschlüsselung
''' </summary>
''' <remarks></remarks>
Public Class RSAAESCrypto : Inherits RSABase

    Public Sub New()
        MyBase.New
    End Sub

    Public Sub New(rsaKeyOrFileName As String)
        MyBase.New(rsaKeyOrFileName)
    End Sub

    Public Sub New(rsaKeyOrFileName As String, privateKeyPassword As String)
        MyBase.New(rsaKeyOrFileName, privateKeyPassword)
    End Sub

    ''' <summary>
    ''' Eine kombinerte Verschlüsselung mittels AES und RSA Zertifikat
    ''' </summary>
    ''' <param name="data">Der zu verschlüsselnde Text</param>
    ''' <param name="rsaKeyOrFileName">Der RSA- Key oder ein Pfad zu einer Datei. Dem darin enthaltenen PublicKey wird zur Verschlüsselung verwendet</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Encrypt(ByVal data As String, ByVal rsaKeyOrFileName As String) As String
        If (data Is Nothing) Then Throw New ArgumentNullException("data", "Data darf nicht NULL sein")
        Return Encrypt(data, RSAKeyManager.GetRSACsp(rsaKeyOrFileName, "", False))
    End Function

    ''' <summary>
    ''' Eine kombinierte AES- RSA Entschlüsselung
    ''' </summary>
    ''' <param name="cipherData">Der zu entschlüsselnde Text</param>
    ''' <param name="rsaKeyOrFileName">Der RSA- Key oder ein Pfad zu einer Datei. Dem darin enthaltenen PrivateKey wird zur Entschlüsselung verwendet!</param>
    ''' <param name="privateKeyPassword">Das Passwort des PrivatKeys </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Decrypt(ByVal cipherData As String, ByVal rsaKeyOrFileName As String, ByVal privateKeyPassword As String) As String
        Return Decrypt(cipherData, RSAKeyManager.GetRSACsp(rsaKeyOrFileName, privateKeyPassword, True))
    End Function

    ''' <summary>
    ''' Eine kombinerte Verschlüsselung mittels AES und RSA Zertifikat
    ''' </summary>
    ''' <param name="data">Der zu verschlüsselnde Text</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Encrypt(ByVal data As String) As String
        If (data Is Nothing) Then Throw New ArgumentNullException("data", "Data darf nicht NULL sein")
        Return Encrypt(data, InstanceRSAcsp)
    End Function

    ''' <summary>
    ''' Eine kombinierte AES- RSA Entschlüsselung
    ''' </summary>
    ''' <param name="cipherData">Der zu entschlüsselnde Text</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Decrypt(ByVal cipherData As String) As String
        Return Decrypt(cipherData, InstanceRSAcsp)
    End Function

    ''' <summary>
    ''' Hybride Verschlüsselung, AES-Encryption, RSA-Encryption für den Key 
    ''' </summary>
    ''' <param name="data">Klartext</param>
    ''' <param name="rsaCsp">Schlüssel im Acsp</param>
    ''' <returns>
    ''' RSA_Encrypted_AES_KEY + AES_Encrypted_DATA
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function Encrypt(ByVal data As String, ByVal rsaCsp As RSACryptoServiceProvider) As String
        If (data Is Nothing) Then Throw New ArgumentNullException("data", "Data darf nicht NULL sein")
        ' Throws when no provider is given. Decrypt returns Nothing in that case.
        If (rsaCsp Is Nothing) Then Throw New Exception("Kein gültiger Schlüssel vorhanden.")

        ' 1. Aes- Verschlüsselung
        Dim aes As RijndaelManaged = New RijndaelManaged()
        ' A fresh random 256-bit AES key is made for each message. Only its RSA-encrypted form is
        ' stored.
        Dim aesKey As Byte() = aes.Key
        Dim encryptedData As Byte() = AESCrypto.EncryptToByteArray(data, aesKey)

        ' 2. RSA- Verschlüsselung
        Dim encryptedKey As Byte() = rsaCsp.Encrypt(aesKey, False)

        ' The layout is the RSA block, then the AES output (16-byte IV plus ciphertext). For
        ' example, a 2048-bit key and 5 bytes of text give 256 + 32 = 288 bytes, which is 384
        ' Base64 characters.
        Dim ret As Byte() = New Byte((encryptedKey.Length + encryptedData.Length) - 1) {}

        Array.Copy(encryptedKey, ret, encryptedKey.Length)
        Array.Copy(encryptedData, 0, ret, encryptedKey.Length, encryptedData.Length)

        Return Convert.ToBase64String(ret)
    End Function

    ''' <summary>
    ''' Hybride Entschlüsselung - AES verschlüsselt: Key RSA verschlüsselt
    ''' </summary>
    ''' <param name="cipherData">zu entschlüsselnder Text (Base64)</param>
    ''' <param name="rsaCsp">Schlüssel als CSP- Objekt</param>
    ''' <returns>Klartext</returns>
    ''' <remarks></remarks>
    Friend Shared Function Decrypt(ByVal cipherData As String, ByVal rsaCsp As RSACryptoServiceProvider) As String
        If (rsaCsp Is Nothing) Then Return Nothing
        ' A public-only key cannot decrypt, so Nothing is returned.
        If rsaCsp.PublicOnly Then Return Nothing
        Try
            ' cipherData = Verschlüsselter AES- Schlüssel (=rsaEncrypted-Data) + AES-encrypteter Text

            ' 1. Get the AES. Key (our RSA-encrypted data)
            Dim dataAndKey As Byte() = Convert.FromBase64String(cipherData)
            ' For example, a 2048-bit key gives a 256-byte block. Key sizes are multiples of 8, so
            ' the Double division is exact.
            Dim keyLen As Integer = CType((rsaCsp.KeySize / 8), Integer)
            Dim dataEncrypted As Byte() = New Byte(keyLen - 1) {}
            Dim keyEncrypted As Byte() = New Byte((dataAndKey.Length - keyLen) - 1) {}

            ' dataEncrypted gets the RSA block holding the AES key. keyEncrypted gets the rest,
            ' which is the IV and the AES ciphertext.
            Array.Copy(dataAndKey, dataEncrypted, keyLen)
            Array.Copy(dataAndKey, keyLen, keyEncrypted, 0, keyEncrypted.Length)

            'The AES- Key needs to be symmetric, so we decrypt it
            Dim key As Byte() = rsaCsp.Decrypt(dataEncrypted, False)

            ' 2. Decrypt the keyEncrypted with AES and the decrypted RSA- key 
            Return AESCrypto.Decrypt(keyEncrypted, key)
        Catch ex As Exception
            ' A wrong private key, truncated input or invalid Base64 all return Nothing.
            Return Nothing
        End Try
    End Function
End Class
End Namespace
