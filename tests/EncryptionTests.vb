''' <summary>
''' Checks that text encrypted by one Encryption instance differs from the plain text, and that a
''' second instance given its EncryptedText and Salt decrypts it back.
''' </summary>
Public Class EncryptionTests

    <Fact>
    Public Sub EncryptThenDecryptGivesBackThePlainTextWithItsSalt()
        Dim encrypter As New Encryption With {.PlainText = "Pa55-word"}
        encrypter.Encrypt()
        Assert.NotEqual("Pa55-word", encrypter.EncryptedText)

        Dim decrypter As New Encryption With {.EncryptedText = encrypter.EncryptedText, .Salt = encrypter.Salt}
        decrypter.Decrypt()
        Assert.Equal("Pa55-word", decrypter.PlainText)
    End Sub

End Class
