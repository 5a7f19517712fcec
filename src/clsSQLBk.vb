Option Compare Text
Option Explicit On 'introduccion de variables explicita
Option Strict On 'protege las conversiones implicitas de tipos de datos
Option Infer Off 'introduccion de tipos de datos incorrecta
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient 'Names for Ado.net Classes
Imports System.IO
Imports System.Security.Cryptography 'Used for Hash and Encryption needs.)
Imports System.Text 'Needed for ASCII/Unicode chars encoding.)
Imports System.IO.Compression

''' <summary>
''' Backs up a database to a .bak file in the program folder, gzips it, can upload the result by
''' FTP, and appends each outcome to a log in the same folder; RespaldaBD, ComprimeBD and
''' TransferirFTP each read the file the previous one wrote.
''' </summary>
Public Class clsSQLBk
	Private _Servidor As String
  Private _TipoSeguridad As String
  Private _Usuario As String
  Private _Password As String
  Private _NombreBD As String
  Private _NombreRespaldo As String

	Private _FTPServidor As String
  Private _FTPUsuario As String
  Private _FTPPass As String
  '------------------------------------------------------
  'Comprimir archivo
  Private Const TAMBUFFER As Integer = 4096 * 1024 'EL NUMERO MULTIPLICADO POR KB MB GB etc
  '------------------------------------------------------
  'Para el log
    Private CARPETADESTINO As String
#Region "Constructores"
  Public Sub New()
    ' Keeps the executable path up to and including its last backslash, so "C:\app\x.exe" gives
    ' "C:\app\".
    CARPETADESTINO = Left(Application.ExecutablePath, InStrRev(Application.ExecutablePath, "\", , CompareMethod.Text))
  End Sub
	Public Sub New(ByVal Servidor As String, ByVal TipoSeguridad As String, ByVal Usuario As String, ByVal Pass As String, ByVal NombreBD As String, Optional ByVal FTPServidor As String = "", Optional ByVal FTPUsuario As String = "", Optional ByVal FTPPass As String = "")
		_Servidor = Servidor
    _Usuario = Usuario
		_Password = Pass
		_NombreBD = NombreBD
		' Appends a space plus date and time to the minute, so two backups of one database in the
		' same minute share a file name.
		_NombreRespaldo = NombreBD & Format(Now, " yyyyMMdd HHmm")
		_TipoSeguridad = TipoSeguridad
    _FTPServidor = FTPServidor
		_FTPUsuario = FTPUsuario
		_FTPPass = FTPPass
		CARPETADESTINO = Left(Application.ExecutablePath, InStrRev(Application.ExecutablePath, "\", , CompareMethod.Text))
	End Sub
#End Region
#Region "Propiedades"
	''' <summary>
	''' With the parameterless constructor the backup name is Nothing, so this yields only the
	''' folder plus ".bak".
	''' </summary>
	Public ReadOnly Property ArchivoRespaldo() As String
		Get
			Return CARPETADESTINO & _NombreRespaldo & ".bak"
		End Get
	End Property
#End Region
#Region "Metodos"

	Public Sub RespaldaBD()

    Dim Connstring As String
    Dim Inicio As DateTime = Now
    Dim Fin As DateTime
    ' Option Compare Text makes "w" match too; any other value logs in with the stored user and
    ' password.
    If _TipoSeguridad = "W" Then
      Connstring = "Server=" & _Servidor & ";Integrated Security=true;Connection Timeout=0;Connection LifeTime=10"
    Else
      Connstring = "Server=" & _Servidor & ";Integrated Security=false;user id=" & _Usuario & ";pwd=" & _Password & ";Connection Timeout=30;Connection LifeTime=30"
    End If
    Dim Connection As New SqlConnection(Connstring)
    'Abrimos la conexion
    Try
      Connection.Open()
      ' Reset before the path is built, since ArchivoRespaldo and every later step read this
      ' folder.
      CARPETADESTINO = Application.StartupPath & "\"
      ' The database server resolves this path, while the size check below opens it on this
      ' machine, so both must see the same file.
      Dim cmd As SqlCommand = New SqlCommand("BACKUP DATABASE @NombreBD TO DISK=@Archivo", Connection)
      cmd.Parameters.AddWithValue("@NombreBD", _NombreBD)
      cmd.Parameters.AddWithValue("@Archivo", Me.ArchivoRespaldo)
      cmd.CommandTimeout = 0
      cmd.ExecuteNonQuery()
      Connection.Close()
      cmd = Nothing

      Dim bakF As FileStream = File.OpenRead(Me.ArchivoRespaldo)
      Fin = Now
      ' Sizes use integer division, so under 1 Mb shows 0; 135 elapsed seconds log as 2 mins. 15
      ' segs.
      Call EscribeLog(Me.FHLog & " Respaldo OK: " & CARPETADESTINO & _NombreRespaldo & ".bak  ( " & CStr(bakF.Length \ 1024L \ 1024L) & " Mb. en " & CStr(DateDiff(DateInterval.Second, Inicio, Fin) \ 60L) & " mins. " & CStr(DateDiff(DateInterval.Second, Inicio, Fin) - (DateDiff(DateInterval.Second, Inicio, Fin) \ 60L) * 60L) & " segs. )")
      bakF.Close()
      bakF = Nothing
    Catch ex As Exception
      EscribeLog(Me.FHLog & " Error al respaldar: " & ex.Message)
    Finally
      If Connection IsNot Nothing Then Connection.Dispose()
    End Try

  End Sub

  Public Sub ComprimeBD()
    ' VB array bounds give TAMBUFFER + 1 bytes; each read fills at most TAMBUFFER.
    Dim buffer As Byte() = New Byte(TAMBUFFER) {}
    Dim leidos As Integer
    Dim fInfo As FileInfo
    Dim bakF As FileStream = Nothing, bakGZF As FileStream = Nothing
    Try

      bakF = File.OpenRead(Me.ArchivoRespaldo)
      bakGZF = File.Create(CARPETADESTINO & _NombreRespaldo & ".bak.gz")
      'Crear stream de archivos
      Dim gzStream As GZipStream = New GZipStream(bakGZF, CompressionMode.Compress, True)
      Try
        leidos = 0
        Do
          leidos = bakF.Read(buffer, 0, TAMBUFFER)
          If leidos > 0 Then
            'Escribir stream de archivos
            gzStream.Write(buffer, 0, leidos)
          End If

        Loop While leidos > 0
        'Cerrar stream de archivos
        gzStream.Close()
      Finally
        If gzStream IsNot Nothing Then gzStream.Dispose()
      End Try
			' The gzip stream was created with leaveOpen True, so bakGZF is still open here, and
			' its length is final because closing gzStream flushed it. The ratio is 1 minus
			' compressed over original: 100 Mb down to 20 Mb logs 80%.
			Call EscribeLog(Me.FHLog & " Compresion OK: " & CARPETADESTINO & _NombreRespaldo & ".bak.gz ( " & Format((1 - (bakGZF.Length / bakF.Length)), "00%") & " " & CStr(bakF.Length \ 1024L \ 1024L) & " Mb >> " & CStr((bakGZF.Length) \ 1024L \ 1024L) & " Mb )")

      bakF.Close()
			bakGZF.Close()
      fInfo = New FileInfo(Me.ArchivoRespaldo)

      ' The uncompressed backup is deleted only after compression and logging succeed; an earlier
      ' exception keeps it.
      If fInfo.Exists Then fInfo.Delete()
      fInfo = Nothing

    Catch ex As Exception
			EscribeLog(Me.FHLog & " Error al comprimir: " & ex.Message)
		Finally
			' Repeats the closes in case an exception skipped them above; closing a stream twice
			' has no further effect.
			If bakF IsNot Nothing Then bakF.Close()
			If bakGZF IsNot Nothing Then bakGZF.Close()
		End Try

  End Sub
  ''' <summary>
  ''' SHA-1 yields 20 bytes; ReDim Preserve truncates to the requested length or pads with zero
  ''' bytes, so a 24-byte key gets four zeros and an 8-byte IV keeps the first eight.
  ''' </summary>
  Private Function TruncateHash(key As String, length As Integer) As Byte()
		Dim sha As SHA1CryptoServiceProvider = New SHA1CryptoServiceProvider()
    ' Hash the key 
		Dim keyBytes As Byte() = Encoding.Unicode.GetBytes(key)
		Dim hash As Byte() = sha.ComputeHash(keyBytes)
    ' Truncate or pad the hash 
    ReDim Preserve hash(length - 1)
    Return hash
  End Function

  ''' <summary>
  ''' The ciphertext replaces the caller's array through ByRef, padded to a multiple of 8 bytes, so
  ''' 10 bytes become 16. The result is True whenever no exception is thrown. Desencripta needs the
  ''' same key, since both derive the IV from the same fixed input.
  ''' </summary>
  Public Function Encripta(ByRef buffer() As Byte, ByVal Llave As String) As Boolean
    Dim des As TripleDESCryptoServiceProvider
    des = New TripleDESCryptoServiceProvider()
    des.Key = Me.TruncateHash(Llave, (des.KeySize \ 8))
    des.IV = Me.TruncateHash("", (des.BlockSize \ 8))

    Dim outStream As MemoryStream = New MemoryStream()
    Dim encStream As CryptoStream = New CryptoStream(outStream, des.CreateEncryptor(), CryptoStreamMode.Write)

    encStream.Write(buffer, 0, buffer.Length)
    encStream.FlushFinalBlock()
    buffer = outStream.ToArray()

    Encripta = True

  End Function

  ''' <summary>
  ''' Returns the plaintext without changing the passed array; a wrong key or damaged data can make
  ''' FlushFinalBlock throw.
  ''' </summary>
  Public Function Desencripta(ByRef buffer() As Byte, ByVal llave As String) As Byte()
    Dim des As TripleDESCryptoServiceProvider
    des = New TripleDESCryptoServiceProvider()
    des.Key = Me.TruncateHash(llave, (des.KeySize \ 8))
    des.IV = Me.TruncateHash("", (des.BlockSize \ 8))

    Dim outStream As MemoryStream = New MemoryStream()
    Dim decStream As CryptoStream = New CryptoStream(outStream, des.CreateDecryptor(), CryptoStreamMode.Write)

    decStream.Write(buffer, 0, buffer.Length)
    decStream.FlushFinalBlock()
    Return outStream.ToArray()

  End Function
  ''' <summary>
  ''' Needs the .gz file from ComprimeBD. The target URI is the server string with the file name
  ''' appended, so that string must carry the scheme and end with a slash.
  ''' </summary>
  Public Sub TransferirFTP()
    Try
      My.Computer.Network.UploadFile(CARPETADESTINO & _NombreRespaldo & ".bak.gz", New Uri(_FTPServidor & _NombreRespaldo & ".bak.gz"), _FTPUsuario, _FTPPass)
			EscribeLog(Me.FHLog & " Transferencia FTP: " & _NombreRespaldo & ".bak.gz")
		Catch ex As Exception
			EscribeLog(Me.FHLog & " Error en transferencia FTP: " & ex.Message)
		End Try
	End Sub
  Public Sub EscribeLog(ByVal mensaje As String)
    Try
      ' Appends one line per call and swallows failures, so logging never stops a backup step.
      My.Computer.FileSystem.WriteAllText(Me.CARPETADESTINO & "SQLBk.log", mensaje & vbNewLine, True)
    Catch ex As Exception

    End Try
  End Sub

#End Region
  ''' <summary>
  ''' Uses a 12-hour clock with an AM/PM marker.
  ''' </summary>
  Private Function FHLog() As String
      Return Format(DateAndTime.Now, "d/MMM/yyyy hh:mm:ss tt")

    End Function

End Class
