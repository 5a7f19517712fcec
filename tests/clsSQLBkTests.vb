Public Class clsSQLBkTests

    <Fact>
    Public Sub EncriptaAndDesencriptaAreTripleDesUnderTheDerivedKey()
        ' Made with openssl des-ede3-cbc, key SHA1(UTF-16 "SQLBk") padded to 24 bytes, IV the first 8 bytes of SHA1("").
        Dim Cifrado As Byte() = {&H80, &H66, &HE4, &HCA, &H4F, &HBE, &H95, &H5F, &H8D, &HFB, &H89, &HD9, &H45, &HB7, &H2B, &HA8,
                                 &H49, &HED, &HB2, &H26, &HCB, &H66, &HA1, &H73}
        Dim Buffer As Byte() = System.Text.Encoding.ASCII.GetBytes("Respaldo de la BD")
        Assert.True(New clsSQLBk().Encripta(Buffer, "SQLBk"))
        Assert.Equal(Cifrado, Buffer)
        Assert.Equal("Respaldo de la BD", System.Text.Encoding.ASCII.GetString(New clsSQLBk().Desencripta(Buffer, "SQLBk")))
    End Sub

End Class
