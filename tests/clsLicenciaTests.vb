''' <summary>
''' Checks that EsValida is false after LeeParametros both with an empty settings key and with a
''' name plus serial 12345678.
''' </summary>
Public Class clsLicenciaTests

    <Fact>
    Public Sub EsValidaRefusesAWrongSerialAndAMissingName()
        Limpia()
        Dim Licencia As New clsLicencia
        Licencia.LeeParametros()
        Assert.False(Licencia.EsValida())

        Registry.SetValue(Clave, "Nombre", "Empresa de Ejemplo")
        Registry.SetValue(Clave, "NoSerie", "12345678")
        Licencia = New clsLicencia
        Licencia.LeeParametros()
        Assert.False(Licencia.EsValida())
    End Sub

End Class
