' Stand-in for SQL Server for GamePOS, speaking part of TDS 7.4 and running on SQLite: settings, listener, TDS.

Module Program
    Friend DataFile, User, Password As String

    Function Main(args() As String) As Integer
        Dim cfg = ConfigurationManager.AppSettings, port = CInt(cfg("Port")), files As New List(Of String)
        DataFile = cfg("DataFile") : User = cfg("User") : Password = cfg("Password")
        Dim i = 0
        While i < args.Length
            If args(i) = "--data" Then
                i += 1 : DataFile = args(i)
            ElseIf args(i) = "--port" Then
                i += 1 : port = CInt(args(i))
            Else
                files.Add(args(i))
            End If
            i += 1
        End While
        Dim loader As New Client(Nothing)
        loader.Open()
        loader.Exec("PRAGMA journal_mode=WAL") ' kept in the file for every later connection
        For Each f In files
            Try
                For Each part In Regex.Split(File.ReadAllText(f), "^[ \t]*GO[ \t]*\r?$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                    loader.Run(part, Nothing)
                Next
            Catch ex As Exception
                Console.Error.WriteLine(f & ": " & ex.Message)
                Return 1
            End Try
        Next
        loader.Db.Close()
        Dim l As New TcpListener(IPAddress.Loopback, port)
        l.Start()
        Console.WriteLine("listening on 127.0.0.1:" & port)
        Console.Out.Flush()
        Do
            Dim t = l.AcceptTcpClient()
            t.NoDelay = True
            Dim c As New Client(t)
            Dim th As New Thread(AddressOf c.Serve)
            th.IsBackground = True
            th.Start()
        Loop
    End Function
End Module

' One client connection with its own SQLite connection.
Class Client
    Public Db As SqliteConnection
    Dim Sock As NetworkStream, Reply As New MemoryStream, LastDone As Integer = -1
    Dim Buf() As Byte, Pos, PacketType As Integer, Auth, InTx As Boolean, TxId As Long

    Sub New(tc As TcpClient)
        If tc IsNot Nothing Then Sock = tc.GetStream()
        Db = New SqliteConnection("Data Source=" & DataFile)
    End Sub

    Sub Open()
        Db.Open()
        Exec("PRAGMA busy_timeout=5000")
    End Sub

    Sub Exec(sql As String)
        Using c As New SqliteCommand(sql, Db)
            c.ExecuteNonQuery()
        End Using
    End Sub

    Sub Serve()
        Try
            Open()
            While Recv()
                Try
                    Select Case PacketType
                        Case &H12 ' PRELOGIN: VERSION, ENCRYPTION = not supported
                            Put(0, 0, 11, 0, 6, 1, 0, 17, 0, 1, &HFF, 15, 0, 7, &HD0, 0, 0, 2)
                        Case &H10
                            If Not Login() Then Send() : Exit While
                        Case Else
                            If Not Auth Then Exit While
                            Pos = BitConverter.ToInt32(Buf, 0) ' skip ALL_HEADERS
                            If PacketType = 1 Then
                                Run(Encoding.Unicode.GetString(Buf, Pos, Buf.Length - Pos), Nothing)
                            ElseIf PacketType = 3 Then
                                Rpc()
                            ElseIf PacketType = &HE Then
                                TransactionManager()
                            Else
                                Throw New Exception("Unsupported request type " & PacketType)
                            End If
                    End Select
                Catch ex As Exception
                    ' Every failure, whatever its cause, goes back as error 50000 at severity 16
                    ' carrying the exception text, unlike SQL Server, which reports its own error
                    ' number and severity for each error.
                    Fail(50000, 16, ex.Message)
                    Done(2, 0, 0)
                End Try
                Send()
            End While
        Catch
        End Try
        Db.Close()
        Sock.Close()
    End Sub

    ' Reads one message (packets up to EOM) into Buf; False when the client has gone.
    Function Recv() As Boolean
        Dim ms As New MemoryStream, h(7) As Byte
        Do
            If Not Fill(h) Then Return False
            PacketType = h(0)
            ' A message with the reset-connection status bit only rolls back an open transaction
            ' in this stub, while SQL Server resets the whole session state on that bit.
            If (h(1) And 8) <> 0 AndAlso ms.Length = 0 AndAlso InTx Then InTx = False : Exec("ROLLBACK")
            Dim d(CInt(h(2)) * 256 + h(3) - 9) As Byte
            If Not Fill(d) Then Return False
            ms.Write(d, 0, d.Length)
        Loop Until (h(1) And 1) <> 0
        Buf = ms.ToArray() : Pos = 0
        Return True
    End Function

    Function Fill(a() As Byte) As Boolean
        Dim i = 0
        While i < a.Length
            Dim k = Sock.Read(a, i, a.Length - i)
            If k <= 0 Then Return False
            i += k
        End While
        Return True
    End Function

    Sub Send()
        Dim n = CInt(Reply.Length), at = 0, id = 1
        Do
            Dim k = Math.Min(n - at, 4088), pk(k + 7) As Byte
            pk(0) = 4 : pk(1) = If(at + k >= n, 1, 0) : pk(2) = (k + 8) >> 8 : pk(3) = (k + 8) And 255 : pk(6) = id And 255
            Array.Copy(Reply.GetBuffer(), at, pk, 8, k)
            Sock.Write(pk, 0, pk.Length)
            at += k : id += 1
        Loop While at < n
        Reply.SetLength(0) : LastDone = -1
    End Sub

    Sub Put(ParamArray b() As Byte)
        Reply.Write(b, 0, b.Length)
    End Sub
    Sub Put16(v As Integer)
        Put(v And 255, (v >> 8) And 255)
    End Sub
    Sub Put32(v As Integer)
        Put(BitConverter.GetBytes(v))
    End Sub
    Sub Put64(v As Long)
        Put(BitConverter.GetBytes(v))
    End Sub
    ' Character count (1 or 2 bytes) then UCS-2.
    Sub PutS(s As String, Optional w As Integer = 1)
        If w = 1 Then Put(s.Length) Else Put16(s.Length)
        Put(Encoding.Unicode.GetBytes(s))
    End Sub

    Sub Done(status As Integer, cmd As Integer, count As Long)
        If LastDone >= 0 Then Reply.GetBuffer()(LastDone + 1) = Reply.GetBuffer()(LastDone + 1) Or 1 ' DONE_MORE on the earlier one
        LastDone = CInt(Reply.Length)
        Put(&HFD) : Put16(status) : Put16(cmd) : Put64(count)
    End Sub

    Sub Fail(num As Integer, cls As Integer, msg As String)
        Put(&HAA) : Put16(14 + 2 * msg.Length + 2 * 9) : Put32(num) : Put(1, cls)
        PutS(msg, 2) : PutS("SqlServer") : PutS("") : Put32(1)
    End Sub

    Function Login() As Boolean
        Dim u = Field(40, False), pw = Field(44, True)
        If u = User AndAlso pw = Password Then
            Auth = True
            Put(&HE3) : Put16(8) : Put(7, 5, 9, 4, &HD0, 0, &H34, 0) ' ENVCHANGE collation
            Put(&HAD) : Put16(10 + 2 * 9) : Put(1, &H74, 0, 0, 4) : PutS("SqlServer") : Put(15, 0, 7, &HD0) ' LOGINACK
            Done(0, 0, 0)
        Else
            Fail(18456, 14, "Login failed for user '" & u & "'.")
            Done(2, 0, 0)
        End If
        Return Auth
    End Function

    ' LOGIN7 variable field: offset and character count at o.
    Function Field(o As Integer, pwd As Boolean) As String
        Dim a = BitConverter.ToUInt16(Buf, o), d(BitConverter.ToUInt16(Buf, o + 2) * 2 - 1) As Byte
        Array.Copy(Buf, a, d, 0, d.Length)
        If pwd Then
            For i = 0 To d.Length - 1
                Dim x = d(i) Xor &HA5
                d(i) = ((x And 15) << 4) Or (x >> 4)
            Next
        End If
        Return Encoding.Unicode.GetString(d)
    End Function

    ' Transaction manager request: begin 5, commit 7, rollback 8.
    Sub TransactionManager()
        Dim rq = BitConverter.ToUInt16(Buf, Pos)
        If rq = 5 Then
            Exec("BEGIN") : InTx = True : TxId += 1
            Put(&HE3) : Put16(11) : Put(8, 8) : Put64(TxId) : Put(0)
        ElseIf rq = 7 OrElse rq = 8 Then
            InTx = False
            Exec(If(rq = 7, "COMMIT", "ROLLBACK"))
            Put(&HE3) : Put16(11) : Put(rq + 2, 0, 8) : Put64(TxId)
        End If
        ' Any other transaction manager request, such as saving a savepoint, gets a bare DONE and
        ' changes nothing in this stub, unlike SQL Server, which acts on it.
        Done(0, 0, 0)
    End Sub

    ' RPC sp_executesql: statement, declarations, then named parameters.
    Sub Rpc()
        ' The procedure name or ID is skipped unread and the second parameter is ignored, so any
        ' RPC here runs its first parameter as SQL, unlike SQL Server, which calls the named
        ' procedure.
        Dim n = U16()
        If n = &HFFFF Then Pos += 2 Else Pos += 2 * n
        Pos += 2
        Dim sql As String = Nothing, ps As New List(Of KeyValuePair(Of String, Object)), i = 0
        While Pos < Buf.Length
            Pos += 1
            Dim name = Str(2 * Buf(Pos - 1)) : Pos += 1
            Dim v = Value()
            If i = 0 Then
                sql = v
            ElseIf i > 1 Then
                ps.Add(New KeyValuePair(Of String, Object)(name, v))
            End If
            i += 1
        End While
        Run(sql, ps)
    End Sub

    Function U16() As Integer
        Pos += 2 : Return BitConverter.ToUInt16(Buf, Pos - 2)
    End Function
    Function I32() As Integer
        Pos += 4 : Return BitConverter.ToInt32(Buf, Pos - 4)
    End Function
    Function Str(n As Integer) As String
        Pos += n : Return Encoding.Unicode.GetString(Buf, Pos - n, n)
    End Function

    ' One parameter value: TYPE_INFO then data; NULL as DBNull, datetime as text, decimal as double.
    Function Value() As Object
        Dim t = Buf(Pos) : Pos += 1
        If t = &HE7 OrElse t = &H63 Then
            Dim max = If(t = &H63, I32(), U16())
            Pos += 5
            If t = &H63 Then
                Dim l = I32()
                If l = -1 Then Return DBNull.Value
                Return Str(l)
            ElseIf max = &HFFFF Then ' PLP
                If BitConverter.ToInt64(Buf, Pos) = -1 Then Pos += 8 : Return DBNull.Value
                Pos += 8
                Dim ms As New MemoryStream
                Do
                    Dim l = I32()
                    If l = 0 Then Exit Do
                    ms.Write(Buf, Pos, l) : Pos += l
                Loop
                Return Encoding.Unicode.GetString(ms.ToArray())
            Else
                Dim l = U16()
                If l = &HFFFF Then Return DBNull.Value
                Return Str(l)
            End If
        End If
        Pos += 1
        Dim sc = 0
        If t = &H6C OrElse t = &H6A Then sc = Buf(Pos + 1) : Pos += 2
        Dim n = Buf(Pos), v As Object = DBNull.Value
        Pos += 1
        If n = 0 Then Return v
        Select Case t
            Case &H26
                v = If(n = 8, BitConverter.ToInt64(Buf, Pos), If(n = 4, BitConverter.ToInt32(Buf, Pos), If(n = 2, BitConverter.ToInt16(Buf, Pos), Buf(Pos))))
            Case &H6D
                v = If(n = 8, BitConverter.ToDouble(Buf, Pos), BitConverter.ToSingle(Buf, Pos))
            Case &H68
                v = If(Buf(Pos) <> 0, 1, 0)
            Case &H6F
                v = New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(Buf, Pos)).AddTicks(CLng(BitConverter.ToUInt32(Buf, Pos + 4) * 100000.0 / 3)).ToString("yyyy-MM-dd HH:mm:ss.fff")
            Case &H6C, &H6A
                Dim m(11) As Byte
                Array.Copy(Buf, Pos + 1, m, 0, Math.Min(n - 1, 12))
                v = CDbl(New Decimal(BitConverter.ToInt32(m, 0), BitConverter.ToInt32(m, 4), BitConverter.ToInt32(m, 8), Buf(Pos) = 0, sc))
            Case Else
                Throw New Exception("Unsupported parameter type " & t)
        End Select
        Pos += n
        Return v
    End Function

    ' Runs each statement of a batch; rows go out as COLMETADATA + ROW + DONE, others as DONE with the count.
    Sub Run(sql As String, ps As List(Of KeyValuePair(Of String, Object)))
        For Each st In Statements(sql)
            Using c As New SqliteCommand(st, Db)
                If ps IsNot Nothing Then
                    For Each kv In ps
                        c.Parameters.Add(New SqliteParameter(kv.Key, kv.Value))
                    Next
                End If
                Using r = c.ExecuteReader()
                    Dim n = r.FieldCount
                    If n > 0 Then
                        Rows(r, n)
                    Else
                        Dim cmd = Array.IndexOf({"INSERT", "DELETE", "UPDATE"}, Regex.Match(st, "^\s*(\w+)").Groups(1).Value.ToUpper)
                        If cmd < 0 Then Done(0, 0, 0) Else Done(&H10, &HC3 + cmd, r.RecordsAffected)
                    End If
                End Using
            End Using
        Next
    End Sub

    ' Column kinds: 0 only NULLs, 1 integers (bigint), 2 reals (float), 3 text, 4 text over 4000 chars (nvarchar(max)).
    Sub Rows(r As SqliteDataReader, n As Integer)
        Dim rows As New List(Of Object()), k(n - 1) As Integer
        While r.Read()
            Dim v(n - 1) As Object
            r.GetValues(v)
            rows.Add(v)
            For i = 0 To n - 1
                k(i) = Math.Max(k(i), Kind(v(i)))
            Next
        End While
        Put(&H81) : Put16(n)
        For i = 0 To n - 1
            Put(0, 0, 0, 0, 1, 0)
            ' Column types come from the values returned rather than from the table definition:
            ' whole numbers always go out as bigint, reals as float and everything else as
            ' nvarchar, unlike SQL Server, which reports each column's declared type.
            If k(i) = 1 Then
                Put(&H26, 8)
            ElseIf k(i) = 2 Then
                Put(&H6D, 8)
            Else
                Put(&HE7) : Put16(If(k(i) = 4, &HFFFF, 8000)) : Put(9, 4, &HD0, 0, &H34)
            End If
            PutS(r.GetName(i))
        Next
        For Each v In rows
            Put(&HD1)
            For i = 0 To n - 1
                Dim x = v(i), nul = x Is Nothing OrElse TypeOf x Is DBNull
                If k(i) = 1 Then
                    If nul Then Put(0) Else Put(8) : Put64(Convert.ToInt64(x))
                ElseIf k(i) = 2 Then
                    If nul Then Put(0) Else Put(8) : Put(BitConverter.GetBytes(Convert.ToDouble(x)))
                ElseIf nul Then
                    If k(i) = 4 Then Put64(-1) Else Put16(&HFFFF)
                Else
                    Dim b = Encoding.Unicode.GetBytes(Txt(x))
                    If k(i) = 4 Then
                        Put64(b.Length) : If b.Length > 0 Then Put32(b.Length) : Put(b)
                        Put32(0)
                    Else
                        Put16(b.Length) : Put(b)
                    End If
                End If
            Next
        Next
        Done(&H10, &HC1, rows.Count)
    End Sub

    Function Kind(x As Object) As Integer
        If x Is Nothing OrElse TypeOf x Is DBNull Then Return 0
        Select Case Type.GetTypeCode(x.GetType())
            Case TypeCode.Boolean, TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32, TypeCode.Int64
                Return 1
            Case TypeCode.Decimal
                Return If(x = Decimal.Truncate(x), 1, 2)
            Case TypeCode.Double, TypeCode.Single
                Return 2
        End Select
        Return If(Txt(x).Length > 4000, 4, 3)
    End Function

    Function Txt(x As Object) As String
        If TypeOf x Is DateTime Then Return CDate(x).ToString("yyyy-MM-dd HH:mm:ss.fff")
        Return Convert.ToString(x, CultureInfo.InvariantCulture)
    End Function
End Class
