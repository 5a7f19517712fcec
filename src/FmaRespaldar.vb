' Reads and saves SQL Server and FTP backup settings under one registry key of the current user,
' and lets the user test the database connection from this form. Started with the /Respaldar
' argument, it instead loads those saved settings and runs a backup followed by compression
' through clsSQLBk. GuardaParametros and LeeParametros share the value names and the "W"/"S"
' security codes, so a change to one must be matched in the other. With Option Compare Text, every
' string "=" here ignores case, so "/respaldar" or "windows" also match.
Option Compare Text

Imports Microsoft.Win32


Public Class FmaRespaldar

    Private Sub FmaRespaldar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Verifica si debe ejecutarse en modo transparente
        For Each arg As String In My.Application.CommandLineArgs()
            'Si se encuentra el parametro realiza Backup
            If arg = "/Respaldar" Then
                ' The settings must be loaded into the controls first, because the backup object
                ' is built from the control texts.
                LeeParametros()
                Dim RSeg As String
                ' Converts the combo text back to the one-letter code that GuardaParametros
                ' stores, so clsSQLBk gets the same "W"/"S" value as the registry.
                If cboSeguridad.Text = "Windows" Then
                    RSeg = "W"
                Else
                    RSeg = "S"
                End If

                'Crea la clase con los parametros 
                Dim Respaldo As New clsSQLBk(txtServidor.Text, RSeg, txtUsuario.Text, txtPass.Text, txtNombreBD.Text, "", "", "")
                ' The backup must run before ComprimeBD, which works on the file it produces.
                Respaldo.RespaldaBD()
                Respaldo.ComprimeBD()
                Respaldo = Nothing
                Application.Exit()
            End If
        Next
        ' In normal interactive use, fills the form with the last saved settings.
        LeeParametros()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        GuardaParametros()
        MsgBox("Ejecuta 'SQLBk.exe /Respaldar' para realizar un respaldo de la BD configurado", MsgBoxStyle.Information, "Respaldar")
        Me.Close()
        Application.Exit()
    End Sub

    Public Sub LeeParametros()
        Try
            ' Carga los paramentros de la BD a respaldar
            txtServidor.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "Servidor", Nothing)
            txtNombreBD.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "NombreBD", Nothing)

            ' Carga los paramentros del servidor FTP
            txtFTPServidor.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "FTPServidor", Nothing)
            txtFTPUsuario.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "FTPUsuario", Nothing)
            txtFTPPass.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "FTPPass", Nothing)

            ' If the key or value is missing, Seg is Nothing and Seg.ToString throws; the empty
            ' Catch swallows it, so the fields read above stay loaded and the security controls
            ' keep their designer state.
            Dim Seg As Object = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "Seguridad", Nothing)
            If Seg.ToString = "W" Then
                cboSeguridad.Text = "Windows"
                txtUsuario.Visible = False
                lblUsuario.Visible = False
                txtPass.Visible = False
                lblPass.Visible = False
            ElseIf Seg.ToString = "S" Then
                cboSeguridad.Text = "SQL Server"
                ' User and password are read only for SQL Server security; under Windows security
                ' the boxes keep whatever text they already had.
                txtUsuario.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "Usuario", Nothing)
                txtUsuario.Visible = True
                lblUsuario.Visible = True
                txtPass.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "Password", Nothing)
                txtPass.Visible = True
                lblPass.Visible = True
            End If

        Catch ex As Exception

        End Try
    End Sub

    Public Sub GuardaParametros()
        Try
            ' Guarda la configuracion de la BD a Respaldar
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "Servidor", txtServidor.Text, RegistryValueKind.String)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "NombreBD", txtNombreBD.Text, RegistryValueKind.String)

            ' Guarda la configuracion del servidor FTP
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "FTPServidor", txtFTPServidor.Text, RegistryValueKind.String)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "FTPUsuario", txtFTPUsuario.Text, RegistryValueKind.String)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "FTPPass", txtFTPPass.Text, RegistryValueKind.String)

            If cboSeguridad.Text = "Windows" Then
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "Seguridad", "W", RegistryValueKind.String)
                ' Switching to Windows security overwrites any stored user and password with empty
                ' strings.
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "Usuario", "", RegistryValueKind.String)
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "Password", "", RegistryValueKind.String)
            ElseIf cboSeguridad.Text = "SQL Server" Then
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "Seguridad", "S", RegistryValueKind.String)
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "Usuario", txtUsuario.Text, RegistryValueKind.String)
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "Password", txtPass.Text, RegistryValueKind.String)
            End If
        Catch
        End Try
    End Sub

    Private Sub cboSeguridad_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSeguridad.SelectedIndexChanged
        ' Any text other than "Windows", including an empty one, shows the user and password
        ' fields.
        If cboSeguridad.Text = "Windows" Then
            txtUsuario.Visible = False
            lblUsuario.Visible = False
            txtPass.Visible = False
            lblPass.Visible = False
        Else
            txtUsuario.Visible = True
            lblUsuario.Visible = True
            txtPass.Visible = True
            lblPass.Visible = True
        End If
    End Sub

    Private Sub imgAcercade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgAcercade.Click
        Try
            Me.Hide()
            Me.Close()

            ' ShowDialog blocks until the about form is closed.
            Dim Acercade As New FmaAcercade
            Acercade.ShowDialog()
            Acercade.Visible = True
        Catch
        End Try
    End Sub

    Private Sub txtPass_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPass.TextChanged
    End Sub

    Private Sub txtPass_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPass.Validating
        'Establece la conexion con la BD
        Dim ConexionBD As String
        ' The connection test runs when focus leaves the password box; a failure only shows a
        ' message and does not set e.Cancel, so focus can still move on.
        If cboSeguridad.Text = "Windows" Then
            ConexionBD = "Server=" & txtServidor.Text & ";Integrated Security=true;Connection Timeout=30;Connection LifeTime=10"
        Else
            ' For SQL Server security, user and password go straight from the text boxes into the
            ' connection string.
            ConexionBD = "Server=" & txtServidor.Text & ";Integrated Security=false;user id=" & txtUsuario.Text & ";pwd=" & txtPass.Text & ";Connection Timeout=30;Connection LifeTime=30"
        End If

        ' Using disposes the connection, closing it whether Open succeeded or not.
        Using cxBD As New SqlClient.SqlConnection(ConexionBD)
            Try
                cxBD.Open()
                MsgBox("Conexion exitosa", MsgBoxStyle.Information, "Conectado")
            Catch ex As Exception
                MsgBox("Error al conectar con Servidor o Base de Datos" & vbCrLf & vbCrLf & "'" & ex.Message & "'", MsgBoxStyle.Information, "Conectado")
            End Try
        End Using
    End Sub

End Class
