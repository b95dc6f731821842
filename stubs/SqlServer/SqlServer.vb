' Stands in for Microsoft SQL Server, which can't be had here. It listens for the TDS protocol
' that SqlClient speaks, on 127.0.0.1 only, and hands each statement, with its parameters, to
' PostgreSQL through Npgsql: one PostgreSQL connection per client session, to the database the
' login names (Initial Catalog). A database that PostgreSQL lacks refuses the login.
'
' Run:  dotnet SqlServer.dll [port [pghost [pgport [pguser [pgpassword]]]]]
'   port        TDS port to listen on, default 1433
'   pghost      PostgreSQL host, else $PGHOST, else 127.0.0.1
'   pgport      PostgreSQL port, else $PGPORT, else 5432
'   pguser      PostgreSQL user, else $PGUSER, else postgres
'   pgpassword  PostgreSQL password, else $PGPASSWORD, else empty
Module SqlServer

    Dim strPg As String
    ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Sub Main(ByVal args As String())
        strPg = "Host=" & Arg(args, 1, "PGHOST", "127.0.0.1") & ";Port=" & Arg(args, 2, "PGPORT", "5432") & _
            ";Username=" & Arg(args, 3, "PGUSER", "postgres") & ";Password=" & Arg(args, 4, "PGPASSWORD", "") & ";Pooling=false"
        Dim lis As New TcpListener(IPAddress.Loopback, CInt(Arg(args, 0, "", "1433")))
        lis.Start()
        Console.WriteLine("listening on " & lis.LocalEndpoint.ToString)
        Do
            Dim thr As New Thread(AddressOf Session)
            thr.IsBackground = True
            thr.Start(lis.AcceptTcpClient())
        Loop
    End Sub

    Function Arg(ByVal args As String(), ByVal i As Integer, ByVal env As String, ByVal def As String) As String
        If args.Length > i Then Return args(i)
        If env <> "" AndAlso Environment.GetEnvironmentVariable(env) <> "" Then Return Environment.GetEnvironmentVariable(env)
        Return def
    End Function

    Sub Session(ByVal o As Object)
        Dim cli As TcpClient = o
        Dim st = cli.GetStream()
        Dim pg As NpgsqlConnection = Nothing
        Try
            Do
                Dim typ As Integer
                Dim m = ReadMsg(st, typ)
                Select Case typ
                    Case &H12 ' PRELOGIN: version 15.0, encryption not supported
                        Send(st, New Byte() {0, 0, 11, 0, 6, 1, 0, 17, 0, 1, &HFF, 15, 0, 0, 0, 0, 0, 2})
                    Case &H10
                        pg = Login(st, m)
                        If pg Is Nothing Then Exit Do
                    Case &H1 ' SQL batch: ALL_HEADERS, then the text
                        Dim h = BitConverter.ToInt32(m, 0)
                        Run(st, pg, Encoding.Unicode.GetString(m, h, m.Length - h), New List(Of String), New List(Of Object))
                    Case &H3
                        Rpc(st, pg, m)
                    Case &H6 ' attention
                        ' The reply is an attention DONE and nothing is cancelled, because each
                        ' batch runs to its end before the next message is read. SQL Server stops
                        ' the running request.
                        Dim ms As New MemoryStream
                        Done(New BinaryWriter(ms), &H20, 0, 0)
                        Send(st, ms.ToArray())
                End Select
            Loop
        Catch ex As Exception
        Finally
            If pg IsNot Nothing Then pg.Dispose()
            cli.Close()
        End Try
    End Sub

    Function ReadMsg(ByVal st As Stream, ByRef typ As Integer) As Byte()
        Dim ms As New MemoryStream, h(7) As Byte
        Do
            st.ReadExactly(h)
            typ = h(0)
            Dim b(h(2) * 256 + h(3) - 9) As Byte
            st.ReadExactly(b)
            ms.Write(b, 0, b.Length)
        Loop Until (h(1) And 1) = 1
        Return ms.ToArray()
    End Function

    Sub Send(ByVal st As Stream, ByVal data As Byte())
        Dim pos = 0
        Do
            Dim n = Math.Min(4088, data.Length - pos)
            Dim h As Byte() = {4, If(pos + n = data.Length, 1, 0), (n + 8) >> 8, (n + 8) And 255, 0, 0, 1, 0}
            st.Write(h, 0, 8)
            st.Write(data, pos, n)
            pos += n
        Loop Until pos = data.Length
    End Sub

    Function U(ByVal s As String) As Byte()
        Return Encoding.Unicode.GetBytes(s)
    End Function

    Function Str(ByVal m As Byte(), ByVal off As Integer, ByVal cch As Integer) As String
        Return Encoding.Unicode.GetString(m, off, cch * 2)
    End Function

    Sub BVar(ByVal w As BinaryWriter, ByVal s As String)
        w.Write(CByte(s.Length))
        w.Write(U(s))
    End Sub

    Sub Done(ByVal w As BinaryWriter, ByVal status As Integer, ByVal cmd As Integer, ByVal count As Long)
        w.Write(CByte(&HFD))
        w.Write(CUShort(status))
        w.Write(CUShort(cmd))
        w.Write(count)
    End Sub

    Sub ErrorToken(ByVal w As BinaryWriter, ByVal num As Integer, ByVal msg As String)
        w.Write(CByte(&HAA))
        w.Write(CUShort(32 + msg.Length * 2))
        w.Write(num)
        w.Write(CByte(1))
        w.Write(CByte(16))
        w.Write(CUShort(msg.Length))
        w.Write(U(msg))
        BVar(w, "SqlServer")
        BVar(w, "")
        w.Write(1)
    End Sub

    Sub Env(ByVal w As BinaryWriter, ByVal t As Byte, ByVal nv As Byte(), ByVal ov As Byte())
        Dim k = If(t = 7, 1, 2)
        w.Write(CByte(&HE3))
        w.Write(CUShort(3 + nv.Length + ov.Length))
        w.Write(t)
        w.Write(CByte(nv.Length \ k))
        w.Write(nv)
        w.Write(CByte(ov.Length \ k))
        w.Write(ov)
    End Sub

    Function Login(ByVal st As Stream, ByVal m As Byte()) As NpgsqlConnection
        ' Only the database name is read from the login record. The user name and password are
        ' never checked, whereas SQL Server authenticates each login.
        Dim db = Str(m, BitConverter.ToUInt16(m, 68), BitConverter.ToUInt16(m, 70))
        ' An empty name opens the postgres database, where SQL Server would use the login's
        ' default database.
        If db = "" Then db = "postgres"
        Dim pg As New NpgsqlConnection(strPg & ";Database=" & db)
        Dim ms As New MemoryStream, w As New BinaryWriter(ms)
        Try
            pg.Open()
        Catch ex As Exception
            pg.Dispose()
            pg = Nothing
            ErrorToken(w, 4060, "Cannot open database """ & db & """ requested by the login. The login failed. " & Msg(ex))
            Done(w, 2, 0, 0)
            Send(st, ms.ToArray())
            Return Nothing
        End Try
        w.Write(CByte(&HAD)) ' LOGINACK, TDS 7.4
        w.Write(CUShort(10 + 18))
        w.Write(CByte(1))
        w.Write(New Byte() {&H74, 0, 0, 4})
        BVar(w, "SqlServer")
        w.Write(New Byte() {15, 0, 0, 0})
        Env(w, 1, U(db), U("master"))
        Env(w, 7, Collation, New Byte() {})
        Env(w, 4, U("4096"), U("4096"))
        Done(w, 0, 0, 0)
        Send(st, ms.ToArray())
        Return pg
    End Function

    ' RPC: only sp_executesql (id 10): statement, declarations, then the parameters by name.
    Sub Rpc(ByVal st As Stream, ByVal pg As NpgsqlConnection, ByVal m As Byte())
        Dim p = BitConverter.ToInt32(m, 0)
        Dim nl = BitConverter.ToUInt16(m, p), proc As String
        If nl = &HFFFF Then
            proc = BitConverter.ToUInt16(m, p + 2).ToString
            p += 4
        Else
            proc = Str(m, p + 2, nl)
            p += 2 + nl * 2
        End If
        p += 2
        Dim names As New List(Of String), vals As New List(Of Object)
        Try
            While p < m.Length
                names.Add(Str(m, p + 1, m(p)))
                p += 2 + m(p) * 2
                vals.Add(ReadVal(m, p))
            End While
            If proc <> "10" And LCase(proc) <> "sp_executesql" Then Throw New NotSupportedException("procedure " & proc)
        Catch ex As Exception
            Fail(st, ex.Message)
            Return
        End Try
        Run(st, pg, vals(0), names.GetRange(2, names.Count - 2), vals.GetRange(2, vals.Count - 2))
    End Sub

    Function ReadVal(ByVal m As Byte(), ByRef p As Integer) As Object
        Dim t = m(p), l As Integer
        p += 1
        Select Case t
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD ' (n)varchar, (n)char, varbinary, binary
                Dim max = BitConverter.ToUInt16(m, p)
                p += If(t = &HA5 Or t = &HAD, 2, 7)
                Dim ms As New MemoryStream
                If max = &HFFFF Then ' PLP chunks
                    If BitConverter.ToInt64(m, p) = -1 Then p += 8 : Return DBNull.Value
                    p += 8
                    Do
                        l = BitConverter.ToInt32(m, p)
                        ms.Write(m, p + 4, l)
                        p += 4 + l
                    Loop Until l = 0
                Else
                    l = BitConverter.ToUInt16(m, p)
                    p += 2
                    If l = &HFFFF Then Return DBNull.Value
                    ms.Write(m, p, l)
                    p += l
                End If
                If t = &HE7 Or t = &HEF Then Return Encoding.Unicode.GetString(ms.ToArray())
                ' Char and varchar values are decoded as Latin-1 whatever collation they carry.
                ' SQL Server uses that collation's code page.
                If t = &HA7 Or t = &HAF Then Return Encoding.Latin1.GetString(ms.ToArray())
                Return ms.ToArray()
            Case &H26, &H68, &H6D, &H6F ' intn, bitn, floatn, datetimen
                l = m(p + 1)
                p += 2 + l
                If l = 0 Then Return DBNull.Value
                Dim b = p - l
                If t = &H68 Then Return m(b) <> 0
                If t = &H6F And l = 8 Then Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(m, b)).AddMilliseconds(BitConverter.ToUInt32(m, b + 4) / 0.3)
                If t = &H6F Then Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(m, b)).AddMinutes(BitConverter.ToUInt16(m, b + 2))
                If t = &H6D And l = 4 Then Return BitConverter.ToSingle(m, b)
                If t = &H6D Then Return BitConverter.ToDouble(m, b)
                If l = 1 Then Return m(b)
                If l = 2 Then Return BitConverter.ToInt16(m, b)
                If l = 4 Then Return BitConverter.ToInt32(m, b)
                Return BitConverter.ToInt64(m, b)
            Case &H6A, &H6C ' decimaln, numericn
                Dim sc = m(p + 2)
                l = m(p + 3)
                p += 4 + l
                If l = 0 Then Return DBNull.Value
                Dim mag(16) As Byte
                Array.Copy(m, p - l + 1, mag, 0, l - 1)
                Return New Decimal(BitConverter.ToInt32(mag, 0), BitConverter.ToInt32(mag, 4), BitConverter.ToInt32(mag, 8), m(p - l) = 0, sc)
            Case &H28 ' daten
                l = m(p)
                p += 1 + l
                If l = 0 Then Return DBNull.Value
                Return New DateTime(1, 1, 1).AddDays(m(p - 3) + m(p - 2) * 256 + m(p - 1) * 65536)
        End Select
        ' Parameter types not handled above, such as uniqueidentifier, money or datetime2, end in
        ' this error, though SQL Server accepts them.
        Throw New NotSupportedException("TDS type 0x" & Hex(t))
    End Function

    ' Parameters go as untyped text, as a quoted literal would, so PostgreSQL takes each one's
    ' type from where it stands, much as SQL Server converts implicitly.
    Function ToPg(ByVal v As Object) As Object
        If TypeOf v Is DBNull Then Return v
        If TypeOf v Is Boolean Then Return If(v, "1", "0")
        If TypeOf v Is DateTime Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
        If TypeOf v Is Byte() Then Return "\x" & Convert.ToHexString(v)
        Return Convert.ToString(v, Inv)
    End Function

    Sub Run(ByVal st As Stream, ByVal pg As NpgsqlConnection, ByVal sql As String, ByVal names As List(Of String), ByVal vals As List(Of Object))
        Dim ms As New MemoryStream, w As New BinaryWriter(ms)
        Try
            ' The text goes to PostgreSQL unchanged, so T-SQL that PostgreSQL rejects fails here
            ' although SQL Server would run it.
            Using cmd As New NpgsqlCommand(sql, pg)
                For i = 0 To names.Count - 1
                    cmd.Parameters.Add(New NpgsqlParameter(names(i).TrimStart("@"c), NpgsqlDbType.Unknown) With {.Value = ToPg(vals(i))})
                Next
                Using r = cmd.ExecuteReader()
                    Dim sets As New List(Of Byte()), counts As New List(Of Long)
                    Do
                        If r.FieldCount > 0 Then counts.Add(ReadSet(r, sql, sets))
                    Loop While r.NextResult()
                    For i = 0 To sets.Count - 1
                        w.Write(sets(i))
                        Done(w, If(i < sets.Count - 1, &H11, &H10), &HC1, counts(i))
                    Next
                    If sets.Count = 0 Then Done(w, If(r.RecordsAffected >= 0, &H10, 0), 0, Math.Max(r.RecordsAffected, 0))
                End Using
            End Using
        Catch ex As Exception
            Fail(st, Msg(ex))
            Return
        End Try
        Send(st, ms.ToArray())
    End Sub

    Function Msg(ByVal ex As Exception) As String
        Return If(TypeOf ex Is PostgresException, DirectCast(ex, PostgresException).MessageText, ex.Message)
    End Function

    Sub Fail(ByVal st As Stream, ByVal msg As String)
        Dim ms As New MemoryStream, w As New BinaryWriter(ms)
        ' Every failure is reported as number 50000 with class 16, not the number SQL Server would
        ' give for that error.
        ErrorToken(w, 50000, msg)
        Done(w, 2, 0, 0)
        Send(st, ms.ToArray())
    End Sub

    ' One result set as COLMETADATA and ROWs: integers as INTN, numerics as DECIMALN (precision
    ' 38, the largest scale among the values), dates as DATETIMEN, the rest as NVARCHAR.
    Function ReadSet(ByVal r As NpgsqlDataReader, ByVal sql As String, ByVal sets As List(Of Byte())) As Long
        Dim n = r.FieldCount, rows As New List(Of Object())
        While r.Read()
            Dim v(n - 1) As Object
            r.GetValues(v)
            rows.Add(v)
        End While
        Dim ms As New MemoryStream, w As New BinaryWriter(ms)
        Dim kind(n - 1) As TypeCode, sc(n - 1) As Integer
        w.Write(CByte(&H81))
        w.Write(CUShort(n))
        For i = 0 To n - 1
            kind(i) = If(r.GetFieldType(i) Is GetType(DateOnly), TypeCode.DateTime, Type.GetTypeCode(r.GetFieldType(i)))
            w.Write(0)
            w.Write(CUShort(1))
            Select Case kind(i)
                Case TypeCode.Int16, TypeCode.Int32, TypeCode.Int64
                    w.Write(New Byte() {&H26, Size(kind(i))})
                Case TypeCode.Decimal
                    For Each row In rows
                        If TypeOf row(i) Is Decimal Then sc(i) = Math.Max(sc(i), CDec(row(i)).Scale)
                    Next
                    w.Write(New Byte() {&H6A, 17, 38, sc(i)})
                Case TypeCode.DateTime
                    w.Write(New Byte() {&H6F, 8})
                Case TypeCode.Boolean
                    w.Write(New Byte() {&H68, 1})
                Case TypeCode.Double, TypeCode.Single
                    kind(i) = TypeCode.Double
                    w.Write(New Byte() {&H6D, 8})
                Case Else
                    kind(i) = TypeCode.String
                    w.Write(CByte(&HE7))
                    w.Write(CUShort(8000))
                    w.Write(Collation)
            End Select
            ' PostgreSQL folds unquoted names to lower case, so the name is respelled as it first
            ' appears in the SQL text. For example, for SELECT NomCli the reader gives nomcli and
            ' the client gets NomCli.
            Dim nm = Regex.Match(sql, "\b" & Regex.Escape(r.GetName(i)) & "\b", RegexOptions.IgnoreCase)
            BVar(w, If(nm.Success, nm.Value, r.GetName(i)))
        Next
        For Each row In rows
            w.Write(CByte(&HD1))
            For i = 0 To n - 1
                Dim v = row(i)
                If TypeOf v Is DBNull Then
                    If kind(i) = TypeCode.String Then w.Write(CUShort(&HFFFF)) Else w.Write(CByte(0))
                    Continue For
                End If
                Select Case kind(i)
                    Case TypeCode.Int16
                        w.Write(CByte(2))
                        w.Write(CShort(v))
                    Case TypeCode.Int32
                        w.Write(CByte(4))
                        w.Write(CInt(v))
                    Case TypeCode.Int64
                        w.Write(CByte(8))
                        w.Write(CLng(v))
                    Case TypeCode.Decimal
                        Dim mag(15) As Byte, b = BigInteger.Parse(Math.Abs(CDec(v)).ToString("F" & sc(i), Inv).Replace(".", "")).ToByteArray()
                        Array.Copy(b, mag, Math.Min(16, b.Length))
                        w.Write(New Byte() {17, If(v < 0, 0, 1)})
                        w.Write(mag)
                    Case TypeCode.DateTime
                        If TypeOf v Is DateOnly Then v = CType(v, DateOnly).ToDateTime(TimeOnly.MinValue)
                        w.Write(CByte(8))
                        w.Write((CDate(v).Date - New DateTime(1900, 1, 1)).Days)
                        w.Write(CUInt(Math.Round(CDate(v).TimeOfDay.TotalMilliseconds * 0.3)))
                    Case TypeCode.Boolean
                        w.Write(New Byte() {1, If(v, 1, 0)})
                    Case TypeCode.Double
                        w.Write(CByte(8))
                        w.Write(CDbl(v))
                    Case Else
                        Dim s = Convert.ToString(v, Inv)
                        ' Columns are declared as NVARCHAR of 4000 characters, so longer text is
                        ' cut. SQL Server would send the whole value of an nvarchar(max) column.
                        If s.Length > 4000 Then s = s.Substring(0, 4000)
                        w.Write(CUShort(s.Length * 2))
                        w.Write(U(s))
                End Select
            Next
        Next
        sets.Add(ms.ToArray())
        Return rows.Count
    End Function

    Function Size(ByVal k As TypeCode) As Byte
        Return If(k = TypeCode.Int16, 2, If(k = TypeCode.Int32, 4, 8))
    End Function

End Module
