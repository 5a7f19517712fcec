''' <summary>
''' Drives the FmaRespaldar form against the settings key under the current user, which each test
''' first empties with Limpia so results do not depend on earlier runs. One test fills the controls
''' and checks what GuardaParametros writes. Another seeds the key and checks what the form shows
''' once loaded. The last checks that the login boxes follow the security choice.
''' </summary>
Public Class FmaRespaldarTests

    <Fact>
    Public Sub GuardaParametrosStoresTheLoginOnlyForSqlServer()
        Limpia()
        Using F As New FmaRespaldar
            F.txtServidor.Text = "127.0.0.1,14330"
            F.txtNombreBD.Text = "Ventas"
            F.txtFTPServidor.Text = "ftp://127.0.0.1:2121/"
            F.txtFTPUsuario.Text = "ftpuser"
            F.txtFTPPass.Text = "ftppass"
            F.cboSeguridad.Text = "SQL Server"
            F.txtUsuario.Text = "sa"
            F.txtPass.Text = "Secreto1"
            F.GuardaParametros()
            ' The security choice is stored as the code S for the text SQL Server, while the seven
            ' other values are stored exactly as typed.
            Assert.Equal(New Object() {"127.0.0.1,14330", "Ventas", "ftp://127.0.0.1:2121/", "ftpuser", "ftppass", "S", "sa", "Secreto1"},
                         {Lee("Servidor"), Lee("NombreBD"), Lee("FTPServidor"), Lee("FTPUsuario"), Lee("FTPPass"), Lee("Seguridad"), Lee("Usuario"), Lee("Password")})

            ' Saving again with Windows must write Usuario and Password as empty strings rather
            ' than remove them, since Lee would give Nothing for a missing value.
            F.cboSeguridad.Text = "Windows"
            F.GuardaParametros()
            Assert.Equal(New Object() {"W", "", ""}, {Lee("Seguridad"), Lee("Usuario"), Lee("Password")})
        End Using
    End Sub

    <Fact>
    Public Sub LoadShowsTheStoredSettings()
        Limpia()
        Registry.SetValue(Clave, "Servidor", "127.0.0.1,14330")
        Registry.SetValue(Clave, "NombreBD", "Ventas")
        Registry.SetValue(Clave, "FTPServidor", "ftp://127.0.0.1:2121/")
        Registry.SetValue(Clave, "Seguridad", "S")
        Registry.SetValue(Clave, "Usuario", "sa")
        Registry.SetValue(Clave, "Password", "Secreto1")
        Using F As New FmaRespaldar
            ' Show raises Load, which fills the controls; it also matters for the visibility
            ' checks, because a WinForms control reports Visible as False while its form is
            ' hidden.
            F.Show()
            Assert.Equal({"127.0.0.1,14330", "Ventas", "ftp://127.0.0.1:2121/", "SQL Server", "sa", "Secreto1"},
                         {F.txtServidor.Text, F.txtNombreBD.Text, F.txtFTPServidor.Text, F.cboSeguridad.Text, F.txtUsuario.Text, F.txtPass.Text})
            Assert.True(F.txtUsuario.Visible AndAlso F.txtPass.Visible)
        End Using

        ' Only Seguridad changes, so Usuario and Password are still stored; the W code alone must
        ' hide the login boxes.
        Registry.SetValue(Clave, "Seguridad", "W")
        Using F As New FmaRespaldar
            F.Show()
            Assert.Equal("Windows", F.cboSeguridad.Text)
            Assert.False(F.txtUsuario.Visible OrElse F.lblUsuario.Visible OrElse F.txtPass.Visible OrElse F.lblPass.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub LoginBoxesFollowTheSecurityChoice()
        Limpia()
        Using F As New FmaRespaldar
            F.Show()
            F.cboSeguridad.SelectedIndex = 0
            Assert.False(F.txtUsuario.Visible OrElse F.lblUsuario.Visible OrElse F.txtPass.Visible OrElse F.lblPass.Visible)
            F.cboSeguridad.SelectedIndex = 1
            Assert.True(F.txtUsuario.Visible AndAlso F.lblUsuario.Visible AndAlso F.txtPass.Visible AndAlso F.lblPass.Visible)
        End Using
    End Sub

End Class
