Imports System
Imports System.IO
Imports System.Security.Cryptography

Namespace Crypto
Public MustInherit Class RSABase

    Protected Friend InstanceRSAcsp As RSACryptoServiceProvider

    Protected Sub New()
        InstanceRSAcsp = Nothing
    End Sub

    Protected Sub New(ByVal rsaKeyOrFileName As String)
        InstanceRSAcsp = RSAKeyManager.GetRSACsp(rsaKeyOrFileName, "", False)
    End Sub
    Protected Sub New(ByVal rsaKeyOrFileName As String, ByVal privateKeyPassword As String)
        InstanceRSAcsp = RSAKeyManager.GetRSACsp(rsaKeyOrFileName, privateKeyPassword, False)
    End Sub

    ''' <summary>
    ''' Gibt zurück, ob momentan irgendein geeigneter Key für die Verschlüsselung oder Signierung vorliegt
    ''' </summary>
    Public ReadOnly Property HasValidKey As Boolean
        Get
            Return (Me.InstanceRSAcsp IsNot Nothing)
        End Get
    End Property

    ''' <summary>
    ''' Gibt zurück, ob momentan ein geeigneter privater Key für die Verschlüsselung oder Signierung vorliegt
    ''' </summary>
    Public ReadOnly Property HasValidPrivateKey As Boolean
        Get
            If Me.InstanceRSAcsp IsNot Nothing AndAlso (Not Me.InstanceRSAcsp.PublicOnly) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Entfernt den geladenen Schluessel aus der Instance
    ''' </summary>
    Public Sub UnloadKey()
        If (Me.InstanceRSAcsp IsNot Nothing) Then
            Me.InstanceRSAcsp.Clear()
            Me.InstanceRSAcsp = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Laedt einen Key aus einem Dateinamen oder übernimmt einen Schluessel als XML-String
    ''' </summary>
    ''' <param name="rsaKeyOrFileName">Schluessel in XML-Form oder Dateiname: im letzteren wird der Schluessel als XML-String geladen</param>
    ''' <returns>Erfolg: true, wenn gültiger Schluessel</returns>
    ''' <remarks>Alte Keys werden ueberschrieben. Das MUSS sein, wenn ein neuer Key geladen wird</remarks>
    Public Function LoadKey(ByVal rsaKeyOrFileName As String) As Boolean
        Me.InstanceRSAcsp = RSAKeyManager.GetRSACsp(rsaKeyOrFileName, "", False)
        Return Me.InstanceRSAcsp IsNot Nothing
    End Function

    ''' <summary>
    ''' Laedt einen Key aus einem Dateinamen oder übernimmt einen Schluessel als XML-String
    ''' </summary>
    ''' <param name="rsaKeyOrFileName">Schluessel in XML-Form oder Dateiname: im letzteren wird der Schluessel als XML-String geladen</param>
    ''' <param name="privateKeyPassword">Passwort bei verschlüsseltem Key</param>
    ''' <returns>Erfolg: true, wenn gültiger Schluessel</returns>
    ''' <remarks>Alte Keys werden ueberschrieben. Das MUSS sein, wenn ein neuer Key geladen wird</remarks>
    Public Function LoadKey(ByVal rsaKeyOrFileName As String, ByVal privateKeyPassword As String) As Boolean
        Me.InstanceRSAcsp = RSAKeyManager.GetRSACsp(rsaKeyOrFileName, privateKeyPassword, False)
        Return Me.InstanceRSAcsp IsNot Nothing
    End Function

    ''' <summary>
    ''' Laedt einen privaten Key aus einem Dateinamen oder übernimmt einen Schluessel als XML-String
    ''' </summary>
    ''' <param name="rsaKeyOrFileName">Schluessel in XML-Form oder Dateiname: im letzteren wird der Schluessel als XML-String geladen</param>
    ''' <returns>Erfolg: true, wenn gültiger Schluessel</returns>
    ''' <remarks>Alte Keys werden ueberschrieben. Das MUSS sein, wenn ein neuer Key geladen wird</remarks>
    Public Function LoadPrivateKey(ByVal rsaKeyOrFileName As String) As Boolean
        Me.InstanceRSAcsp = RSAKeyManager.GetRSACsp(rsaKeyOrFileName, "", True)
        Return Me.InstanceRSAcsp IsNot Nothing
    End Function

    ''' <summary>
    ''' Laedt einen privaten Key aus einem Dateinamen oder übernimmt einen Schluessel als XML-String
    ''' </summary>
    ''' <param name="rsaKeyOrFileName">Schluessel in XML-Form oder Dateiname: im letzteren wird der Schluessel als XML-String geladen</param>
    ''' <param name="privateKeyPassword">Passwort bei verschlüsseltem Key</param>
    ''' <returns>Erfolg: true, wenn gültiger Schluessel</returns>
    Public Function LoadPrivateKey(ByVal rsaKeyOrFileName As String, ByVal privateKeyPassword As String) As Boolean
        Me.InstanceRSAcsp = RSAKeyManager.GetRSACsp(rsaKeyOrFileName, privateKeyPassword, True)
        Return Me.InstanceRSAcsp IsNot Nothing
    End Function

    ''' <summary>
    ''' Ändert das Passwort einer verschlüsselten Keydatei
    ''' </summary>
    ''' <param name="privateKeyFileName">Schlüsseldateiname</param>
    ''' <param name="oldPrivateKeyPassword">Alter Passwort des Schlüssels</param>
    ''' <param name="newPrivateKeyPassword">Neuer Passwort des Schlüssels</param>
    ''' <returns>true bei Erfolg; wenn true, dann muss der Key neu geladen werden</returns>
    Public Shared Function ChangePrivateKeyPassword(privateKeyFileName As String, oldPrivateKeyPassword As String, newPrivateKeyPassword As String) As Boolean
        Try
            Dim sw As StreamWriter
            ' Einlesen, entschlüsseln
            Dim keystring As String
            keystring = RSAKeyManager.GetKey(privateKeyFileName, oldPrivateKeyPassword, True)
            If String.IsNullOrEmpty(keystring) Then
                Return False
            Else
                Dim encrypted As String
                encrypted = AESCrypto.EncryptByPassword(keystring, newPrivateKeyPassword, "Dornelin.Crypto")
                ' Schreiben
                sw = File.CreateText(privateKeyFileName)
                sw.Write(encrypted)
                sw.Close()
                Return True
            End If
        Catch exp As Exception
            Return False
        End Try
    End Function

    ' *******************************
    ' * STATIC HELPER
    ' *******************************

    ''' <summary>
    ''' Erzeuge ein paar von RSA-keys und legt dies in die Dateien privateKeyFileName und publicKeyFileName
    ''' </summary>
    ''' <param name="keySize">Schluesselgröße</param>
    ''' <param name="privateKeyFileName">Privater key (unverschlüsselt)</param>
    ''' <param name="publicKeyFileName">Öffentlicher key</param>
    ''' <returns>Erfolg</returns>
    Public Shared Function GenerateKeys(keySize As Integer, privateKeyFileName As String, publicKeyFileName As String) As Boolean
        Return GenerateKeys(keySize, privateKeyFileName, Nothing, publicKeyFileName)
    End Function

    ''' <summary>
    ''' Erzeuge ein paar von RSA-keys und legt dies in die Dateien privateKeyFileName und publicKeyFileName
    ''' </summary>
    ''' <param name="keySize">Schluesselgröße</param>
    ''' <param name="privateKeyFileName">Privater key (unverschlüsselt)</param>
    ''' <param name="privateKeyPassword">Passwort für privaten Key</param>
    ''' <param name="publicKeyFileName">Öffentlicher key</param>
    ''' <returns>Erfolg</returns>
    ''' <remarks>ToXmlString(true) heißt: "alles schreiben, was in dem Key vorhanden ist -- auch private Keys"</remarks>
    Public Shared Function GenerateKeys(keySize As Integer, privateKeyFileName As String, privateKeyPassword As String, publicKeyFileName As String) As Boolean
        Dim strPrivateKey As String
        Dim strPublicKey As String
        Dim swPublic As StreamWriter
        Dim swPrivate As StreamWriter
        Try
            Dim rsaCsp As New RSACryptoServiceProvider(keySize)
            ' Lese die Private Key und die Public Key heraus
            strPrivateKey = rsaCsp.ToXmlString(True)
            If String.IsNullOrEmpty(privateKeyPassword) Then
                ' key hinschreiben, aber etwas formatieren
                strPrivateKey = strPrivateKey.Replace("<", vbCrLf & "<")
                strPrivateKey = strPrivateKey.Replace(">", ">" & vbCrLf)
            Else
                ' Wenn ein Passwort vorliegt: verschlüsseln
                strPrivateKey = AESCrypto.EncryptByPassword(strPrivateKey, privateKeyPassword, "Dornelin.Crypto")
            End If
            ' Private key wegschreiben
            swPrivate = File.CreateText(privateKeyFileName)
            swPrivate.Write(strPrivateKey)
            swPrivate.Close()

            ' key holen und wegschreiben
            swPublic = File.CreateText(publicKeyFileName)
            strPublicKey = rsaCsp.ToXmlString(False)
            ' key hinschreiben, aber etwas formatieren
            strPublicKey = strPublicKey.Replace("<", vbCrLf & "<")
            strPublicKey = strPublicKey.Replace(">", ">" & vbCrLf)
            swPublic.Write(strPublicKey)
            swPublic.Close()

            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Prüft auf einen validen key (öffentlich)
    ''' </summary>
    ''' <param name="rsaKeyOrFileName">Rohdaten eines Keys oder Filename</param>
    ''' <returns>true, wenn valide</returns>
    Public Shared Function isAValidKey(rsaKeyOrFileName As String) As Boolean
        Return isAValidKey(rsaKeyOrFileName, "", False)
    End Function

    ''' <summary>
    ''' Prüft auf einen validen key
    ''' </summary>
    ''' <param name="rsaKeyOrFileName">Rohdaten eines Keys oder Filename</param>
    ''' <param name="isPrivateKey">Indikator, ob privater Key gefordert ist</param>
    ''' <returns>true, wenn valide</returns>
    ''' <remarks>Es wird getestet, ob der key alle nötigen Komponenten des ggf. privaten Keys enthält</remarks>
    Public Shared Function isAValidKey(rsaKeyOrFileName As String, isPrivateKey As Boolean) As Boolean
        Return isAValidKey(rsaKeyOrFileName, "", isPrivateKey)
    End Function

    ''' <summary>
    ''' Prüft auf einen validen key (öffentlich)
    ''' </summary>
    ''' <param name="rsaKeyOrFileName">Rohdaten eines Keys oder Filename</param>
    ''' <param name="privateKeyPassword">Passwort, wenn der Key verschlüsselt ist</param>
    ''' <returns>true, wenn valide</returns>
    Public Shared Function isAValidKey(rsaKeyOrFileName As String, privateKeyPassword As String) As Boolean
        Return isAValidKey(rsaKeyOrFileName, privateKeyPassword, False)
    End Function

    ''' <summary>
    ''' Prüft auf einen validen key
    ''' </summary>
    ''' <param name="rsaKeyOrFileName">Rohdaten eines Keys oder Filename</param>
    ''' <param name="privateKeyPassword">Passwort, wenn der Key verschlüsselt ist</param>
    ''' <param name="isPrivateKey">Indikator, ob privater Key gefordert ist</param>
    ''' <returns>true, wenn valide</returns>
    ''' <remarks>Es wird getestet, ob der key alle nötigen Komponenten des ggf. privaten Keys enthält</remarks>
    Public Shared Function isAValidKey(rsaKeyOrFileName As String, privateKeyPassword As String, isPrivateKey As Boolean) As Boolean
        Dim RSAcsp As RSACryptoServiceProvider
        RSAcsp = RSAKeyManager.GetRSACsp(rsaKeyOrFileName, privateKeyPassword, isPrivateKey)
        Return RSAcsp IsNot Nothing
    End Function

End Class
End Namespace
