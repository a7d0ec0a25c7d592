Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Namespace Crypto
''' <summary>
''' Inside this namespace the name resolves to this class, not to the framework class of the same
''' name in System.Security.Cryptography.
''' </summary>
Public Class PasswordDeriveBytes
    Private Sub New()
    End Sub
    Public Shared Function DeriveBytes(ByVal byteCount As Integer, ByVal password As String, ByVal salt As String) As Byte()
        ' PBKDF2 with 1001 iterations, and the salt taken as UTF-16 bytes. Rfc2898DeriveBytes
        ' needs a salt of at least 8 bytes, so a salt of fewer than 4 characters throws. The same
        ' password and salt always give the same key, and decryption depends on that.
        Dim bytes As New Rfc2898DeriveBytes(password, System.Text.Encoding.Unicode.GetBytes(salt), 1001)
        Return bytes.GetBytes(byteCount)
    End Function
End Class
''' <summary>
''' Klasse zum symmetrischen Ver- und Entschlüsseln mit dem AES- Verfahren.
''' </summary>
''' <remarks></remarks>
Public Class AESCrypto
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Erstellt einen Key, Rückgabe als Base64-String
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GenerateKey() As String
        ' RijndaelManaged creates a random 256-bit key by default. It comes back as 44 Base64
        ' characters.
        Dim rm As RijndaelManaged = New RijndaelManaged()
        Return Convert.ToBase64String(rm.Key)
    End Function

    ''' <summary>
    ''' Verschlüsselt einen String mit angegebenen Password (und Salt) mit AES- Verschlüsselung (Ablauf PasswordDeriveBytes/ AesCsp)
    ''' </summary>
    ''' <param name="data">Klartext</param>
    ''' <param name="password">Schlüssel zur Verschlüsselung</param>
    ''' <param name="salt">Salt für PasswordDeriveBytes </param>
    ''' <returns>IV (Base64) + den verschlüsselten Text (Base64)</returns>
    ''' <remarks></remarks>
    Public Shared Function EncryptByPassword(ByVal data As String, password As String, salt As String) As String
        If (data Is Nothing) Then Throw New ArgumentNullException("data", "Data darf nicht NULL sein")

        ' 32 bytes means AES-256. DecryptByPassword must derive the same length.
        Dim key() As Byte = PasswordDeriveBytes.DeriveBytes(32, password, salt)
        Return Encrypt(data, key)
    End Function

    ''' <summary>
    ''' Verschlüsselt einen String mit angegebenen Schlüssel (AES-Verschlüsselung)
    ''' </summary>
    ''' <param name="data">Klartext</param>
    ''' <param name="key">Schlüssel zur Verschlüsselung (Base64)</param>
    ''' <returns>IV (Base64) + den verschlüsselten Text (Base64)</returns>
    ''' <remarks></remarks>
    Public Shared Function Encrypt(ByVal data As String, ByVal key As String) As String
        If (data Is Nothing) Then Throw New ArgumentNullException("data", "Data darf nicht NULL sein")

        ' An invalid Base64 key throws here, while Decrypt with a Base64 key returns Nothing
        ' instead.
        Return Encrypt(data, Convert.FromBase64String(key))
    End Function

    ''' <summary>
    ''' Verschlüsselt einen String
    ''' </summary>
    ''' <param name="data">Klartext</param>
    ''' <param name="key">Schlüssel zur Verschlüsselung</param>
    ''' <returns>IV + den verschlüsselten Text</returns>
    ''' <remarks>IV in den ersten 16 Bystes</remarks>
    Friend Shared Function EncryptToByteArray(ByVal data As String, ByVal key() As Byte) As Byte()
        If (data Is Nothing) Then Throw New ArgumentNullException("data", "Data darf nicht NULL sein")
        ' Lengths other than 16, 24 or 32 bytes are rejected when assigned to aes.Key.
        If (key Is Nothing OrElse key.Length <= 0) Then Throw New ArgumentNullException("Key")

        ' AES-Algorithmus zum Verschlüsseln
        Dim aes As RijndaelManaged = Nothing

        ' Der erzeugte Initialisierungsvektor
        Dim iv As Byte() = Nothing

        ' In diesem Stream wird der Klartext geschrieben
        Dim msEncrypt As MemoryStream = Nothing
        Dim csEncrypt As CryptoStream = Nothing
        ' StreamWriter encodes as UTF-8, and the StreamReader in Decrypt reads it back as UTF-8.
        Dim swEncrypt As StreamWriter = Nothing

        Dim encrypted() As Byte

        Try
            ' erzeugt ein neues RijndaelManaged-Objekt
            aes = New RijndaelManaged()

            'Setzt den Key
            aes.Key = key

            ' A new instance gets a random IV, so the same text encrypts differently on each call.
            ' The IV is stored in front of the ciphertext.
            iv = aes.IV

            ' Erzeugt den Encryptor
            Dim encryptor As ICryptoTransform
            ' Defaults are CBC mode, PKCS7 padding and a 128-bit block, so the IV is always 16
            ' bytes.
            encryptor = aes.CreateEncryptor(aes.Key, aes.IV)

            ' Neuen geschützten (verschlüsselten) Memory Stream anlegen
            msEncrypt = New MemoryStream

            ' Neuen verknüpften Crypto Stream anlegen
            csEncrypt = New CryptoStream(msEncrypt, encryptor, CryptoStreamMode.Write)

            ' Einen Writer anlegen, um in den Crypto String
            swEncrypt = New StreamWriter(csEncrypt)

            'In das StreamWriter-Objekt schreiben
            swEncrypt.Write(data)

        Finally
            ' Stream-Objekte schließen
            If (Not (swEncrypt Is Nothing)) Then
                ' Closing the writer closes the CryptoStream, which writes the final padded block.
                ' It must come before msEncrypt is read.
                swEncrypt.Close()
            End If
            If (Not (csEncrypt Is Nothing)) Then
                csEncrypt.Close()
            End If
            If (Not (msEncrypt Is Nothing)) Then
                msEncrypt.Close()
            End If
            If (Not (aes Is Nothing)) Then
                aes.Clear()
            End If
        End Try

        ' ToArray still works on a closed MemoryStream.
        encrypted = msEncrypt.ToArray()

        ' The layout is the 16-byte IV, then the ciphertext. For example, "Hallo" is 5 bytes,
        ' padded to 16, so the buffer is 32 bytes, which is 44 Base64 characters.
        Dim buffer() As Byte = New Byte(encrypted.Length + 16 - 1) {}
        Array.Copy(iv, buffer, 16)
        Array.Copy(encrypted, 0, buffer, 16, encrypted.Length)

        Return buffer


    End Function

    ''' <summary>
    ''' Verschlüsselt einen String
    ''' </summary>
    ''' <param name="data">Klartext</param>
    ''' <param name="key">Schlüssel zur Verschlüsselung</param>
    ''' <returns>den verschlüsselten Text in Base64, mit IV davor</returns>
    ''' <remarks>IV in den ersten 16 Bystes</remarks>
    Friend Shared Function Encrypt(ByVal data As String, ByVal key() As Byte) As String
        If (data Is Nothing) Then Throw New ArgumentNullException("data", "Data darf nicht NULL sein")

        Return Convert.ToBase64String(EncryptToByteArray(data, key))
    End Function

    ''' <summary>
    ''' Entschlüsselt einen String
    ''' </summary>
    ''' <param name="cipherDataAndIV">verschlüsselter Text mit IV in BASE64</param>
    ''' <param name="password">Passwort zur Entschlüsselung</param>
    ''' <param name="salt">Salt für PasswordDeriveBytes </param>
    ''' <returns>z.B. "True"</returns>
    ''' <remarks></remarks>
    Public Shared Function DecryptByPassword(ByVal cipherDataAndIV As String, password As String, salt As String) As String
        ' Any failure, including a wrong password or malformed input, returns Nothing instead of
        ' throwing.
        Try
            Dim key() As Byte = PasswordDeriveBytes.DeriveBytes(32, password, salt)
            Return Decrypt(cipherDataAndIV, key)
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Entschlüsselt einen String
    ''' </summary>
    ''' <param name="cipherDataAndIV">verschlüsselter Text mit IV in BASE64</param>
    ''' <param name="key">Schlüssel zur Entschlüsselung</param>
    ''' <returns>entschlüsselter Text</returns>
    ''' <remarks></remarks>
    Public Shared Function Decrypt(ByVal cipherDataAndIV As String, ByVal key As String) As String
        Try
            ' split IV + data
            Dim data() As Byte = Convert.FromBase64String(cipherDataAndIV)

            ' Get Array without IV
            Dim mdata() As Byte = New Byte(data.Length() - 16 - 1) {}
            ' Under 16 bytes, the mdata size is negative and throws, so Nothing is returned.
            ' Exactly 16 bytes gives empty ciphertext, which also returns Nothing.
            Dim iv() As Byte = New Byte(16 - 1) {}

            Array.Copy(data, iv, 16)

            Array.Copy(data, 16, mdata, 0, mdata.Length)

            Return Decrypt(mdata, Convert.FromBase64String(key), iv)
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Entschlüsselt einen String
    ''' </summary>
    ''' <param name="cipherDataAndIV">verschlüsselter Text mit IV in BASE64</param>
    ''' <param name="key">Schlüssel zur Entschlüsselung</param>
    ''' <returns>ein entschlüsselter Text</returns>
    ''' <remarks></remarks>
    Friend Shared Function Decrypt(ByVal cipherDataAndIV As String, ByVal key() As Byte) As String
        ' Nothing or an empty string returns Nothing before any decoding.
        If (String.IsNullOrEmpty(cipherDataAndIV)) Then Return Nothing

        Try
            ' split IV + data
            Dim data() As Byte = Convert.FromBase64String(cipherDataAndIV)

            ' Get Array without IV
            Dim mdata() As Byte = New Byte(data.Length() - 16 - 1) {}
            Dim iv() As Byte = New Byte(16 - 1) {}

            Array.Copy(data, iv, 16)

            Array.Copy(data, 16, mdata, 0, mdata.Length)

            Return Decrypt(mdata, key, iv)
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Entschlüsselt einen String
    ''' </summary>
    ''' <param name="cipherDataAndIV">verschlüsselter Text mit IV in BASE64</param>
    ''' <param name="key">Schlüssel zur Entschlüsselung</param>
    ''' <returns>entschlüsselter Text</returns>
    ''' <remarks></remarks>
    Friend Shared Function Decrypt(ByVal cipherDataAndIV As Byte(), ByVal key() As Byte) As String
        Try

            ' Exactly 16 bytes passes this check but gives empty ciphertext, which the inner
            ' Decrypt answers with Nothing.
            If (cipherDataAndIV.Length < 16) Then Return Nothing

            ' Get Array without IV
            Dim mdata() As Byte = New Byte(cipherDataAndIV.Length() - 16 - 1) {}
            Dim iv() As Byte = New Byte(16 - 1) {}

            Array.Copy(cipherDataAndIV, iv, 16)

            Array.Copy(cipherDataAndIV, 16, mdata, 0, mdata.Length)

            Return Decrypt(mdata, key, iv)
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Entschlüsselt einen String
    ''' </summary>
    ''' <param name="cipherData">verschlüsselter Text ohne IV</param>
    ''' <param name="key">Schlüssel zur Entschlüsselung</param>
    ''' <param name="IV">Initialisierungsvektor</param>
    ''' <returns>entschlüsselter Text</returns>
    ''' <remarks>Rijndael erforder ein IV mit 16 Bytes.</remarks>
    Friend Shared Function Decrypt(ByVal cipherData() As Byte, ByVal Key() As Byte, ByVal IV() As Byte) As String
        ' Empty ciphertext or key returns Nothing, not an exception. Even an empty plaintext
        ' encrypts to a full 16-byte block.
        If (cipherData Is Nothing OrElse cipherData.Length <= 0) Then Return Nothing
        If (Key Is Nothing OrElse Key.Length <= 0) Then Return Nothing

        ' AES-Algorithmus zum Entschlüsseln
        Dim aes As RijndaelManaged = Nothing

        ' In diesem Stream werden die entschlüsselten Daten (Klartext) geschrieben
        Dim msDecrypt As MemoryStream = Nothing
        Dim csDecrypt As CryptoStream = Nothing
        Dim srDecrypt As StreamReader = Nothing

        ' Der Klartext
        Dim plaintext As String = Nothing

        Try
            ' AES-Objekt erzeugen
            aes = New RijndaelManaged()

            ' aes setzen
            aes.Key = Key
            ' An IV that is not 16 bytes throws here and ends as Nothing.
            aes.IV = IV

            ' Decryptor erzeugen
            Dim decryptor As ICryptoTransform = aes.CreateDecryptor(aes.Key, aes.IV)

            ' verwaltete Streams erzeugen, wie oben!
            msDecrypt = New MemoryStream(cipherData)
            csDecrypt = New CryptoStream(msDecrypt, decryptor, CryptoStreamMode.Read)
            srDecrypt = New StreamReader(csDecrypt)

            ' Alle Daten aus dem StreamReader auslesen und direkt als Klartext
            ' zurückgeben
            plaintext = srDecrypt.ReadToEnd()
        Catch
            ' A wrong key, bad padding or a bad IV all end up here as Nothing.
            plaintext = Nothing

            ' Der Rest wird in jedem Fall ausgeführt
        Finally
            ' Alle Objekte schließen
            Try
                ' Errors while closing are ignored, so aes.Clear still runs.
                If (Not (srDecrypt Is Nothing)) Then
                    srDecrypt.Close()
                End If
                If (Not (csDecrypt Is Nothing)) Then
                    csDecrypt.Close()
                End If
                If (Not (msDecrypt Is Nothing)) Then
                    msDecrypt.Close()
                End If
            Catch
            End Try
            If (Not (aes Is Nothing)) Then
                ' Clears the key material held by the algorithm object.
                aes.Clear()
            End If
        End Try

        Return plaintext
    End Function
End Class
End Namespace
