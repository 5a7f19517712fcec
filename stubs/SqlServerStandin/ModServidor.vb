' Stand-in for SQL Server, for running and testing SQLBk where no SQL Server can be had.
' It is not SQL Server: it speaks only the part of TDS that SqlClient uses for SQLBk's calls
' (PRELOGIN without encryption, LOGIN7 with one SQL login, and the RPC of sp_executesql), and
' runs a single statement, BACKUP DATABASE @NombreBD TO DISK=@Archivo, by copying the file
' <folder>\<NombreBD>.mdf to the path given. Windows sign-in is not served.
' Use: SqlServerStandin.exe <port> <user> <password> <folder>
Module ModServidor
    Private Usuario As String
    Private Password As String
    Private Carpeta As String

    Public Sub Main(ByVal Args() As String)
        Usuario = Args(1)
        Password = Args(2)
        Carpeta = Args(3)
        ' Unlike SQL Server, which can accept connections from other machines, this listens only
        ' on the loopback address, so only clients on the same machine can reach it.
        Dim Escucha As New TcpListener(IPAddress.Loopback, CInt(Args(0)))
        Escucha.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & Args(0))
        Do
            Dim Cliente As TcpClient = Escucha.AcceptTcpClient()
            Dim Hilo As New Thread(Sub() AtiendeCliente(Cliente))
            Hilo.IsBackground = True
            Hilo.Start()
        Loop
    End Sub

    Private Sub AtiendeCliente(ByVal Cliente As TcpClient)
        Using Cliente
            Dim Red As NetworkStream = Cliente.GetStream()
            Try
                Do
                    Dim Tipo As Byte
                    Dim Cuerpo As Byte() = LeeMensaje(Red, Tipo)
                    If Cuerpo Is Nothing Then Exit Do
                    Select Case Tipo
                        Case &H12
                            EnviaMensaje(Red, RespuestaPrelogin())
                        Case &H10
                            Dim Respuesta As Byte() = Nothing
                            Dim Aceptado As Boolean = Autentica(Cuerpo, Respuesta)
                            EnviaMensaje(Red, Respuesta)
                            If Not Aceptado Then Exit Do
                        Case &H3
                            EnviaMensaje(Red, EjecutaRpc(Cuerpo))
                        Case Else
                            EnviaMensaje(Red, Concatena(TokenError(50000, 16, "The SQL Server stand-in runs only BACKUP DATABASE @NombreBD TO DISK=@Archivo sent with parameters."), TokenDone(2)))
                    End Select
                Loop
            Catch ex As Exception
            End Try
        End Using
    End Sub

    ' Joins the packets of one message; Nothing when the client has closed the connection.
    Private Function LeeMensaje(ByVal Red As Stream, ByRef Tipo As Byte) As Byte()
        Dim Cuerpo As New MemoryStream()
        Dim Cabecera(7) As Byte
        Do
            If Not LeeExacto(Red, Cabecera) Then Return Nothing
            Tipo = Cabecera(0)
            Dim Datos(Cabecera(2) * 256 + Cabecera(3) - 9) As Byte
            If Not LeeExacto(Red, Datos) Then Return Nothing
            Cuerpo.Write(Datos, 0, Datos.Length)
        Loop Until (Cabecera(1) And 1) = 1
        Return Cuerpo.ToArray()
    End Function

    Private Function LeeExacto(ByVal Red As Stream, ByVal Buffer As Byte()) As Boolean
        Dim Leidos As Integer = 0
        While Leidos < Buffer.Length
            Dim N As Integer = Red.Read(Buffer, Leidos, Buffer.Length - Leidos)
            If N <= 0 Then Return False
            Leidos += N
        End While
        Return True
    End Function

    ' Sends a reply of type 0x04 in packets of at most 4096 bytes.
    Private Sub EnviaMensaje(ByVal Red As Stream, ByVal Cuerpo As Byte())
        Dim Posicion As Integer = 0
        Dim Paquete As Byte = 1
        Do
            Dim Largo As Integer = Math.Min(4088, Cuerpo.Length - Posicion)
            Dim Ultimo As Boolean = Posicion + Largo >= Cuerpo.Length
            Dim Cabecera As Byte() = {4, CByte(If(Ultimo, 1, 0)), CByte((Largo + 8) \ 256), CByte((Largo + 8) Mod 256), 0, 0, Paquete, 0}
            Red.Write(Cabecera, 0, 8)
            Red.Write(Cuerpo, Posicion, Largo)
            Posicion += Largo
            Paquete = CByte((Paquete + 1) Mod 256)
            If Ultimo Then Exit Do
        Loop
    End Sub

    Private Function RespuestaPrelogin() As Byte()
        ' VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS, then their data from offset 26.
        Return New Byte() {0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 0, 4, 0, 34, 0, 1, &HFF,
                           15, 0, 7, &HD0, 0, 0, 2, 0, 0}
    End Function

    ' Reads UserName and Password from LOGIN7 and builds the acknowledgement or the refusal.
    Private Function Autentica(ByVal Cuerpo As Byte(), ByRef Respuesta As Byte()) As Boolean
        Dim Nombre As String = Encoding.Unicode.GetString(Cuerpo, BitConverter.ToUInt16(Cuerpo, 40), BitConverter.ToUInt16(Cuerpo, 42) * 2)
        Dim Clave(BitConverter.ToUInt16(Cuerpo, 46) * 2 - 1) As Byte
        For i As Integer = 0 To Clave.Length - 1
            Dim B As Integer = Cuerpo(BitConverter.ToUInt16(Cuerpo, 44) + i) Xor &HA5
            Clave(i) = CByte(((B << 4) Or (B >> 4)) And &HFF)
        Next
        If Nombre <> Usuario OrElse Encoding.Unicode.GetString(Clave) <> Password Then
            Respuesta = Concatena(TokenError(18456, 14, "Login failed for user '" & Nombre & "'."), TokenDone(2))
            Return False
        End If
        Respuesta = Concatena(Token(&HE3, Concatena(New Byte() {4}, BVarChar("4096"), BVarChar("4096"))),
                              Token(&HE3, New Byte() {7, 5, 9, 4, &HD0, 0, &H34, 0}),
                              Token(&HAD, Concatena(New Byte() {1, &H74, 0, 0, 4}, BVarChar("Microsoft SQL Server"), New Byte() {15, 0, 7, &HD0})),
                              TokenDone(0))
        Return True
    End Function

    ' Reads the sp_executesql call: the statement, the declarations, then each value by its name.
    Private Function EjecutaRpc(ByVal Cuerpo As Byte()) As Byte()
        Dim Pos As Integer = BitConverter.ToInt32(Cuerpo, 0)
        If BitConverter.ToUInt16(Cuerpo, Pos) <> &HFFFF OrElse BitConverter.ToUInt16(Cuerpo, Pos + 2) <> 10 Then
            Return Concatena(TokenError(50000, 16, "The SQL Server stand-in serves only sp_executesql."), TokenDone(2))
        End If
        Pos += 6
        Dim Valores As New List(Of String)
        Dim Nombres As New List(Of String)
        While Pos < Cuerpo.Length
            Nombres.Add(Encoding.Unicode.GetString(Cuerpo, Pos + 1, Cuerpo(Pos) * 2))
            Pos += 1 + Cuerpo(Pos) * 2 + 1
            If Cuerpo(Pos) <> &HE7 AndAlso Cuerpo(Pos) <> &HEF Then
                Return Concatena(TokenError(50000, 16, "The SQL Server stand-in takes only nvarchar parameters."), TokenDone(2))
            End If
            Pos += 8
            Dim Largo As Integer = BitConverter.ToUInt16(Cuerpo, Pos)
            If Largo = &HFFFF Then
                Valores.Add(Nothing)
                Pos += 2
            Else
                Valores.Add(Encoding.Unicode.GetString(Cuerpo, Pos + 2, Largo))
                Pos += 2 + Largo
            End If
        End While
        Dim Sentencia As Match = Regex.Match(If(Valores.Count > 0, Valores(0), ""), "^\s*BACKUP\s+DATABASE\s+(@\w+)\s+TO\s+DISK\s*=\s*(@\w+)\s*;?\s*$", RegexOptions.IgnoreCase)
        If Not Sentencia.Success Then
            Return Concatena(TokenError(50000, 16, "The SQL Server stand-in runs only BACKUP DATABASE @NombreBD TO DISK=@Archivo."), TokenDone(2))
        End If
        Dim BaseDatos As String = Valores(Nombres.IndexOf(Sentencia.Groups(1).Value))
        Dim Archivo As String = Valores(Nombres.IndexOf(Sentencia.Groups(2).Value))
        Dim Origen As String = Path.Combine(Carpeta, BaseDatos & ".mdf")
        If Not File.Exists(Origen) Then
            Return Concatena(TokenError(911, 16, "Database '" & BaseDatos & "' does not exist. Make sure that the name is entered correctly."), TokenDone(2))
        End If
        Try
            ' SQL Server by default appends the backup set to an existing backup file and takes
            ' the path as given; this stub overwrites any file already there and first turns
            ' backslashes into slashes.
            File.Copy(Origen, Archivo.Replace("\", "/"), True)
        Catch ex As Exception
            Return Concatena(TokenError(3201, 16, "Cannot open backup device '" & Archivo & "'. " & ex.Message), TokenDone(2))
        End Try
        ' Success here is a bare DONE with status 0, whereas SQL Server also sends informational
        ' messages about the pages it processed.
        Return TokenDone(0)
    End Function

    Private Function TokenError(ByVal Numero As Integer, ByVal Clase As Byte, ByVal Mensaje As String) As Byte()
        Return Token(&HAA, Concatena(BitConverter.GetBytes(Numero), New Byte() {1, Clase},
                                     BitConverter.GetBytes(CUShort(Mensaje.Length)), Encoding.Unicode.GetBytes(Mensaje),
                                     BVarChar("SQLBK-STANDIN"), BVarChar(""), BitConverter.GetBytes(1)))
    End Function

    Private Function TokenDone(ByVal Estado As UShort) As Byte()
        Return Concatena(New Byte() {&HFD}, BitConverter.GetBytes(Estado), New Byte(9) {})
    End Function

    Private Function Token(ByVal Tipo As Byte, ByVal Datos As Byte()) As Byte()
        Return Concatena(New Byte() {Tipo}, BitConverter.GetBytes(CUShort(Datos.Length)), Datos)
    End Function

    Private Function BVarChar(ByVal Texto As String) As Byte()
        Return Concatena(New Byte() {CByte(Texto.Length)}, Encoding.Unicode.GetBytes(Texto))
    End Function

    Private Function Concatena(ByVal ParamArray Partes As Byte()()) As Byte()
        Dim Todo As New MemoryStream()
        For Each Parte As Byte() In Partes
            Todo.Write(Parte, 0, Parte.Length)
        Next
        Return Todo.ToArray()
    End Function
End Module
