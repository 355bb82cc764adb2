Imports Xunit

Public Class StringCryptionTests

    <Fact>
    Public Sub EncryptThenDecryptWithTheSameKeyGivesTheText()
        Dim crypt As New StringCryption()
        ' Encrypt and Decrypt take the same numeric key, and the round trip must return the exact
        ' text.
        Dim cipher As String = crypt.Encrypt("Adgangskode=Hemmelig 42", 10)

        Assert.NotEqual("Adgangskode=Hemmelig 42", cipher)
        Assert.Equal("Adgangskode=Hemmelig 42", crypt.Decrypt(cipher, 10))
    End Sub

    <Fact>
    Public Sub AKnownTextAndKeyGiveAKnownCipher()
        Dim cipher As String = New StringCryption().Encrypt("LandeVik", 10)

        ' Compares character codes, so the cipher for this text and key is fixed.
        Assert.Equal("22,11,86,0,84,41,92,15", String.Join(",", cipher.Select(Function(c) AscW(c).ToString())))
    End Sub

End Class
