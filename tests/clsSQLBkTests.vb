Public Class clsSQLBkTests

    <Fact>
    Public Sub EncriptaXorsEachByteWithTheKeyRule()
        ' Byte i Xor (KeyInts(i) + Asc(key char i)), the last key char repeating: &H10 Xor (1 + 65), &H20 Xor (2 + 66), &H30 Xor (3 + 66).
        Dim Buffer As Byte() = {&H10, &H20, &H30}
        Assert.True(New clsSQLBk().Encripta(Buffer, "AB"))
        Assert.Equal(New Byte() {&H52, &H64, &H75}, Buffer)
    End Sub

    <Fact>
    Public Sub DesencriptaUndoesTripleDesUnderTheDerivedKey()
        ' Made with openssl des-ede3-cbc, key SHA1(UTF-16 "SQLBk") padded to 24 bytes, IV the first 8 bytes of SHA1("").
        Dim Cifrado As Byte() = {&H80, &H66, &HE4, &HCA, &H4F, &HBE, &H95, &H5F, &H8D, &HFB, &H89, &HD9, &H45, &HB7, &H2B, &HA8,
                                 &H49, &HED, &HB2, &H26, &HCB, &H66, &HA1, &H73}
        Assert.Equal("Respaldo de la BD", System.Text.Encoding.ASCII.GetString(New clsSQLBk().Desencripta(Cifrado, "SQLBk")))
    End Sub

End Class
