' Stand-in for Microsoft SQL Server and its Windows integrated sign-in, for running and testing the
' program here. It speaks as much TDS as Mono's SqlClient uses: pre-login without encryption, a
' login whose NTLM sign-in (inside SPNEGO) it answers with a challenge and then accepts unchecked,
' SQL batches, sp_executesql calls with NVARCHAR parameters, NVARCHAR result sets and errors. Each
' connection gets a fresh in-memory SQLite database loaded from <folder>/<initial catalog>.sql, with
' an attached INFORMATION_SCHEMA filled from that schema.
' Usage: SqlServer <scripts folder> [port, 1433 when none]
Module Program
    Private mScriptFolder As String

    ' The INFORMATION_SCHEMA views that the program reads, as tables built from the loaded schema.
    ' Each foreign key gets a constraint FK_<table>_<id> and, for the referenced columns, UQ_<table>_<id>.
    Private Const InformationSchemaSQL As String =
      "ATTACH DATABASE ':memory:' AS INFORMATION_SCHEMA;" &
      "CREATE TABLE INFORMATION_SCHEMA.TABLES AS SELECT name AS TABLE_NAME, " &
      "CASE type WHEN 'view' THEN 'VIEW' ELSE 'BASE TABLE' END AS TABLE_TYPE FROM main.sqlite_master " &
      "WHERE type IN ('table', 'view') AND name NOT LIKE 'sqlite%';" &
      "CREATE TABLE INFORMATION_SCHEMA.COLUMNS AS SELECT m.name AS TABLE_NAME, p.name AS COLUMN_NAME, " &
      "p.cid + 1 AS ORDINAL_POSITION FROM main.sqlite_master m, pragma_table_info(m.name) p " &
      "WHERE m.type IN ('table', 'view') AND m.name NOT LIKE 'sqlite%';" &
      "CREATE TABLE INFORMATION_SCHEMA.REFERENTIAL_CONSTRAINTS AS SELECT DISTINCT " &
      "'FK_' || m.name || '_' || f.id AS CONSTRAINT_NAME, 'UQ_' || m.name || '_' || f.id AS UNIQUE_CONSTRAINT_NAME " &
      "FROM main.sqlite_master m, pragma_foreign_key_list(m.name) f WHERE m.type = 'table';" &
      "CREATE TABLE INFORMATION_SCHEMA.KEY_COLUMN_USAGE AS " &
      "SELECT 'FK_' || m.name || '_' || f.id AS CONSTRAINT_NAME, m.name AS TABLE_NAME, f.""from"" AS COLUMN_NAME, " &
      "f.seq + 1 AS ORDINAL_POSITION FROM main.sqlite_master m, pragma_foreign_key_list(m.name) f WHERE m.type = 'table' " &
      "UNION ALL SELECT 'UQ_' || m.name || '_' || f.id, f.""table"", COALESCE(f.""to"", " &
      "(SELECT p.name FROM pragma_table_info(f.""table"") p WHERE p.pk = f.seq + 1)), f.seq + 1 " &
      "FROM main.sqlite_master m, pragma_foreign_key_list(m.name) f WHERE m.type = 'table';"

    Sub Main(args As String())
        mScriptFolder = args(0)
        Dim port As Integer = If(args.Length > 1, Integer.Parse(args(1)), 1433)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & port & ", scripts in " & mScriptFolder)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim thread As New Threading.Thread(Sub() Serve(client))
            thread.IsBackground = True
            thread.Start()
        Loop
    End Sub

    Private Sub Serve(client As TcpClient)
        Dim stream As NetworkStream = client.GetStream()
        Dim packetSize As Integer = 4096
        Dim type As Byte
        Dim database As SqliteConnection = Nothing
        Try
            ' Pre-login: VERSION, then ENCRYPTION 0x02 (not supported), so no TLS follows.
            ReadMessage(stream, type)
            Send(stream, New Byte() {0, 0, 11, 0, 6, 1, 0, 17, 0, 1, &HFF, 16, 0, 0, 0, 0, 0, 2}, packetSize)

            Dim login As Byte() = ReadMessage(stream, type)
            packetSize = BitConverter.ToInt32(login, 8)
            Dim databaseName As String = Encoding.Unicode.GetString(login, BitConverter.ToUInt16(login, 68), 2 * BitConverter.ToUInt16(login, 70))
            Dim sspi(BitConverter.ToUInt16(login, 80) - 1) As Byte
            Array.Copy(login, BitConverter.ToUInt16(login, 78), sspi, 0, sspi.Length)

            Dim tokens As New Tokens()
            Dim challenge As Byte() = NegTokenResp(NtlmChallenge(sspi))
            tokens.Write(CByte(&HED))
            tokens.Write(CUShort(challenge.Length))
            tokens.Write(challenge)
            Send(stream, tokens.ToArray(), packetSize)
            ReadMessage(stream, type) ' the NTLM AUTHENTICATE message, accepted unchecked

            Dim script As String = Path.Combine(mScriptFolder, databaseName & ".sql")
            tokens = New Tokens()
            If Not File.Exists(script) Then
                tokens.Error("Cannot open database """ & databaseName & """ requested by the login. The login failed.", 4060)
                Send(stream, tokens.ToArray(), packetSize)
                Exit Sub
            End If
            database = New SqliteConnection("Data Source=:memory:")
            database.Open()
            Using command As SqliteCommand = database.CreateCommand()
                command.CommandText = File.ReadAllText(script) & ";" & InformationSchemaSQL
                command.ExecuteNonQuery()
            End Using
            tokens.LoginAck(databaseName)
            Send(stream, tokens.ToArray(), packetSize)

            Do
                Dim message As Byte() = ReadMessage(stream, type)
                If message Is Nothing Then Exit Do
                If type = 1 Then
                    ' SQL batch: ALL_HEADERS, whose first 4 bytes are its length, then the text.
                    Dim start As Integer = BitConverter.ToInt32(message, 0)
                    Send(stream, Execute(database, Encoding.Unicode.GetString(message, start, message.Length - start), New Dictionary(Of String, Object)()), packetSize)
                ElseIf type = 3 Then
                    Send(stream, ExecuteRpc(database, message), packetSize)
                ElseIf type = 6 Then
                    ' Attention: acknowledged by a DONE with status 0x20.
                    tokens = New Tokens()
                    tokens.Done(&H20, 0)
                    Send(stream, tokens.ToArray(), packetSize)
                End If
            Loop
        Catch ex As IOException
        Finally
            If database IsNot Nothing Then database.Dispose()
            client.Close()
        End Try
    End Sub

    ''' <summary>
    ''' sp_executesql: ALL_HEADERS, 0xFFFF and the procedure id, option flags, then NVARCHAR
    ''' parameters: the statement, the declarations, then one per value.
    ''' </summary>
    Private Function ExecuteRpc(database As SqliteConnection, message As Byte()) As Byte()
        Dim position As Integer = BitConverter.ToInt32(message, 0) + 6
        Dim values As New List(Of KeyValuePair(Of String, Object))()
        While position < message.Length
            Dim name As String = Encoding.Unicode.GetString(message, position + 1, 2 * message(position))
            position += 1 + 2 * message(position) + 1 + 8 ' name, status, 0xE7, max length, collation
            Dim length As Integer = BitConverter.ToUInt16(message, position)
            Dim value As Object = Nothing
            If length <> &HFFFF Then
                value = Encoding.Unicode.GetString(message, position + 2, length)
            Else
                length = 0
            End If
            position += 2 + length
            values.Add(New KeyValuePair(Of String, Object)(name, value))
        End While
        Dim parameters As New Dictionary(Of String, Object)()
        For i As Integer = 2 To values.Count - 1
            parameters(values(i).Key) = values(i).Value
        Next
        Return Execute(database, CStr(values(0).Value), parameters)
    End Function

    ''' <summary>
    ''' Runs the SQL as SQLite runs it: a result set per statement that returns rows, every column
    ''' and value as NVARCHAR; SQLite's error becomes a SQL error.
    ''' </summary>
    Private Function Execute(database As SqliteConnection, sql As String, parameters As Dictionary(Of String, Object)) As Byte()
        Dim tokens As New Tokens()
        Try
            Using command As SqliteCommand = database.CreateCommand()
                command.CommandText = sql
                For Each parameter As KeyValuePair(Of String, Object) In parameters
                    command.Parameters.AddWithValue(parameter.Key, If(parameter.Value, DBNull.Value))
                Next
                Using reader As SqliteDataReader = command.ExecuteReader()
                    Dim more As Boolean
                    Do
                        Dim rowCount As Integer = 0
                        If reader.FieldCount > 0 Then
                            tokens.ColumnMetadata(reader)
                            While reader.Read()
                                tokens.Row(reader)
                                rowCount += 1
                            End While
                        End If
                        ' DONE says whether another result follows.
                        more = reader.NextResult()
                        tokens.Done(If(more, &H11, &H10), rowCount)
                    Loop While more
                End Using
            End Using
        Catch ex As Exception ' SQLite's errors, and Microsoft.Data.Sqlite's, such as a missing parameter
            tokens = New Tokens()
            tokens.Error(ex.Message, 50000)
        End Try
        Return tokens.ToArray()
    End Function

    ''' <summary>
    ''' An NTLM CHALLENGE for the NEGOTIATE message inside the client's SPNEGO token: the client's
    ''' flags with target info and target type domain set and OEM cleared.
    ''' </summary>
    Private Function NtlmChallenge(spnego As Byte()) As Byte()
        Dim signature As Byte() = Encoding.ASCII.GetBytes("NTLMSSP" & Chr(0))
        Dim start As Integer = 0
        While Not spnego.AsSpan(start, 8).SequenceEqual(signature)
            start += 1
        End While
        Dim flags As UInteger = (BitConverter.ToUInt32(spnego, start + 12) Or &H810000UI) And Not 2UI
        Dim targetName As Byte() = Encoding.Unicode.GetBytes("STANDIN")
        Dim targetInfo As New Tokens()
        For Each pair As KeyValuePair(Of Short, String) In {New KeyValuePair(Of Short, String)(2, "STANDIN"), New KeyValuePair(Of Short, String)(1, "SQLSERVER")}
            targetInfo.Write(pair.Key)
            targetInfo.Write(CShort(2 * pair.Value.Length))
            targetInfo.Write(Encoding.Unicode.GetBytes(pair.Value))
        Next
        targetInfo.Write(0)
        Dim info As Byte() = targetInfo.ToArray()

        Dim message As New Tokens()
        message.Write(signature)
        message.Write(2)
        message.Write(CShort(targetName.Length)) : message.Write(CShort(targetName.Length)) : message.Write(56)
        message.Write(flags)
        Dim serverChallenge(7) As Byte
        Random.Shared.NextBytes(serverChallenge)
        message.Write(serverChallenge)
        message.Write(0L)
        message.Write(CShort(info.Length)) : message.Write(CShort(info.Length)) : message.Write(56 + targetName.Length)
        message.Write(New Byte() {10, 0, &H61, &H4A, 0, 0, 0, 15}) ' version
        message.Write(targetName)
        message.Write(info)
        Return message.ToArray()
    End Function

    ''' <summary>
    ''' SPNEGO NegTokenResp: accept-incomplete, mechanism NTLM (1.3.6.1.4.1.311.2.2.10), the token.
    ''' </summary>
    Private Function NegTokenResp(ntlm As Byte()) As Byte()
        Dim ntlmOid As Byte() = {&H2B, 6, 1, 4, 1, &H82, &H37, 2, 2, &HA}
        Return Der(&HA1, Der(&H30, Der(&HA0, Der(&HA, {1})).Concat(Der(&HA1, Der(6, ntlmOid))).Concat(Der(&HA2, Der(4, ntlm))).ToArray()))
    End Function

    Private Function Der(tag As Byte, content As Byte()) As Byte()
        Dim length As Byte()
        If content.Length < &H80 Then
            length = {CByte(content.Length)}
        Else
            length = {&H82, CByte(content.Length >> 8), CByte(content.Length And &HFF)}
        End If
        Return New Byte() {tag}.Concat(length).Concat(content).ToArray()
    End Function

    ''' <summary>
    ''' A client message, read packet by packet until the header's end-of-message bit; Nothing when
    ''' the client has gone.
    ''' </summary>
    Private Function ReadMessage(stream As Stream, ByRef type As Byte) As Byte()
        Dim body As New MemoryStream()
        Dim header(7) As Byte
        Do
            If stream.ReadAtLeast(header, 8, False) < 8 Then Return Nothing
            type = header(0)
            Dim data((header(2) * 256 + header(3)) - 9) As Byte
            stream.ReadExactly(data)
            body.Write(data)
        Loop Until (header(1) And 1) = 1
        Return body.ToArray()
    End Function

    ''' <summary>
    ''' A reply message (type 0x04) in packets of at most the login's packet size.
    ''' </summary>
    Private Sub Send(stream As Stream, payload As Byte(), packetSize As Integer)
        Dim offset As Integer = 0
        Dim packetId As Integer = 1
        Do
            Dim size As Integer = Math.Min(packetSize - 8, payload.Length - offset)
            Dim packet(size + 7) As Byte
            packet(0) = 4
            packet(1) = If(offset + size = payload.Length, CByte(1), CByte(0))
            packet(2) = CByte((size + 8) >> 8)
            packet(3) = CByte((size + 8) And &HFF)
            packet(6) = CByte(packetId And &HFF)
            Array.Copy(payload, offset, packet, 8, size)
            stream.Write(packet, 0, packet.Length)
            offset += size
            packetId += 1
        Loop While offset < payload.Length
    End Sub

    ''' <summary>
    ''' TDS tokens, little-endian.
    ''' </summary>
    Private Class Tokens
        Inherits BinaryWriter

        Public Sub New()
            MyBase.New(New MemoryStream())
        End Sub

        Public Function ToArray() As Byte()
            Return CType(BaseStream, MemoryStream).ToArray()
        End Function

        Private Sub WriteBVarchar(value As String)
            Write(CByte(value.Length))
            Write(Encoding.Unicode.GetBytes(value))
        End Sub

        Public Sub Done(status As Integer, rowCount As Long)
            Write(CByte(&HFD))
            Write(CShort(status))
            Write(CShort(0))
            Write(rowCount)
        End Sub

        ''' <summary>
        ''' LOGINACK, ENVCHANGE database and collation, DONE.
        ''' </summary>
        Public Sub LoginAck(databaseName As String)
            Const programName As String = "SQL Server stand-in"
            Write(CByte(&HAD))
            Write(CShort(10 + 2 * programName.Length))
            Write(New Byte() {1, &H74, 0, 0, 4})
            WriteBVarchar(programName)
            Write(New Byte() {16, 0, 0, 0})
            Write(CByte(&HE3))
            Write(CShort(3 + 2 * databaseName.Length))
            Write(CByte(1))
            WriteBVarchar(databaseName)
            Write(CByte(0))
            Write(New Byte() {&HE3, 8, 0, 7, 5, 9, 4, &HD0, 0, &H34, 0})
            Done(0, 0)
        End Sub

        ''' <summary>
        ''' ERROR, then DONE with the error status.
        ''' </summary>
        Public Sub [Error](message As String, number As Integer)
            Const serverName As String = "STANDIN"
            Write(CByte(&HAA))
            Write(CShort(4 + 1 + 1 + 2 + 2 * message.Length + 1 + 2 * serverName.Length + 1 + 4))
            Write(number)
            Write(New Byte() {1, 16})
            Write(CShort(message.Length))
            Write(Encoding.Unicode.GetBytes(message))
            WriteBVarchar(serverName)
            WriteBVarchar("")
            Write(1)
            Done(2, 0)
        End Sub

        ''' <summary>
        ''' COLMETADATA: every column a nullable NVARCHAR(4000).
        ''' </summary>
        Public Sub ColumnMetadata(reader As SqliteDataReader)
            Write(CByte(&H81))
            Write(CShort(reader.FieldCount))
            For i As Integer = 0 To reader.FieldCount - 1
                Write(0)
                Write(New Byte() {1, 0, &HE7, &H40, &H1F, 9, 4, &HD0, 0, &H34})
                WriteBVarchar(reader.GetName(i))
            Next
        End Sub

        Public Sub Row(reader As SqliteDataReader)
            Write(CByte(&HD1))
            For i As Integer = 0 To reader.FieldCount - 1
                If reader.IsDBNull(i) Then
                    Write(&HFFFFUS)
                Else
                    Dim value As Byte() = Encoding.Unicode.GetBytes(Convert.ToString(reader.GetValue(i), Globalization.CultureInfo.InvariantCulture))
                    Write(CUShort(value.Length))
                    Write(value)
                End If
            Next
        End Sub
    End Class

End Module
