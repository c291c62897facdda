''' <summary>
''' A stand-in for SQL Server, for running and testing OEVIEWUNDEL on machines that have none. It
''' answers SqlClient over TDS 7.4 on 127.0.0.1 and runs each statement on SQLite, after rewriting
''' the T-SQL forms that the program's queries use (isnull, convert(varchar(8),X,112)). There are
''' no canned answers: every row comes from SQLite.
''' Usage: SqlServerStandIn port database-file [script.sql ...]. With scripts, the database file
''' is made anew and the scripts run in their order (the schema, then the sample data).
''' </summary>
Module Program
    Private ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private dbPath As String

    Sub Main(args As String())
        dbPath = args(1)
        If args.Length > 2 Then File.Delete(dbPath)
        Using conn As SqliteConnection = Open(), cmd As SqliteCommand = conn.CreateCommand()
            For Each script As String In args.Skip(2)
                cmd.CommandText = File.ReadAllText(script)
                cmd.ExecuteNonQuery()
            Next
        End Using
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & args(0))
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim worker As New Threading.Thread(Sub() Serve(client)) With {.IsBackground = True}
            worker.Start()
        Loop
    End Sub

    Private Function Open() As SqliteConnection
        Dim conn As New SqliteConnection("Data Source=" & dbPath)
        conn.Open()
        Return conn
    End Function

    Private Sub Serve(client As TcpClient)
        Using stream As NetworkStream = client.GetStream(), conn As SqliteConnection = Open()
            Try
                Do
                    Dim type As Byte
                    Dim message As Byte() = ReadMessage(stream, type)
                    Select Case type
                        Case &H12 ' PRELOGIN
                            Send(stream, PreloginReply())
                        Case &H10 ' LOGIN7
                            ' LOGIN7's body is never read, so this stub accepts any user name and
                            ' password, unlike SQL Server, which checks the login before it sends
                            ' LOGINACK.
                            Send(stream, LoginReply())
                        Case &H1 ' SQL batch: ALL_HEADERS, then the text
                            Dim skip As Integer = BitConverter.ToInt32(message, 0)
                            Send(stream, Execute(conn, Encoding.Unicode.GetString(message, skip, message.Length - skip), Nothing))
                        Case &H3 ' RPC: sp_executesql
                            Dim params As New List(Of SqliteParameter)
                            Dim sql As String = ReadRpc(message, params)
                            Send(stream, Execute(conn, sql, params))
                        Case Else
                            Send(stream, Done(&H0, 0))
                    End Select
                Loop
            Catch ex As Exception
                ' The client closed the connection, or sent what the stand-in does not read: that
                ' connection ends, the others go on.
            End Try
        End Using
    End Sub

    ''' <summary>Reads one request, joining its packets; the status bit 0x01 marks the last.</summary>
    Private Function ReadMessage(stream As Stream, ByRef type As Byte) As Byte()
        Dim body As New MemoryStream
        Dim header(7) As Byte
        Do
            stream.ReadExactly(header)
            type = header(0)
            Dim payload(header(2) * 256 + header(3) - 9) As Byte
            stream.ReadExactly(payload)
            body.Write(payload)
            If (header(1) And 1) = 1 Then Return body.ToArray()
        Loop
    End Function

    ''' <summary>Sends a reply as tabular-result packets of at most 4096 bytes.</summary>
    Private Sub Send(stream As Stream, data As Byte())
        Dim offset As Integer = 0
        Do
            Dim size As Integer = Math.Min(4088, data.Length - offset)
            Dim packet(size + 7) As Byte
            packet(0) = &H4
            packet(1) = If(offset + size >= data.Length, 1, 0)
            packet(2) = (size + 8) >> 8
            packet(3) = (size + 8) And &HFF
            packet(6) = 1
            Array.Copy(data, offset, packet, 8, size)
            stream.Write(packet)
            offset += size
        Loop While offset < data.Length
    End Sub

    Private Function PreloginReply() As Byte()
        ' VERSION, ENCRYPTION (NOT_SUP), INSTOPT, THREADID, MARS
        Dim options As Byte()() = {New Byte() {15, 0, 0, 0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0, 0, 0, 0}, New Byte() {0}}
        Dim ms As New MemoryStream
        Dim offset As Integer = options.Length * 5 + 1
        For i As Integer = 0 To options.Length - 1
            ms.Write({CByte(i), CByte(offset >> 8), CByte(offset And &HFF), 0, CByte(options(i).Length)})
            offset += options(i).Length
        Next
        ms.WriteByte(&HFF)
        For Each data As Byte() In options
            ms.Write(data)
        Next
        Return ms.ToArray()
    End Function

    Private Function LoginReply() As Byte()
        Dim ms As New MemoryStream
        Dim w As New BinaryWriter(ms)
        ' ENVCHANGE: the collation (type 7), then the packet size (type 4)
        Token(w, &HE3, New Byte() {7, 5}.Concat(Collation).Concat({CByte(0)}).ToArray())
        Dim size As Byte() = BVarChar("4096")
        Token(w, &HE3, {CByte(4)}.Concat(size).Concat(size).ToArray())
        ' LOGINACK: interface, TDS 7.4, program name and version
        Token(w, &HAD, New Byte() {1, &H74, 0, 0, 4}.Concat(BVarChar("SQL Server stand-in")).Concat(New Byte() {15, 0, 0, 0}).ToArray())
        w.Write(Done(&H0, 0))
        Return ms.ToArray()
    End Function

    ''' <summary>A token whose body is prefixed by its length (USHORT).</summary>
    Private Sub Token(w As BinaryWriter, id As Byte, body As Byte())
        w.Write(id)
        w.Write(CUShort(body.Length))
        w.Write(body)
    End Sub

    Private Function BVarChar(text As String) As Byte()
        Return {CByte(text.Length)}.Concat(Encoding.Unicode.GetBytes(text)).ToArray()
    End Function

    Private Function Done(status As UShort, rows As Long) As Byte()
        Dim ms As New MemoryStream
        Dim w As New BinaryWriter(ms)
        w.Write(CByte(&HFD))
        w.Write(status)
        w.Write(CUShort(&HC1))
        w.Write(rows)
        Return ms.ToArray()
    End Function

    ''' <summary>Reads sp_executesql: the statement, its declarations, then the values.</summary>
    Private Function ReadRpc(message As Byte(), params As List(Of SqliteParameter)) As String
        Dim r As New BinaryReader(New MemoryStream(message))
        r.BaseStream.Position = r.ReadUInt32()
        Dim nameLength As UShort = r.ReadUInt16()
        ' The procedure's name or id is skipped, so this stub runs every RPC as sp_executesql,
        ' whereas SQL Server calls whichever procedure the request names.
        r.ReadBytes(If(nameLength = &HFFFF, 2, nameLength * 2))
        r.ReadUInt16()
        Dim sql As String = Nothing
        Dim index As Integer = 0
        While r.BaseStream.Position < r.BaseStream.Length
            Dim name As String = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
            r.ReadByte()
            Dim value As Object = ReadValue(r)
            If index = 0 Then
                sql = value
            ElseIf index > 1 Then
                params.Add(New SqliteParameter(name, value))
            End If
            index += 1
        End While
        Return sql
    End Function

    Private Function ReadValue(r As BinaryReader) As Object
        Dim type As Byte = r.ReadByte()
        Select Case type
            Case &HE7 ' NVARCHAR, short or PLP (max)
                Dim maxLength As UShort = r.ReadUInt16()
                r.ReadBytes(5)
                If maxLength < &HFFFF Then
                    Dim length As UShort = r.ReadUInt16()
                    Return If(length = &HFFFF, DBNull.Value, Encoding.Unicode.GetString(r.ReadBytes(length)))
                End If
                If r.ReadUInt64() = UInt64.MaxValue Then Return DBNull.Value
                Dim text As New MemoryStream
                Dim chunk As UInteger = r.ReadUInt32()
                While chunk > 0
                    text.Write(r.ReadBytes(chunk))
                    chunk = r.ReadUInt32()
                End While
                Return Encoding.Unicode.GetString(text.ToArray())
            Case &H26, &H6D ' INTN, FLTN
                r.ReadByte()
                Select Case r.ReadByte()
                    Case 0 : Return DBNull.Value
                    Case 1 : Return CLng(r.ReadByte())
                    Case 2 : Return CLng(r.ReadInt16())
                    Case 4 : Return If(type = &H26, CObj(CLng(r.ReadInt32())), CObj(CDbl(r.ReadSingle())))
                    Case Else : Return If(type = &H26, CObj(r.ReadInt64()), CObj(r.ReadDouble()))
                End Select
            Case &H6A, &H6C ' DECIMALN, NUMERICN: sign, then the unsigned digits little-endian
                r.ReadBytes(2)
                Dim scale As Byte = r.ReadByte()
                Dim length As Byte = r.ReadByte()
                If length = 0 Then Return DBNull.Value
                Dim sign As Integer = If(r.ReadByte() = 1, 1, -1)
                Dim digits As Byte() = r.ReadBytes(length - 1)
                Dim value As Double = 0
                For i As Integer = digits.Length - 1 To 0 Step -1
                    value = value * 256 + digits(i)
                Next
                ' DECIMAL and NUMERIC parameters become Double here, so digits beyond a double's
                ' precision are lost; SQL Server keeps the exact decimal value.
                Return sign * value / 10 ^ scale
            Case Else
                ' Any other parameter type, such as datetime, bit or money, ends the connection
                ' through Serve's catch, where SQL Server accepts it.
                Throw New NotSupportedException("parameter type 0x" & type.ToString("X2"))
        End Select
    End Function

    ''' <summary>Rewrites the T-SQL forms of the program's queries into SQLite's.</summary>
    Private Function Rewrite(sql As String) As String
        sql = Regex.Replace(sql, "\bisnull\s*\(", "ifnull(", RegexOptions.IgnoreCase)
        Return Regex.Replace(sql, "\bconvert\s*\(\s*varchar\s*\(\s*8\s*\)\s*,\s*([^,]+?)\s*,\s*112\s*\)", "strftime('%Y%m%d',$1)", RegexOptions.IgnoreCase)
    End Function

    ''' <summary>Runs a statement; answers its rows, or an ERROR with SQLite's message.</summary>
    Private Function Execute(conn As SqliteConnection, sql As String, params As List(Of SqliteParameter)) As Byte()
        Try
            Using cmd As SqliteCommand = conn.CreateCommand()
                cmd.CommandText = Rewrite(sql)
                If params IsNot Nothing Then cmd.Parameters.AddRange(params)
                Using reader As SqliteDataReader = cmd.ExecuteReader()
                    If reader.FieldCount = 0 Then Return Done(&H10, Math.Max(reader.RecordsAffected, 0))
                    Return Rows(reader)
                End Using
            End Using
        Catch ex As SqliteException
            Dim ms As New MemoryStream
            Dim w As New BinaryWriter(ms)
            Dim body As New MemoryStream
            Dim b As New BinaryWriter(body)
            ' This stub reports every failure as error 50000, state 1, class 16, with SQLite's
            ' text, not the number and message SQL Server would give for the same fault.
            b.Write(50000)
            b.Write({CByte(1), CByte(16)})
            b.Write(CUShort(ex.Message.Length))
            b.Write(Encoding.Unicode.GetBytes(ex.Message))
            b.Write(BVarChar("stand-in"))
            b.Write(BVarChar(""))
            b.Write(1)
            Token(w, &HAA, body.ToArray())
            w.Write(Done(&H2, 0))
            Return ms.ToArray()
        End Try
    End Function

    ''' <summary>
    ''' COLMETADATA, a ROW a row and DONE. A declared column keeps its type; an expression takes
    ''' its type from its values: I integer, F float, D datetime, S string.
    ''' </summary>
    Private Function Rows(reader As SqliteDataReader) As Byte()
        Dim count As Integer = reader.FieldCount
        Dim declared(count - 1) As String
        For i As Integer = 0 To count - 1
            declared(i) = reader.GetDataTypeName(i).ToUpperInvariant()
        Next
        Dim data As New List(Of Object())
        While reader.Read()
            Dim values(count - 1) As Object
            reader.GetValues(values)
            data.Add(values)
        End While

        Dim ms As New MemoryStream
        Dim w As New BinaryWriter(ms)
        Dim kinds(count - 1) As Char
        w.Write(CByte(&H81))
        w.Write(CUShort(count))
        For i As Integer = 0 To count - 1
            Dim ordinal As Integer = i
            Dim column As IEnumerable(Of Object) = data.Select(Function(row) row(ordinal)).Where(Function(v) Not IsDBNull(v))
            Select Case declared(i)
                Case "INT" : kinds(i) = "I"c
                ' DECIMAL columns go out as 8-byte FLOAT in this stub, so SqlClient reads a Double
                ' where SQL Server would send a decimal column that it reads as Decimal.
                Case "DECIMAL", "FLOAT" : kinds(i) = "F"c
                Case "DATETIME" : kinds(i) = "D"c
                Case "VARCHAR", "CHAR" : kinds(i) = "S"c
                Case Else
                    If column.Any() AndAlso column.All(Function(v) TypeOf v Is Long) Then
                        kinds(i) = "I"c
                    ElseIf column.Any() AndAlso column.All(Function(v) TypeOf v Is Long OrElse TypeOf v Is Double) Then
                        kinds(i) = "F"c
                    Else
                        kinds(i) = "S"c
                    End If
            End Select
            w.Write(0UI)
            w.Write(CUShort(&H1))
            Select Case kinds(i)
                Case "I"c : w.Write({CByte(&H26), CByte(8)})
                Case "F"c : w.Write({CByte(&H6D), CByte(8)})
                Case "D"c : w.Write({CByte(&H6F), CByte(8)})
                Case Else
                    w.Write(CByte(&HE7))
                    w.Write(CUShort(8000))
                    w.Write(Collation)
            End Select
            w.Write(BVarChar(reader.GetName(i)))
        Next

        For Each values As Object() In data
            w.Write(CByte(&HD1))
            For i As Integer = 0 To count - 1
                Dim value As Object = values(i)
                If IsDBNull(value) Then
                    If kinds(i) = "S"c Then w.Write(&HFFFFUS) Else w.Write(CByte(0))
                    Continue For
                End If
                Select Case kinds(i)
                    Case "I"c
                        w.Write(CByte(8))
                        w.Write(Convert.ToInt64(value))
                    Case "F"c
                        w.Write(CByte(8))
                        w.Write(Convert.ToDouble(value, Globalization.CultureInfo.InvariantCulture))
                    Case "D"c
                        ' Days since 1900-01-01, then 1/300 s since midnight.
                        Dim stamp As Date = Date.Parse(Convert.ToString(value), Globalization.CultureInfo.InvariantCulture)
                        Dim days As Integer = (stamp.Date - New Date(1900, 1, 1)).Days
                        Dim ticks As Long = Math.Round(stamp.TimeOfDay.TotalMilliseconds * 0.3)
                        If ticks >= 25920000 Then
                            days += 1
                            ticks = 0
                        End If
                        w.Write(CByte(8))
                        w.Write(days)
                        w.Write(CUInt(ticks))
                    Case Else
                        Dim text As Byte() = Encoding.Unicode.GetBytes(Convert.ToString(value, Globalization.CultureInfo.InvariantCulture))
                        ' Strings are cut to 8000 bytes, that is 4000 UTF-16 units, in this stub,
                        ' while SQL Server returns a longer varchar(max) or nvarchar(max) value
                        ' whole.
                        Dim length As Integer = Math.Min(text.Length, 8000)
                        w.Write(CUShort(length))
                        w.Write(text, 0, length)
                End Select
            Next
        Next
        w.Write(Done(&H10, data.Count))
        Return ms.ToArray()
    End Function
End Module
