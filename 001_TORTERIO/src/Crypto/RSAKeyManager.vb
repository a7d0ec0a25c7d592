Imports System
Imports System.IO
Imports System.Security.Cryptography

Namespace Crypto
Friend Class RSAKeyManager

    ''' <summary>
    ''' Lädt einen Schlüssel direkt oder aus einer Datei und gibt den geladenen Schlüssel zurück
    ''' </summary>
    ''' <param name="rsaKeyOrFileName">Der RSA-Schlüssel oder der Dateiname</param>
    ''' <returns>null, falls ungültig. geladene Schlüssel</returns>
    Friend Shared Function GetKey(ByVal rsaKeyOrFileName As String) As String
        Return GetKey(rsaKeyOrFileName, "", False)
    End Function

    ''' <summary>
    ''' Lädt einen Schlüssel direkt oder aus einer Datei und gibt den geladenen Schlüssel zurück
    ''' </summary>
    ''' <param name="rsaKeyOrFileName">Der RSA-Schlüssel oder der Dateiname</param>
    ''' <param name="isPrivateKey">Indikationsparameter: true bedeutet, dass der geladene Schlüssel ein privater Schlüssel sein soll</param>
    ''' <returns>null, falls ungültig. geladene Schlüssel</returns>
    Friend Shared Function GetKey(ByVal rsaKeyOrFileName As String, ByVal isPrivateKey As Boolean) As String
        Return GetKey(rsaKeyOrFileName, "", isPrivateKey)
    End Function

    ''' <summary>
    ''' Lädt einen Schlüssel direkt oder aus einer Datei und gibt den geladenen Schlüssel zurück
    ''' </summary>
    ''' <param name="rsaKeyOrFileName">Der RSA-Schlüssel oder der Dateiname</param>
    ''' <param name="privateKeyPassword">Das Passwort für den Fall eines privaten Schlüssels</param>
    ''' <returns>null, falls ungültig. geladene Schlüssel</returns>
    Friend Shared Function GetKey(ByVal rsaKeyOrFileName As String, ByVal privateKeyPassword As String) As String
        Return GetKey(rsaKeyOrFileName, privateKeyPassword, False)
    End Function

    ''' <summary>
    ''' Lädt einen Schlüssel direkt oder aus einer Datei und gibt den geladenen Schlüssel zurück
    ''' </summary>
    ''' <param name="rsaKeyOrFileName">Der RSA-Schlüssel oder der Dateiname</param>
    ''' <param name="privateKeyPassword">Das Passwort für den Fall eines privaten Schlüssels</param>
    ''' <param name="isPrivateKey">Indikationsparameter: true bedeutet, dass der geladene Schlüssel ein privater Schlüssel sein soll</param>
    ''' <returns>null, falls ungültig. geladene Schlüssel</returns>
    Friend Shared Function GetKey(ByVal rsaKeyOrFileName As String, ByVal privateKeyPassword As String, ByVal isPrivateKey As Boolean) As String
        Dim keystring As String
        ' Schlüssel oder Datei?
        If rsaKeyOrFileName.Contains("<RSAKeyValue>") Then
            keystring = rsaKeyOrFileName
        Else
            If Not File.Exists(rsaKeyOrFileName) Then
                Return Nothing
            End If
            Dim sr As New StreamReader(rsaKeyOrFileName)
            keystring = sr.ReadToEnd()
            sr.Close()
        End If

        ' Muss der Key noch entschlüsselt werden?
        If Not String.IsNullOrEmpty(privateKeyPassword) Then
            Try
                keystring = AESCrypto.DecryptByPassword(keystring, privateKeyPassword, "Dornelin.Crypto")
            Catch
                Return Nothing
            End Try
        End If
        ' Falsches Keyformat?
        If keystring Is Nothing OrElse Not keystring.Contains("<RSAKeyValue>") Then
            Return Nothing
        End If

        ' Falsches Keyformat (P bzw. InverseQ fehlen) für privaten Key?
        If isPrivateKey AndAlso Not (keystring.Contains("<P>") AndAlso keystring.Contains("<InverseQ>")) Then
            Return Nothing
        End If

        Return keystring
    End Function

    ''' <summary>
    ''' Lädt einen Schlüssel im XML-Format direkt oder aus einer Datei und gibt den instanzierten RSACryptoServiceProvider-Schlüssel zurück
    ''' </summary>
    ''' <param name="rsaKeyOrFileName">Der RSA-Schlüssel oder der Dateiname</param>
    ''' <param name="privateKeyPassword">Das Passwort für den Fall eines privaten Schlüssels</param>
    ''' <param name="isPrivateKey">Indikationsparameter: true bedeutet, dass der geladene Schlüssel ein privater Schlüssel sein soll</param>
    ''' <returns>null, falls ungültig. geladene Schlüssel</returns>
    ''' <remarks>Ein priavter Key kann auch als Public Key instanziert werden. Der umgekehrte Fall gilt allerdings nicht!</remarks>
    Friend Shared Function GetRSACsp(ByVal rsaKeyOrFileName As String, ByVal privateKeyPassword As String, ByVal isPrivateKey As Boolean) As RSACryptoServiceProvider
        Dim keystring As String
        ' Schlüssel oder Datei? ist's ein gültiger Schlüssel?
        keystring = GetKey(rsaKeyOrFileName, privateKeyPassword, isPrivateKey)
        If String.IsNullOrEmpty(keystring) Then
            Return Nothing
        End If

        Dim cryptoServiceProvider As RSACryptoServiceProvider = Nothing
        ' Install key
        Try
            cryptoServiceProvider = New RSACryptoServiceProvider()
            cryptoServiceProvider.FromXmlString(keystring)
        Catch
            Return Nothing
        End Try
        ' ist nur ein öffentlicher Schlüssel geladen worden, obwohl das Programm einen privaten Schlüssel erwartet
        ' (nicht andersherum!)
        If isPrivateKey AndAlso (cryptoServiceProvider.PublicOnly) Then
            Return Nothing
        End If

        Return cryptoServiceProvider
    End Function

End Class
End Namespace
