' Stand-in for SQL Server: speaks the part of TDS 7.4 (MS-TDS) that System.Data.SqlClient uses for
' the BObveDex jobs, and hands every procedure call on to MariaDB through MySqlConnector. It does no
' work of its own beyond translating: no TLS, MARS, transactions or SQL other than procedure calls.
Public Class C_ServidorTDS

    Public Const str_ConexionMariaDB_Defecto As String = "Server=/run/mysqld/mysqld.sock;Protocol=Unix;Database=BObveDex;User ID=bobvedex;Password=bobvedex"

    ' Packet types of the client and token types of the answer (MS-TDS 2.2.3.1.1 and 2.2.7).
    Private Const TIPO_LOTE As Byte = &H1, TIPO_RPC As Byte = &H3, TIPO_RESPUESTA As Byte = &H4, TIPO_LOGIN As Byte = &H10, TIPO_PRELOGIN As Byte = &H12
    Private Const TOKEN_COLMETADATA As Byte = &H81, TOKEN_ROW As Byte = &HD1, TOKEN_ENVCHANGE As Byte = &HE3, TOKEN_LOGINACK As Byte = &HAD
    Private Const TOKEN_ERROR As Byte = &HAA, TOKEN_RETURNSTATUS As Byte = &H79, TOKEN_RETURNVALUE As Byte = &HAC, TOKEN_DONE As Byte = &HFD, TOKEN_DONEPROC As Byte = &HFE
    Private Const DONE_MORE As UShort = &H1, DONE_ERROR As UShort = &H2, DONE_COUNT As UShort = &H10, CMD_SELECT As UShort = &HC1
    Private Const TIPO_INTN As Byte = &H26, TIPO_DECIMALN As Byte = &H6A, TIPO_NUMERICN As Byte = &H6C, TIPO_FLTN As Byte = &H6D, TIPO_NVARCHAR As Byte = &HE7
    Private Const int_TamanoPaquete As Integer = 4096

    ' SQL_Latin1_General_CP1_CI_AS: LCID 0x0409 with its sort flags, and sort id 52.
    Private Shared ReadOnly byt_Intercalacion As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Private ReadOnly TCP_Escucha As TcpListener
    Private ReadOnly str_ConexionMariaDB As String

    Public Sub New(ByVal int_Puerto As Integer, ByVal str_ConexionMariaDB As String)
        Me.str_ConexionMariaDB = str_ConexionMariaDB
        TCP_Escucha = New TcpListener(IPAddress.Loopback, int_Puerto)
    End Sub

    Public ReadOnly Property Puerto As Integer
        Get
            Return CType(TCP_Escucha.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

#Region "CONEXIONES"
    ''' <summary>
    ''' Listens on 127.0.0.1 and serves each connection on a thread of its own.
    ''' </summary>
    Public Sub F_Inicia()
        TCP_Escucha.Start()
        Dim Thr_Escucha As New Thread(AddressOf F_Acepta) With {.IsBackground = True}
        Thr_Escucha.Start()
    End Sub

    Private Sub F_Acepta()
        Do
            Dim TCP_Cliente As TcpClient = TCP_Escucha.AcceptTcpClient()
            Dim Thr_Cliente As New Thread(Sub() F_Atiende(TCP_Cliente)) With {.IsBackground = True}
            Thr_Cliente.Start()
        Loop
    End Sub

    Private Sub F_Atiende(ByVal TCP_Cliente As TcpClient)
        Using TCP_Cliente
            Dim Stm_Red As NetworkStream = TCP_Cliente.GetStream()
            Try
                Do
                    Dim byt_Tipo As Byte
                    Dim byt_Mensaje As Byte() = F_LeeMensaje(Stm_Red, byt_Tipo)
                    ' Packet types outside these three groups, such as an attention, get no answer
                    ' here; SQL Server answers an attention with a DONE token that carries the
                    ' attention flag.
                    Select Case byt_Tipo
                        Case TIPO_PRELOGIN
                            F_EnviaMensaje(Stm_Red, F_RespuestaPrelogin())
                        Case TIPO_LOGIN
                            F_EnviaMensaje(Stm_Red, F_RespuestaLogin())
                        Case TIPO_LOTE, TIPO_RPC
                            F_EnviaMensaje(Stm_Red, F_RespuestaLlamada(byt_Tipo, byt_Mensaje))
                    End Select
                Loop
            Catch ex As IOException
                ' The client closed the connection.
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Reads the packets of one message up to the one marked end of message, and returns their
    ''' data without the headers. The reset flag of the header is ignored.
    ''' </summary>
    Private Function F_LeeMensaje(ByVal Stm_Red As Stream, ByRef byt_Tipo As Byte) As Byte()
        Dim Mem_Mensaje As New MemoryStream
        Dim byt_Cabecera(7) As Byte
        Do
            Stm_Red.ReadExactly(byt_Cabecera)
            byt_Tipo = byt_Cabecera(0)
            Dim byt_Datos(byt_Cabecera(2) * 256 + byt_Cabecera(3) - 9) As Byte
            Stm_Red.ReadExactly(byt_Datos)
            Mem_Mensaje.Write(byt_Datos, 0, byt_Datos.Length)
        Loop Until (byt_Cabecera(1) And 1) = 1
        Return Mem_Mensaje.ToArray()
    End Function

    Private Sub F_EnviaMensaje(ByVal Stm_Red As Stream, ByVal byt_Mensaje As Byte())
        Dim int_Inicio As Integer = 0
        Dim int_Paquete As Integer = 1
        Do
            Dim int_Tramo As Integer = Math.Min(int_TamanoPaquete - 8, byt_Mensaje.Length - int_Inicio)
            Dim int_Largo As Integer = int_Tramo + 8
            Dim byt_Fin As Byte = If(int_Inicio + int_Tramo >= byt_Mensaje.Length, CByte(1), CByte(0))
            ' The header's SPID field is always 0 here, while SQL Server puts the session's
            ' process id in every response packet.
            Stm_Red.Write(New Byte() {TIPO_RESPUESTA, byt_Fin, CByte(int_Largo >> 8), CByte(int_Largo And &HFF), 0, 0, CByte(int_Paquete And &HFF), 0}, 0, 8)
            Stm_Red.Write(byt_Mensaje, int_Inicio, int_Tramo)
            int_Inicio += int_Tramo
            int_Paquete += 1
        Loop Until int_Inicio >= byt_Mensaje.Length
    End Sub
#End Region

#Region "INICIO DE SESION"
    ''' <summary>
    ''' PRELOGIN answer: version 16.0, encryption not supported (0x02), no instance, no MARS.
    ''' </summary>
    Private Function F_RespuestaPrelogin() As Byte()
        Return New Byte() {
            0, 0, 21, 0, 6,
            1, 0, 27, 0, 1,
            2, 0, 28, 0, 1,
            4, 0, 29, 0, 1,
            &HFF,
            16, 0, 0, 0, 0, 0,
            2,
            0,
            0}
    End Function

    ''' <summary>
    ''' LOGIN7 answer: any user and password are accepted. The database is MariaDB's.
    ''' </summary>
    Private Function F_RespuestaLogin() As Byte()
        Dim Mem_Respuesta As New MemoryStream
        Dim BW As New BinaryWriter(Mem_Respuesta)
        ' The LOGIN7 message is not read at all: the current database comes from the MariaDB
        ' connection string, not from the database the client asked for, as it would on SQL
        ' Server.
        Dim str_BaseDatos As String = New MySqlConnectionStringBuilder(str_ConexionMariaDB).Database

        F_EscribeCambioEntorno(BW, 1, F_BVarChar(str_BaseDatos), F_BVarChar("master"))
        F_EscribeCambioEntorno(BW, 7, {CByte(5)}.Concat(byt_Intercalacion).ToArray(), {CByte(0)})
        F_EscribeCambioEntorno(BW, 4, F_BVarChar(int_TamanoPaquete.ToString()), F_BVarChar(int_TamanoPaquete.ToString()))

        Dim byt_Programa As Byte() = F_BVarChar("BObveDex SqlServer")
        BW.Write(TOKEN_LOGINACK)
        BW.Write(CUShort(1 + 4 + byt_Programa.Length + 4))
        BW.Write(CByte(1))
        ' The TDS version is fixed at 7.4 whatever the client requested, whereas SQL Server
        ' answers with the version it agrees to use.
        BW.Write(New Byte() {&H74, 0, 0, &H4})
        BW.Write(byt_Programa)
        BW.Write(New Byte() {16, 0, 0, 0})

        F_EscribeFin(BW, TOKEN_DONE, 0, 0, 0)
        Return Mem_Respuesta.ToArray()
    End Function

    Private Sub F_EscribeCambioEntorno(ByVal BW As BinaryWriter, ByVal byt_Tipo As Byte, ByVal byt_Nuevo As Byte(), ByVal byt_Anterior As Byte())
        BW.Write(TOKEN_ENVCHANGE)
        BW.Write(CUShort(1 + byt_Nuevo.Length + byt_Anterior.Length))
        BW.Write(byt_Tipo)
        BW.Write(byt_Nuevo)
        BW.Write(byt_Anterior)
    End Sub
#End Region

#Region "LLAMADAS"
    ''' <summary>
    ''' Runs a SQL batch or an RPC on MariaDB. Any error, MariaDB's or the stand-in's, goes back as an
    ''' ERROR token with its message and a DONE with the error flag.
    ''' </summary>
    Private Function F_RespuestaLlamada(ByVal byt_Tipo As Byte, ByVal byt_Mensaje As Byte()) As Byte()
        Dim Mem_Respuesta As New MemoryStream
        Dim BW As New BinaryWriter(Mem_Respuesta)
        Try
            If byt_Tipo = TIPO_LOTE Then
                F_EjecutaLote(BW, byt_Mensaje)
            Else
                F_EjecutaRPC(BW, byt_Mensaje)
            End If
        Catch ex As Exception
            Mem_Respuesta = New MemoryStream
            BW = New BinaryWriter(Mem_Respuesta)
            Dim byt_Texto As Byte() = Encoding.Unicode.GetBytes(ex.Message)
            Dim byt_Servidor As Byte() = F_BVarChar("BObveDex")
            BW.Write(TOKEN_ERROR)
            BW.Write(CUShort(4 + 1 + 1 + 2 + byt_Texto.Length + byt_Servidor.Length + 1 + 4))
            ' Error numbers are MariaDB's own, or 50000 for any other exception, and class and
            ' state are fixed at 16 and 1; SQL Server sends its own numbers, severity and state.
            BW.Write(If(TypeOf ex Is MySqlException, CType(ex, MySqlException).Number, 50000))
            BW.Write(CByte(1))
            BW.Write(CByte(16))
            BW.Write(CUShort(byt_Texto.Length \ 2))
            BW.Write(byt_Texto)
            BW.Write(byt_Servidor)
            BW.Write(CByte(0))
            BW.Write(1)
            F_EscribeFin(BW, If(byt_Tipo = TIPO_LOTE, TOKEN_DONE, TOKEN_DONEPROC), DONE_ERROR, 0, 0)
        End Try
        Return Mem_Respuesta.ToArray()
    End Function

    ''' <summary>
    ''' A batch of the form PROCEDURE_NAME 'v1', 'v2', ... becomes CALL PROCEDURE_NAME(@p0, @p1, ...)
    ''' with the values as parameters.
    ''' </summary>
    Private Sub F_EjecutaLote(ByVal BW As BinaryWriter, ByVal byt_Mensaje As Byte())
        Dim int_Cabeceras As Integer = BitConverter.ToInt32(byt_Mensaje, 0)
        Dim str_Texto As String = Encoding.Unicode.GetString(byt_Mensaje, int_Cabeceras, byt_Mensaje.Length - int_Cabeceras)
        ' Only a bare procedure name followed by quoted literals matches; SQL Server also runs
        ' EXEC name, unquoted numbers, N'...' strings and named arguments, which this stub
        ' refuses.
        Dim Mtc_Llamada As Match = Regex.Match(str_Texto, "^\s*(\w+)\s*((?:'(?:[^']|'')*'(?:\s*,\s*'(?:[^']|'')*')*)?)\s*$")
        If Not Mtc_Llamada.Success Then
            Throw New NotSupportedException("El sustituto de SQL Server solo ejecuta llamadas a procedimientos: " & str_Texto)
        End If

        Using Cnn_MariaDB As New MySqlConnection(str_ConexionMariaDB)
            Cnn_MariaDB.Open()
            Dim Cmd_MariaDB As New MySqlCommand("", Cnn_MariaDB)
            Dim lst_Nombres As New List(Of String)
            For Each Mtc_Valor As Match In Regex.Matches(Mtc_Llamada.Groups(2).Value, "'((?:[^']|'')*)'")
                lst_Nombres.Add("@p" & lst_Nombres.Count)
                Cmd_MariaDB.Parameters.AddWithValue(lst_Nombres.Last(), Mtc_Valor.Groups(1).Value.Replace("''", "'"))
            Next
            Cmd_MariaDB.CommandText = "CALL `" & Mtc_Llamada.Groups(1).Value & "`(" & String.Join(", ", lst_Nombres) & ")"

            Dim lng_Filas As Long = F_EscribeResultados(BW, Cmd_MariaDB)
            F_EscribeFin(BW, TOKEN_DONE, If(lng_Filas >= 0, DONE_COUNT, 0US), 0, Math.Max(lng_Filas, 0))
        End Using
    End Sub

    ''' <summary>
    ''' An RPC calls the MariaDB procedure of that name with its parameters by name. Each output
    ''' parameter comes back as a RETURNVALUE token.
    ''' </summary>
    Private Sub F_EjecutaRPC(ByVal BW As BinaryWriter, ByVal byt_Mensaje As Byte())
        Dim BR As New BinaryReader(New MemoryStream(byt_Mensaje))
        BR.ReadBytes(BR.ReadInt32() - 4)
        Dim int_LargoNombre As Integer = BR.ReadUInt16()
        If int_LargoNombre = &HFFFF Then Throw New NotSupportedException("El sustituto de SQL Server no ejecuta procedimientos del sistema.")
        Dim str_Procedimiento As String = Encoding.Unicode.GetString(BR.ReadBytes(int_LargoNombre * 2)).Trim()
        ' The RPC option flags are read and dropped, so options such as recompile have no effect
        ' here, unlike on SQL Server.
        BR.ReadUInt16()

        Using Cnn_MariaDB As New MySqlConnection(str_ConexionMariaDB)
            Cnn_MariaDB.Open()
            Dim Cmd_MariaDB As New MySqlCommand(str_Procedimiento, Cnn_MariaDB) With {.CommandType = CommandType.StoredProcedure}
            Dim lst_Salidas As New List(Of Integer)
            Do While BR.BaseStream.Position < BR.BaseStream.Length
                Dim str_Parametro As String = Encoding.Unicode.GetString(BR.ReadBytes(BR.ReadByte() * 2))
                Dim bln_Salida As Boolean = (BR.ReadByte() And 1) = 1
                Dim Prm_MariaDB As MySqlParameter = Cmd_MariaDB.Parameters.AddWithValue(str_Parametro, F_LeeValor(BR))
                If bln_Salida Then
                    Prm_MariaDB.Direction = ParameterDirection.Output
                    lst_Salidas.Add(Cmd_MariaDB.Parameters.Count - 1)
                End If
            Loop

            Dim lng_Filas As Long = F_EscribeResultados(BW, Cmd_MariaDB)
            For Each int_Orden As Integer In lst_Salidas
                Dim obj_Valor As Object = Cmd_MariaDB.Parameters(int_Orden).Value
                Dim Col_Valor As New C_Columna(If(obj_Valor Is Nothing OrElse IsDBNull(obj_Valor), GetType(String), obj_Valor.GetType()), F_Escala(obj_Valor))
                Dim byt_Nombre As Byte() = F_BVarChar(Cmd_MariaDB.Parameters(int_Orden).ParameterName)
                BW.Write(TOKEN_RETURNVALUE)
                BW.Write(CUShort(int_Orden))
                BW.Write(byt_Nombre)
                BW.Write(CByte(1))
                BW.Write(0)
                BW.Write(CUShort(1))
                Col_Valor.F_EscribeTipo(BW)
                Col_Valor.F_EscribeValor(BW, obj_Valor)
            Next
            BW.Write(TOKEN_RETURNSTATUS)
            ' The return status is always 0, while SQL Server returns the value of the procedure's
            ' RETURN statement.
            BW.Write(0)
            F_EscribeFin(BW, TOKEN_DONEPROC, If(lng_Filas >= 0, DONE_COUNT, 0US), 0, Math.Max(lng_Filas, 0))
        End Using
    End Sub

    ''' <summary>
    ''' Reads the TYPE_INFO and value of one RPC parameter: NVARCHAR and DECIMAL/NUMERIC, the types
    ''' that the insert methods send.
    ''' </summary>
    Private Function F_LeeValor(ByVal BR As BinaryReader) As Object
        Dim byt_Tipo As Byte = BR.ReadByte()
        Select Case byt_Tipo
            Case TIPO_NVARCHAR
                BR.ReadUInt16()
                BR.ReadBytes(5)
                Dim int_Largo As Integer = BR.ReadUInt16()
                If int_Largo = &HFFFF Then Return DBNull.Value
                Return Encoding.Unicode.GetString(BR.ReadBytes(int_Largo))
            Case TIPO_DECIMALN, TIPO_NUMERICN
                BR.ReadByte()
                BR.ReadByte()
                Dim byt_Escala As Byte = BR.ReadByte()
                Dim int_Largo As Integer = BR.ReadByte()
                If int_Largo = 0 Then Return DBNull.Value
                Dim bln_Negativo As Boolean = BR.ReadByte() = 0
                Dim byt_Magnitud(15) As Byte
                BR.ReadBytes(int_Largo - 1).CopyTo(byt_Magnitud, 0)
                Return New Decimal(BitConverter.ToInt32(byt_Magnitud, 0), BitConverter.ToInt32(byt_Magnitud, 4), BitConverter.ToInt32(byt_Magnitud, 8), bln_Negativo, byt_Escala)
            Case Else
                Throw New NotSupportedException("El sustituto de SQL Server no lee parámetros de tipo 0x" & byt_Tipo.ToString("X2") & ".")
        End Select
    End Function

    ''' <summary>
    ''' Sends every result set of the call as COLMETADATA, ROW tokens and a DONE, and returns the
    ''' rows that the call affected (-1 when MariaDB reports none).
    ''' </summary>
    Private Function F_EscribeResultados(ByVal BW As BinaryWriter, ByVal Cmd_MariaDB As MySqlCommand) As Long
        Using Rdr_MariaDB As MySqlDataReader = Cmd_MariaDB.ExecuteReader()
            Do
                If Rdr_MariaDB.FieldCount > 0 Then
                    Dim lst_Columnas As New List(Of C_Columna)
                    BW.Write(TOKEN_COLMETADATA)
                    BW.Write(CUShort(Rdr_MariaDB.FieldCount))
                    For Each Col_Esquema In Rdr_MariaDB.GetColumnSchema()
                        Dim Col_Tds As New C_Columna(Col_Esquema.DataType, If(Col_Esquema.NumericScale, 0))
                        lst_Columnas.Add(Col_Tds)
                        ' Every column is sent as nullable with user type 0 and, for text, a fixed
                        ' 8000-byte length, instead of the table's real nullability and length.
                        BW.Write(0)
                        BW.Write(CUShort(1))
                        Col_Tds.F_EscribeTipo(BW)
                        BW.Write(F_BVarChar(Col_Esquema.ColumnName))
                    Next
                    Dim lng_Filas As Long = 0
                    Do While Rdr_MariaDB.Read()
                        BW.Write(TOKEN_ROW)
                        For int_Columna As Integer = 0 To lst_Columnas.Count - 1
                            lst_Columnas(int_Columna).F_EscribeValor(BW, Rdr_MariaDB.GetValue(int_Columna))
                        Next
                        lng_Filas += 1
                    Loop
                    F_EscribeFin(BW, TOKEN_DONE, DONE_MORE Or DONE_COUNT, CMD_SELECT, lng_Filas)
                End If
            Loop While Rdr_MariaDB.NextResult()
            Return Rdr_MariaDB.RecordsAffected
        End Using
    End Function
#End Region

#Region "AUXILIARES"
    Private Sub F_EscribeFin(ByVal BW As BinaryWriter, ByVal byt_Token As Byte, ByVal int_Estado As UShort, ByVal int_Comando As UShort, ByVal lng_Filas As Long)
        BW.Write(byt_Token)
        BW.Write(int_Estado)
        BW.Write(int_Comando)
        BW.Write(lng_Filas)
    End Sub

    ''' <summary>
    ''' B_VARCHAR: the length in characters in one byte, then the text in UCS-2.
    ''' </summary>
    Private Shared Function F_BVarChar(ByVal str_Texto As String) As Byte()
        Return {CByte(str_Texto.Length)}.Concat(Encoding.Unicode.GetBytes(str_Texto)).ToArray()
    End Function

    Private Shared Function F_Escala(ByVal obj_Valor As Object) As Integer
        If TypeOf obj_Valor Is Decimal Then Return (Decimal.GetBits(CDec(obj_Valor))(3) >> 16) And &HFF
        Return 0
    End Function

    ''' <summary>
    ''' The TDS type that stands for a MariaDB column or value: INTN, DECIMALN, FLTN or NVARCHAR.
    ''' </summary>
    Private Class C_Columna
        Private ReadOnly byt_Tipo As Byte
        Private ReadOnly byt_Largo As Byte
        Private ReadOnly int_Escala As Integer

        Public Sub New(ByVal Typ_Valor As Type, ByVal int_Escala As Integer)
            Me.int_Escala = int_Escala
            Select Case Type.GetTypeCode(Typ_Valor)
                Case TypeCode.Boolean, TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32
                    byt_Tipo = TIPO_INTN : byt_Largo = 4
                Case TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64
                    byt_Tipo = TIPO_INTN : byt_Largo = 8
                Case TypeCode.Decimal
                    byt_Tipo = TIPO_DECIMALN : byt_Largo = 17
                Case TypeCode.Single, TypeCode.Double
                    byt_Tipo = TIPO_FLTN : byt_Largo = 8
                ' Dates, GUIDs, binary and any other type fall to NVARCHAR and go as
                ' invariant-culture text, where SQL Server would send them in their own TDS types.
                Case Else
                    byt_Tipo = TIPO_NVARCHAR
            End Select
        End Sub

        Public Sub F_EscribeTipo(ByVal BW As BinaryWriter)
            BW.Write(byt_Tipo)
            If byt_Tipo = TIPO_NVARCHAR Then
                BW.Write(CUShort(8000))
                BW.Write(byt_Intercalacion)
            Else
                BW.Write(byt_Largo)
                If byt_Tipo = TIPO_DECIMALN Then
                    ' Precision is always 38 here; SQL Server sends the column's declared
                    ' precision.
                    BW.Write(CByte(38))
                    BW.Write(CByte(int_Escala))
                End If
            End If
        End Sub

        Public Sub F_EscribeValor(ByVal BW As BinaryWriter, ByVal obj_Valor As Object)
            If obj_Valor Is Nothing OrElse IsDBNull(obj_Valor) Then
                If byt_Tipo = TIPO_NVARCHAR Then BW.Write(UShort.MaxValue) Else BW.Write(CByte(0))
                Return
            End If
            Select Case byt_Tipo
                Case TIPO_NVARCHAR
                    Dim byt_Texto As Byte() = Encoding.Unicode.GetBytes(Convert.ToString(obj_Valor, Globalization.CultureInfo.InvariantCulture))
                    BW.Write(CUShort(byt_Texto.Length))
                    BW.Write(byt_Texto)
                Case TIPO_INTN
                    BW.Write(byt_Largo)
                    If byt_Largo = 4 Then BW.Write(Convert.ToInt32(obj_Valor)) Else BW.Write(Convert.ToInt64(obj_Valor))
                Case TIPO_FLTN
                    BW.Write(byt_Largo)
                    BW.Write(Convert.ToDouble(obj_Valor))
                Case TIPO_DECIMALN
                    ' Sign byte, then the value times 10^scale as a 16-byte unsigned integer.
                    Dim dec_Valor As Decimal = Convert.ToDecimal(obj_Valor)
                    Dim int_Bits As Integer() = Decimal.GetBits(Decimal.Truncate(Math.Abs(dec_Valor) * CDec(Math.Pow(10, int_Escala))))
                    BW.Write(byt_Largo)
                    BW.Write(If(dec_Valor < 0, CByte(0), CByte(1)))
                    BW.Write(int_Bits(0))
                    BW.Write(int_Bits(1))
                    BW.Write(int_Bits(2))
                    BW.Write(0)
            End Select
        End Sub
    End Class
#End Region

End Class
