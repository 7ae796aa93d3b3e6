' Stand-in for SQL Server: one client's TDS session (pre-login without encryption, login, SQL
' batches, RPC sp_executesql), each statement handed on to the PostgreSQL database behind it.
Imports System.Globalization
Imports System.IO
Imports System.Net.Sockets
Imports System.Numerics
Imports System.Text
Imports Npgsql
Imports NpgsqlTypes

Public Class TdsSession

    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private Shared ReadOnly BaseDate As New Date(1900, 1, 1)
    Private Const SqlBatch As Byte = 1, Rpc As Byte = 3, Attention As Byte = 6, Login7 As Byte = &H10, PreLogin As Byte = &H12
    Private Const DoneMore As Short = &H1, DoneError As Short = &H2, DoneCount As Short = &H10, DoneAttention As Short = &H20

    Private ReadOnly client As TcpClient
    Private ReadOnly stream As NetworkStream
    Private packetSize As Integer = 4096
    Private database As NpgsqlConnection

    Public Sub New(ByVal tcpClient As TcpClient)
        client = tcpClient
        stream = tcpClient.GetStream()
    End Sub

    Public Sub Run()
        Try
            Do
                Dim type As Byte
                Dim message As Byte() = ReadMessage(type)
                If message Is Nothing Then Exit Do
                Select Case type
                    Case PreLogin : Send(PreLoginAnswer())
                    Case Login7 : Send(LoginAnswer(message))
                    Case SqlBatch : Send(Execute(Encoding.Unicode.GetString(message, HeadersLength(message), message.Length - HeadersLength(message)), Nothing, False))
                    Case Rpc : Send(ExecuteRpc(message))
                    ' The attention is answered at once and cancels nothing, since the request
                    ' before it has already run to its end; SQL Server stops a batch that is still
                    ' running.
                    Case Attention : Send(Done(&HFD, DoneAttention, 0, 0))
                    ' Other request types, such as the transaction manager requests SqlClient
                    ' sends for BeginTransaction, get an error, whereas SQL Server carries them
                    ' out.
                    Case Else : Send(ErrorAnswer("TDS message type " & type & " is not supported", False))
                End Select
            Loop
        Catch ex As IOException
        Finally
            If database IsNot Nothing Then database.Dispose()
            client.Close()
        End Try
    End Sub

    ' ---- packets ----

    Private Function ReadFully(ByVal count As Integer) As Byte()
        Dim buffer(count - 1) As Byte
        Dim done As Integer = 0
        While done < count
            Dim n As Integer = stream.Read(buffer, done, count - done)
            If n = 0 Then Return Nothing
            done += n
        End While
        Return buffer
    End Function

    ''' <summary>Reads packets up to the one marked end of message; Nothing when the client has gone.</summary>
    Private Function ReadMessage(ByRef type As Byte) As Byte()
        Dim message As New MemoryStream
        Do
            Dim header As Byte() = ReadFully(8)
            If header Is Nothing Then Return Nothing
            type = header(0)
            Dim length As Integer = header(2) * 256 + header(3)
            Dim body As Byte() = ReadFully(length - 8)
            If body Is Nothing Then Return Nothing
            message.Write(body, 0, body.Length)
            If (header(1) And 1) = 1 Then Return message.ToArray()
        Loop
    End Function

    Private Sub Send(ByVal answer As Byte())
        Dim offset As Integer = 0
        Dim packet As Byte = 1
        Do
            Dim size As Integer = Math.Min(packetSize - 8, answer.Length - offset)
            Dim last As Boolean = offset + size = answer.Length
            Dim header As Byte() = {4, CByte(If(last, 1, 0)), CByte((size + 8) >> 8), CByte((size + 8) And &HFF), 0, 0, packet, 0}
            stream.Write(header, 0, 8)
            stream.Write(answer, offset, size)
            offset += size
            packet = CByte((packet + 1) And &HFF)
            If last Then Exit Do
        Loop
    End Sub

    ' ---- pre-login and login ----

    Private Function PreLoginAnswer() As Byte()
        ' VERSION, ENCRYPTION (not supported, so nothing is encrypted), INSTOPT, THREADID, MARS.
        Dim options As Byte()() = {New Byte() {16, 0, 0, 0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim answer As New MemoryStream
        Dim offset As Integer = options.Length * 5 + 1
        For i As Integer = 0 To options.Length - 1
            answer.Write({CByte(i), CByte(offset >> 8), CByte(offset And &HFF), 0, CByte(options(i).Length)}, 0, 5)
            offset += options(i).Length
        Next
        answer.WriteByte(&HFF)
        For Each data As Byte() In options
            answer.Write(data, 0, data.Length)
        Next
        Return answer.ToArray()
    End Function

    Private Function LoginAnswer(ByVal login As Byte()) As Byte()
        Dim requestedSize As Integer = BitConverter.ToInt32(login, 8)
        ' Only the requested packet size and the database name are read from the login, so any
        ' user name and password are accepted, and a missing database is created rather than
        ' refused as SQL Server would.
        Dim name As String = Encoding.Unicode.GetString(login, BitConverter.ToUInt16(login, 68), BitConverter.ToUInt16(login, 70) * 2)
        Try
            database = OpenDatabase(name)
        Catch ex As Exception
            Return ErrorAnswer(ex.Message, False)
        End Try
        Dim answer As New MemoryStream
        Dim w As New BinaryWriter(answer)
        Dim ack As New MemoryStream
        Dim a As New BinaryWriter(ack)
        a.Write(CByte(1))
        a.Write(New Byte() {&H74, 0, 0, 4})
        WriteBVarChar(a, "SQL Server stand-in")
        a.Write(New Byte() {16, 0, 0, 0})
        w.Write(CByte(&HAD))
        w.Write(CUShort(ack.Length))
        w.Write(ack.ToArray())
        WriteEnvChange(w, 1, name, "master")
        Dim collationChange As Byte() = {7, 5, Collation(0), Collation(1), Collation(2), Collation(3), Collation(4), 0}
        w.Write(CByte(&HE3))
        w.Write(CUShort(collationChange.Length))
        w.Write(collationChange)
        If requestedSize >= 512 Then
            WriteEnvChange(w, 4, CStr(requestedSize), CStr(packetSize))
        End If
        w.Write(Done(&HFD, 0, 0, 0))
        Dim result As Byte() = answer.ToArray()
        If requestedSize >= 512 Then packetSize = requestedSize
        Return result
    End Function

    Private Shared Sub WriteEnvChange(ByVal w As BinaryWriter, ByVal type As Byte, ByVal newValue As String, ByVal oldValue As String)
        Dim body As New MemoryStream
        Dim b As New BinaryWriter(body)
        b.Write(type)
        WriteBVarChar(b, newValue)
        WriteBVarChar(b, oldValue)
        w.Write(CByte(&HE3))
        w.Write(CUShort(body.Length))
        w.Write(body.ToArray())
    End Sub

    Private Shared Sub WriteBVarChar(ByVal w As BinaryWriter, ByVal text As String)
        w.Write(CByte(text.Length))
        w.Write(Encoding.Unicode.GetBytes(text))
    End Sub

    ' ---- requests ----

    Private Shared Function HeadersLength(ByVal message As Byte()) As Integer
        Return BitConverter.ToInt32(message, 0)
    End Function

    ''' <summary>An RPC call of sp_executesql: its statement, then its named parameters.</summary>
    Private Function ExecuteRpc(ByVal message As Byte()) As Byte()
        Dim r As New BinaryReader(New MemoryStream(message))
        r.ReadBytes(HeadersLength(message))
        Dim nameLength As UShort = r.ReadUInt16()
        Dim procedure As String = If(nameLength = &HFFFF, CStr(r.ReadUInt16()), Encoding.Unicode.GetString(r.ReadBytes(nameLength * 2)))
        If procedure <> "10" AndAlso Not procedure.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            Return ErrorAnswer("Only sp_executesql is supported, not " & procedure, True)
        End If
        r.ReadUInt16()
        Dim statement As String = Nothing
        Dim parameters As New List(Of NpgsqlParameter)
        Dim position As Integer = 0
        While r.BaseStream.Position < r.BaseStream.Length
            Dim name As String = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
            ' The status byte is skipped, so OUTPUT parameters never get a value back, unlike SQL
            ' Server, which returns them after the call.
            r.ReadByte()
            Dim value As Object = ReadValue(r)
            ' The second argument, sp_executesql's parameter definitions, is dropped, so declared
            ' parameter types have no effect here.
            If position = 0 Then
                statement = CStr(value)
            ElseIf position > 1 Then
                ' Bound as text of no declared type: PostgreSQL converts it from the context it is
                ' used in, as SQL Server converts a parameter implicitly.
                parameters.Add(New NpgsqlParameter(name.TrimStart("@"c), NpgsqlDbType.Unknown) With {.Value = If(value, DBNull.Value)})
            End If
            position += 1
        End While
        Return Execute(statement, parameters, True)
    End Function

    ''' <summary>Reads one RPC parameter's type and value; the value comes back as text (or Nothing for NULL).</summary>
    Private Shared Function ReadValue(ByVal r As BinaryReader) As String
        Dim type As Byte = r.ReadByte()
        Select Case type
            Case &H30, &H32, &H34, &H38, &H3A, &H3B, &H3D, &H3E, &H7F
                Dim size As Integer = If(type = &H30 OrElse type = &H32, 1, If(type = &H34, 2, If(type = &H38 OrElse type = &H3A OrElse type = &H3B, 4, 8)))
                Return FixedValue(type, r.ReadBytes(size), 0)
            Case &H26, &H68, &H6D, &H6F, &H24
                r.ReadByte()
                Dim size As Integer = r.ReadByte()
                Return If(size = 0, Nothing, FixedValue(type, r.ReadBytes(size), 0))
            Case &H6A, &H6C
                r.ReadByte() : r.ReadByte()
                Dim scale As Integer = r.ReadByte()
                Dim size As Integer = r.ReadByte()
                Return If(size = 0, Nothing, FixedValue(type, r.ReadBytes(size), scale))
            Case &H28
                Dim size As Integer = r.ReadByte()
                Return If(size = 0, Nothing, FixedValue(type, r.ReadBytes(size), 0))
            Case &H29, &H2A, &H2B
                Dim scale As Integer = r.ReadByte()
                Dim size As Integer = r.ReadByte()
                Return If(size = 0, Nothing, FixedValue(type, r.ReadBytes(size), scale))
            Case &HE7, &HEF, &HA7, &HAF
                Dim maxLength As UShort = r.ReadUInt16()
                r.ReadBytes(5)
                Dim bytes As Byte() = If(maxLength = &HFFFF, ReadPlp(r), ReadUShortLength(r))
                If bytes Is Nothing Then Return Nothing
                Return If(type = &HE7 OrElse type = &HEF, Encoding.Unicode.GetString(bytes), Encoding.Latin1.GetString(bytes))
            Case &H63, &H23
                r.ReadInt32()
                r.ReadBytes(5)
                Dim size As Integer = r.ReadInt32()
                If size = -1 Then Return Nothing
                Dim bytes As Byte() = r.ReadBytes(size)
                Return If(type = &H63, Encoding.Unicode.GetString(bytes), Encoding.Latin1.GetString(bytes))
        End Select
        Throw New NotSupportedException("parameter type 0x" & type.ToString("X2") & " is not supported")
    End Function

    Private Shared Function ReadUShortLength(ByVal r As BinaryReader) As Byte()
        Dim size As UShort = r.ReadUInt16()
        Return If(size = &HFFFF, Nothing, r.ReadBytes(size))
    End Function

    Private Shared Function ReadPlp(ByVal r As BinaryReader) As Byte()
        If r.ReadUInt64() = &HFFFFFFFFFFFFFFFFUL Then Return Nothing
        Dim data As New MemoryStream
        Do
            Dim chunk As Integer = r.ReadInt32()
            If chunk = 0 Then Return data.ToArray()
            data.Write(r.ReadBytes(chunk), 0, chunk)
        Loop
    End Function

    Private Shared Function FixedValue(ByVal type As Byte, ByVal data As Byte(), ByVal scale As Integer) As String
        Dim inv As CultureInfo = CultureInfo.InvariantCulture
        Select Case type
            Case &H30 : Return data(0).ToString(inv)
            Case &H32 : Return If(data(0) = 0, "0", "1")
            Case &H68 : Return If(data(0) = 0, "0", "1")
            Case &H34 : Return BitConverter.ToInt16(data, 0).ToString(inv)
            Case &H38 : Return BitConverter.ToInt32(data, 0).ToString(inv)
            Case &H7F : Return BitConverter.ToInt64(data, 0).ToString(inv)
            Case &H26
                Select Case data.Length
                    Case 1 : Return data(0).ToString(inv)
                    Case 2 : Return BitConverter.ToInt16(data, 0).ToString(inv)
                    Case 4 : Return BitConverter.ToInt32(data, 0).ToString(inv)
                    Case Else : Return BitConverter.ToInt64(data, 0).ToString(inv)
                End Select
            Case &H3B : Return BitConverter.ToSingle(data, 0).ToString("R", inv)
            Case &H3E : Return BitConverter.ToDouble(data, 0).ToString("R", inv)
            Case &H6D : Return If(data.Length = 4, BitConverter.ToSingle(data, 0).ToString("R", inv), BitConverter.ToDouble(data, 0).ToString("R", inv))
            Case &H3A, &H3D, &H6F
                Dim moment As Date
                If data.Length = 4 Then
                    moment = BaseDate.AddDays(BitConverter.ToUInt16(data, 0)).AddMinutes(BitConverter.ToUInt16(data, 2))
                Else
                    moment = BaseDate.AddDays(BitConverter.ToInt32(data, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(data, 4) * 10 / 3.0))
                End If
                Return moment.ToString("yyyy-MM-dd HH:mm:ss.fff", inv)
            Case &H6A, &H6C
                Dim magnitude As New BigInteger(data.Skip(1).Concat(New Byte() {0}).ToArray())
                Dim digits As String = magnitude.ToString(inv).PadLeft(scale + 1, "0"c)
                If scale > 0 Then digits = digits.Insert(digits.Length - scale, ".")
                Return If(data(0) = 0, "-", "") & digits
            Case &H24 : Return New Guid(data).ToString()
            Case &H28, &H29, &H2A, &H2B
                Return TemporalValue(type, data, scale)
        End Select
        Throw New NotSupportedException("parameter type 0x" & type.ToString("X2") & " is not supported")
    End Function

    Private Shared Function TemporalValue(ByVal type As Byte, ByVal data As Byte(), ByVal scale As Integer) As String
        Dim timeLength As Integer = If(type = &H28, 0, If(scale <= 2, 3, If(scale <= 4, 4, 5)))
        Dim ticks As Long = 0
        For i As Integer = timeLength - 1 To 0 Step -1
            ticks = ticks * 256 + data(i)
        Next
        Dim time As TimeSpan = TimeSpan.FromTicks(ticks * CLng(Math.Pow(10, 7 - scale)))
        If type = &H29 Then Return time.ToString("c", CultureInfo.InvariantCulture)
        Dim days As Integer = data(timeLength) + data(timeLength + 1) * 256 + data(timeLength + 2) * 65536
        Dim moment As Date = New Date(1, 1, 1).AddDays(days).Add(time)
        Dim text As String = moment.ToString("yyyy-MM-dd HH:mm:ss.fffffff", CultureInfo.InvariantCulture)
        If type = &H2B Then
            Dim offset As Integer = BitConverter.ToInt16(data, timeLength + 3)
            text = moment.AddMinutes(offset).ToString("yyyy-MM-dd HH:mm:ss.fffffff", CultureInfo.InvariantCulture) & If(offset < 0, "-", "+") & TimeSpan.FromMinutes(Math.Abs(offset)).ToString("hh\:mm")
        End If
        Return text
    End Function

    ' ---- execution and results ----

    ''' <summary>
    ''' Runs the statement in the backing database and answers with its result sets and row counts,
    ''' or with an ERROR token carrying the backing database's message.
    ''' </summary>
    Private Function Execute(ByVal sql As String, ByVal parameters As List(Of NpgsqlParameter), ByVal inProcedure As Boolean) As Byte()
        Dim answer As New MemoryStream
        Dim w As New BinaryWriter(answer)
        Dim doneToken As Byte = If(inProcedure, CByte(&HFF), CByte(&HFD))
        Try
            Using command As New NpgsqlCommand(Rewrite(sql), database)
                If parameters IsNot Nothing Then command.Parameters.AddRange(parameters.ToArray())
                Using reader As NpgsqlDataReader = command.ExecuteReader()
                    Dim resultSets As Integer = 0
                    Do
                        If reader.FieldCount > 0 Then
                            resultSets += 1
                            Dim rows As Long = WriteResultSet(w, reader)
                            w.Write(Done(doneToken, DoneMore Or DoneCount, &HC1, rows))
                        End If
                    Loop While reader.NextResult()
                    ' With no result set, one DONE carries the rows affected by all statements of
                    ' the batch together, while SQL Server sends one per statement; when any
                    ' result set exists, the counts of other statements are not sent.
                    If resultSets = 0 Then w.Write(Done(doneToken, DoneCount, 0, Math.Max(reader.RecordsAffected, 0)))
                End Using
            End Using
        Catch ex As PostgresException
            Return ErrorAnswer(ex.MessageText, inProcedure)
        Catch ex As NpgsqlException
            Return ErrorAnswer(ex.Message, inProcedure)
        End Try
        If inProcedure Then
            w.Write(CByte(&H79))
            w.Write(0)
            w.Write(Done(&HFE, 0, 0, 0))
        Else
            w.Write(Done(&HFD, 0, 0, 0))
        End If
        Return answer.ToArray()
    End Function

    Private Enum Kind
        Int4
        Int8
        Bit
        Float
        Numeric
        DateTime
        Text
    End Enum

    Private Shared Function KindOf(ByVal type As Type) As Kind
        ' Short columns go out as 4-byte integers and Single as 8-byte floats, so a client reads
        ' Int32 and Double where SQL Server's smallint and real give Int16 and Single; any type
        ' not listed, such as Guid, goes as nvarchar text.
        If type Is GetType(Short) OrElse type Is GetType(Integer) Then Return Kind.Int4
        If type Is GetType(Long) Then Return Kind.Int8
        If type Is GetType(Boolean) Then Return Kind.Bit
        If type Is GetType(Single) OrElse type Is GetType(Double) Then Return Kind.Float
        If type Is GetType(Decimal) Then Return Kind.Numeric
        If type Is GetType(Date) Then Return Kind.DateTime
        Return Kind.Text
    End Function

    Private Shared Function WriteResultSet(ByVal w As BinaryWriter, ByVal reader As NpgsqlDataReader) As Long
        Dim kinds(reader.FieldCount - 1) As Kind
        Dim scales(reader.FieldCount - 1) As Integer
        Dim schema = reader.GetColumnSchema()
        w.Write(CByte(&H81))
        w.Write(CUShort(reader.FieldCount))
        For i As Integer = 0 To reader.FieldCount - 1
            kinds(i) = KindOf(reader.GetFieldType(i))
            w.Write(0)
            w.Write(CUShort(1))
            Select Case kinds(i)
                Case Kind.Int4 : w.Write(New Byte() {&H26, 4})
                Case Kind.Int8 : w.Write(New Byte() {&H26, 8})
                Case Kind.Bit : w.Write(New Byte() {&H68, 1})
                Case Kind.Float : w.Write(New Byte() {&H6D, 8})
                Case Kind.DateTime : w.Write(New Byte() {&H6F, 8})
                Case Kind.Numeric
                    scales(i) = If(schema(i).NumericScale, 10)
                    ' Precision is always 38 whatever the column declares, and a scale that
                    ' PostgreSQL does not report becomes 10.
                    w.Write(New Byte() {&H6C, 17, 38, CByte(scales(i))})
                Case Else
                    w.Write(CByte(&HE7))
                    ' Every text column is declared nvarchar(max), whatever its length.
                    w.Write(CUShort(&HFFFF))
                    w.Write(Collation)
            End Select
            WriteBVarChar(w, reader.GetName(i))
        Next
        Dim rows As Long = 0
        While reader.Read()
            rows += 1
            w.Write(CByte(&HD1))
            For i As Integer = 0 To reader.FieldCount - 1
                Dim value As Object = reader.GetValue(i)
                If value Is DBNull.Value Then
                    If kinds(i) = Kind.Text Then w.Write(&HFFFFFFFFFFFFFFFFUL) Else w.Write(CByte(0))
                    Continue For
                End If
                Select Case kinds(i)
                    Case Kind.Int4 : w.Write(CByte(4)) : w.Write(Convert.ToInt32(value))
                    Case Kind.Int8 : w.Write(CByte(8)) : w.Write(CLng(value))
                    Case Kind.Bit : w.Write(CByte(1)) : w.Write(CByte(If(CBool(value), 1, 0)))
                    Case Kind.Float : w.Write(CByte(8)) : w.Write(Convert.ToDouble(value))
                    Case Kind.DateTime
                        Dim moment As Date = CDate(value)
                        Dim days As Integer = (moment.Date - BaseDate).Days
                        Dim ticks As Long = CLng(Math.Round(moment.TimeOfDay.Ticks / (TimeSpan.TicksPerSecond / 300.0)))
                        If ticks >= 25920000 Then days += 1 : ticks = 0
                        w.Write(CByte(8)) : w.Write(days) : w.Write(CUInt(ticks))
                    Case Kind.Numeric
                        Dim number As Decimal = CDec(value)
                        Dim magnitude As BigInteger = BigInteger.Parse(Math.Abs(number).ToString("F" & scales(i), CultureInfo.InvariantCulture).Replace(".", ""))
                        Dim bytes(15) As Byte
                        magnitude.ToByteArray().Take(16).ToArray().CopyTo(bytes, 0)
                        w.Write(CByte(17)) : w.Write(CByte(If(number < 0, 0, 1))) : w.Write(bytes)
                    Case Else
                        Dim bytes As Byte() = Encoding.Unicode.GetBytes(Convert.ToString(value, CultureInfo.InvariantCulture))
                        w.Write(CULng(bytes.Length))
                        If bytes.Length > 0 Then w.Write(bytes.Length) : w.Write(bytes)
                        w.Write(0)
                End Select
            Next
        End While
        Return rows
    End Function

    Private Shared Function Done(ByVal token As Byte, ByVal status As Short, ByVal command As Short, ByVal rows As Long) As Byte()
        Dim data As New MemoryStream
        Dim w As New BinaryWriter(data)
        w.Write(token)
        w.Write(status)
        w.Write(command)
        w.Write(rows)
        Return data.ToArray()
    End Function

    Private Shared Function ErrorAnswer(ByVal message As String, ByVal inProcedure As Boolean) As Byte()
        Dim body As New MemoryStream
        Dim b As New BinaryWriter(body)
        b.Write(50000)
        b.Write(CByte(1))
        b.Write(CByte(16))
        b.Write(CUShort(message.Length))
        b.Write(Encoding.Unicode.GetBytes(message))
        WriteBVarChar(b, "SQL Server stand-in")
        WriteBVarChar(b, "")
        b.Write(1)
        Dim answer As New MemoryStream
        Dim w As New BinaryWriter(answer)
        w.Write(CByte(&HAA))
        w.Write(CUShort(body.Length))
        w.Write(body.ToArray())
        w.Write(Done(If(inProcedure, CByte(&HFE), CByte(&HFD)), DoneError, 0, 0))
        Return answer.ToArray()
    End Function

End Class
