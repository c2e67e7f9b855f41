' Stands in for Microsoft SQL Server: a TDS listener that runs the program's T-SQL on SQLite files
' (one NAME.db per database in DATADIR, the others ATTACHed under their names).
' Usage: SqlServer PORT DATADIR [script.sql ...]   (scripts run only while DATADIR holds no database)
Module Program
    Public DataDir As String
    ReadOnly Coll As Byte() = {&H9, &H4, &HD0, &H0, &H34} ' SQL_Latin1_General_CP1_CI_AS

    Sub Main(args As String())
        DataDir = Path.GetFullPath(args(1))
        Directory.CreateDirectory(DataDir)
        If Directory.GetFiles(DataDir, "*.db").Length = 0 Then
            For Each f In args.Skip(2)
                Dim s As New Session, batch As New StringBuilder
                For Each line In File.ReadAllLines(f).Concat({"GO"})
                    If line.Trim().Equals("GO", StringComparison.OrdinalIgnoreCase) Then
                        Dim e = s.Run(batch.ToString(), Nothing, New BinaryWriter(New MemoryStream))
                        If e IsNot Nothing Then Console.Error.WriteLine(f & ": " & e)
                        batch.Clear()
                    Else
                        batch.AppendLine(line)
                    End If
                Next
                s.Close()
            Next
        End If
        Dim l As New TcpListener(IPAddress.Loopback, Integer.Parse(args(0)))
        l.Start()
        Console.WriteLine("Listening on 127.0.0.1:" & args(0))
        Do
            Dim t As New Thread(AddressOf Serve) With {.IsBackground = True}
            t.Start(l.AcceptTcpClient())
        Loop
    End Sub

    Function DbFile(name As String) As String
        Return Directory.GetFiles(DataDir, "*.db").FirstOrDefault(Function(f) Path.GetFileNameWithoutExtension(f).Equals(name, StringComparison.OrdinalIgnoreCase))
    End Function

    ' ---- one client connection: read TDS messages, answer each ----
    Sub Serve(o As Object)
        Dim c = DirectCast(o, TcpClient), s As New Session
        Try
            Dim ns = c.GetStream()
            Do
                Dim hdr(7) As Byte, data As New MemoryStream, typ = -1, status = 0
                Do
                    If Not ReadFull(ns, hdr) Then Return
                    If typ < 0 Then typ = hdr(0) : status = hdr(1)
                    Dim buf(hdr(2) * 256 + hdr(3) - 9) As Byte
                    If Not ReadFull(ns, buf) Then Return
                    data.Write(buf, 0, buf.Length)
                Loop Until (hdr(1) And 1) = 1
                ' Only the current database is reset here; SQL Server also resets the rest of the
                ' session state, such as temporary tables and SET options.
                If (status And 8) <> 0 Then s.Cur = s.LoginDb ' RESETCONNECTION of a pooled connection
                Dim m As New MemoryStream, size = s.Size
                s.Answer(typ, data.ToArray(), New BinaryWriter(m))
                Send(ns, m.ToArray(), size)
            Loop
        Catch
        Finally
            s.Close() : c.Close()
        End Try
    End Sub

    Function ReadFull(s As Stream, b As Byte()) As Boolean
        Dim got = 0
        While got < b.Length
            Dim k = s.Read(b, got, b.Length - got)
            If k <= 0 Then Return False
            got += k
        End While
        Return True
    End Function

    Sub Send(ns As Stream, data As Byte(), size As Integer)
        Dim pos = 0, id = 1, last = False
        Do
            Dim n = Math.Min(size - 8, data.Length - pos)
            last = pos + n >= data.Length
            Dim pk(n + 7) As Byte
            pk(0) = 4 : pk(1) = If(last, 1, 0) : pk(2) = (n + 8) >> 8 : pk(3) = (n + 8) And 255 : pk(6) = id And 255
            Array.Copy(data, pos, pk, 8, n)
            ns.Write(pk, 0, pk.Length)
            pos += n : id += 1
        Loop Until last
    End Sub

    ' One RPC parameter value (TYPE_INFO + data): int (INTN) or nvarchar, the types the program sends.
    Function ReadValue(d As Byte(), ByRef p As Integer) As Object
        Dim t = d(p) : p += 1
        If t = &H26 Then
            Dim n = d(p + 1), st = p + 2
            p += 2 + n
            If n = 0 Then Return DBNull.Value
            Return If(n = 8, BitConverter.ToInt64(d, st), BitConverter.ToInt32(d, st))
        ElseIf t = &HE7 Then ' max length, collation, length, text
            Dim n = BitConverter.ToUInt16(d, p + 7) : p += 9
            If n = &HFFFF Then Return DBNull.Value
            p += n
            Return Encoding.Unicode.GetString(d, p - n, n)
        End If
        Throw New Exception($"Parameter type 0x{t:X2} is not supported.")
    End Function

    ' ---- tokens ----
    Sub Tok(w As BinaryWriter, type As Byte, body As Action(Of BinaryWriter))
        Dim m As New MemoryStream
        body(New BinaryWriter(m))
        w.Write(type) : w.Write(CUShort(m.Length)) : w.Write(m.ToArray())
    End Sub

    Sub BVar(w As BinaryWriter, s As String)
        If s.Length > 255 Then s = s.Substring(0, 255)
        w.Write(CByte(s.Length)) : w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Sub Env(w As BinaryWriter, type As Byte, nw As String, old As String)
        Tok(w, &HE3, Sub(b)
                         b.Write(type) : BVar(b, nw) : BVar(b, old)
                     End Sub)
    End Sub

    Sub ErrTok(w As BinaryWriter, msg As String, Optional number As Integer = 50000)
        Tok(w, &HAA, Sub(b)
                         b.Write(number) : b.Write(CByte(1)) : b.Write(CByte(16))
                         b.Write(CUShort(msg.Length)) : b.Write(Encoding.Unicode.GetBytes(msg))
                         BVar(b, "SqlServer") : BVar(b, "") : b.Write(1)
                     End Sub)
    End Sub

    Sub Done(w As BinaryWriter, status As Integer, curCmd As Integer, count As Long)
        w.Write(CByte(&HFD)) : w.Write(CUShort(status)) : w.Write(CUShort(curCmd)) : w.Write(Math.Max(count, 0L))
    End Sub

    Function Str(x As Object) As String
        Return Convert.ToString(x, CultureInfo.InvariantCulture)
    End Function

    Function Nul(x As Object) As Boolean
        Return x Is Nothing OrElse TypeOf x Is DBNull
    End Function

    ' MONTH / YEAR of a date kept as text 'yyyy-MM-dd[ HH:mm:ss]'
    Function DatePart(x As Object, year As Boolean) As Object
        Dim s = Str(x), dt As DateTime
        If s.Length >= 10 AndAlso DateTime.TryParseExact(s.Substring(0, 10), "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, dt) Then Return If(year, dt.Year, dt.Month)
        Return Nothing
    End Function

    ' Column type: 4/8 = INTN, 9 = FLTN, 10 = NVARCHAR
    Function Kind(x As Object) As Integer
        If TypeOf x Is Long Then Return If(CLng(x) >= Integer.MinValue AndAlso CLng(x) <= Integer.MaxValue, 4, 8)
        If TypeOf x Is Double Then Return 9
        Return If(Nul(x), 0, 10)
    End Function

    Function DeclKind(r As SqliteDataReader, i As Integer) As Integer
        Dim t = ""
        Try : t = r.GetDataTypeName(i).ToUpperInvariant() : Catch : End Try
        If t.Contains("BIGINT") Then Return 8
        If t.Contains("INT") OrElse t.Contains("BIT") Then Return 4
        If {"REAL", "FLOA", "DOUB", "DEC", "NUM", "MONEY"}.Any(Function(k) t.Contains(k)) Then Return 9
        Return 10
    End Function

    ' COLMETADATA, ROWs, DONE for one result set
    Sub SendTable(r As SqliteDataReader, w As BinaryWriter)
        Dim n = r.FieldCount, rows As New List(Of Object()), k(n - 1) As Integer
        While r.Read()
            Dim v(n - 1) As Object
            r.GetValues(v)
            rows.Add(v)
            For i = 0 To n - 1
                k(i) = Math.Max(k(i), Kind(v(i)))
            Next
        End While
        w.Write(CByte(&H81)) : w.Write(CUShort(n))
        For i = 0 To n - 1
            If k(i) = 0 Then k(i) = DeclKind(r, i)
            w.Write(0UI) : w.Write(CUShort(1))
            If k(i) = 10 Then
                w.Write(CByte(&HE7)) : w.Write(CUShort(8000)) : w.Write(Coll)
            Else
                w.Write(CByte(If(k(i) = 9, &H6D, &H26))) : w.Write(CByte(If(k(i) = 4, 4, 8)))
            End If
            BVar(w, r.GetName(i))
        Next
        For Each v In rows
            w.Write(CByte(&HD1))
            For i = 0 To n - 1
                Dim x = v(i)
                Select Case k(i)
                    Case 10
                        If Nul(x) Then w.Write(UShort.MaxValue) : Continue For
                        Dim b = Encoding.Unicode.GetBytes(Str(x))
                        w.Write(CUShort(Math.Min(b.Length, 65534))) : w.Write(b, 0, Math.Min(b.Length, 65534))
                    Case Else
                        If Nul(x) Then w.Write(CByte(0)) : Continue For
                        w.Write(CByte(If(k(i) = 4, 4, 8)))
                        If k(i) = 4 Then w.Write(CInt(x)) Else If k(i) = 8 Then w.Write(CLng(x)) Else w.Write(CDbl(x))
                End Select
            Next
        Next
        Done(w, &H11, &HC1, rows.Count) ' DONE_MORE | DONE_COUNT, SELECT
    End Sub
End Module

' ---- per-connection state: current database, one SQLite connection per database used ----
Class Session
    Public LoginDb As String = "", Cur As String = "", Size As Integer = 4096
    ReadOnly Conns As New Dictionary(Of String, SqliteConnection)(StringComparer.OrdinalIgnoreCase)
    Shared ReadOnly CmdRx As New Regex("(?im)(?<=^|;)[ \t]*(?<c>USE|CREATE[ \t]+DATABASE)[ \t]+(?:\[(?<n>(?:[^\]]|\]\])*)\]|(?<n>\w+))[ \t]*;?")
    Shared ReadOnly Rx As New Regex("(?i)(?<st>(?m:^)[ \t]*(?=(?:INSERT|UPDATE|DELETE|CREATE|DROP|ALTER)\b))|(?<c>--[^\n]*)|(?<eq>=\s*'(?<d>-?\d+)')|(?:(?<!\w)N)?(?<s>'(?:[^']|'')*')|\[(?<b>(?:[^\]]|\]\])*)\](?<dd>\.\.)?|(?<w>\w+)\.\.|(?<nl>WITH\s*\(\s*NOLOCK\s*\))|\+")

    ' Answers one TDS message.
    Sub Answer(typ As Integer, d As Byte(), w As BinaryWriter)
        Select Case typ
            Case 18 ' PRELOGIN: VERSION 15.0, ENCRYPTION = NOT_SUP
                w.Write(New Byte() {0, 0, 11, 0, 6, 1, 0, 17, 0, 1, &HFF, 15, 0, 7, &HD0, 0, 0, 2})
            Case 16 ' LOGIN7: any login; its database becomes the current one
                ' No user name or password is checked here, unlike SQL Server, which rejects a
                ' login it cannot authenticate.
                Size = Math.Max(512, Math.Min(32767, BitConverter.ToInt32(d, 8)))
                Dim db = Encoding.Unicode.GetString(d, BitConverter.ToUInt16(d, 68), BitConverter.ToUInt16(d, 70) * 2)
                ' An empty database name leaves Cur empty, and Conn then opens an in-memory SQLite
                ' database with every file attached; SQL Server would use the login's default
                ' database instead.
                Dim f = If(db = "", "", DbFile(db))
                If f Is Nothing Then
                    ErrTok(w, $"Cannot open database ""{db}"" requested by the login. The login failed.", 4060)
                    Done(w, 2, 0, 0)
                Else
                    LoginDb = Path.GetFileNameWithoutExtension(f) : Cur = LoginDb
                    Env(w, 1, Cur, "master")
                    Tok(w, &HE3, Sub(b) b.Write({7, 5, &H9, &H4, &HD0, &H0, &H34, 0}))
                    Tok(w, &HAD, Sub(b)
                                     b.Write(CByte(1)) : b.Write(New Byte() {&H74, 0, 0, 4})
                                     BVar(b, "Microsoft SQL Server") : b.Write(New Byte() {15, 0, 7, &HD0})
                                 End Sub)
                    Env(w, 4, Size.ToString(), "4096")
                    Done(w, 0, 0, 0)
                End If
            Case 1 ' SQLBatch: ALL_HEADERS, then the text
                Dim h = BitConverter.ToInt32(d, 0)
                Run(Encoding.Unicode.GetString(d, h, d.Length - h), Nothing, w)
            Case 3 ' RPC: sp_executesql @stmt, @params, @p1...
                Dim p = BitConverter.ToInt32(d, 0), nl = BitConverter.ToUInt16(d, p)
                Dim name = If(nl = &HFFFF, If(BitConverter.ToUInt16(d, p + 2) = 10, "sp_executesql", "?"), Encoding.Unicode.GetString(d, p + 2, nl * 2))
                p += If(nl = &HFFFF, 6, 4 + nl * 2) ' name or ProcID, option flags
                Dim vals As New List(Of KeyValuePair(Of String, Object))
                Try
                    While p < d.Length
                        Dim pn = Encoding.Unicode.GetString(d, p + 1, d(p) * 2)
                        p += d(p) * 2 + 2 ' name, status flags
                        vals.Add(New KeyValuePair(Of String, Object)(pn, ReadValue(d, p)))
                    End While
                    ' Only sp_executesql is run; any other name fails as if the procedure were
                    ' missing, while SQL Server runs any stored procedure that exists.
                    If Not name.EndsWith("sp_executesql", StringComparison.OrdinalIgnoreCase) Then Throw New Exception($"Could not find stored procedure '{name}'.")
                    Run(CStr(vals(0).Value), vals.Skip(2).ToList(), w)
                Catch ex As Exception
                    ErrTok(w, ex.Message) : Done(w, 2, 0, 0)
                End Try
            Case 14 ' Transaction manager request: ALL_HEADERS, then 5 = begin, 7 = commit, 8 = rollback
                ' Every request code other than 5 and 7 is run as a rollback here; SQL Server has
                ' further request types, such as saving a transaction, that it handles separately.
                Dim t = BitConverter.ToUInt16(d, BitConverter.ToInt32(d, 0))
                Try
                    Using cmd = Conn().CreateCommand()
                        cmd.CommandText = If(t = 5, "BEGIN", If(t = 7, "COMMIT", "ROLLBACK"))
                        cmd.ExecuteNonQuery()
                    End Using
                    Tok(w, &HE3, Sub(b) b.Write(If(t = 5, New Byte() {8, 8, 1, 0, 0, 0, 0, 0, 0, 0, 0}, New Byte() {CByte(t + 2), 0, 0})))
                    Done(w, 0, 0, 0)
                Catch ex As Exception
                    ErrTok(w, ex.Message) : Done(w, 2, 0, 0)
                End Try
            Case 6 ' ATTENTION
                Done(w, &H20, 0, 0)
            Case Else
                Done(w, 0, 0, 0)
        End Select
    End Sub

    ' Runs one batch, writes its tokens and the final DONE; returns the error message or Nothing.
    Function Run(sql As String, pars As List(Of KeyValuePair(Of String, Object)), w As BinaryWriter) As String
        Dim changes = -1L
        Try
            Dim pos = 0
            For Each m As Match In CmdRx.Matches(sql)
                Exec(sql.Substring(pos, m.Index - pos), pars, w, changes)
                pos = m.Index + m.Length
                Dim n = m.Groups("n").Value.Replace("]]", "]"), f = DbFile(n)
                If m.Groups("c").Value.StartsWith("U", StringComparison.OrdinalIgnoreCase) Then
                    If f Is Nothing Then Throw New Exception($"Database '{n}' does not exist. Make sure that the name is entered correctly.")
                    Env(w, 1, Path.GetFileNameWithoutExtension(f), Cur)
                    Cur = Path.GetFileNameWithoutExtension(f)
                Else
                    If f IsNot Nothing Then Throw New Exception($"Database '{n}' already exists. Choose a different database name.")
                    File.Create(Path.Combine(DataDir, n & ".db")).Dispose()
                End If
            Next
            Exec(sql.Substring(pos), pars, w, changes)
            Done(w, If(changes >= 0, &H10, 0), &HC5, changes)
            Return Nothing
        Catch ex As Exception
            ErrTok(w, ex.Message)
            Done(w, If(changes >= 0, &H12, 2), 0, changes)
            Return ex.Message
        End Try
    End Function

    Sub Exec(sql As String, pars As List(Of KeyValuePair(Of String, Object)), w As BinaryWriter, ByRef changes As Long)
        If sql.Trim() = "" Then Return
        Using cmd = Conn().CreateCommand()
            cmd.CommandText = Rx.Replace(sql, AddressOf Rewrite)
            If pars IsNot Nothing Then
                For Each p In pars
                    cmd.Parameters.AddWithValue(p.Key, p.Value)
                Next
            End If
            Using r = cmd.ExecuteReader()
                Do
                    If r.FieldCount > 0 Then SendTable(r, w)
                Loop While r.NextResult()
                If r.RecordsAffected >= 0 Then changes = Math.Max(changes, 0) + r.RecordsAffected
            End Using
        End Using
    End Sub

    ' T-SQL -> SQLite, token by token (string literals and comments left alone)
    Function Rewrite(m As Match) As String
        If m.Groups("st").Success Then Return ";" & m.Value ' a new statement on its own line
        If m.Groups("c").Success Then Return m.Value
        If m.Groups("eq").Success Then Return "=" & m.Groups("d").Value
        If m.Groups("s").Success Then Return m.Groups("s").Value
        If m.Groups("nl").Success Then Return ""
        If m.Groups("w").Success Then Return Schema(m.Groups("w").Value)
        If m.Groups("b").Success Then
            Dim n = m.Groups("b").Value.Replace("]]", "]")
            Return If(m.Groups("dd").Success, Schema(n), """" & n.Replace("""", """""") & """")
        End If
        ' Every + outside literals and comments becomes SQLite's concatenation, so 1+2 yields '12'
        ' here where SQL Server adds the numbers.
        Return "||"
    End Function

    Function Schema(db As String) As String
        Return If(db.Equals(Cur, StringComparison.OrdinalIgnoreCase), "main.", """" & db & """.")
    End Function

    ' The SQLite connection of the current database, with every other database attached.
    Function Conn() As SqliteConnection
        Dim c As SqliteConnection = Nothing
        If Not Conns.TryGetValue(Cur, c) Then
            c = New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = If(Cur = "", ":memory:", DbFile(Cur)), .Pooling = False}.ToString())
            c.Open()
            c.CreateFunction(Of Object, Object)("MONTH", Function(x) DatePart(x, False), True)
            c.CreateFunction(Of Object, Object)("YEAR", Function(x) DatePart(x, True), True)
            c.CreateFunction(Of Object, Object)("LEN", Function(x) If(Nul(x), Nothing, CObj(Str(x).TrimEnd(" "c).Length)), True)
            c.CreateFunction(Of Object, Object)("UPPER", Function(x) If(Nul(x), Nothing, CObj(Str(x).ToUpperInvariant().Replace(ChrW(&H131), "I"c))), True)
            Conns(Cur) = c
        End If
        Dim have As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {Cur}
        Using cmd = c.CreateCommand()
            cmd.CommandText = "PRAGMA database_list"
            Using r = cmd.ExecuteReader()
                While r.Read()
                    have.Add(r.GetString(1))
                End While
            End Using
            For Each f In Directory.GetFiles(DataDir, "*.db")
                If have.Contains(Path.GetFileNameWithoutExtension(f)) Then Continue For
                cmd.CommandText = $"ATTACH DATABASE @f AS ""{Path.GetFileNameWithoutExtension(f)}"""
                cmd.Parameters.Clear() : cmd.Parameters.AddWithValue("@f", f)
                cmd.ExecuteNonQuery()
            Next
        End Using
        Return c
    End Function

    Sub Close()
        For Each c In Conns.Values
            c.Dispose()
        Next
        Conns.Clear()
    End Sub
End Class
