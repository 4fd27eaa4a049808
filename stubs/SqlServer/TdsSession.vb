' Stand-in for Microsoft SQL Server: one MS-TDS 7.4 connection (PRELOGIN, LOGIN7, SQL batch, RPC, transaction manager)
' served by one PostgreSQL connection. A stored procedure P is the SQL text of <procs folder>/P.sql, its @Name parameters bound by name.
Imports System.IO
Imports System.Net.Sockets
Imports System.Numerics
Imports System.Text
Imports System.Text.RegularExpressions
Imports Npgsql

Class TdsSession
    Const DONE As Byte = &HFD, DONEPROC As Byte = &HFE, DONEINPROC As Byte = &HFF
    Const DONE_MORE = 1, DONE_ERROR = 2, DONE_COUNT = &H10, DONE_ATTN = &H20
    Const CMD_SELECT = &HC1, CMD_INSERT = &HC3, CMD_DELETE = &HC4, CMD_UPDATE = &HC5
    ' Result column types sent: INTN, BITN, DECIMALN, FLTN, DATETIMN, NVARCHAR, BIGVARBINARY.
    Const T_INTN As Byte = &H26, T_BITN As Byte = &H68, T_DECIMALN As Byte = &H6A, T_FLTN As Byte = &H6D,
          T_DATETIMN As Byte = &H6F, T_NVARCHAR As Byte = &HE7, T_VARBINARY As Byte = &HA5
    Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34} ' SQL_Latin1_General_CP1_CI_AS
    Shared ReadOnly Day0 As New DateTime(1900, 1, 1)

    ReadOnly _client As TcpClient, _net As NetworkStream, _pgConnString As String, _procDir As String
    ReadOnly _out As New MemoryStream(), _w As BinaryWriter
    Private _pg As NpgsqlConnection, _tx As NpgsqlTransaction, _txId As Long, _packetSize As Integer = 4096

    Sub New(client As TcpClient, pgConnString As String, procDir As String)
        _client = client : _net = client.GetStream() : _pgConnString = pgConnString : _procDir = procDir
        _w = New BinaryWriter(_out)
    End Sub

    Sub Run()
        Try
            Do
                Dim type As Byte
                Dim r As New BinaryReader(New MemoryStream(ReadMessage(type)))
                ' RESETCONNECTION (pooled connection reused) needs nothing here: the client itself rolls back a transaction it left open.
                Try
                    Select Case type
                        Case 18 : PreLogin()
                        Case 16 : Login(r)
                        Case 1 : SqlBatch(r)
                        Case 3 : Rpc(r)
                        Case 14 : TransactionManager(r)
                        Case 6 : DoneToken(DONE, DONE_ATTN, 0, 0)
                        Case Else : Throw New NotSupportedException("TDS packet type " & type & " is not supported.")
                    End Select
                Catch ex As Exception When Not TypeOf ex Is IOException
                    ErrorToken(ex)
                    DoneToken(If(type = 3, DONEPROC, DONE), DONE_ERROR, 0, 0)
                End Try
                Send()
            Loop
        Catch ex As IOException ' the client went away
        Finally
            If _pg IsNot Nothing Then _pg.Dispose()
            _client.Dispose()
        End Try
    End Sub

    ' ---- packets ----
    Function ReadMessage(ByRef type As Byte) As Byte()
        Dim body As New MemoryStream(), hdr(7) As Byte
        Do
            _net.ReadExactly(hdr, 0, 8)
            type = hdr(0)
            Dim data((CInt(hdr(2)) << 8 Or hdr(3)) - 9) As Byte
            _net.ReadExactly(data, 0, data.Length)
            body.Write(data, 0, data.Length)
        Loop Until (hdr(1) And 1) = 1
        Return body.ToArray()
    End Function

    Sub Send()
        Dim data = _out.ToArray(), pos = 0, id = 1
        _out.SetLength(0)
        Do
            Dim n = Math.Min(_packetSize - 8, data.Length - pos)
            Dim pkt(n + 7) As Byte
            pkt(0) = 4 : pkt(1) = If(pos + n >= data.Length, 1, 0)
            pkt(2) = CByte((n + 8) >> 8) : pkt(3) = CByte((n + 8) And 255) : pkt(5) = 51 : pkt(6) = CByte(id And 255)
            Array.Copy(data, pos, pkt, 8, n)
            _net.Write(pkt, 0, pkt.Length)
            pos += n : id += 1
        Loop While pos < data.Length
    End Sub

    ' ---- requests ----
    Sub PreLogin()
        ' VERSION 16.0.1000, ENCRYPTION = ENCRYPT_NOT_SUP, INSTOPT, MARS off
        Dim opts = {New Byte() {16, 0, 3, &HE8, 0, 0}, New Byte() {2}, New Byte() {0}, Nothing, New Byte() {0}}
        Dim offset = 4 * 5 + 1
        For i = 0 To 4
            If opts(i) Is Nothing Then Continue For
            _w.Write(CByte(i)) : _w.Write(CByte(offset >> 8)) : _w.Write(CByte(offset)) : _w.Write(CByte(0)) : _w.Write(CByte(opts(i).Length))
            offset += opts(i).Length
        Next
        _w.Write(CByte(&HFF))
        For Each o In opts
            If o IsNot Nothing Then _w.Write(o)
        Next
    End Sub

    Sub Login(r As BinaryReader)
        Dim msg = DirectCast(r.BaseStream, MemoryStream).ToArray()
        Dim size = BitConverter.ToInt32(msg, 8)
        Dim db = Encoding.Unicode.GetString(msg, BitConverter.ToUInt16(msg, 68), BitConverter.ToUInt16(msg, 70) * 2)
        _pg = New NpgsqlConnection(_pgConnString)
        _pg.Open() ' any login is accepted; only PostgreSQL can refuse
        EnvChange(1, If(db = "", _pg.Database, db), "master")
        EnvChange(7, Collation, New Byte() {})
        LenToken(&HAD, Sub(b)
                           b.Write(CByte(1)) : b.Write(New Byte() {&H74, 0, 0, 4}) ' TDS 7.4
                           BVarChar(b, "Microsoft SQL Server") : b.Write(New Byte() {16, 0, 3, &HE8})
                       End Sub)
        If size >= 512 Then _packetSize = Math.Min(size, 32767)
        EnvChange(4, _packetSize.ToString(), "4096")
        DoneToken(DONE, 0, 0, 0)
    End Sub

    Sub SqlBatch(r As BinaryReader)
        SkipAllHeaders(r)
        Dim sql = Encoding.Unicode.GetString(r.ReadBytes(CInt(r.BaseStream.Length - r.BaseStream.Position)))
        ' T-SQL's `default` as a function argument means NULL.
        sql = Regex.Replace(sql, "(?<=[(,]\s*)default(?=\s*[,)])", "NULL", RegexOptions.IgnoreCase)
        Execute(sql, Nothing, DONE)
        DoneToken(DONE, 0, 0, 0)
    End Sub

    Sub Rpc(r As BinaryReader)
        SkipAllHeaders(r)
        Dim nameLen = r.ReadUInt16()
        ' Client libraries call system procedures such as sp_executesql by id, so parameterized
        ' queries sent that way fail here, while SQL Server runs them.
        If nameLen = &HFFFF Then Throw New NotSupportedException("RPC by procedure id " & r.ReadUInt16() & " is not supported.")
        Dim name = ReadChars(r, nameLen)
        r.ReadUInt16() ' option flags
        Dim args As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        While r.BaseStream.Position < r.BaseStream.Length
            Dim pname = ReadChars(r, r.ReadByte()).TrimStart("@"c)
            ' The status byte, which marks output parameters, is dropped and no RETURNVALUE token
            ' is ever written, so output parameters come back unchanged; SQL Server returns their
            ' values after the procedure runs.
            r.ReadByte() ' status flags
            args(pname) = ReadValue(r)
        End While
        ' Only the last part of the name is kept, so schema and database qualifiers are ignored;
        ' SQL Server resolves them.
        Dim proc = name.Split("."c).Last().Trim("["c, "]"c)
        Dim procFile = If(Directory.Exists(_procDir), Directory.GetFiles(_procDir, "*.sql").FirstOrDefault(
            Function(f) String.Equals(Path.GetFileNameWithoutExtension(f), proc, StringComparison.OrdinalIgnoreCase)), Nothing)
        If procFile Is Nothing Then
            Dim e As New Exception("Could not find stored procedure '" & name & "'.")
            e.Data("Number") = 2812
            Throw e
        End If
        Execute(File.ReadAllText(procFile), args, DONEINPROC)
        ' The return status is always 0 here, whatever the SQL text does, where SQL Server sends
        ' the value of the procedure's RETURN statement.
        _w.Write(CByte(&H79)) : _w.Write(0) ' RETURNSTATUS 0
        DoneToken(DONEPROC, 0, 0, 0)
    End Sub

    Sub TransactionManager(r As BinaryReader)
        SkipAllHeaders(r)
        Select Case r.ReadUInt16()
            Case 5 ' TM_BEGIN_XACT
                ' The isolation level and transaction name that follow the request type are
                ' skipped, so the connection's default level applies; SQL Server starts the
                ' transaction at the requested level.
                _tx = _pg.BeginTransaction() : _txId += 1
                EnvChange(8, BitConverter.GetBytes(_txId), New Byte() {})
            Case 7 ' TM_COMMIT_XACT
                _tx.Commit() : _tx = Nothing
                EnvChange(9, New Byte() {}, BitConverter.GetBytes(_txId))
            Case 8 ' TM_ROLLBACK_XACT
                _tx.Rollback() : _tx = Nothing
                EnvChange(10, New Byte() {}, BitConverter.GetBytes(_txId))
            ' Savepoint and the other transaction manager requests are refused here, while SQL
            ' Server serves them.
            Case Else
                Throw New NotSupportedException("This transaction manager request is not supported.")
        End Select
        DoneToken(DONE, 0, 0, 0)
    End Sub

    ' Runs SQL text on PostgreSQL; each result set and each INSERT/UPDATE/DELETE row count goes back in order of arrival.
    Sub Execute(sql As String, args As Dictionary(Of String, Object), doneTok As Byte)
        Using cmd As New NpgsqlCommand(sql, _pg, _tx)
            If args IsNot Nothing Then
                For Each m As Match In Regex.Matches(sql, "(?<![@\w])@(\w+)")
                    Dim n = m.Groups(1).Value, v As Object = Nothing
                    If Not cmd.Parameters.Contains(n) Then cmd.Parameters.AddWithValue(n, If(args.TryGetValue(n, v), v, DBNull.Value))
                Next
            End If
            Using rd = cmd.ExecuteReader()
                Do
                    If rd.FieldCount > 0 Then ResultSet(rd, doneTok)
                Loop While rd.NextResult()
#Disable Warning BC40000 ' per-statement row counts of a multi-statement command
                For Each st In rd.Statements
#Enable Warning BC40000
                    Dim cur = 0
                    Select Case st.StatementType
                        Case StatementType.Insert : cur = CMD_INSERT
                        Case StatementType.Delete : cur = CMD_DELETE
                        Case StatementType.Update, StatementType.Merge : cur = CMD_UPDATE
                    End Select
                    If cur <> 0 Then DoneToken(doneTok, DONE_MORE Or DONE_COUNT, cur, st.RecordsAffected)
                Next
            End Using
        End Using
    End Sub

    ' ---- result sets ----
    Sub ResultSet(rd As NpgsqlDataReader, doneTok As Byte)
        Dim n = rd.FieldCount, rows As New List(Of Object())
        While rd.Read()
            Dim vals(n - 1) As Object
            rd.GetValues(vals)
            rows.Add(vals)
        End While
        Dim types(n - 1) As Byte, sizes(n - 1) As Integer ' sizes: byte length, max length (&HFFFF = max) or decimal scale
        _w.Write(CByte(&H81)) : _w.Write(CUShort(n))
        For i = 0 To n - 1
            Dim t = rd.GetFieldType(i)
            Select Case Type.GetTypeCode(t)
                Case TypeCode.Int16 : types(i) = T_INTN : sizes(i) = 2
                Case TypeCode.Int32 : types(i) = T_INTN : sizes(i) = 4
                Case TypeCode.Int64 : types(i) = T_INTN : sizes(i) = 8
                Case TypeCode.Boolean : types(i) = T_BITN : sizes(i) = 1
                ' A Single column goes out as an 8-byte float, where SQL Server sends a real
                ' column with length 4.
                Case TypeCode.Double, TypeCode.Single : types(i) = T_FLTN : sizes(i) = 8
                Case TypeCode.DateTime : types(i) = T_DATETIMN : sizes(i) = 8
                Case TypeCode.Decimal : types(i) = T_DECIMALN : sizes(i) = Scan(rows, i, True)
                Case Else
                    If t Is GetType(DateOnly) Then
                        ' A PostgreSQL date column is sent as datetime at midnight, while SQL
                        ' Server sends a date column as the date type.
                        types(i) = T_DATETIMN : sizes(i) = 8
                    Else
                        types(i) = If(t Is GetType(Byte()), T_VARBINARY, T_NVARCHAR)
                        sizes(i) = If(Scan(rows, i, False) > If(types(i) = T_VARBINARY, 8000, 4000), &HFFFF, 8000)
                    End If
            End Select
            _w.Write(0) : _w.Write(CUShort(1)) : _w.Write(types(i)) ' user type, flags (nullable), TYPE_INFO
            Select Case types(i)
                ' Precision is always 38 and the scale is the largest found in the rows, where SQL
                ' Server sends the column's declared precision and scale.
                Case T_DECIMALN : _w.Write(CByte(17)) : _w.Write(CByte(38)) : _w.Write(CByte(sizes(i)))
                Case T_NVARCHAR : _w.Write(CUShort(sizes(i))) : _w.Write(Collation)
                Case T_VARBINARY : _w.Write(CUShort(sizes(i)))
                Case Else : _w.Write(CByte(sizes(i)))
            End Select
            BVarChar(_w, rd.GetName(i))
        Next
        For Each row In rows
            _w.Write(CByte(&HD1))
            For i = 0 To n - 1
                WriteValue(types(i), sizes(i), row(i))
            Next
        Next
        DoneToken(doneTok, DONE_MORE Or DONE_COUNT, CMD_SELECT, rows.Count)
    End Sub

    ' Largest decimal scale, or longest text/binary length, of column i.
    Shared Function Scan(rows As List(Of Object()), i As Integer, scale As Boolean) As Integer
        Dim m = 0
        For Each row In rows
            Dim v = row(i)
            If v Is DBNull.Value Then Continue For
            If scale Then
                m = Math.Max(m, (Decimal.GetBits(CDec(v))(3) >> 16) And 255)
            Else
                m = Math.Max(m, If(TypeOf v Is Byte(), DirectCast(v, Byte()).Length, v.ToString().Length))
            End If
        Next
        Return m
    End Function

    Sub WriteValue(type As Byte, size As Integer, v As Object)
        Dim isNull = v Is Nothing OrElse v Is DBNull.Value
        If type = T_NVARCHAR OrElse type = T_VARBINARY Then
            Dim b As Byte() = If(isNull, Nothing, If(type = T_VARBINARY, DirectCast(v, Byte()), Encoding.Unicode.GetBytes(ToText(v))))
            If size <> &HFFFF Then
                If isNull Then _w.Write(UShort.MaxValue) Else _w.Write(CUShort(b.Length)) : _w.Write(b)
            ElseIf isNull Then
                _w.Write(-1L)
            Else ' PLP: total length, one chunk, terminator
                _w.Write(CLng(b.Length))
                If b.Length > 0 Then _w.Write(b.Length) : _w.Write(b)
                _w.Write(0)
            End If
            Return
        End If
        If isNull Then _w.Write(CByte(0)) : Return
        Select Case type
            Case T_INTN
                _w.Write(CByte(size))
                Select Case size
                    Case 2 : _w.Write(CShort(v))
                    Case 4 : _w.Write(CInt(v))
                    Case Else : _w.Write(CLng(v))
                End Select
            Case T_BITN : _w.Write(CByte(1)) : _w.Write(CBool(v))
            Case T_FLTN : _w.Write(CByte(8)) : _w.Write(CDbl(v))
            Case T_DATETIMN
                Dim d = If(TypeOf v Is DateOnly, DirectCast(v, DateOnly).ToDateTime(TimeOnly.MinValue), CDate(v))
                Dim ticks = CLng(Math.Round((d - Day0).Ticks / 10000000.0 * 300)) ' 1/300 s since 1900-01-01
                Dim days = CLng(Math.Floor(ticks / 25920000.0))
                _w.Write(CByte(8)) : _w.Write(CInt(days)) : _w.Write(CInt(ticks - days * 25920000))
            Case T_DECIMALN
                Dim bits = Decimal.GetBits(CDec(v)), s = (bits(3) >> 16) And 255
                Dim mag = New BigInteger(bits(0) And &HFFFFFFFFL) + (New BigInteger(bits(1) And &HFFFFFFFFL) << 32) +
                          (New BigInteger(bits(2) And &HFFFFFFFFL) << 64)
                If s < size Then mag *= BigInteger.Pow(10, size - s) Else mag /= BigInteger.Pow(10, s - size)
                Dim buf(15) As Byte, mb = mag.ToByteArray()
                Array.Copy(mb, buf, Math.Min(16, mb.Length))
                _w.Write(CByte(17)) : _w.Write(CByte(If(bits(3) < 0, 0, 1))) : _w.Write(buf)
        End Select
    End Sub

    Shared Function ToText(v As Object) As String
        If TypeOf v Is DateTime Then Return DirectCast(v, DateTime).ToString("yyyy-MM-dd HH:mm:ss.FFFFFFF").TrimEnd("."c)
        Return Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
    End Function

    ' ---- parameter values (TYPE_INFO + value) ----
    Function ReadValue(r As BinaryReader) As Object
        Dim t = r.ReadByte()
        Select Case t
            Case &H30 : Return CShort(r.ReadByte()) ' INT1 (PostgreSQL has no byte type)
            Case &H32 : Return r.ReadByte() <> 0 ' BIT
            Case &H34 : Return r.ReadInt16()
            Case &H38 : Return r.ReadInt32()
            Case &H7F : Return r.ReadInt64()
            Case &H3E : Return r.ReadDouble()
            Case &H3D : Return ReadDateTime(r, 8)
            Case &H26, &H68, &H6D, &H6F, &H24 ' INTN, BITN, FLTN, DATETIMN, GUID
                r.ReadByte()
                Dim len = r.ReadByte()
                If len = 0 Then Return DBNull.Value
                Select Case t
                    Case &H68 : Return r.ReadByte() <> 0
                    Case &H6D : Return If(len = 4, CDbl(r.ReadSingle()), r.ReadDouble())
                    Case &H6F : Return ReadDateTime(r, len)
                    Case &H24 : Return New Guid(r.ReadBytes(16))
                End Select
                Select Case len
                    Case 1 : Return CShort(r.ReadByte())
                    Case 2 : Return r.ReadInt16()
                    Case 4 : Return r.ReadInt32()
                    Case Else : Return r.ReadInt64()
                End Select
            Case &H6A, &H6C ' DECIMALN, NUMERICN
                r.ReadByte() : r.ReadByte()
                Dim scale = r.ReadByte(), len = r.ReadByte()
                If len = 0 Then Return DBNull.Value
                Dim positive = r.ReadByte() = 1, mag(15) As Byte
                r.Read(mag, 0, len - 1)
                Return New Decimal(BitConverter.ToInt32(mag, 0), BitConverter.ToInt32(mag, 4), BitConverter.ToInt32(mag, 8), Not positive, scale)
            Case &H2A, &H28 ' DATETIME2N, DATEN
                Dim scale = If(t = &H2A, r.ReadByte(), 0), len = r.ReadByte()
                If len = 0 Then Return DBNull.Value
                Dim b = r.ReadBytes(len), time = 0L
                For i = len - 4 To 0 Step -1
                    time = time * 256 + b(i)
                Next
                Dim days = b(len - 3) Or CInt(b(len - 2)) << 8 Or CInt(b(len - 1)) << 16
                Return DateTime.MinValue.AddDays(days).AddTicks(time * CLng(Math.Pow(10, 7 - scale)))
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD ' NVARCHAR, NCHAR, VARCHAR, CHAR, VARBINARY, BINARY
                Dim maxLen = r.ReadUInt16()
                If t <> &HA5 AndAlso t <> &HAD Then r.ReadBytes(5) ' collation
                Dim b As Byte()
                If maxLen = &HFFFF Then
                    b = ReadPlp(r)
                Else
                    Dim len = r.ReadUInt16()
                    b = If(len = &HFFFF, Nothing, r.ReadBytes(len))
                End If
                Return Decode(t, b)
            Case &H63, &H23, &H22 ' NTEXT, TEXT, IMAGE
                r.ReadInt32()
                If t <> &H22 Then r.ReadBytes(5)
                Dim len = r.ReadInt32()
                Return Decode(t, If(len = -1, Nothing, r.ReadBytes(len)))
        End Select
        Throw New NotSupportedException("Parameter type 0x" & t.ToString("X2") & " is not supported.")
    End Function

    Shared Function Decode(t As Byte, b As Byte()) As Object
        If b Is Nothing Then Return DBNull.Value
        Select Case t
            Case &HE7, &HEF, &H63 : Return Encoding.Unicode.GetString(b)
            Case &HA7, &HAF, &H23 : Return Encoding.Latin1.GetString(b)
        End Select
        Return b
    End Function

    Shared Function ReadDateTime(r As BinaryReader, len As Integer) As DateTime
        If len = 4 Then Return Day0.AddDays(r.ReadUInt16()).AddMinutes(r.ReadUInt16()) ' smalldatetime
        Dim days = r.ReadInt32(), ticks = r.ReadInt32()
        Return Day0.AddDays(days).AddMilliseconds(Math.Floor(ticks / 0.3 + 0.5))
    End Function

    Shared Function ReadPlp(r As BinaryReader) As Byte()
        If r.ReadUInt64() = ULong.MaxValue Then Return Nothing
        Dim ms As New MemoryStream()
        Do
            Dim n = r.ReadInt32()
            If n = 0 Then Return ms.ToArray()
            ms.Write(r.ReadBytes(n), 0, n)
        Loop
    End Function

    ' ---- tokens ----
    Sub DoneToken(tok As Byte, status As Integer, curCmd As Integer, count As Long)
        _w.Write(tok) : _w.Write(CUShort(status)) : _w.Write(CUShort(curCmd)) : _w.Write(count)
    End Sub

    Sub EnvChange(type As Byte, newValue As Object, oldValue As Object)
        LenToken(&HE3, Sub(b)
                           b.Write(type)
                           For Each v In {newValue, oldValue}
                               If TypeOf v Is String Then
                                   BVarChar(b, DirectCast(v, String))
                               Else
                                   b.Write(CByte(DirectCast(v, Byte()).Length)) : b.Write(DirectCast(v, Byte()))
                               End If
                           Next
                       End Sub)
    End Sub

    ' An exception as an ERROR token (class 16), PostgreSQL's message and, where SQL Server has one, its error number.
    Sub ErrorToken(ex As Exception)
        Dim number = If(ex.Data.Contains("Number"), CInt(ex.Data("Number")), 50000), msg = ex.Message
        Dim pgEx = TryCast(ex, PostgresException)
        If pgEx IsNot Nothing Then
            msg = pgEx.MessageText
            Select Case pgEx.SqlState
                Case "23505" : number = 2627 ' unique violation
                Case "23503" : number = 547 ' foreign key violation
                Case "40P01" : number = 1205 ' deadlock
            End Select
        End If
        LenToken(&HAA, Sub(b)
                           b.Write(number) : b.Write(CByte(1)) : b.Write(CByte(16))
                           b.Write(CUShort(msg.Length)) : b.Write(Encoding.Unicode.GetBytes(msg))
                           BVarChar(b, "SqlServerStandIn") : BVarChar(b, "") : b.Write(1)
                       End Sub)
    End Sub

    Sub LenToken(tok As Byte, body As Action(Of BinaryWriter))
        Dim ms As New MemoryStream()
        body(New BinaryWriter(ms))
        _w.Write(tok) : _w.Write(CUShort(ms.Length)) : _w.Write(ms.ToArray())
    End Sub

    Shared Sub BVarChar(w As BinaryWriter, s As String)
        w.Write(CByte(s.Length)) : w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Shared Function ReadChars(r As BinaryReader, n As Integer) As String
        Return Encoding.Unicode.GetString(r.ReadBytes(n * 2))
    End Function

    Shared Sub SkipAllHeaders(r As BinaryReader)
        Dim total = r.ReadInt32()
        r.BaseStream.Position += total - 4
    End Sub
End Class
