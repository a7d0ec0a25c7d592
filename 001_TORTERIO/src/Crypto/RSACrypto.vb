Imports System
Imports System.Security.Cryptography
Imports System.Text
Imports System.Xml

Namespace Crypto
''' <summary>
''' Verschlüsselt einen Text nach dem asymmetrischen RSA-Verfahren
''' </summary>
Public Class RSACrypto
    Inherits RSABase

    ''' <summary>
    ''' Leerer Konstruktor
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Konstruktor mit direktem Laden eines Schlüssels 
    ''' </summary>
    ''' <param name="rsaKeyOrFileName">Schluessel in XML-Form oder Dateiname: im letzteren wird der Schluessel als XML-String geladen</param>
    Public Sub New(ByVal rsaKeyOrFileName As String)
        MyBase.New(rsaKeyOrFileName)
    End Sub

    ''' <summary>
    ''' Konstruktor mit direktem Laden eines Schlüssels 
    ''' </summary>
    ''' <param name="rsaKeyOrFileName">Schluessel in XML-Form oder Dateiname: im letzteren wird der Schluessel als XML-String geladen</param>
    ''' <param name="privateKeyPassword">Der Schlüssel ist privat und verschlüsselt; gib hier das Passwort an, mit dem der Schlüssel verschlüsselt ist</param>
    Public Sub New(ByVal rsaKeyOrFileName As String, ByVal privateKeyPassword As String)
        MyBase.New(rsaKeyOrFileName, privateKeyPassword)
    End Sub

    ''' <summary>
    ''' Gibt den chiffrierten Ausdruck des gewünschten Klartextes data mit Hilfe des Key rsaKeyOrFileName zurueck.
    ''' </summary>
    ''' <param name="data">
    ''' Der zu verschlüsselnde Text
    ''' </param>
    ''' <param name="rsaKeyOrFileName">
    ''' key oder (privater) Filename des öffentliches Schlüssels: bei Übergabe eines privaten Schlüssels
    ''' wird der Algorithmus mit dem public Part des privaten Schlüssels selbst ausgeführt
    ''' </param>
    ''' <returns>chiffriert</returns>
    Public Shared Function Encrypt(ByVal data As String, ByVal rsaKeyOrFileName As String) As String
        If data Is Nothing Then
            Throw New ArgumentNullException("data", "Data darf nicht NULL sein")
        End If

        Using RSAcsp As RSACryptoServiceProvider = RSAKeyManager.GetRSACsp(rsaKeyOrFileName, "", False)
            If RSAcsp Is Nothing Then
                Throw New Exception("Kein gültiger Schlüssel vorhanden.")
            End If

            Return Encrypt(data, RSAcsp)
        End Using
    End Function

    ''' <summary>
    ''' Gibt den dechiffrierten Ausdruck des Ciphertextes cipherData mit Hilfe des Key rsaKeyOrFileName zurueck.
    ''' </summary>
    ''' <param name="cipherData">
    ''' Der zu entschlüsselnde Ciphertext
    ''' </param>
    ''' <param name="rsaKeyOrFileName">
    ''' privater key oder Filename des privaten Schlüssels
    ''' </param>
    ''' <param name="privateKeyPassword">
    ''' Passwort des ggf. privaten Schlüssels
    ''' </param>
    ''' <returns>dechiffriert</returns>
    Public Shared Function Decrypt(ByVal cipherData As String, ByVal rsaKeyOrFileName As String, ByVal privateKeyPassword As String) As String
        Using RSAcsp As RSACryptoServiceProvider = RSAKeyManager.GetRSACsp(rsaKeyOrFileName, privateKeyPassword, True)
            Return Decrypt(cipherData, RSAcsp)
        End Using
    End Function

    ''' <summary>
    '''     Verschlüsselt einen Klartext mit dem geladenen Schlüssel
    ''' </summary>
    ''' <param name="data">Klartext</param>
    ''' <returns>chiffriert</returns>
    Public Function Encrypt(ByVal data As String) As String
        If data Is Nothing Then
            Throw New ArgumentNullException("data", "Data darf nicht NULL sein")
        End If
        Return Encrypt(data, Me.InstanceRSAcsp)
    End Function

    ''' <summary>
    '''     Entschlüsselt einen Ciphertext mit dem geladenen Schlüssel
    ''' </summary>
    ''' <param name="cipherData">Ciphertext</param>
    ''' <returns>dechiffriert</returns>
    Public Function Decrypt(ByVal cipherData As String) As String
        Return Decrypt(cipherData, Me.InstanceRSAcsp)
    End Function

    ''' <summary>
    '''     Helfer-Funktion: chiffrierter Ausdruck des gewünschten Klartextes data mit Hilfe des Keys RSAcsp.
    ''' </summary>
    ''' <param name="data">Klartext</param>
    ''' <param name="RSAcsp">benutzter Key</param>
    ''' <returns>chiffriert</returns>
    ''' <remarks>Text in Base-64 zurückgegeben und muss so zugewiesen werden</remarks>
    Friend Shared Function Encrypt(ByVal data As String, ByVal RSAcsp As RSACryptoServiceProvider) As String
        If data Is Nothing Then
            Throw New ArgumentNullException("data", "Data darf nicht NULL sein")
        End If
        If RSAcsp Is Nothing Then
            Throw New Exception("Kein RSACryptoServiceProvider vorhanden. Kein gültiger Schlüssel?")
        End If

        Dim maxLetters As Integer = CInt(RSAcsp.KeySize / 16 - 6)
        If data.Length > maxLetters Then
            Throw New Exception("Daten-String zu lang für diese Operation. Darf max. 1/16-6 der Schlüssellänge (also hier " & CStr(maxLetters) & " Zeichen, da der Schlüssel " & CStr(RSAcsp.KeySize) & " bit lang ist.)")
        End If

        Dim ByteConverter As New UnicodeEncoding()
        Dim dataToEncrypt As Byte() = ByteConverter.GetBytes(data)
        Dim encryptedData As Byte() = RSAcsp.Encrypt(dataToEncrypt, False)
        Dim base64String As String = Convert.ToBase64String(encryptedData)
        Return base64String
    End Function

    ''' <summary>
    '''     Helfer-Funktion: Gibt den dechiffrierten Ausdruck des Ciphertextes cipherData mit Hilfe des Keys rsaCsp zurueck.
    ''' </summary>
    ''' <param name="cipherData">Ciphertext</param>
    ''' <param name="rsaCsp">benutzter Key</param>
    ''' <returns>dechiffriert</returns>
    Friend Shared Function Decrypt(ByVal cipherData As String, ByVal rsaCsp As RSACryptoServiceProvider) As String
        ' Entschlüsseln ist nur möglich, wenn ein privater Key geladen ist
        If rsaCsp Is Nothing Then
            Return Nothing
        End If
        If rsaCsp.PublicOnly Then
            Return Nothing
        End If

        Dim plain As [String] = ""

        ' Decrypt the passed byte array without OAEP padding.
        Try
            Dim ByteConverter As New UnicodeEncoding()
            Dim dataToDecrypt As Byte() = Convert.FromBase64String(cipherData)
            Dim plainData As Byte() = rsaCsp.Decrypt(dataToDecrypt, False)
            plain = ByteConverter.GetString(plainData)
        Catch
            ' This Catch block will be reached if Encryption fails due to a bad Private/Public key 
            ' or if the data is not encrypted with this private key.
            plain = Nothing
        End Try

        Return plain
    End Function

End Class
End Namespace
