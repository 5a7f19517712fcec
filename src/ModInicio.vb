Option Compare Text
Option Explicit On


Module ModInicio
    ''' <summary>
    ''' Set once at startup from clsLicencia; any exception while reading or checking the license
    ''' leaves it False.
    ''' </summary>
    Private LicenciaValida As Boolean

    <STAThread()> _
    Public Sub Main()
        Dim Procesado As Boolean = False, Prm As String, F As FmaRespaldar
        Dim Rg As clsLicencia, E As Exception
        Dim Sr As clsSQLBk, Servidor As String, NombreBD As String, FTPServidor As String, FTPUsuario As String, FTPPass As String
        Dim Password As String, Usuario As String, Seguridad As String

        LicenciaValida = False

        Try
            Rg = New clsLicencia
            Rg.LeeParametros()
            LicenciaValida = Rg.EsValida()
            Rg = Nothing
        Catch E
            LicenciaValida = False
        End Try

        ' Each command-line argument is checked, and a backup switch runs the unattended backup
        ' instead of opening the form.
        For Each Prm In My.Application.CommandLineArgs
            ' Under Option Compare Text, the switch matches regardless of case, so /backup also
            ' starts the run.
            If Prm = "/Respaldar" Or Prm = "/Backup" Then
                Try			'	Lee parámetros...
                    Servidor = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "Servidor", Nothing))
                    NombreBD = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "NombreBD", Nothing))
                    Seguridad = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "Seguridad", Nothing))
                    ' Credentials are read only when Seguridad is "S"; otherwise Usuario and
                    ' Password stay Nothing.
                    If Seguridad = "S" Then
                        Usuario = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "Usuario", Nothing))
                        Password = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "Password", Nothing))
                    End If
                    FTPServidor = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "FTPServidor", Nothing))
                    FTPUsuario = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "FTPUsuario", Nothing))
                    FTPPass = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "FTPPass", Nothing))
                Catch E
                    MsgBox("Error al leer parametros" & vbCrLf & E.Message, MsgBoxStyle.Critical, "Cancelado...")
                End Try

                Sr = New clsSQLBk(Servidor, Seguridad, Usuario, Password, NombreBD, FTPServidor, FTPUsuario, FTPPass)
                Sr.EscribeLog(Format(Now, "d/MMM/yyyy hh:mm:ss tt") & " *** Inicio de proceso ***")

                ' This call sits outside any Try, so an exception from it leaves Main; compression
                ' and upload follow only after it returns.
                Sr.RespaldaBD()

                Try
                    Sr.ComprimeBD()
                    ' The upload runs only when an FTP server is configured, since a missing
                    ' registry value converts to an empty string.
                    If FTPServidor <> "" Then Sr.TransferirFTP()
                Catch E
                    ' Compression or upload errors are appended to SQLBk.log in the executable's
                    ' folder, found by cutting ExecutablePath after its last backslash, so the
                    ' end-of-process entry is still written.
                    My.Computer.FileSystem.WriteAllText(Microsoft.VisualBasic.Left(Application.ExecutablePath, InStrRev(Application.ExecutablePath, "\")) & "SQLBk.log", "Error al procesar respaldo: " & E.Message & vbCrLf, True)
                End Try

                Sr.EscribeLog(Format(Now, "d/MMM/yyyy hh:mm:ss tt") & " *** Fin de proceso ***" & vbCrLf)
                Sr = Nothing

                ' Procesado records that a backup ran, so the interactive dialog below is not
                ' shown.
                Procesado = True

                Application.Exit()
            End If

        Next

        If Not Procesado Then
            F = New FmaRespaldar
            F.ShowDialog()
        End If

    End Sub

End Module
