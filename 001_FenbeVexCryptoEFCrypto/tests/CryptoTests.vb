Imports FenbeVexCrypto.EFCrypto
Imports Xunit

Public Class CryptoTests

    <Fact>
    Public Sub EncryptdataKeepsTheStoredCipherText()
        ' The expected cipher text is fixed, so any change in how Encryptdata encodes its output
        ' shows here.
        Assert.Equal("I1ZAeGRKEsAA", New Crypto().Encryptdata("abc"))
    End Sub

    <Fact>
    Public Sub DecryptDataGivesTheSameTextBack()
        Dim cipherText As String = New Crypto().Encryptdata("m3admin")
        Assert.Equal("m3admin", New Crypto().DecryptData(cipherText))
        ' Non-ASCII letters must come back unchanged, so the encoding must cover them in both
        ' directions.
        Assert.Equal("Zoë Müller", New Crypto().DecryptData(New Crypto().Encryptdata("Zoë Müller")))
    End Sub
End Class
