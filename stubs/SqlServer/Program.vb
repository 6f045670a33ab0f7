' Stand-in for SQL Server, which cannot be had on these machines. A small TDS 7.4 server on
' 127.0.0.1: it logs the client in to MariaDB (user, password and database of the login), runs the
' SQL batches and sp_executesql calls that it receives there through MySqlConnector, as they are
' (begin, commit and rollback transaction in MariaDB's words), and sends back the rows, row counts
' and errors as SQL Server does. No encryption, no MARS.
' Usage: SqlServer <port> <MariaDB port on 127.0.0.1>
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports MySqlConnector

Module Program

    Sub Main(ByVal args As String())
        Dim listener As New TcpListener(IPAddress.Loopback, Integer.Parse(args(0)))
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & args(0))
        Do
            Dim session As New Session(listener.AcceptTcpClient(), Integer.Parse(args(1)))
            Dim thread As New Threading.Thread(AddressOf session.Run)
            thread.IsBackground = True
            thread.Start()
        Loop
    End Sub

End Module

''' <summary>
''' One client connection: reads its requests and answers each with a tabular result.
''' </summary>
Class Session
    Private Const PRELOGIN As Byte = &H12, LOGIN7 As Byte = &H10, SQLBATCH As Byte = &H1, RPC As Byte = &H3, ATTENTION As Byte = &H6
    Private Const DONE As Byte = &HFD, DONEPROC As Byte = &HFE
    Private Const DONE_MORE As Integer = &H1, DONE_ERROR As Integer = &H2, DONE_COUNT As Integer = &H10, DONE_ATTN As Integer = &H20
    Private Const SELECT_COMMAND As Integer = &HC1
    Private Const SP_EXECUTESQL As Integer = 10
    ' SQL_Latin1_General_CP1_CI_AS
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private Shared ReadOnly DateBase As New Date(1900, 1, 1)
    ' T-SQL's transaction statements in MariaDB's words.
    Private Shared ReadOnly TransactionStatements As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"begin transaction", "start transaction"}, {"commit transaction", "commit"}, {"rollback transaction", "rollback"}}

    Private ReadOnly Client As TcpClient
    Private ReadOnly Stream As NetworkStream
    Private ReadOnly MariaDbPort As Integer
    Private Db As MySqlConnection
    Private PacketSize As Integer = 4096
    Private PacketId As Byte

    Public Sub New(ByVal client As TcpClient, ByVal mariaDbPort As Integer)
        Me.Client = client
        Stream = client.GetStream()
        Me.MariaDbPort = mariaDbPort
    End Sub

    Public Sub Run()
        Try
            Dim type As Byte
            Dim request As Byte() = ReadMessage(type)
            Do While request IsNot Nothing
                Select Case type
                    ' The prelogin reply is fixed and ignores what the client sent; SQL Server
                    ' shapes its answer to the client's options, encryption among them.
                    Case PRELOGIN : Send(PreloginReply())
                    Case LOGIN7 : Login(request)
                    Case SQLBATCH : Send(Execute(Encoding.Unicode.GetString(request, AllHeadersLength(request), request.Length - AllHeadersLength(request)), New List(Of MySqlParameter), DONE))
                    Case RPC : Send(ExecuteRpc(request))
                    ' Attention only gets the acknowledging DONE because each request has already
                    ' run to its end, whereas SQL Server stops the request that is still running.
                    Case ATTENTION : Send(DoneToken(DONE, DONE_ATTN, 0, 0))
                    ' Any other request type gets an error reply here, whereas SQL Server serves
                    ' the protocol's other requests.
                    Case Else : Send(ErrorReply(0, "Request type " & type & " is not supported.", DONE))
                End Select
                request = ReadMessage(type)
            Loop
        Catch ex As IOException
        Finally
            If Db IsNot Nothing Then Db.Dispose()
            Client.Close()
        End Try
    End Sub

    ' A request may span several packets; the last has the end-of-message bit in its status.
    Private Function ReadMessage(ByRef type As Byte) As Byte()
        Dim message As New MemoryStream
        Dim header(7) As Byte
        Do
            If Not ReadExactly(header) Then Return Nothing
            type = header(0)
            Dim body((header(2) * 256 + header(3)) - 9) As Byte
            If Not ReadExactly(body) Then Return Nothing
            message.Write(body, 0, body.Length)
        Loop Until (header(1) And 1) = 1
        Return message.ToArray()
    End Function

    Private Function ReadExactly(ByVal buffer As Byte()) As Boolean
        Dim done As Integer = 0
        Do While done < buffer.Length
            Dim n As Integer = Stream.Read(buffer, done, buffer.Length - done)
            If n = 0 Then Return False
            done += n
        Loop
        Return True
    End Function

    ' The reply is cut into packets of the negotiated size.
    Private Sub Send(ByVal payload As Byte())
        Dim offset As Integer = 0
        Do
            Dim size As Integer = Math.Min(PacketSize - 8, payload.Length - offset)
            Dim last As Boolean = offset + size = payload.Length
            Dim packet(size + 7) As Byte
            packet(0) = 4
            packet(1) = CByte(If(last, 1, 0))
            packet(2) = CByte((size + 8) >> 8)
            packet(3) = CByte((size + 8) And &HFF)
            PacketId = CByte((PacketId + 1) And &HFF)
            packet(6) = PacketId
            Array.Copy(payload, offset, packet, 8, size)
            Stream.Write(packet, 0, packet.Length)
            offset += size
        Loop Until offset = payload.Length
    End Sub

    ' Version 11.0.2100 and encryption not supported.
    Private Function PreloginReply() As Byte()
        Return New Byte() {0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 0, 4, 0, 34, 0, 1, &HFF,
                           11, 0, 8, &H34, 0, 0, 2, 0, 0}
    End Function

    Private Sub Login(ByVal request As Byte())
        Dim database As String = LoginText(request, 68)
        Dim builder As New MySqlConnectionStringBuilder With {
            .Server = "127.0.0.1", .Port = CUInt(MariaDbPort), .UserID = LoginText(request, 40),
            .Password = LoginPassword(request), .Database = database}
        Try
            Db = New MySqlConnection(builder.ConnectionString)
            Db.Open()
            Using command As New MySqlCommand("create function if not exists getdate() returns datetime not deterministic no sql return now()", Db)
                command.ExecuteNonQuery()
            End Using
        Catch ex As MySqlException
            Send(ErrorReply(18456, "Login failed for user '" & builder.UserID & "'. " & ex.Message, DONE))
            Return
        End Try
        Dim requestedSize As Integer = BitConverter.ToInt32(request, 8)
        Dim reply As New MemoryStream
        WriteEnvChange(reply, 1, database, "master")
        Dim token As New BinaryWriter(New MemoryStream)
        token.Write(CByte(7))
        token.Write(CByte(Collation.Length))
        token.Write(Collation)
        token.Write(CByte(0))
        WriteToken(reply, &HE3, token)
        WriteEnvChange(reply, 4, requestedSize.ToString(), PacketSize.ToString())
        token = New BinaryWriter(New MemoryStream)
        token.Write(CByte(1))
        token.Write(New Byte() {&H74, 0, 0, 4})
        WriteBVarChar(token, "SQL Server stand-in")
        token.Write(New Byte() {11, 0, 8, &H34})
        WriteToken(reply, &HAD, token)
        Append(reply, DoneToken(DONE, 0, 0, 0))
        Send(reply.ToArray())
        ' The packet size is taken just as the client asked, with no bounds; SQL Server keeps it
        ' between 512 and 32767 bytes.
        PacketSize = requestedSize
    End Sub

    ' A LOGIN7 string: its offset and length in characters stand at position in the fixed part.
    Private Shared Function LoginText(ByVal request As Byte(), ByVal position As Integer) As String
        Return Encoding.Unicode.GetString(request, BitConverter.ToUInt16(request, position), BitConverter.ToUInt16(request, position + 2) * 2)
    End Function

    ' The client swaps each byte's nibbles and XORs it with A5.
    Private Shared Function LoginPassword(ByVal request As Byte()) As String
        Dim bytes As Byte() = New Byte(BitConverter.ToUInt16(request, 46) * 2 - 1) {}
        Array.Copy(request, BitConverter.ToUInt16(request, 44), bytes, 0, bytes.Length)
        For i As Integer = 0 To bytes.Length - 1
            Dim b As Integer = bytes(i) Xor &HA5
            bytes(i) = CByte(((b << 4) And &HF0) Or (b >> 4))
        Next
        Return Encoding.Unicode.GetString(bytes)
    End Function

    Private Shared Function AllHeadersLength(ByVal request As Byte()) As Integer
        Return BitConverter.ToInt32(request, 0)
    End Function

    ' sp_executesql: the statement, the declaration of its parameters, then their values.
    Private Function ExecuteRpc(ByVal request As Byte()) As Byte()
        Try
            Dim position As Integer = AllHeadersLength(request)
            Dim nameLength As Integer = BitConverter.ToUInt16(request, position)
            ' Only sp_executesql is answered here, whereas SQL Server runs any procedure, whether
            ' it is named or given by its special id.
            If nameLength <> &HFFFF OrElse BitConverter.ToUInt16(request, position + 2) <> SP_EXECUTESQL Then
                Return ErrorReply(2812, "Only sp_executesql is supported.", DONEPROC)
            End If
            position += 6
            Dim statement As String = Nothing
            Dim parameters As New List(Of MySqlParameter)
            Dim index As Integer = 0
            Do While position < request.Length
                Dim name As String = Encoding.Unicode.GetString(request, position + 1, request(position) * 2)
                position += 2 + request(position) * 2
                Dim value As Object = ReadValue(request, position)
                If index = 0 Then
                    statement = CStr(value)
                ElseIf index > 1 Then
                    parameters.Add(New MySqlParameter(name, value))
                End If
                index += 1
            Loop
            Return Execute(statement, parameters, DONEPROC)
        Catch ex As NotSupportedException
            Return ErrorReply(8016, ex.Message, DONEPROC)
        End Try
    End Function

    ' A parameter's TYPE_INFO and value.
    Private Shared Function ReadValue(ByVal data As Byte(), ByRef position As Integer) As Object
        Dim type As Byte = data(position)
        Dim length As Integer
        Select Case type
            Case &H26, &H68, &H6D, &H6F ' INTN, BITN, FLTN, DATETIMN
                length = data(position + 2)
                position += 3
                If length = 0 Then Return DBNull.Value
                position += length
                Dim at As Integer = position - length
                Select Case type
                    Case &H26
                        If length = 1 Then Return data(at)
                        If length = 2 Then Return BitConverter.ToInt16(data, at)
                        If length = 4 Then Return BitConverter.ToInt32(data, at)
                        Return BitConverter.ToInt64(data, at)
                    Case &H68
                        Return data(at) <> 0
                    Case &H6D
                        If length = 4 Then Return BitConverter.ToSingle(data, at)
                        Return BitConverter.ToDouble(data, at)
                    Case Else
                        If length = 4 Then Return DateBase.AddDays(BitConverter.ToUInt16(data, at)).AddMinutes(BitConverter.ToUInt16(data, at + 2))
                        Return DateBase.AddDays(BitConverter.ToInt32(data, at)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(data, at + 4) / 0.3))
                End Select
            Case &HE7, &HEF, &HA7, &HAF ' NVARCHAR, NCHAR, VARCHAR, CHAR
                Dim maxLength As Integer = BitConverter.ToUInt16(data, position + 1)
                position += 8
                Dim text As New MemoryStream
                If maxLength = &HFFFF Then
                    If BitConverter.ToUInt64(data, position) = ULong.MaxValue Then
                        position += 8
                        Return DBNull.Value
                    End If
                    position += 8
                    length = BitConverter.ToInt32(data, position)
                    Do While length > 0
                        text.Write(data, position + 4, length)
                        position += 4 + length
                        length = BitConverter.ToInt32(data, position)
                    Loop
                    position += 4
                Else
                    length = BitConverter.ToUInt16(data, position)
                    position += 2
                    If length = &HFFFF Then Return DBNull.Value
                    text.Write(data, position, length)
                    position += length
                End If
                Return DecodeText(type, text.ToArray())
            Case &H63, &H23 ' NTEXT, TEXT
                position += 10
                length = BitConverter.ToInt32(data, position)
                position += 4
                If length < 0 Then Return DBNull.Value
                position += length
                Return DecodeText(type, data.Skip(position - length).Take(length).ToArray())
            Case Else
                ' Decimal, money, GUID, binary, date and time types, among others, fail here with
                ' error 8016, though SQL Server accepts them.
                Throw New NotSupportedException("Parameters of type 0x" & Hex(type) & " are not supported.")
        End Select
    End Function

    Private Shared Function DecodeText(ByVal type As Byte, ByVal bytes As Byte()) As String
        If type = &HE7 Or type = &HEF Or type = &H63 Then Return Encoding.Unicode.GetString(bytes)
        Return Encoding.Latin1.GetString(bytes)
    End Function

    ' Runs the SQL on MariaDB: each result set as COLMETADATA, ROWs and a DONE with its row count,
    ' then a final DONE (DONEPROC for a call) with the rows affected; an error as an ERROR token.
    Private Function Execute(ByVal sql As String, ByVal parameters As List(Of MySqlParameter), ByVal finalToken As Byte) As Byte()
        ' Only a batch that is exactly one of the three transaction statements, apart from
        ' surrounding spaces, is translated. Other T-SQL forms of them, or one of them inside a
        ' longer batch, reach MariaDB unchanged.
        If TransactionStatements.ContainsKey(sql.Trim()) Then sql = TransactionStatements(sql.Trim())
        Dim reply As New MemoryStream
        Dim affected As Integer
        Try
            Using command As New MySqlCommand(sql, Db)
                command.Parameters.AddRange(parameters.ToArray())
                Using reader As MySqlDataReader = command.ExecuteReader()
                    Do
                        If reader.FieldCount > 0 Then
                            WriteColumns(reply, reader)
                            Dim rows As Long = 0
                            Do While reader.Read()
                                WriteRow(reply, reader)
                                rows += 1
                            Loop
                            Append(reply, DoneToken(DONE, DONE_MORE Or DONE_COUNT, SELECT_COMMAND, rows))
                        End If
                    Loop While reader.NextResult()
                    affected = reader.RecordsAffected
                End Using
            End Using
        Catch ex As MySqlException
            ' Error numbers are 50000 plus MariaDB's code rather than SQL Server's own, so code
            ' that tests SqlException.Number for a SQL Server error such as 2627 will not see it.
            Return ErrorReply(50000 + ex.Number, ex.Message, finalToken)
        End Try
        Append(reply, DoneToken(finalToken, If(affected >= 0, DONE_COUNT, 0), 0, Math.Max(affected, 0)))
        Return reply.ToArray()
    End Function

    ' The wire type of a column: int and bigint as INTN, datetime as DATETIMEN, float and decimal
    ' as FLTN, bool as BITN, anything else as NVARCHAR(max).
    Private Shared Function WireType(ByVal type As Type) As Byte
        ' Each column's wire type comes from its .NET type alone. Decimal goes as an 8-byte float
        ' and strings go as nvarchar(max), whereas SQL Server sends the declared type, precision
        ' and length.
        Select Case Type.GetTypeCode(type)
            Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64
                Return &H26
            Case TypeCode.DateTime
                Return &H6F
            Case TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                Return &H6D
            Case TypeCode.Boolean
                Return &H68
            Case Else
                Return &HE7
        End Select
    End Function

    Private Shared Function WireLength(ByVal type As Type) As Byte
        Select Case Type.GetTypeCode(type)
            Case TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64, TypeCode.DateTime, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                Return 8
            Case TypeCode.Boolean
                Return 1
            Case Else
                Return 4
        End Select
    End Function

    Private Shared Sub WriteColumns(ByVal reply As MemoryStream, ByVal reader As MySqlDataReader)
        Dim token As New BinaryWriter(reply)
        token.Write(CByte(&H81))
        token.Write(CUShort(reader.FieldCount))
        For i As Integer = 0 To reader.FieldCount - 1
            token.Write(0)
            ' Every column is flagged nullable whatever its definition, unlike SQL Server.
            token.Write(CUShort(1)) ' nullable
            Dim type As Byte = WireType(reader.GetFieldType(i))
            token.Write(type)
            If type = &HE7 Then
                token.Write(UShort.MaxValue)
                token.Write(Collation)
            Else
                token.Write(WireLength(reader.GetFieldType(i)))
            End If
            WriteBVarChar(token, reader.GetName(i))
        Next
    End Sub

    Private Shared Sub WriteRow(ByVal reply As MemoryStream, ByVal reader As MySqlDataReader)
        Dim token As New BinaryWriter(reply)
        token.Write(CByte(&HD1))
        For i As Integer = 0 To reader.FieldCount - 1
            Dim type As Type = reader.GetFieldType(i)
            Dim value As Object = reader.GetValue(i)
            Dim wire As Byte = WireType(type)
            If IsDBNull(value) Then
                If wire = &HE7 Then token.Write(ULong.MaxValue) Else token.Write(CByte(0))
                Continue For
            End If
            Select Case wire
                Case &H26
                    token.Write(WireLength(type))
                    If WireLength(type) = 8 Then token.Write(Convert.ToInt64(value)) Else token.Write(Convert.ToInt32(value))
                Case &H6F
                    Dim moment As Date = CDate(value)
                    token.Write(CByte(8))
                    token.Write((moment.Date - DateBase).Days)
                    token.Write(CUInt(Math.Min(Math.Round(moment.TimeOfDay.TotalMilliseconds * 0.3), 25919999)))
                Case &H6D
                    token.Write(CByte(8))
                    token.Write(Convert.ToDouble(value))
                Case &H68
                    token.Write(CByte(1))
                    token.Write(CByte(If(CBool(value), 1, 0)))
                Case Else
                    Dim text As Byte() = Encoding.Unicode.GetBytes(Convert.ToString(value, Globalization.CultureInfo.InvariantCulture))
                    token.Write(CULng(text.Length))
                    If text.Length > 0 Then
                        token.Write(text.Length)
                        token.Write(text)
                    End If
                    token.Write(0)
            End Select
        Next
    End Sub

    Private Shared Function DoneToken(ByVal token As Byte, ByVal status As Integer, ByVal command As Integer, ByVal count As Long) As Byte()
        Dim done As New MemoryStream
        Dim writer As New BinaryWriter(done)
        writer.Write(token)
        writer.Write(CUShort(status))
        writer.Write(CUShort(command))
        writer.Write(count)
        Return done.ToArray()
    End Function

    Private Shared Function ErrorReply(ByVal number As Integer, ByVal message As String, ByVal finalToken As Byte) As Byte()
        Dim reply As New MemoryStream
        Dim token As New BinaryWriter(New MemoryStream)
        token.Write(number)
        token.Write(CByte(1)) ' state
        token.Write(CByte(16)) ' class: an error the user can correct
        token.Write(CUShort(message.Length))
        token.Write(Encoding.Unicode.GetBytes(message))
        WriteBVarChar(token, "SqlServer")
        WriteBVarChar(token, "")
        token.Write(1) ' line number
        WriteToken(reply, &HAA, token)
        Append(reply, DoneToken(finalToken, DONE_ERROR, 0, 0))
        Return reply.ToArray()
    End Function

    Private Shared Sub WriteEnvChange(ByVal reply As MemoryStream, ByVal type As Byte, ByVal newValue As String, ByVal oldValue As String)
        Dim token As New BinaryWriter(New MemoryStream)
        token.Write(type)
        WriteBVarChar(token, newValue)
        WriteBVarChar(token, oldValue)
        WriteToken(reply, &HE3, token)
    End Sub

    ' A token whose body is preceded by its length in two bytes.
    Private Shared Sub WriteToken(ByVal reply As MemoryStream, ByVal type As Byte, ByVal body As BinaryWriter)
        Dim bytes As Byte() = CType(body.BaseStream, MemoryStream).ToArray()
        reply.WriteByte(type)
        Append(reply, BitConverter.GetBytes(CUShort(bytes.Length)))
        Append(reply, bytes)
    End Sub

    Private Shared Sub Append(ByVal reply As MemoryStream, ByVal bytes As Byte())
        reply.Write(bytes, 0, bytes.Length)
    End Sub

    Private Shared Sub WriteBVarChar(ByVal writer As BinaryWriter, ByVal text As String)
        writer.Write(CByte(text.Length))
        writer.Write(Encoding.Unicode.GetBytes(text))
    End Sub

End Class
