' SUSTITUTO DE SQL SERVER (stand-in): no es SQL Server. Escucha en 127.0.0.1, habla TDS con el
' System.Data.SqlClient del programa y entrega cada sentencia a PostgreSQL (Npgsql), con sólo las
' adaptaciones de T-SQL que envían las formas: DELETE sin FROM, EXEC dbo.función, nombres de
' columna sin comillas y sin distinguir mayúsculas, y parámetros @nombre sin tipo para que
' PostgreSQL los convierta como lo haría SQL Server.
' Uso: SqlServer <puerto> <cadena de conexión de Npgsql>
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Numerics
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Npgsql
Imports NpgsqlTypes

Module Program

    Private strPg As String
    Private ReadOnly Colacion As Byte() = {&H9, &H4, &HD0, &H0, &H34}   'SQL_Latin1_General_CP1_CI_AS
    Private Latin As Encoding
    Private Const TamPaquete As Integer = 4096

    Sub Main(args As String())
        strPg = args(1)
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Latin = Encoding.GetEncoding(1252)
        Dim lis As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        lis.Start()
        Console.WriteLine("SqlServer stand-in listening on 127.0.0.1:" & args(0))
        Do
            Dim cli As TcpClient = lis.AcceptTcpClient()
            Dim hilo As New Thread(Sub() Atender(cli)) With {.IsBackground = True}
            hilo.Start()
        Loop
    End Sub

    '---------------------------------------------------------------- conexión de un cliente
    Private Sub Atender(cli As TcpClient)
        Dim pg As NpgsqlConnection = Nothing
        Try
            Using cli
                Dim red As NetworkStream = cli.GetStream()
                Dim columnas As Dictionary(Of String, String) = Nothing
                Do
                    Dim tipo As Byte
                    Dim datos As Byte() = LeerMensaje(red, tipo)
                    If datos Is Nothing Then Exit Do
                    Select Case tipo
                        Case &H12 : Enviar(red, Prelogin())
                        Case &H10
                            ' Any login is accepted: the contents of the login packet, including
                            ' user and password, are never read, unlike SQL Server, which checks
                            ' the credentials.
                            pg = New NpgsqlConnection(strPg)
                            pg.Open()
                            columnas = ColumnasMixtas(pg)
                            Enviar(red, Login())
                        Case &H1
                            Dim ini As Integer = BitConverter.ToInt32(datos, 0)
                            Dim sql As String = Encoding.Unicode.GetString(datos, ini, datos.Length - ini)
                            Enviar(red, Ejecutar(pg, columnas, sql, New List(Of NpgsqlParameter), False))
                        Case &H3
                            Enviar(red, Rpc(pg, columnas, datos))
                        Case &H6
                            Enviar(red, Done(&HFD, &H20, 0, 0))
                        Case Else
                            Enviar(red, Done(&HFD, 0, 0, 0))
                    End Select
                Loop
            End Using
        Catch ex As IOException
        Catch ex As Exception
            Console.WriteLine(ex.ToString())
        Finally
            If pg IsNot Nothing Then pg.Dispose()
        End Try
    End Sub

    Private Function LeerMensaje(red As Stream, ByRef tipo As Byte) As Byte()
        Dim msg As New MemoryStream
        Dim enc(7) As Byte
        Do
            If Not LeerTodo(red, enc, 8) Then Return Nothing
            tipo = enc(0)
            Dim largo As Integer = enc(2) * 256 + enc(3) - 8
            Dim cuerpo(largo - 1) As Byte
            If Not LeerTodo(red, cuerpo, largo) Then Return Nothing
            msg.Write(cuerpo, 0, largo)
            If (enc(1) And 1) = 1 Then Return msg.ToArray()
        Loop
    End Function

    Private Function LeerTodo(red As Stream, buf As Byte(), n As Integer) As Boolean
        Dim leidos As Integer = 0
        While leidos < n
            Dim k As Integer = red.Read(buf, leidos, n - leidos)
            If k = 0 Then Return False
            leidos += k
        End While
        Return True
    End Function

    Private Sub Enviar(red As Stream, datos As Byte())
        Dim pos As Integer = 0, num As Byte = 1
        Do
            Dim n As Integer = Math.Min(TamPaquete - 8, datos.Length - pos)
            Dim ultimo As Boolean = pos + n >= datos.Length
            Dim total As Integer = n + 8
            red.Write({&H4, If(ultimo, CByte(1), CByte(0)), CByte(total \ 256), CByte(total Mod 256), 0, 0, num, 0}, 0, 8)
            red.Write(datos, pos, n)
            pos += n : num = CByte((num + 1) Mod 256)
            If ultimo Then Exit Do
        Loop
        red.Flush()
    End Sub

    '---------------------------------------------------------------- saludo y firma
    Private Function Prelogin() As Byte()
        ' VERSION, ENCRYPTION (no soportado), INSTOPT, THREADID, MARS
        Dim datos As Byte()() = {New Byte() {15, 0, 7, 208, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0, 0, 0, 0}, New Byte() {0}}
        ' Encryption is always declined here, unlike SQL Server, which can negotiate TLS for the
        ' connection.
        Dim w As New MemoryStream
        Dim ofs As Integer = datos.Length * 5 + 1
        For i As Integer = 0 To datos.Length - 1
            w.Write({CByte(i), CByte(ofs \ 256), CByte(ofs Mod 256), 0, CByte(datos(i).Length)}, 0, 5)
            ofs += datos(i).Length
        Next
        w.WriteByte(&HFF)
        For Each d As Byte() In datos : w.Write(d, 0, d.Length) : Next
        Return w.ToArray()
    End Function

    Private Function Login() As Byte()
        Dim w As New BinaryWriter(New MemoryStream)
        ' The database named by the client is ignored and the reply always reports the same fixed
        ' one, whereas SQL Server switches to the database the client asks for.
        EnvChange(w, 1, BVarchar("JaltaZo"), BVarchar("master"))
        EnvChange(w, 7, Concat({5}, Colacion), {0})
        Dim ack As New MemoryStream
        ack.WriteByte(1)
        ack.Write({&H74, 0, 0, 4}, 0, 4)
        Dim nom As Byte() = BVarchar("Microsoft SQL Server")
        ack.Write(nom, 0, nom.Length)
        ack.Write({15, 0, 7, 208}, 0, 4)
        w.Write(CByte(&HAD)) : w.Write(CUShort(ack.Length)) : w.Write(ack.ToArray())
        EnvChange(w, 4, BVarchar(TamPaquete.ToString()), BVarchar(TamPaquete.ToString()))
        w.Write(Done(&HFD, 0, 0, 0))
        Return CType(w.BaseStream, MemoryStream).ToArray()
    End Function

    Private Sub EnvChange(w As BinaryWriter, tipo As Byte, nuevo As Byte(), viejo As Byte())
        w.Write(CByte(&HE3)) : w.Write(CUShort(1 + nuevo.Length + viejo.Length))
        w.Write(tipo) : w.Write(nuevo) : w.Write(viejo)
    End Sub

    Private Function BVarchar(s As String) As Byte()
        Return Concat({CByte(s.Length)}, Encoding.Unicode.GetBytes(s))
    End Function

    Private Function Concat(a As Byte(), b As Byte()) As Byte()
        Return a.Concat(b).ToArray()
    End Function

    Private Function Done(token As Byte, estado As Integer, cmd As Integer, filas As Long) As Byte()
        Dim w As New BinaryWriter(New MemoryStream)
        w.Write(token) : w.Write(CUShort(estado)) : w.Write(CUShort(cmd)) : w.Write(filas)
        Return CType(w.BaseStream, MemoryStream).ToArray()
    End Function

    '---------------------------------------------------------------- RPC (sp_executesql)
    Private Function Rpc(pg As NpgsqlConnection, columnas As Dictionary(Of String, String), datos As Byte()) As Byte()
        Dim r As New BinaryReader(New MemoryStream(datos))
        r.BaseStream.Position = BitConverter.ToInt32(datos, 0)
        Dim nom As Integer = r.ReadUInt16()
        If nom = &HFFFF Then r.ReadUInt16() Else r.ReadBytes(nom * 2)
        r.ReadUInt16()
        Dim sql As String = Nothing
        Dim pars As New List(Of NpgsqlParameter)
        Dim k As Integer = 0
        While r.BaseStream.Position < datos.Length
            Dim nombre As String = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
            r.ReadByte()
            Dim valor As String = LeerValor(r)
            Select Case k
                Case 0 : sql = valor
                ' The parameter declaration list of sp_executesql is skipped, so the types it
                ' declares are never applied, unlike SQL Server, which converts each value to its
                ' declared type.
                Case 1
                Case Else
                    pars.Add(New NpgsqlParameter(nombre.TrimStart("@"c), NpgsqlDbType.Unknown) With {.Value = If(valor, CObj(DBNull.Value))})
            End Select
            k += 1
        End While
        Return Ejecutar(pg, columnas, sql, pars, True)
    End Function

    ' Lee TYPE_INFO y valor de un parámetro y lo da como texto (Nothing si es NULL)
    Private Function LeerValor(r As BinaryReader) As String
        Dim tipo As Byte = r.ReadByte()
        Select Case tipo
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD
                Dim max As Integer = r.ReadUInt16()
                If tipo <> &HA5 And tipo <> &HAD Then r.ReadBytes(5)
                Dim bytes As Byte()
                If max = &HFFFF Then
                    If r.ReadUInt64() = &HFFFFFFFFFFFFFFFFUL Then Return Nothing
                    Dim ms As New MemoryStream
                    Do
                        Dim trozo As Integer = r.ReadInt32()
                        If trozo = 0 Then Exit Do
                        ms.Write(r.ReadBytes(trozo), 0, trozo)
                    Loop
                    bytes = ms.ToArray()
                Else
                    Dim largo As Integer = r.ReadUInt16()
                    If largo = &HFFFF Then Return Nothing
                    bytes = r.ReadBytes(largo)
                End If
                Select Case tipo
                    Case &HE7, &HEF : Return Encoding.Unicode.GetString(bytes)
                    Case &HA7, &HAF : Return Latin.GetString(bytes)
                    Case Else : Return "\x" & Convert.ToHexString(bytes)
                End Select
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24
                r.ReadByte()
                Dim largo As Integer = r.ReadByte()
                If largo = 0 Then Return Nothing
                Dim b As Byte() = r.ReadBytes(largo)
                Select Case tipo
                    Case &H26
                        Select Case largo
                            Case 1 : Return b(0).ToString()
                            Case 2 : Return BitConverter.ToInt16(b, 0).ToString()
                            Case 4 : Return BitConverter.ToInt32(b, 0).ToString()
                            Case Else : Return BitConverter.ToInt64(b, 0).ToString()
                        End Select
                    Case &H68 : Return b(0).ToString()
                    Case &H6D
                        Return If(largo = 4, BitConverter.ToSingle(b, 0), BitConverter.ToDouble(b, 0)).ToString(Globalization.CultureInfo.InvariantCulture)
                    Case &H6E
                        Dim m As Long = If(largo = 4, BitConverter.ToInt32(b, 0), (CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4))
                        Return (m / 10000D).ToString(Globalization.CultureInfo.InvariantCulture)
                    Case &H6F
                        Dim fecha As Date
                        If largo = 4 Then
                            fecha = New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
                        Else
                            fecha = New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(BitConverter.ToUInt32(b, 4) * 10 / 3)
                        End If
                        Return fecha.ToString("yyyy-MM-dd HH:mm:ss.fff")
                    Case Else : Return New Guid(b).ToString()
                End Select
            Case &H6A, &H6C
                r.ReadByte() : r.ReadByte()
                Dim escala As Integer = r.ReadByte()
                Dim largo As Integer = r.ReadByte()
                If largo = 0 Then Return Nothing
                Dim signo As Byte = r.ReadByte()
                Dim mag As New BigInteger(Concat(r.ReadBytes(largo - 1), {0}))
                Dim txt As String = mag.ToString().PadLeft(escala + 1, "0"c)
                If escala > 0 Then txt = txt.Insert(txt.Length - escala, ".")
                Return If(signo = 0, "-", "") & txt
            Case Else
                Throw New NotSupportedException("Tipo TDS no soportado: " & tipo.ToString("X2"))
        End Select
    End Function

    '---------------------------------------------------------------- ejecución en PostgreSQL
    Private Function ColumnasMixtas(pg As NpgsqlConnection) As Dictionary(Of String, String)
        Dim nombres As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Using cmd As New NpgsqlCommand("SELECT DISTINCT column_name FROM information_schema.columns WHERE table_schema = 'public' AND column_name <> lower(column_name)", pg)
            Using rd = cmd.ExecuteReader()
                While rd.Read() : nombres(rd.GetString(0)) = rd.GetString(0) : End While
            End Using
        End Using
        Return nombres
    End Function

    Private Function Traducir(sql As String, columnas As Dictionary(Of String, String)) As String
        ' Apart from the rewrites below, T-SQL reaches PostgreSQL unchanged, so syntax that
        ' PostgreSQL lacks fails there instead of running as it would on SQL Server.
        sql = Regex.Replace(sql, "^\s*DELETE\s+(?!FROM\b)", "DELETE FROM ", RegexOptions.IgnoreCase)
        ' Only a bare procedure name with no arguments becomes a call; SQL Server's EXEC also
        ' accepts arguments.
        sql = Regex.Replace(sql, "^\s*EXEC(UTE)?\s+([\w.]+)\s*$", "SELECT $2()", RegexOptions.IgnoreCase)
        ' Fuera de las cadenas, un nombre de columna en mayúsculas y minúsculas va entre comillas,
        ' porque SQL Server no distingue mayúsculas en los nombres
        Dim partes As String() = sql.Split("'"c)
        For i As Integer = 0 To partes.Length - 1 Step 2
            partes(i) = Regex.Replace(partes(i), "(?<![\w@""])\w+(?![\w""])",
                                      Function(m) If(columnas.ContainsKey(m.Value), """" & columnas(m.Value) & """", m.Value))
        Next
        Return String.Join("'", partes)
    End Function

    Private Function Ejecutar(pg As NpgsqlConnection, columnas As Dictionary(Of String, String), sql As String, pars As List(Of NpgsqlParameter), esRpc As Boolean) As Byte()
        Dim w As New BinaryWriter(New MemoryStream)
        Dim tokDone As Byte = If(esRpc, CByte(&HFF), CByte(&HFD))
        Try
            Using cmd As New NpgsqlCommand(Traducir(sql, columnas), pg)
                cmd.Parameters.AddRange(pars.ToArray())
                Using rd As NpgsqlDataReader = cmd.ExecuteReader()
                    Dim conFilas As Boolean = False
                    Do
                        If rd.FieldCount > 0 Then
                            conFilas = True
                            Dim filas As Long = EscribirFilas(w, rd)
                            w.Write(Done(tokDone, &H10 Or 1, &HC1, filas))
                        End If
                    Loop While rd.NextResult()
                    If Not conFilas Then w.Write(Done(tokDone, &H10 Or 1, &HC3, Math.Max(rd.RecordsAffected, 0)))
                End Using
            End Using
        Catch ex As NpgsqlException
            Dim msg As String = ex.Message
            Dim e As New BinaryWriter(New MemoryStream)
            ' Every PostgreSQL error is sent with the same fixed error number and class plus
            ' PostgreSQL's message text, unlike SQL Server, whose errors carry their own numbers.
            e.Write(50000) : e.Write(CByte(1)) : e.Write(CByte(16))
            e.Write(CUShort(msg.Length)) : e.Write(Encoding.Unicode.GetBytes(msg))
            e.Write(BVarchar("JaltaZo")) : e.Write(BVarchar("")) : e.Write(1)
            Dim err As Byte() = CType(e.BaseStream, MemoryStream).ToArray()
            w.Write(CByte(&HAA)) : w.Write(CUShort(err.Length)) : w.Write(err)
            w.Write(Done(tokDone, &H2 Or 1, 0, 0))
        End Try
        If esRpc Then
            w.Write(CByte(&H79)) : w.Write(0)
            w.Write(Done(&HFE, 0, 0, 0))
        Else
            w.Write(Done(&HFD, 0, 0, 0))
        End If
        Return CType(w.BaseStream, MemoryStream).ToArray()
    End Function

    '---------------------------------------------------------------- resultados
    Private Function EscribirFilas(w As BinaryWriter, rd As NpgsqlDataReader) As Long
        Dim n As Integer = rd.FieldCount
        Dim filas As New List(Of Object())
        While rd.Read()
            Dim v(n - 1) As Object
            rd.GetValues(v)
            filas.Add(v)
        End While
        Dim tipos(n - 1) As Type, escalas(n - 1) As Integer
        w.Write(CByte(&H81)) : w.Write(CUShort(n))
        For i As Integer = 0 To n - 1
            tipos(i) = rd.GetFieldType(i)
            w.Write(0) : w.Write(CUShort(&H9))
            Select Case Type.GetTypeCode(tipos(i))
                Case TypeCode.Int16, TypeCode.Int32 : w.Write({CByte(&H26), CByte(4)})
                Case TypeCode.Int64 : w.Write({CByte(&H26), CByte(8)})
                Case TypeCode.Boolean : w.Write({CByte(&H68), CByte(1)})
                ' Real and double columns are both sent as 8-byte floats, while SQL Server sends a
                ' real column as 4 bytes.
                Case TypeCode.Single, TypeCode.Double : w.Write({CByte(&H6D), CByte(8)})
                Case TypeCode.DateTime : w.Write({CByte(&H6F), CByte(8)})
                Case TypeCode.Decimal
                    For Each f As Object() In filas
                        If TypeOf f(i) Is Decimal Then escalas(i) = Math.Max(escalas(i), CDec(f(i)).Scale)
                    Next
                    ' Decimal columns are declared with precision 38 and a scale equal to the
                    ' largest scale among the returned values, instead of the declared precision
                    ' and scale that SQL Server reports.
                    w.Write({CByte(&H6C), CByte(17), CByte(38), CByte(escalas(i))})
                Case Else
                    tipos(i) = GetType(String)
                    w.Write(CByte(&HE7)) : w.Write(CUShort(8000)) : w.Write(Colacion)
            End Select
            w.Write(BVarchar(rd.GetName(i)))
        Next
        For Each f As Object() In filas
            w.Write(CByte(&HD1))
            For i As Integer = 0 To n - 1
                Dim v As Object = f(i)
                Dim nulo As Boolean = v Is Nothing OrElse TypeOf v Is DBNull
                Select Case Type.GetTypeCode(tipos(i))
                    Case TypeCode.String
                        If nulo Then
                            w.Write(CUShort(&HFFFF))
                        Else
                            Dim txt As String = Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
                            ' Text longer than 4000 characters is cut, unlike SQL Server, which
                            ' returns nvarchar(max) values in full.
                            If txt.Length > 4000 Then txt = txt.Substring(0, 4000)
                            w.Write(CUShort(txt.Length * 2)) : w.Write(Encoding.Unicode.GetBytes(txt))
                        End If
                    Case Else
                        If nulo Then
                            w.Write(CByte(0))
                        Else
                            Select Case Type.GetTypeCode(tipos(i))
                                Case TypeCode.Int16, TypeCode.Int32 : w.Write(CByte(4)) : w.Write(Convert.ToInt32(v))
                                Case TypeCode.Int64 : w.Write(CByte(8)) : w.Write(Convert.ToInt64(v))
                                Case TypeCode.Boolean : w.Write(CByte(1)) : w.Write(If(CBool(v), CByte(1), CByte(0)))
                                Case TypeCode.Single, TypeCode.Double : w.Write(CByte(8)) : w.Write(Convert.ToDouble(v))
                                Case TypeCode.DateTime
                                    Dim d As Date = CDate(v)
                                    w.Write(CByte(8)) : w.Write(CInt((d.Date - New Date(1900, 1, 1)).TotalDays))
                                    w.Write(CUInt(Math.Round(d.TimeOfDay.TotalMilliseconds * 3 / 10)))
                                Case TypeCode.Decimal
                                    Dim d As Decimal = CDec(v)
                                    Dim mag As New BigInteger(Math.Abs(d) * Pow10(escalas(i)))
                                    Dim b(15) As Byte
                                    Dim m As Byte() = mag.ToByteArray()
                                    Array.Copy(m, b, Math.Min(m.Length, 16))
                                    w.Write(CByte(17)) : w.Write(If(d < 0, CByte(0), CByte(1))) : w.Write(b)
                            End Select
                        End If
                End Select
            Next
        Next
        Return filas.Count
    End Function

    Private Function Pow10(n As Integer) As Decimal
        Dim r As Decimal = 1D
        For i As Integer = 1 To n : r *= 10D : Next
        Return r
    End Function

End Module
