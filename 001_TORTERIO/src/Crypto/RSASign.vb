Imports System
Imports System.Security.Cryptography
Imports System.Text
Imports System.Xml

Namespace Crypto
''' <summary>
''' Signiert einen Text nach dem asymmetrischen Sign-Verfahren
''' </summary>
Public Class RSASign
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
    Public Sub New(rsaKeyOrFileName As String, privateKeyPassword As String)
        MyBase.New(rsaKeyOrFileName, privateKeyPassword)
    End Sub

    ''' <summary>
    ''' Asymmetrisches Sign-Verfahrn
    ''' </summary>
    ''' <param name="message">die zu zertifizierende Botschaft in einem String</param>
    ''' <returns>Base-64-String</returns>
    Public Function Sign(message As String) As String
        If (Me.InstanceRSAcsp Is Nothing) OrElse (Me.InstanceRSAcsp.PublicOnly) Then
            Throw New Exception("Kein gültiger privater Schlüssel geladen!")
        End If

        Dim byteConverter As New UnicodeEncoding()
        Dim messageBytes As Byte() = byteConverter.GetBytes(message)

        Dim signedbytes As Byte() = Me.InstanceRSAcsp.SignData(messageBytes, New SHA1CryptoServiceProvider())

        Return Convert.ToBase64String(signedbytes)
    End Function

    ''' <summary>
    ''' Asymmetrisches Verify-Verfahrn: Prüft, ob eine message durch eine Zertifizierung validiert werden kann.
    ''' Siehe Sign(message As String) As String
    ''' </summary>
    ''' <param name="message">die zu überprüfende Botschaft in einem String</param>
    ''' <param name="signature">die zu überprüfende zertifizierung als Base-64-String</param>
    ''' <returns>true, wenn die Signatur gültig ist</returns>
    Public Function Verify(message As String, signature As String) As Boolean
        Dim messageSignature As Byte() = Convert.FromBase64String(signature)
        Dim byteConverter As New UnicodeEncoding()
        Dim originalMessage As Byte() = byteConverter.GetBytes(message)

        Return Me.InstanceRSAcsp.VerifyData(originalMessage, New SHA1CryptoServiceProvider(), messageSignature)
    End Function

End Class
End Namespace
