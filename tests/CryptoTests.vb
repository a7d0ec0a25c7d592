Imports TORTERIO.Crypto

''' <summary>
''' Round-trip tests for the symmetric, RSA and hybrid routines. Most of them encrypt or sign, then
''' check that only the matching key, password or message gives the original back.
''' </summary>
Public Class CryptoTests
    ''' <summary>DbLayer encrypts every issue filter with this passphrase and salt.</summary>
    <Fact>
    Public Sub FilterTextEncryptedByPasswordDecryptsBack()
        Dim filter = "(ProjectName = 'Alpha') AND (StatusName <> 'Closed')"
        Dim encrypted = AESCrypto.EncryptByPassword(filter, "abcdef", "zyxwvu")
        ' Only checks that the cipher text differs from the plain text. Its format is not
        ' asserted.
        Assert.NotEqual(filter, encrypted)
        Assert.Equal(filter, AESCrypto.DecryptByPassword(encrypted, "abcdef", "zyxwvu"))
    End Sub

    <Fact>
    Public Sub RsaSignatureVerifiesOnlyTheSignedMessage()
        ' A fresh folder named by a GUID keeps the key files of this run apart from those of other
        ' runs.
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString())
        IO.Directory.CreateDirectory(dir)
        Dim privateFile = IO.Path.Combine(dir, "private.xml"), publicFile = IO.Path.Combine(dir, "public.xml")
        ' This overload takes no password, so the private key file is read later without one.
        Assert.True(RSABase.GenerateKeys(1024, privateFile, publicFile))
        Dim signature = New RSASign(privateFile).Sign("Lieferung 42")
        ' Verification uses only the public file, so the signature must carry over from the
        ' signing instance to this one.
        Dim verifier = New RSASign(publicFile)
        Assert.True(verifier.Verify("Lieferung 42", signature))
        ' A message that differs in one digit must fail, so Verify cannot accept just any
        ' well-formed signature.
        Assert.False(verifier.Verify("Lieferung 43", signature))
    End Sub

    <Fact>
    Public Sub AesByKeyAndHashes()
        Dim key = AESCrypto.GenerateKey()
        Dim encrypted = AESCrypto.Encrypt("Geheimnis", key)
        Assert.Equal("Geheimnis", AESCrypto.Decrypt(encrypted, key))
        ' Decrypting with a freshly generated key must return something other than the plain text.
        ' Because the assert needs a value, the call must return rather than throw.
        Assert.NotEqual("Geheimnis", AESCrypto.Decrypt(encrypted, AESCrypto.GenerateKey()))
        ' Both hash the UTF-16 bytes of the text and give Base64.
        Assert.Equal("zhRzz4DGs/2o49/ABq3DFQ==", MD5.MD5Hash("abc"))
        Assert.Equal("nwT0GoSFFBYgUOPWjBp6u0QdwrU=", SHA1.SHA1Hash("abc"))
    End Sub

    <Fact>
    Public Sub RsaAndRsaAesEncryptWithProtectedKeyFileAndChangedPassword()
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString())
        IO.Directory.CreateDirectory(dir)
        Dim privateFile = IO.Path.Combine(dir, "private.xml"), publicFile = IO.Path.Combine(dir, "public.xml")
        ' This overload takes a password between the two file names and protects the private key
        ' file with it.
        Assert.True(RSABase.GenerateKeys(1024, privateFile, "alt", publicFile))
        ' With a wrong password the check must report False rather than throw.
        Assert.False(RSABase.isAValidKey(privateFile, "falsch", True))
        Assert.True(RSABase.isAValidKey(privateFile, "alt", True))

        ' Encryption needs only the public file and no password.
        Dim cipher = RSACrypto.Encrypt("Kurz", publicFile)
        Assert.Equal("Kurz", RSACrypto.Decrypt(cipher, privateFile, "alt"))
        ' 5000 characters are far beyond what one 1024-bit RSA block holds, which is why the
        ' hybrid class is used for this text.
        Dim longText = New String("x"c, 5000)
        Dim hybrid = RSAAESCrypto.Encrypt(longText, publicFile)
        Assert.Equal(longText, RSAAESCrypto.Decrypt(hybrid, privateFile, "alt"))

        ' After the change the old password must fail. The new one must still decrypt text
        ' encrypted before the change, so the key pair itself stays the same.
        Assert.True(RSABase.ChangePrivateKeyPassword(privateFile, "alt", "neu"))
        Assert.False(RSABase.isAValidKey(privateFile, "alt", True))
        ' The instance form takes the file and password in its constructor instead of with each
        ' call.
        Assert.Equal("Kurz", New RSACrypto(privateFile, "neu").Decrypt(cipher))
    End Sub
End Class
