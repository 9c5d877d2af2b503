' Stand-in for Microsoft SQL Server (TDS front end over PostgreSQL); not SQL Server's code.
' One Session per client connection: reads TDS messages, answers them, and runs the SQL on its own
' Npgsql connection. Byte layouts follow the MS-TDS specification.

Friend Class Session

    Private ReadOnly _tcp As TcpClient
    Private ReadOnly _net As NetworkStream
    Private ReadOnly _pgConnStr As String
    Private _pg As NpgsqlConnection
    Private _tx As NpgsqlTransaction
    Private _txId As Long
    Private _packetSize As Integer = 4096

    ' LCID 0x0409, flags 0xD0, sort id 0x34; strings always go out as NVARCHAR (UTF-16).
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    ' VERSION 15.0.2000, ENCRYPTION 0x02 (not supported: no TLS), INSTOPT 0, THREADID empty, MARS 0.
    Private Shared ReadOnly PreloginReply As Byte() = {0, 0, &H1A, 0, 6, 1, 0, &H20, 0, 1, 2, 0, &H21, 0, 1,
        3, 0, &H22, 0, 0, 4, 0, &H22, 0, 1, &HFF, &HF, 0, 7, &HD0, 0, 0, 2, 0, 0}

    Private Enum Kind
        Str     ' NVARCHAR(n)
        Max     ' NVARCHAR(MAX), PLP rows
        Int     ' INTN
        Num     ' NUMERICN
        Ts      ' DATETIME2N(7)
        TsTz    ' DATETIME2N(7), converted to local time
        Dt      ' DATEN
        Bit     ' BITN
        Flt     ' FLTN
    End Enum

    Sub New(tcp As TcpClient, pgConnStr As String)
        _tcp = tcp
        _net = tcp.GetStream()
        _pgConnStr = pgConnStr
    End Sub

    Sub Run()
        Try
            Dim type, status As Byte
            Do
                Dim p = ReadMessage(type, status)
                If p Is Nothing Then Exit Do
                Select Case type
                    Case &H12
                        Send(PreloginReply)
                    Case &H10
                        If Not Login(p) Then Exit Do
                    ' An attention is read only after the previous request has been answered,
                    ' because this loop handles one message at a time, so a running batch is never
                    ' cancelled; SQL Server stops the running request when attention arrives.
                    Case &H6 ' attention
                        Dim r As New Buf
                        r.Done(&H20, 0, 0)
                        Send(r)
                    Case Else
                        ' Only an open transaction is rolled back here; SQL Server's connection
                        ' reset also restores SET options, drops temporary tables and clears the
                        ' rest of the session state.
                        If (status And &H8) <> 0 Then EndTransaction(False) ' reset bit: the pool handed the connection out again
                        Dim hl = BitConverter.ToInt32(p, 0) ' ALL_HEADERS
                        If type = &H1 Then
                            Batch(Encoding.Unicode.GetString(p, hl, p.Length - hl))
                        ElseIf type = &HE Then
                            TransactionRequest(p, hl)
                        Else
                            Dim r As New Buf
                            r.Err(50000, 16, "This SQL Server stand-in supports SQL batches only (no RPC / parameters).")
                            r.Done(2, 0, 0)
                            Send(r)
                        End If
                End Select
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Console.Error.WriteLine(ex)
        Finally
            Try
                EndTransaction(False)
            Catch
            End Try
            If _pg IsNot Nothing Then _pg.Dispose()
            _tcp.Close()
        End Try
    End Sub

    ' One message: packets joined until EOM. Nothing at EOF.
    Private Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim body As New MemoryStream, hdr(7) As Byte, first = True
        Do
            If _net.ReadAtLeast(hdr, 8, False) < 8 Then Return Nothing
            If first Then type = hdr(0) : status = hdr(1) : first = False
            Dim data(hdr(2) * 256 + hdr(3) - 9) As Byte
            _net.ReadExactly(data, 0, data.Length)
            body.Write(data, 0, data.Length)
            If (hdr(1) And 1) <> 0 Then Return body.ToArray()
        Loop
    End Function

    ' Sends one reply message, split into packets of the negotiated size (type 0x04, EOM on the last).
    Private Sub Send(data As Byte())
        Dim out As New Buf, pos = 0, id = 1
        Do
            Dim n = Math.Min(_packetSize - 8, data.Length - pos), last = pos + n >= data.Length
            out.B(4) : out.B(If(last, 1, 0)) : out.B((n + 8) >> 8) : out.B(n + 8)
            out.B(0) : out.B(0) : out.B(id) : out.B(0)
            out.Write(data, pos, n)
            pos += n : id += 1
            If last Then Exit Do
        Loop
        _net.Write(out.GetBuffer(), 0, CInt(out.Length))
    End Sub

    Private Sub Send(r As Buf)
        Send(r.ToArray())
    End Sub

    Private Function Login(p As Byte()) As Boolean
        Dim size = BitConverter.ToInt32(p, 8)
        _packetSize = If(size < 512, 4096, Math.Min(size, 32767))
        ' No credential in LOGIN7 is checked, and this database name is only echoed back in the
        ' ENVCHANGE, since the PostgreSQL database comes from the connection string; SQL Server
        ' authenticates the login and switches to the named database.
        Dim db = Encoding.Unicode.GetString(p, BitConverter.ToUInt16(p, 68), BitConverter.ToUInt16(p, 70) * 2)
        Dim r As New Buf
        Try
            _pg = New NpgsqlConnection(_pgConnStr)
            _pg.Open()
        Catch ex As Exception
            r.Err(18456, 14, "Login failed for user 'sa'. " & ex.Message)
            r.Done(2, 0, 0)
            Send(r)
            Return False
        End Try
        r.EnvChange(1, Buf.BVarBytes(db), Buf.BVarBytes("master"))
        r.EnvChange(7, New Byte() {5}.Concat(Collation).ToArray(), New Byte() {0})
        Dim ack As New Buf
        ack.B(1) : ack.Raw(&H74, 0, 0, 4) : ack.BVar("Microsoft SQL Server") : ack.Raw(15, 0, 7, &HD0)
        r.Token(&HAD, ack)
        r.EnvChange(4, Buf.BVarBytes(CStr(_packetSize)), Buf.BVarBytes("4096"))
        r.Done(0, 0, 0)
        Send(r)
        Return True
    End Function

    ' TM_BEGIN_XACT (5), TM_COMMIT_XACT (7), TM_ROLLBACK_XACT (8), each answered with its ENVCHANGE.
    Private Sub TransactionRequest(p As Byte(), hl As Integer)
        Dim r As New Buf
        Try
            Select Case BitConverter.ToUInt16(p, hl)
                Case 5
                    ' Index 5 (SNAPSHOT) gets RepeatableRead, and PostgreSQL runs ReadUncommitted
                    ' as read committed, so the dirty reads SQL Server allows at that level never
                    ' occur.
                    Dim levels = {IsolationLevel.Unspecified, IsolationLevel.ReadUncommitted, IsolationLevel.ReadCommitted,
                                  IsolationLevel.RepeatableRead, IsolationLevel.Serializable, IsolationLevel.RepeatableRead}
                    Dim iso = p(hl + 2)
                    _tx = _pg.BeginTransaction(If(iso < levels.Length, levels(iso), IsolationLevel.Unspecified))
                    _txId += 1
                    r.EnvChange(8, Descriptor(), New Byte() {0})
                Case 7
                    If _tx Is Nothing Then Throw New InvalidOperationException("The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.")
                    r.EnvChange(9, New Byte() {0}, Descriptor())
                    EndTransaction(True)
                Case 8
                    r.EnvChange(10, New Byte() {0}, Descriptor())
                    EndTransaction(False)
                Case Else
                    Throw New NotSupportedException("Unsupported transaction manager request.")
            End Select
            r.Done(0, 0, 0)
        Catch ex As Exception
            r.SetLength(0)
            WriteError(r, ex)
        End Try
        Send(r)
    End Sub

    Private Function Descriptor() As Byte()
        Return New Byte() {8}.Concat(BitConverter.GetBytes(_txId)).ToArray()
    End Function

    Private Sub EndTransaction(commit As Boolean)
        If _tx Is Nothing Then Return
        Try
            If commit Then _tx.Commit() Else _tx.Rollback()
        Finally
            _tx.Dispose()
            _tx = Nothing
        End Try
    End Sub

    ' One result or DONE per statement (MORE on all but the last); the batch stops at the first error.
    Private Sub Batch(sql As String)
        Dim stmts = TSql.Statements(sql), r As New Buf
        If stmts.Count = 0 Then r.Done(0, 0, 0)
        For i = 0 To stmts.Count - 1
            ' Stopping here differs from SQL Server, where a statement-level error such as a
            ' duplicate key lets the rest of the batch run unless XACT_ABORT is on.
            If Not Execute(stmts(i), r, If(i < stmts.Count - 1, 1, 0)) Then Exit For
        Next
        Send(r)
    End Sub

    ' Inside a transaction each statement runs under a savepoint, so a failed one leaves the
    ' transaction usable, as on SQL Server.
    Private Function Execute(sql As String, r As Buf, more As Integer) As Boolean
        Dim mark = r.Length
        Try
            If _tx IsNot Nothing Then _tx.Save("tds")
            Using batch As New NpgsqlBatch(_pg, _tx) With {.Timeout = 0}
                Dim st As New NpgsqlBatchCommand(sql)
                batch.BatchCommands.Add(st)
                Dim isResult As Boolean
                Using rd = batch.ExecuteReader()
                    isResult = rd.FieldCount > 0
                    If isResult Then WriteResult(rd, r, more)
                End Using
                If Not isResult Then
                    Dim cur = CurCmd(st.StatementType)
                    If cur < 0 Then r.Done(more, 0, 0) Else r.Done(&H10 Or more, cur, CLng(st.RecordsAffected))
                End If
            End Using
            If _tx IsNot Nothing Then _tx.Release("tds")
            Return True
        Catch ex As Exception
            r.SetLength(mark)
            If _tx IsNot Nothing Then
                Try
                    _tx.Rollback("tds")
                    _tx.Release("tds")
                Catch
                End Try
            End If
            WriteError(r, ex)
            Return False
        End Try
    End Function

    Private Shared Function CurCmd(t As Npgsql.StatementType) As Integer
        Select Case t
            Case Npgsql.StatementType.Insert : Return &HC3
            Case Npgsql.StatementType.Delete : Return &HC4
            Case Npgsql.StatementType.Update : Return &HC5
            Case Npgsql.StatementType.Merge, Npgsql.StatementType.Select, Npgsql.StatementType.CreateTableAs : Return 0
            Case Else : Return -1 ' SET, DDL, ...: DONE without a count
        End Select
    End Function

    ' ERROR (state 1, class 16, the SQLSTATE in brackets) and the closing DONE with the ERROR bit.
    Private Shared Sub WriteError(r As Buf, ex As Exception)
        Dim pe = TryCast(ex, PostgresException)
        If pe Is Nothing Then
            r.Err(50000, 16, ex.Message)
        Else
            Dim number As Integer
            Select Case pe.SqlState
                Case "23505" : number = 2627 ' duplicate key
                Case "55P03" : number = 1222 ' lock request timeout
                Case "40P01" : number = 1205 ' deadlock
                Case "42P01" : number = 208  ' invalid object name
                Case "42703" : number = 207  ' invalid column name
                Case "42601" : number = 102  ' syntax error
                Case "23502" : number = 515  ' NULL into a NOT NULL column
                Case "23503" : number = 547  ' constraint conflict
                Case "22001" : number = 8152 ' string would be truncated
                Case Else : number = 50000
            End Select
            ' Class 16 goes out for every number and the text is PostgreSQL's, while SQL Server
            ' words each message itself and reports some of these, such as deadlock 1205, with
            ' another severity.
            r.Err(number, 16, pe.MessageText & " [pg " & pe.SqlState & "]")
        End If
        r.Done(2, 0, 0)
    End Sub

    ' COLMETADATA (every column nullable, name upper-cased), the ROWs, and DONE with the row count.
    Private Sub WriteResult(rd As NpgsqlDataReader, r As Buf, more As Integer)
        Dim n = rd.FieldCount, kinds(n - 1) As Kind, sizes(n - 1) As Integer, scales(n - 1) As Integer
        r.B(&H81) : r.U16(n)
        For i = 0 To n - 1
            r.I32(0) : r.U16(9) ' user type, flags fNullable | updateable
            Dim t = rd.GetDataTypeName(i)
            Dim m = Regex.Match(t, "\((\d+)(?:,\s*(\d+))?\)")
            Dim len = If(m.Success, CInt(m.Groups(1).Value), 0)
            Select Case Regex.Replace(t, "\(.*?\)", "")
                Case "smallint", "integer", "bigint"
                    kinds(i) = Kind.Int : sizes(i) = If(t = "smallint", 2, If(t = "integer", 4, 8))
                    r.Raw(&H26, sizes(i))
                Case "numeric"
                    Dim p = If(m.Success, Math.Min(len, 38), 38)
                    Dim s = If(Not m.Success, 10, If(m.Groups(2).Success, Math.Min(CInt(m.Groups(2).Value), p), 0))
                    kinds(i) = Kind.Num : scales(i) = s : sizes(i) = If(p <= 9, 5, If(p <= 19, 9, If(p <= 28, 13, 17)))
                    r.Raw(&H6C, sizes(i), p, s)
                Case "timestamp without time zone", "timestamp with time zone"
                    kinds(i) = If(t.Contains("without"), Kind.Ts, Kind.TsTz)
                    r.Raw(&H2A, 7)
                Case "date"
                    kinds(i) = Kind.Dt : r.B(&H28)
                Case "boolean"
                    kinds(i) = Kind.Bit : r.Raw(&H68, 1)
                Case "real", "double precision"
                    kinds(i) = Kind.Flt : sizes(i) = If(t = "real", 4, 8)
                    r.Raw(&H6D, sizes(i))
                Case Else ' varchar / char / text and anything else: NVARCHAR
                    If t.StartsWith("character") AndAlso len > 0 AndAlso len <= 4000 Then
                        kinds(i) = Kind.Str : r.B(&HE7) : r.U16(len * 2)
                    Else
                        kinds(i) = Kind.Max : r.B(&HE7) : r.U16(&HFFFF)
                    End If
                    r.Raw(Collation)
            End Select
            Dim name = rd.GetName(i)
            ' SQL Server keeps the case that the query or the table definition gives a column
            ' name, so callers that match names case-sensitively see a difference here.
            r.BVar(If(name = "?column?", "", name.ToUpperInvariant()))
        Next
        Dim rows = 0L
        While rd.Read()
            r.B(&HD1)
            For i = 0 To n - 1
                WriteValue(r, kinds(i), sizes(i), scales(i), If(rd.IsDBNull(i), Nothing, rd.GetValue(i)))
            Next
            rows += 1
        End While
        r.Done(&H10 Or more, &HC1, rows)
    End Sub

    Private Shared Sub WriteValue(r As Buf, k As Kind, size As Integer, scale As Integer, v As Object)
        If v Is Nothing Then
            If k = Kind.Str Then
                r.U16(&HFFFF)
            ElseIf k = Kind.Max Then
                r.I64(-1)
            Else
                r.B(0)
            End If
            Return
        End If
        Select Case k
            Case Kind.Str
                Dim b = Encoding.Unicode.GetBytes(CStr(v))
                r.U16(b.Length) : r.Raw(b)
            Case Kind.Max ' PLP: total length, one chunk, terminator
                Dim b = Encoding.Unicode.GetBytes(Convert.ToString(v, CultureInfo.InvariantCulture))
                r.I64(b.Length)
                If b.Length > 0 Then r.I32(b.Length) : r.Raw(b)
                r.I32(0)
            Case Kind.Int
                r.B(size) : r.Raw(BitConverter.GetBytes(Convert.ToInt64(v)).Take(size).ToArray())
            Case Kind.Num ' sign byte, then value * 10^scale as a little-endian integer
                Dim d = CDec(v)
                Dim mag = BigInteger.Parse(Math.Abs(Math.Round(d, scale)).ToString("F" & scale, CultureInfo.InvariantCulture).Replace(".", ""))
                r.B(size) : r.B(If(d < 0, 0, 1))
                r.Raw(mag.ToByteArray().Concat(New Byte(size - 1) {}).Take(size - 1).ToArray())
            Case Kind.Ts, Kind.TsTz, Kind.Dt ' time as 100 ns ticks (5 bytes), days since 0001-01-01 (3 bytes)
                Dim t As DateTime = If(TypeOf v Is DateOnly, CType(v, DateOnly).ToDateTime(TimeOnly.MinValue), CDate(v))
                If k = Kind.TsTz Then t = t.ToLocalTime()
                If k = Kind.Dt Then
                    r.B(3)
                Else
                    r.B(8) : r.Raw(BitConverter.GetBytes(t.TimeOfDay.Ticks).Take(5).ToArray())
                End If
                r.Raw(BitConverter.GetBytes(CInt(t.Ticks \ TimeSpan.TicksPerDay)).Take(3).ToArray())
            Case Kind.Bit
                r.B(1) : r.B(If(CBool(v), 1, 0))
            Case Kind.Flt
                r.B(size) : r.Raw(If(size = 4, BitConverter.GetBytes(CSng(v)), BitConverter.GetBytes(CDbl(v))))
        End Select
    End Sub

End Class

' A reply under construction: little-endian writers and the TDS tokens used above.
Friend Class Buf
    Inherits MemoryStream

    Sub B(v As Integer)
        WriteByte(CByte(v And 255))
    End Sub

    Sub U16(v As Integer)
        B(v) : B(v >> 8)
    End Sub

    Sub I32(v As Integer)
        Raw(BitConverter.GetBytes(v))
    End Sub

    Sub I64(v As Long)
        Raw(BitConverter.GetBytes(v))
    End Sub

    Sub Raw(ParamArray v As Byte())
        Write(v, 0, v.Length)
    End Sub

    Sub BVar(s As String)
        B(s.Length) : Raw(Encoding.Unicode.GetBytes(s))
    End Sub

    Sub UsVar(s As String)
        U16(s.Length) : Raw(Encoding.Unicode.GetBytes(s))
    End Sub

    Shared Function BVarBytes(s As String) As Byte()
        Dim b As New Buf
        b.BVar(s)
        Return b.ToArray()
    End Function

    ' A token with a USHORT length before its body.
    Sub Token(type As Integer, body As Buf)
        B(type) : U16(CInt(body.Length)) : Raw(body.ToArray())
    End Sub

    Sub EnvChange(type As Integer, newValue As Byte(), oldValue As Byte())
        Dim t As New Buf
        t.B(type) : t.Raw(newValue) : t.Raw(oldValue)
        Token(&HE3, t)
    End Sub

    Sub Err(number As Integer, cls As Integer, message As String)
        Dim t As New Buf
        t.I32(number) : t.B(1) : t.B(cls) : t.UsVar(message) : t.BVar("MiteRioSQL") : t.BVar("") : t.I32(1)
        Token(&HAA, t)
    End Sub

    Sub Done(status As Integer, curCmd As Integer, count As Long)
        B(&HFD) : U16(status) : U16(curCmd) : I64(count)
    End Sub

End Class
