' Runs SQLBk.exe /Respaldar under Mono against the SQL Server stand-in and the FTP server that
' tests/run starts; SQLBK_PRUEBA_SQL, _BD, _FTP and _FTPDIR tell where they are.
Public Class RespaldoTests
    ''' <summary>
    ''' Folder of the assembly that defines FmaRespaldar; SQLBk.exe, its log and the backup files
    ''' are all expected here.
    ''' </summary>
    Private ReadOnly Carpeta As String = Path.GetDirectoryName(GetType(FmaRespaldar).Assembly.Location)

    ''' <summary>
    ''' Seeds the key with a SQL login and FTP settings, runs one backup with the given working
    ''' directory, and returns that run's log.
    ''' </summary>
    Private Function Respalda(ByVal Password As String, ByVal Desde As String) As String
        Limpia()
        Registry.SetValue(Clave, "Servidor", Environ("SQLBK_PRUEBA_SQL"))
        Registry.SetValue(Clave, "NombreBD", "Ventas")
        Registry.SetValue(Clave, "Seguridad", "S")
        Registry.SetValue(Clave, "Usuario", "sa")
        Registry.SetValue(Clave, "Password", Password)
        Registry.SetValue(Clave, "FTPServidor", Environ("SQLBK_PRUEBA_FTP"))
        Registry.SetValue(Clave, "FTPUsuario", "sqlbk")
        Registry.SetValue(Clave, "FTPPass", "Ftp1")
        ' Flushing writes the key out, so the separate mono process sees the values just set.
        Registry.CurrentUser.CreateSubKey("Software\QS_SQLBk").Flush()
        ' The pattern catches both .bak and .bak.gz; deleting the log leaves only this run's lines
        ' in it.
        For Each Viejo As String In Directory.GetFiles(Carpeta, "*.bak*").Concat({Path.Combine(Carpeta, "SQLBk.log")})
            File.Delete(Viejo)
        Next
        Dim Inicio As New ProcessStartInfo("mono", """" & Path.Combine(Carpeta, "SQLBk.exe") & """ /Respaldar")
        Inicio.WorkingDirectory = Desde
        Inicio.UseShellExecute = False
        Using Proceso As Process = Process.Start(Inicio)
            ' A run longer than 120 seconds fails the test instead of hanging it.
            Assert.True(Proceso.WaitForExit(120000))
        End Using
        Return File.ReadAllText(Path.Combine(Carpeta, "SQLBk.log"))
    End Function

    <Fact>
    Public Sub RespaldarLeavesTheGzipBesideTheProgramAndOnTheFtpServer()
        ' Bounds 0 to 300000 give 300001 bytes, and the fixed seed makes them the same on every
        ' run.
        Dim Datos(300000) As Byte
        Dim Azar As New Random(7)
        Azar.NextBytes(Datos)
        File.WriteAllBytes(Path.Combine(Environ("SQLBK_PRUEBA_BD"), "Ventas.mdf"), Datos)

        ' The temp folder differs from Carpeta, so finding the output in Carpeta shows it lands
        ' beside the program, not in the working directory.
        Dim Log As String = Respalda("Secreto1", Path.GetTempPath())

        ' Single requires exactly one match, so no uncompressed .bak may be left beside the .gz.
        Dim Comprimido As String = Assert.Single(Directory.GetFiles(Carpeta, "Ventas *.bak*"))
        Assert.EndsWith(".bak.gz", Comprimido)
        Using Entrada As New GZipStream(File.OpenRead(Comprimido), CompressionMode.Decompress), Salida As New MemoryStream
            Entrada.CopyTo(Salida)
            Assert.Equal(Datos, Salida.ToArray())
        End Using
        Assert.Equal(File.ReadAllBytes(Comprimido), File.ReadAllBytes(Path.Combine(Environ("SQLBK_PRUEBA_FTPDIR"), Path.GetFileName(Comprimido))))
        Assert.Contains("Respaldo OK", Log)
        Assert.Contains("Compresion OK", Log)
        Assert.Contains("Transferencia FTP: " & Path.GetFileName(Comprimido), Log)
    End Sub

    <Fact>
    Public Sub RespaldarLogsAWrongPassword()
        Dim Log As String = Respalda("Equivocada", Carpeta)
        Assert.Contains("Error al respaldar: Login failed for user 'sa'.", Log)
        Assert.Empty(Directory.GetFiles(Carpeta, "*.bak*"))
    End Sub

End Class
