Imports TORTERIO.Crypto

Public Class CryptoTests
    ''' <summary>DbLayer encrypts every issue filter with this passphrase and salt.</summary>
    <Fact>
    Public Sub FilterTextEncryptedByPasswordDecryptsBack()
        Dim filter = "(ProjectName = 'Alpha') AND (StatusName <> 'Closed')"
        Dim encrypted = AESCrypto.EncryptByPassword(filter, "abcdef", "zyxwvu")
        Assert.NotEqual(filter, encrypted)
        Assert.Equal(filter, AESCrypto.DecryptByPassword(encrypted, "abcdef", "zyxwvu"))
    End Sub

    <Fact>
    Public Sub RsaSignatureVerifiesOnlyTheSignedMessage()
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString())
        IO.Directory.CreateDirectory(dir)
        Dim privateFile = IO.Path.Combine(dir, "private.xml"), publicFile = IO.Path.Combine(dir, "public.xml")
        Assert.True(RSABase.GenerateKeys(1024, privateFile, publicFile))
        Dim signature = New RSASign(privateFile).Sign("Lieferung 42")
        Dim verifier = New RSASign(publicFile)
        Assert.True(verifier.Verify("Lieferung 42", signature))
        Assert.False(verifier.Verify("Lieferung 43", signature))
    End Sub
End Class
