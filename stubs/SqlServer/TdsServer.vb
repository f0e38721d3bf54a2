' Stand-in for SQL Server, which can't be had here: a TDS 7.4 listener on 127.0.0.1:1433 that
' speaks as much of the protocol as the framework's SqlClient uses and runs the SQL on SQLite.
' Start: SqlServer <database file>; a new file first gets RedNoteDB.sql.
Module TdsServer
    Sub Main(ByVal args As String())
        If Not File.Exists(args(0)) Then
            Using db As New SqliteConnection("Data Source=" & args(0))
                db.Open()
                Using cmd As SqliteCommand = db.CreateCommand()
                    cmd.CommandText = File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "RedNoteDB.sql"))
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End If

        Dim listener As New TcpListener(IPAddress.Loopback, 1433)
        listener.Start()
        Console.WriteLine("listening on 127.0.0.1:1433 with " & args(0))
        Do
            Dim session As New TdsSession(listener.AcceptTcpClient(), args(0))
            Dim worker As New Threading.Thread(AddressOf session.Run)
            worker.IsBackground = True
            worker.Start()
        Loop
    End Sub
End Module

''' <summary>
''' One client connection with a SQLite connection of its own, and its local transaction.
''' </summary>
Class TdsSession
    Private ReadOnly m_client As TcpClient
    Private ReadOnly m_stream As NetworkStream
    Private ReadOnly m_db As SqliteConnection
    Private m_tx As SqliteTransaction
    Private m_packetSize As Integer = 4096
    ' LCID 0x0409, case and accent insensitive, sort order 52.
    Private Shared ReadOnly s_collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Public Sub New(ByVal client As TcpClient, ByVal dbFile As String)
        m_client = client
        m_stream = client.GetStream()
        m_db = New SqliteConnection("Data Source=" & dbFile)
    End Sub

    Public Sub Run()
        Try
            m_db.Open()
            Do
                Dim type As Byte
                Dim msg As Byte() = ReadMessage(type)
                Dim w As New BinaryWriter(New MemoryStream())
                Try
                    Select Case type
                        Case &H12 : WritePrelogin(w)
                        Case &H10 : WriteLogin(w, msg)
                        Case &H1 : Execute(w, Encoding.Unicode.GetString(msg, HeaderEnd(msg), msg.Length - HeaderEnd(msg)), Nothing, False)
                        Case &H3 : ExecuteRpc(w, msg)
                        Case &HE : ManageTransaction(w, msg)
                        ' An attention is answered with a DONE at once, and nothing is cancelled,
                        ' since each request here runs to its end before the next message is read;
                        ' SQL Server instead stops the running request.
                        Case &H6 : WriteDone(w, &HFD, &H20, 0, 0)
                    End Select
                Catch ex As Exception
                    WriteError(w, ex.Message)
                    WriteDone(w, &HFD, &H2, 0, 0)
                End Try
                Send(CType(w.BaseStream, MemoryStream).ToArray())
            Loop
        Catch ex As EndOfStreamException
        Catch ex As IOException
        Finally
            m_tx?.Dispose()
            m_db.Dispose()
            m_client.Dispose()
        End Try
    End Sub

    ''' <summary>Joins the packets of one message, up to the one whose status marks its end.</summary>
    Private Function ReadMessage(ByRef type As Byte) As Byte()
        Dim body As New MemoryStream()
        Dim header(7) As Byte
        Do
            m_stream.ReadExactly(header)
            type = header(0)
            Dim payload(header(2) * 256 + header(3) - 9) As Byte
            m_stream.ReadExactly(payload)
            body.Write(payload, 0, payload.Length)
        Loop Until (header(1) And 1) = 1
        Return body.ToArray()
    End Function

    Private Sub Send(ByVal data As Byte())
        Dim offset As Integer = 0
        Dim packetId As Integer = 1
        Do
            Dim size As Integer = Math.Min(m_packetSize - 8, data.Length - offset)
            Dim header As Byte() = {4, If(offset + size = data.Length, 1, 0), (size + 8) >> 8, (size + 8) And &HFF, 0, 0, packetId And &HFF, 0}
            m_stream.Write(header, 0, 8)
            m_stream.Write(data, offset, size)
            offset += size
            packetId += 1
        Loop Until offset = data.Length
    End Sub

    ''' <summary>Where the request's ALL_HEADERS end.</summary>
    Private Shared Function HeaderEnd(ByVal msg As Byte()) As Integer
        Return BitConverter.ToInt32(msg, 0)
    End Function

    Private Shared Sub WritePrelogin(ByVal w As BinaryWriter)
        ' Options (type, big-endian offset and length): version, encryption, instance, thread id,
        ' MARS; then their data: 11.0, encryption not supported, 0, none, off.
        w.Write(New Byte() {0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 0, 4, 0, 34, 0, 1, &HFF,
                            11, 0, 0, 0, 0, 0, 2, 0, 0})
    End Sub

    ''' <summary>
    ''' Any login gets a LOGINACK here without the user name or password being looked at, unlike SQL
    ''' Server, which rejects a login it cannot authenticate.
    ''' </summary>
    Private Sub WriteLogin(ByVal w As BinaryWriter, ByVal msg As Byte())
        m_packetSize = BitConverter.ToInt32(msg, 8)
        ' The database named in the login is only echoed back, and every connection works on the
        ' one SQLite file given to Main; SQL Server would refuse a database it does not have.
        Dim database As String = Encoding.Unicode.GetString(msg, BitConverter.ToUInt16(msg, 68), BitConverter.ToUInt16(msg, 70) * 2)
        WriteEnvChange(w, 1, BVarChar(database), BVarChar("master"))
        WriteEnvChange(w, 7, New Byte() {5}.Concat(s_collation).ToArray(), {0})
        WriteEnvChange(w, 4, BVarChar(m_packetSize.ToString()), BVarChar(m_packetSize.ToString()))
        ' LOGINACK: SQL interface, TDS 7.4, a program name and version 11.0.
        Dim name As Byte() = BVarChar("SQL stand-in")
        w.Write(CByte(&HAD))
        w.Write(CUShort(name.Length + 9))
        w.Write(New Byte() {1, &H74, 0, 0, 4})
        w.Write(name)
        w.Write(New Byte() {11, 0, 0, 0})
        WriteDone(w, &HFD, 0, 0, 0)
    End Sub

    ''' <summary>Begin (5), commit (7) and rollback (8) of the connection's SQLite transaction.</summary>
    Private Sub ManageTransaction(ByVal w As BinaryWriter, ByVal msg As Byte())
        Dim request As UShort = BitConverter.ToUInt16(msg, HeaderEnd(msg))
        Dim descriptor As Byte() = {8, 1, 0, 0, 0, 0, 0, 0, 0}
        If request = 5 Then
            m_tx = m_db.BeginTransaction()
            WriteEnvChange(w, 8, descriptor, {0})
        Else
            If request = 7 Then m_tx.Commit() Else m_tx.Rollback()
            m_tx.Dispose()
            m_tx = Nothing
            WriteEnvChange(w, If(request = 7, 9, 10), {0}, descriptor)
        End If
        WriteDone(w, &HFD, 0, 0, 0)
    End Sub

    ''' <summary>sp_executesql: the statement, the parameter declarations, then the parameters.</summary>
    Private Sub ExecuteRpc(ByVal w As BinaryWriter, ByVal msg As Byte())
        Dim pos As Integer = HeaderEnd(msg)
        Dim nameLength As Integer = BitConverter.ToUInt16(msg, pos)
        ' The procedure name is skipped without being read, so every RPC runs as sp_executesql,
        ' while SQL Server runs the procedure that the request names.
        pos += 2 + If(nameLength = &HFFFF, 2, nameLength * 2) + 2
        Dim values As New List(Of KeyValuePair(Of String, Object))
        Do While pos < msg.Length
            Dim name As String = Encoding.Unicode.GetString(msg, pos + 1, msg(pos) * 2)
            pos += msg(pos) * 2 + 2
            values.Add(New KeyValuePair(Of String, Object)(name, ReadValue(msg, pos)))
        Loop
        ' The parameter declaration string is dropped, so each parameter keeps the type of the
        ' value sent, unlike SQL Server, which converts each value to its declared type.
        Execute(w, values(0).Value, values.Skip(2), True)
        w.Write(CByte(&H79))
        w.Write(0)
        WriteDone(w, &HFE, 0, 0, 0)
    End Sub

    Private Shared Function ReadValue(ByVal msg As Byte(), ByRef pos As Integer) As Object
        Dim type As Byte = msg(pos)
        pos += 1
        Select Case type
            Case &H26, &H6D
                ' INTN, FLTN: the largest length, then the value's length and its bytes.
                Dim length As Integer = msg(pos + 1)
                pos += 2 + length
                If length = 0 Then Return DBNull.Value
                Dim at As Integer = pos - length
                If type = &H6D Then Return If(length = 4, BitConverter.ToSingle(msg, at), BitConverter.ToDouble(msg, at))
                Select Case length
                    Case 1 : Return msg(at)
                    Case 2 : Return BitConverter.ToInt16(msg, at)
                    Case 4 : Return BitConverter.ToInt32(msg, at)
                    Case Else : Return BitConverter.ToInt64(msg, at)
                End Select
            Case &HE7, &HEF, &HA5, &HAD
                ' NVARCHAR, NCHAR (with a collation), BIGVARBINARY, BIGBINARY; the largest length
                ' 0xFFFF marks a PLP value.
                Dim isText As Boolean = type = &HE7 OrElse type = &HEF
                Dim maxLength As Integer = BitConverter.ToUInt16(msg, pos)
                pos += If(isText, 7, 2)
                Dim data As Byte()
                If maxLength = &HFFFF Then
                    data = ReadPlp(msg, pos)
                Else
                    Dim length As Integer = BitConverter.ToUInt16(msg, pos)
                    pos += 2
                    If length = &HFFFF Then Return DBNull.Value
                    data = msg.Skip(pos).Take(length).ToArray()
                    pos += length
                End If
                If data Is Nothing Then Return DBNull.Value
                Return If(isText, Encoding.Unicode.GetString(data), data)
            Case Else
                ' Other parameter types, such as bit, datetime or decimal, fail here with an
                ' error, although SQL Server accepts them.
                Throw New NotSupportedException("Parameter type 0x" & type.ToString("X2") & " is not supported.")
        End Select
    End Function

    Private Shared Function ReadPlp(ByVal msg As Byte(), ByRef pos As Integer) As Byte()
        Dim total As ULong = BitConverter.ToUInt64(msg, pos)
        pos += 8
        If total = ULong.MaxValue Then Return Nothing
        Dim data As New MemoryStream()
        Do
            Dim chunk As Integer = BitConverter.ToInt32(msg, pos)
            pos += 4
            If chunk = 0 Then Return data.ToArray()
            data.Write(msg, pos, chunk)
            pos += chunk
        Loop
    End Function

    ''' <summary>
    ''' Each result set, then a DONE with the rows that the statements changed. In a procedure
    ''' call the DONEs are DONEINPROC and more tokens follow.
    ''' </summary>
    Private Sub Execute(ByVal w As BinaryWriter, ByVal sql As String, ByVal parameters As IEnumerable(Of KeyValuePair(Of String, Object)), ByVal inProc As Boolean)
        Dim doneToken As Byte = If(inProc, &HFF, &HFD)
        Using cmd As SqliteCommand = m_db.CreateCommand()
            cmd.CommandText = sql
            cmd.Transaction = m_tx
            For Each p As KeyValuePair(Of String, Object) In If(parameters, {})
                cmd.Parameters.AddWithValue(p.Key, p.Value)
            Next
            Using reader As SqliteDataReader = cmd.ExecuteReader()
                Do
                    If reader.FieldCount > 0 Then WriteDone(w, doneToken, &H11, &HC1, WriteResult(w, reader))
                Loop While reader.NextResult()
                Dim changed As Integer = reader.RecordsAffected
                WriteDone(w, doneToken, If(changed >= 0, &H10, 0) Or If(inProc, 1, 0), 0, Math.Max(changed, 0))
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' COLMETADATA and the rows; returns their count. A column declared nchar(N) or char(N) is
    ''' NCHAR(N), its values padded with spaces to N; any other takes its type from its values:
    ''' bigint, float, varbinary(max), else nvarchar(max).
    ''' </summary>
    Private Function WriteResult(ByVal w As BinaryWriter, ByVal reader As SqliteDataReader) As Long
        Dim count As Integer = reader.FieldCount
        Dim schema As DataTable = reader.GetSchemaTable()
        Dim rows As New List(Of Object())
        Do While reader.Read()
            Dim row(count - 1) As Object
            reader.GetValues(row)
            rows.Add(row)
        Loop

        Dim kinds(count - 1) As Byte
        Dim widths(count - 1) As Integer
        w.Write(CByte(&H81))
        w.Write(CUShort(count))
        For i As Integer = 0 To count - 1
            Dim column As Integer = i
            Dim values As Object() = rows.Select(Function(r) r(column)).Where(Function(v) Not TypeOf v Is DBNull).ToArray()
            Dim fixedChar As Match = Regex.Match(DeclaredType(schema.Rows(i)), "^n?char\((\d+)\)$", RegexOptions.IgnoreCase)
            If fixedChar.Success Then
                kinds(i) = &HEF
                widths(i) = CInt(fixedChar.Groups(1).Value)
            ElseIf values.Length > 0 AndAlso values.All(Function(v) TypeOf v Is Long) Then
                kinds(i) = &H26
            ElseIf values.Length > 0 AndAlso values.All(Function(v) TypeOf v Is Long OrElse TypeOf v Is Double) Then
                kinds(i) = &H6D
            ElseIf values.Length > 0 AndAlso values.All(Function(v) TypeOf v Is Byte()) Then
                kinds(i) = &HA5
            Else
                kinds(i) = &HE7
            End If
            ' User type, flags (nullable), TYPE_INFO, name.
            w.Write(0)
            w.Write(CUShort(1))
            w.Write(kinds(i))
            Select Case kinds(i)
                Case &H26, &H6D : w.Write(CByte(8))
                Case &HEF : w.Write(CUShort(widths(i) * 2)) : w.Write(s_collation)
                Case &HE7 : w.Write(UShort.MaxValue) : w.Write(s_collation)
                Case &HA5 : w.Write(UShort.MaxValue)
            End Select
            w.Write(BVarChar(reader.GetName(i)))
        Next

        For Each row As Object() In rows
            w.Write(CByte(&HD1))
            For i As Integer = 0 To count - 1
                Dim v As Object = row(i)
                Dim isNull As Boolean = TypeOf v Is DBNull
                Select Case kinds(i)
                    Case &H26, &H6D
                        w.Write(CByte(If(isNull, 0, 8)))
                        If isNull Then Continue For
                        If kinds(i) = &H26 Then w.Write(CLng(v)) Else w.Write(CDbl(v))
                    Case &HEF
                        If isNull Then w.Write(UShort.MaxValue) : Continue For
                        Dim text As Byte() = Encoding.Unicode.GetBytes(Convert.ToString(v, CultureInfo.InvariantCulture).PadRight(widths(i)))
                        w.Write(CUShort(text.Length))
                        w.Write(text)
                    Case Else
                        ' PLP: the total length, one chunk, then the terminator.
                        If isNull Then w.Write(ULong.MaxValue) : Continue For
                        Dim data As Byte() = If(TypeOf v Is Byte(), v, Encoding.Unicode.GetBytes(Convert.ToString(v, CultureInfo.InvariantCulture)))
                        w.Write(CULng(data.Length))
                        If data.Length > 0 Then w.Write(data.Length) : w.Write(data)
                        w.Write(0)
                End Select
            Next
        Next
        Return rows.Count
    End Function

    ''' <summary>The type that the result column's table declares for it, as written there.</summary>
    Private Function DeclaredType(ByVal column As DataRow) As String
        If IsDBNull(column("BaseTableName")) Then Return ""
        Using cmd As SqliteCommand = m_db.CreateCommand()
            cmd.Transaction = m_tx
            cmd.CommandText = "SELECT type FROM pragma_table_info(@table) WHERE name = @column"
            cmd.Parameters.AddWithValue("@table", column("BaseTableName"))
            cmd.Parameters.AddWithValue("@column", column("BaseColumnName"))
            Return Convert.ToString(cmd.ExecuteScalar())
        End Using
    End Function

    Private Shared Function BVarChar(ByVal s As String) As Byte()
        Return New Byte() {s.Length}.Concat(Encoding.Unicode.GetBytes(s)).ToArray()
    End Function

    Private Shared Sub WriteEnvChange(ByVal w As BinaryWriter, ByVal type As Byte, ByVal newValue As Byte(), ByVal oldValue As Byte())
        w.Write(CByte(&HE3))
        w.Write(CUShort(1 + newValue.Length + oldValue.Length))
        w.Write(type)
        w.Write(newValue)
        w.Write(oldValue)
    End Sub

    Private Shared Sub WriteDone(ByVal w As BinaryWriter, ByVal token As Byte, ByVal status As UShort, ByVal curCmd As UShort, ByVal count As Long)
        w.Write(token)
        w.Write(status)
        w.Write(curCmd)
        w.Write(count)
    End Sub

    ''' <summary>An ERROR token of class 16, which the client raises as SqlException.</summary>
    Private Shared Sub WriteError(ByVal w As BinaryWriter, ByVal message As String)
        Dim text As Byte() = Encoding.Unicode.GetBytes(message)
        w.Write(CByte(&HAA))
        w.Write(CUShort(text.Length + 14))
        ' Every failure gets error number 50000 and SQLite's own message text, where SQL Server
        ' gives each error its own number and wording.
        w.Write(50000)
        w.Write(New Byte() {1, 16})
        w.Write(CUShort(message.Length))
        w.Write(text)
        w.Write(New Byte() {0, 0})
        w.Write(1)
    End Sub
End Class
