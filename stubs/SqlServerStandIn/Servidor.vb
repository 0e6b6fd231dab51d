' A stand-in for SQL Server, so that Estadisticas SEP 911 runs and is tested on a machine without
' one. It speaks TDS 7.4 on 127.0.0.1, without encryption, and serves only the calls that the
' program makes: the RPC Consulta_Estadisticas_911_4 and the school cycles query of
' Calcular_Ciclo_Periodo (sent as sp_executesql). Their answers are computed by Datos from the
' data files that it reads at start. Anything else gets an error.
'
' Start: mono SqlServerStandIn.exe [port, default 14330] [data folder, default its own data folder]
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' Accepts each loopback TCP connection on its own background thread, then reads one TDS message at
''' a time and answers it according to its packet type. Main loads the Datos object once, and every
''' connection thread uses it through Rpc. Each reply is built in memory by Tokens, where Token
''' measures a token's content before writing its length, and Enviar then cuts the reply into
''' packets.
''' </summary>
Module Servidor
    Private datos As Datos

    ''' <summary>Collation Latin1_General_CI_AS: LCID 0x0409, its flags and sort id.</summary>
    Private ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Sub Main(args As String())
        Dim puerto As Integer = If(args.Length > 0, CInt(args(0)), 14330)
        datos = New Datos(If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")))

        Dim escucha As New TcpListener(IPAddress.Loopback, puerto)
        escucha.Start()
        Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1:{puerto}")
        Do
            Dim cliente As TcpClient = escucha.AcceptTcpClient()
            ' A pooled connection stays open between requests, so each one has its own thread.
            Dim hilo As New Thread(Sub() Atender(cliente)) With {.IsBackground = True}
            hilo.Start()
        Loop
    End Sub

    Private Sub Atender(cliente As TcpClient)
        Using cliente
            Dim red As NetworkStream = cliente.GetStream()
            Try
                Do
                    Dim tipo As Byte
                    Dim mensaje As Byte() = LeerMensaje(red, tipo)
                    If mensaje Is Nothing Then Exit Do
                    Select Case tipo
                        Case &H12 : Enviar(red, Prelogin())
                        Case &H10 : Enviar(red, Login())
                        Case &H3 : Enviar(red, Rpc(mensaje))
                        Case &H6 : Enviar(red, Tokens(Sub(w) Done(w, &HFD, &H20, 0, 0)))
                        Case Else : Enviar(red, Fallo("The stand-in serves RPC calls only."))
                    End Select
                Loop
            Catch ex As IOException
            End Try
        End Using
    End Sub

    ''' <summary>Reads the packets of one message up to the one marked end of message.</summary>
    Private Function LeerMensaje(red As Stream, ByRef tipo As Byte) As Byte()
        Dim mensaje As New MemoryStream
        Do
            Dim cabecera As Byte() = LeerBytes(red, 8)
            If cabecera Is Nothing Then Return Nothing
            tipo = cabecera(0)
            Dim datosPaquete As Byte() = LeerBytes(red, cabecera(2) * 256 + cabecera(3) - 8)
            If datosPaquete Is Nothing Then Return Nothing
            mensaje.Write(datosPaquete, 0, datosPaquete.Length)
            If (cabecera(1) And 1) = 1 Then Return mensaje.ToArray()
        Loop
    End Function

    Private Function LeerBytes(red As Stream, cuantos As Integer) As Byte()
        Dim bytes(cuantos - 1) As Byte
        Dim leidos As Integer = 0
        While leidos < cuantos
            Dim n As Integer = red.Read(bytes, leidos, cuantos - leidos)
            If n = 0 Then Return Nothing
            leidos += n
        End While
        Return bytes
    End Function

    ''' <summary>Sends a reply as tabular result packets of at most 4096 bytes.</summary>
    Private Sub Enviar(red As Stream, respuesta As Byte())
        Dim desde As Integer = 0
        Dim numero As Byte = 1
        Do
            ' Packets are always cut at 4096 bytes, header included, whatever packet size the
            ' client asked for at login; SQL Server uses the size agreed at login.
            Dim largo As Integer = Math.Min(4088, respuesta.Length - desde)
            Dim ultimo As Boolean = desde + largo = respuesta.Length
            Dim cabecera As Byte() = {&H4, If(ultimo, 1, 0), (largo + 8) \ 256, (largo + 8) Mod 256, 0, 0, numero, 0}
            red.Write(cabecera, 0, 8)
            red.Write(respuesta, desde, largo)
            desde += largo
            numero = (numero + 1) Mod 256
            If ultimo Then Exit Do
        Loop
    End Sub

    Private Function Tokens(escribir As Action(Of BinaryWriter)) As Byte()
        Using buffer As New MemoryStream, w As New BinaryWriter(buffer, Encoding.Unicode)
            escribir(w)
            w.Flush()
            Return buffer.ToArray()
        End Using
    End Function

    ''' <summary>A token whose content follows a two-byte length.</summary>
    Private Sub Token(w As BinaryWriter, tipo As Byte, escribir As Action(Of BinaryWriter))
        Dim contenido As Byte() = Tokens(escribir)
        w.Write(tipo)
        w.Write(CUShort(contenido.Length))
        w.Write(contenido)
    End Sub

    Private Sub BVarchar(w As BinaryWriter, texto As String)
        w.Write(CByte(texto.Length))
        w.Write(Encoding.Unicode.GetBytes(texto))
    End Sub

    Private Sub Done(w As BinaryWriter, tipo As Byte, estado As UShort, comando As UShort, filas As Long)
        w.Write(tipo)
        w.Write(estado)
        w.Write(comando)
        w.Write(filas)
    End Sub

    ''' <summary>VERSION, ENCRYPTION 2 (not supported, so the client starts no TLS) and MARS off.</summary>
    Private Function Prelogin() As Byte()
        Return {&H0, &H0, &H10, &H0, &H6, &H1, &H0, &H16, &H0, &H1, &H4, &H0, &H17, &H0, &H1, &HFF,
                &HF, &H0, &H7, &HD0, &H0, &H0, &H2, &H0}
    End Function

    ''' <summary>Any login is accepted: the collation, then LOGINACK for TDS 7.4 and DONE.</summary>
    Private Function Login() As Byte()
        ' Only the collation ENVCHANGE is sent here; SQL Server also reports the database, the
        ' language and the packet size after login.
        Return Tokens(Sub(w)
                          Token(w, &HE3, Sub(t)
                                              t.Write(CByte(7))
                                              t.Write(CByte(5))
                                              t.Write(Collation)
                                              t.Write(CByte(0))
                                          End Sub)
                          Token(w, &HAD, Sub(t)
                                              t.Write(New Byte() {1, &H74, 0, 0, 4})
                                              BVarchar(t, "SQL Server stand-in")
                                              t.Write(New Byte() {15, 0, 7, &HD0})
                                          End Sub)
                          Done(w, &HFD, 0, 0, 0)
                      End Sub)
    End Function

    Private Function Fallo(mensaje As String) As Byte()
        Return Tokens(Sub(w)
                          Token(w, &HAA, Sub(t)
                                              t.Write(50000)
                                              t.Write(CByte(1))
                                              t.Write(CByte(16))
                                              t.Write(CUShort(mensaje.Length))
                                              t.Write(Encoding.Unicode.GetBytes(mensaje))
                                              BVarchar(t, "STANDIN")
                                              BVarchar(t, "")
                                              t.Write(1)
                                          End Sub)
                          Done(w, &HFD, 2, 0, 0)
                      End Sub)
    End Function

    ''' <summary>
    ''' Reads the procedure and its parameters, unnamed ones by position as #0, #1 ..., and answers
    ''' with the result sets that Datos computes, each closed by DONEINPROC with MORE.
    ''' </summary>
    Private Function Rpc(mensaje As Byte()) As Byte()
        Dim r As New BinaryReader(New MemoryStream(mensaje), Encoding.Unicode)
        ' The ALL_HEADERS block, the option flags and each parameter's status byte are skipped, so
        ' output parameters get no RETURNVALUE token, as they would from SQL Server.
        r.ReadBytes(r.ReadInt32() - 4)
        Dim largo As UShort = r.ReadUInt16()
        Dim procedimiento As String = If(largo = &HFFFF, "#" & r.ReadUInt16(), Encoding.Unicode.GetString(r.ReadBytes(largo * 2)))
        r.ReadUInt16()
        Dim parametros As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        While r.BaseStream.Position < r.BaseStream.Length
            Dim nombre As String = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
            r.ReadByte()
            parametros(If(nombre = "", "#" & parametros.Count, nombre)) = LeerValor(r)
        End While

        Dim tablas As List(Of DataTable)
        Try
            If procedimiento.Equals("Consulta_Estadisticas_911_4", StringComparison.OrdinalIgnoreCase) Then
                tablas = datos.ConsultaEstadisticas911(parametros("@fechai"), parametros("@fechaF"), parametros("@fecha_corte"), parametros("@ciclo"), parametros("@periodo"))
            ElseIf procedimiento = "#10" AndAlso CStr(parametros("#0")).Contains("FROM ciclos_escolares") Then
                tablas = New List(Of DataTable) From {datos.CiclosEscolares(parametros("@nivel"))}
            Else
                Return Fallo($"The stand-in does not serve {procedimiento}.")
            End If
        Catch ex As Exception
            Return Fallo(ex.Message)
        End Try

        Return Tokens(Sub(w)
                          For Each tabla In tablas
                              EscribirTabla(w, tabla)
                              Done(w, &HFF, &H11, &HC1, tabla.Rows.Count)
                          Next
                          ' RETURNSTATUS is always 0 here, while SQL Server sends whatever value
                          ' the procedure returns.
                          w.Write(CByte(&H79))
                          w.Write(0)
                          Done(w, &HFE, 0, &HE0, 0)
                      End Sub)
    End Function

    ''' <summary>The parameter types that the program sends: int, smalldatetime, char and nvarchar.</summary>
    Private Function LeerValor(r As BinaryReader) As Object
        Dim tipo As Byte = r.ReadByte()
        Select Case tipo
            Case &H26, &H6F
                r.ReadByte()
                If r.ReadByte() = 0 Then Return DBNull.Value
                If tipo = &H26 Then Return r.ReadInt32()
                Return New Date(1900, 1, 1).AddDays(r.ReadUInt16()).AddMinutes(r.ReadUInt16())
            Case &HAF, &HE7
                r.ReadBytes(7) ' maximum length and collation
                Dim largo As UShort = r.ReadUInt16()
                If largo = &HFFFF Then Return DBNull.Value
                Return If(tipo = &HE7, Encoding.Unicode, Encoding.GetEncoding(1252)).GetString(r.ReadBytes(largo))
            Case Else
                Throw New NotSupportedException($"The stand-in reads no parameter of type 0x{tipo:X2}.")
        End Select
    End Function

    ''' <summary>COLMETADATA and a ROW a row: Integer as int, Double as float, Date as datetime, the rest as nvarchar.</summary>
    Private Sub EscribirTabla(w As BinaryWriter, tabla As DataTable)
        w.Write(CByte(&H81))
        w.Write(CUShort(tabla.Columns.Count))
        For Each columna As DataColumn In tabla.Columns
            w.Write(0)
            w.Write(CUShort(1))
            Select Case columna.DataType
                Case GetType(Integer) : w.Write(New Byte() {&H26, 4})
                Case GetType(Double) : w.Write(New Byte() {&H6D, 8})
                Case GetType(Date) : w.Write(New Byte() {&H6F, 8})
                Case Else
                    w.Write(CByte(&HE7))
                    w.Write(CUShort(8000))
                    w.Write(Collation)
            End Select
            BVarchar(w, columna.ColumnName)
        Next

        For Each fila As DataRow In tabla.Rows
            w.Write(CByte(&HD1))
            For Each columna As DataColumn In tabla.Columns
                Dim valor As Object = fila(columna)
                If columna.DataType Is GetType(String) Then
                    If IsDBNull(valor) Then
                        w.Write(UShort.MaxValue)
                    Else
                        w.Write(CUShort(CStr(valor).Length * 2))
                        w.Write(Encoding.Unicode.GetBytes(CStr(valor)))
                    End If
                ElseIf IsDBNull(valor) Then
                    w.Write(CByte(0))
                ElseIf columna.DataType Is GetType(Integer) Then
                    w.Write(CByte(4))
                    w.Write(CInt(valor))
                ElseIf columna.DataType Is GetType(Double) Then
                    w.Write(CByte(8))
                    w.Write(CDbl(valor))
                Else
                    Dim fecha As Date = valor
                    w.Write(CByte(8))
                    w.Write(CInt((fecha.Date - New Date(1900, 1, 1)).TotalDays))
                    w.Write(CUInt(fecha.TimeOfDay.TotalMilliseconds * 3 / 10))
                End If
            Next
        Next
    End Sub
End Module
