' Part of the SQL Server stand-in: one client connection speaking TDS 7.4 (PRELOGIN without encryption,
' LOGIN7, SQL batches, RPC for sp_executesql and for stored procedures, attention), answering with
' COLMETADATA/ROW/DONE tokens, and with ERROR tokens that reach the client as SqlException.
Imports System.IO
Imports System.Net.Sockets
Imports Npgsql

Public Class TdsError
    Inherits Exception
    Public ReadOnly Number As Integer

    Public Sub New(ByVal number As Integer, ByVal message As String)
        MyBase.New(message)
        Me.Number = number
    End Sub
End Class

Public Class Session
    Private Const PacketSize As Integer = 4096
    Private ReadOnly client As TcpClient
    Private ReadOnly stream As NetworkStream
    Private con As NpgsqlConnection
    Private catalog As String = "master"

    ' Collation sent to the client: Latin1_General, case-insensitive (LCID 0x0409, SQL sort 52).
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Public Sub New(ByVal client As TcpClient)
        Me.client = client
        stream = client.GetStream()
    End Sub

    Public Sub Run()
        Try
            Do
                Dim type As Byte
                Dim message = ReadMessage(type)
                If message Is Nothing Then Exit Do
                Select Case type
                    Case &H12 : SendPreLogin()
                    Case &H10 : Login(message)
                    Case &H1 : Respond(Function() SqlServer.Database.Execute(con, Encoding.Unicode.GetString(message, SkipHeaders(message), message.Length - SkipHeaders(message)), New List(Of Parameter)))
                    Case &H3 : Rpc(message)
                    ' Attention is only answered with a DONE carrying the attention flag. Each
                    ' request has already run to its end before the next message is read, so
                    ' nothing is stopped, unlike SQL Server, which cancels the running request.
                    Case &H6 : Send(Done(&H20, 0, 0))
                End Select
            Loop
        Catch ex As IOException
        Catch ex As SocketException
        Finally
            con?.Dispose()
            client.Close()
        End Try
    End Sub

    ' Reads the packets of one message; Nothing when the client has gone.
    Private Function ReadMessage(ByRef type As Byte) As Byte()
        Dim body As New MemoryStream
        Dim header(7) As Byte
        Do
            If Not ReadExactly(header, 8) Then Return Nothing
            type = header(0)
            Dim length = (CInt(header(2)) << 8) Or header(3)
            Dim data(length - 9) As Byte
            If Not ReadExactly(data, length - 8) Then Return Nothing
            body.Write(data, 0, data.Length)
        Loop Until (header(1) And 1) = 1
        Return body.ToArray()
    End Function

    Private Function ReadExactly(ByVal buffer As Byte(), ByVal count As Integer) As Boolean
        Dim done = 0
        While done < count
            Dim n = stream.Read(buffer, done, count - done)
            If n = 0 Then Return False
            done += n
        End While
        Return True
    End Function

    Private Sub Send(ByVal message As Byte())
        Dim offset = 0
        Dim packetId As Byte = 1
        Do
            Dim size = Math.Min(PacketSize - 8, message.Length - offset)
            Dim last = offset + size >= message.Length
            Dim packet(size + 7) As Byte
            packet(0) = &H4
            packet(1) = If(last, CByte(1), CByte(0))
            packet(2) = CByte((size + 8) >> 8)
            packet(3) = CByte((size + 8) And &HFF)
            packet(6) = packetId
            Buffer.BlockCopy(message, offset, packet, 8, size)
            stream.Write(packet, 0, packet.Length)
            offset += size
            packetId = CByte((packetId + 1) And &HFF)
            If last Then Exit Do
        Loop
    End Sub

    Private Sub SendPreLogin()
        ' Options: VERSION, ENCRYPTION (not supported), INSTOPT (instance accepted), THREADID, MARS (off).
        Dim data As Byte()() = {New Byte() {15, 0, 0, 0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim w As New TdsWriter
        Dim offset = data.Length * 5 + 1
        For i = 0 To data.Length - 1
            w.Byte(CByte(i))
            w.UShortBE(offset)
            w.UShortBE(data(i).Length)
            offset += data(i).Length
        Next
        w.Byte(&HFF)
        For Each d In data
            w.Bytes(d)
        Next
        Send(w.ToArray())
    End Sub

    ''' <summary>
    ''' Only the database name is taken from LOGIN7. The user name and password are never read and
    ''' any login is accepted, unlike SQL Server, which rejects bad credentials.
    ''' </summary>
    Private Sub Login(ByVal message As Byte())
        Dim offset = BitConverter.ToUInt16(message, 68)
        Dim length = BitConverter.ToUInt16(message, 70)
        If length > 0 Then catalog = Encoding.Unicode.GetString(message, offset, length * 2)
        Dim w As New TdsWriter
        Try
            con = SqlServer.Database.Connect(catalog)
        Catch ex As Exception
            WriteError(w, 4060, "Cannot open database """ & catalog & """ requested by the login. " & ex.Message, 11)
            w.Bytes(Done(&H2, 0, 0))
            Send(w.ToArray())
            Return
        End Try
        EnvChange(w, 1, catalog, "master")
        Dim collationChange As New TdsWriter
        collationChange.Byte(7)
        collationChange.Byte(CByte(Collation.Length))
        collationChange.Bytes(Collation)
        collationChange.Byte(0)
        w.Byte(&HE3)
        w.UShort(collationChange.Length)
        w.Bytes(collationChange.ToArray())
        ' The packet size is fixed at 4096 whatever the client asked for, whereas SQL Server
        ' adopts the size the client requests in LOGIN7.
        EnvChange(w, 4, CStr(PacketSize), CStr(PacketSize))
        Dim ack As New TdsWriter
        ack.Byte(1)
        ack.Bytes({&H74, 0, 0, 4})
        ack.BVarChar("Microsoft SQL Server")
        ack.Bytes({15, 0, 0, 0})
        w.Byte(&HAD)
        w.UShort(ack.Length)
        w.Bytes(ack.ToArray())
        w.Bytes(Done(0, 0, 0))
        Send(w.ToArray())
    End Sub

    Private Shared Sub EnvChange(ByVal w As TdsWriter, ByVal type As Byte, ByVal newValue As String, ByVal oldValue As String)
        Dim change As New TdsWriter
        change.Byte(type)
        change.BVarChar(newValue)
        change.BVarChar(oldValue)
        w.Byte(&HE3)
        w.UShort(change.Length)
        w.Bytes(change.ToArray())
    End Sub

    ' SQL batches and RPC requests begin with ALL_HEADERS, whose first four bytes give its length.
    Private Shared Function SkipHeaders(ByVal message As Byte()) As Integer
        Return BitConverter.ToInt32(message, 0)
    End Function

    Private Sub Rpc(ByVal message As Byte())
        Dim r As New TdsReader(message, SkipHeaders(message))
        Dim nameLength = r.UShort()
        Dim name As String
        If nameLength = &HFFFF Then
            Dim procId = r.UShort()
            name = If(procId = 10, "sp_executesql", "proc#" & procId)
        Else
            name = r.Unicode(nameLength)
        End If
        r.UShort() ' option flags
        Dim parameters As New List(Of Parameter)
        While Not r.AtEnd
            Dim paramName = r.Unicode(r.Byte())
            r.Byte() ' status flags
            parameters.Add(New Parameter With {.Name = paramName, .Value = r.TypedValue()})
        End While
        If name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            Dim sql = CStr(parameters(0).Value)
            ' The second sp_executesql argument, the parameter declaration list, is skipped.
            ' Parameter types therefore come only from the TYPE_INFO the client sent, while SQL
            ' Server types them by that declaration.
            Respond(Function() SqlServer.Database.Execute(con, sql, parameters.Skip(2).ToList()))
        Else
            Respond(Function() SqlServer.Database.CallProcedure(con, name, parameters))
        End If
    End Sub

    Private Sub Respond(ByVal work As Func(Of List(Of Result)))
        Dim w As New TdsWriter
        Try
            ' When a statement fails, the client gets only the error and not the result sets of
            ' statements that ran before it in the same batch, which SQL Server would already have
            ' sent.
            Dim results = work()
            For i = 0 To results.Count - 1
                Dim more As Integer = If(i < results.Count - 1, 1, 0)
                If results(i).Columns Is Nothing Then
                    w.Bytes(Done(&H10 Or more, &HC3, results(i).RowsAffected))
                Else
                    WriteResult(w, results(i))
                    w.Bytes(Done(&H10 Or more, &HC1, results(i).Rows.Count))
                End If
            Next
            If results.Count = 0 Then w.Bytes(Done(0, 0, 0))
        Catch ex As TdsError
            WriteError(w, ex.Number, ex.Message, 16)
            w.Bytes(Done(&H2, 0, 0))
        Catch ex As PostgresException
            ' Only unique violations (SQLSTATE 23505) get a SQL Server number, 2627. Every other
            ' PostgreSQL error reaches the client as 50000 with PostgreSQL's message text.
            WriteError(w, If(ex.SqlState = "23505", 2627, 50000), ex.MessageText, 16)
            w.Bytes(Done(&H2, 0, 0))
        Catch ex As Exception When TypeOf ex Is NpgsqlException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidOperationException
            WriteError(w, 50000, ex.Message, 16)
            w.Bytes(Done(&H2, 0, 0))
        End Try
        Send(w.ToArray())
    End Sub

    Private Shared Function Done(ByVal status As Integer, ByVal command As Integer, ByVal count As Long) As Byte()
        Dim w As New TdsWriter
        w.Byte(&HFD)
        w.UShort(status)
        w.UShort(command)
        w.Bytes(BitConverter.GetBytes(Math.Max(count, 0L)))
        Return w.ToArray()
    End Function

    Private Sub WriteError(ByVal w As TdsWriter, ByVal number As Integer, ByVal text As String, ByVal severity As Byte)
        Dim e As New TdsWriter
        e.Int(number)
        e.Byte(1)
        e.Byte(severity)
        e.UShort(text.Length)
        e.Bytes(Encoding.Unicode.GetBytes(text))
        ' The server name, procedure name and line number are fixed values here, where SQL Server
        ' reports its own instance name, the procedure and the failing line.
        e.BVarChar("sqlserver")
        e.BVarChar("")
        e.Int(1)
        w.Byte(&HAA)
        w.UShort(e.Length)
        w.Bytes(e.ToArray())
    End Sub

    ' Whole numbers go as INTN(4), as SQL Server gives SUM and COUNT of int; text as NVARCHAR(4000).
    Private Sub WriteResult(ByVal w As TdsWriter, ByVal result As Result)
        w.Byte(&H81)
        w.UShort(result.Columns.Count)
        For Each c In result.Columns
            w.Int(0)
            w.UShort(&H9) ' nullable, updatable unknown
            Select Case c.Type
                Case GetType(Short), GetType(Integer), GetType(Long)
                    ' Long values are also sent in four bytes, where SQL Server declares a bigint
                    ' column as INTN(8).
                    w.Byte(&H26) : w.Byte(4)
                Case GetType(DateTime)
                    w.Byte(&H6F) : w.Byte(8)
                Case GetType(Decimal)
                    ' Every decimal column is declared with precision 38, where SQL Server sends
                    ' the column's own precision.
                    w.Byte(&H6A) : w.Byte(17) : w.Byte(38) : w.Byte(CByte(c.Scale))
                Case GetType(Double), GetType(Single)
                    w.Byte(&H6D) : w.Byte(8)
                Case GetType(Boolean)
                    w.Byte(&H68) : w.Byte(1)
                Case Else
                    w.Byte(&HE7) : w.UShort(8000) : w.Bytes(Collation)
            End Select
            w.BVarChar(c.Name)
        Next
        For Each row In result.Rows
            w.Byte(&HD1)
            For i = 0 To row.Length - 1
                WriteValue(w, result.Columns(i), row(i))
            Next
        Next
    End Sub

    Private Shared Sub WriteValue(ByVal w As TdsWriter, ByVal c As Column, ByVal value As Object)
        Dim isNull = value Is Nothing OrElse TypeOf value Is DBNull
        Select Case c.Type
            Case GetType(Short), GetType(Integer), GetType(Long)
                If isNull Then w.Byte(0) Else w.Byte(4) : w.Int(CInt(value))
            Case GetType(DateTime)
                If isNull Then
                    w.Byte(0)
                Else
                    Dim d = CDate(value)
                    Dim days = (d.Date - New DateTime(1900, 1, 1)).Days
                    Dim ticks = CInt(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3))
                    w.Byte(8) : w.Int(days) : w.Int(ticks)
                End If
            Case GetType(Decimal)
                If isNull Then
                    w.Byte(0)
                Else
                    Dim scaled = Math.Round(Math.Abs(CDec(value)) * CDec(Math.Pow(10, c.Scale)))
                    Dim bits = Decimal.GetBits(scaled)
                    w.Byte(17) : w.Byte(If(CDec(value) < 0, CByte(0), CByte(1)))
                    w.Int(bits(0)) : w.Int(bits(1)) : w.Int(bits(2)) : w.Int(0)
                End If
            Case GetType(Double), GetType(Single)
                If isNull Then w.Byte(0) Else w.Byte(8) : w.Bytes(BitConverter.GetBytes(CDbl(value)))
            Case GetType(Boolean)
                If isNull Then w.Byte(0) Else w.Byte(1) : w.Byte(If(CBool(value), CByte(1), CByte(0)))
            Case Else
                If isNull Then
                    w.UShort(&HFFFF)
                Else
                    Dim bytes = Encoding.Unicode.GetBytes(value.ToString())
                    w.UShort(bytes.Length) : w.Bytes(bytes)
                End If
        End Select
    End Sub

End Class

Public Class TdsWriter
    Private ReadOnly buffer As New MemoryStream

    Public ReadOnly Property Length As Integer
        Get
            Return CInt(buffer.Length)
        End Get
    End Property

    Public Sub [Byte](ByVal value As Integer)
        buffer.WriteByte(CByte(value And &HFF))
    End Sub

    Public Sub Bytes(ByVal value As Byte())
        buffer.Write(value, 0, value.Length)
    End Sub

    Public Sub [UShort](ByVal value As Integer)
        [Byte](value) : [Byte](value >> 8)
    End Sub

    Public Sub UShortBE(ByVal value As Integer)
        [Byte](value >> 8) : [Byte](value)
    End Sub

    Public Sub Int(ByVal value As Integer)
        Bytes(BitConverter.GetBytes(value))
    End Sub

    Public Sub BVarChar(ByVal value As String)
        [Byte](value.Length)
        Bytes(Encoding.Unicode.GetBytes(value))
    End Sub

    Public Function ToArray() As Byte()
        Return buffer.ToArray()
    End Function
End Class

' Reads the parameters of an RPC request: TYPE_INFO followed by the value, for the types SqlClient sends.
Public Class TdsReader
    Private ReadOnly data As Byte()
    Private pos As Integer

    Public Sub New(ByVal data As Byte(), ByVal start As Integer)
        Me.data = data
        pos = start
    End Sub

    Public ReadOnly Property AtEnd As Boolean
        Get
            Return pos >= data.Length OrElse data(pos) = &HFF OrElse data(pos) = &H80
        End Get
    End Property

    Public Function [Byte]() As Integer
        pos += 1
        Return data(pos - 1)
    End Function

    Public Function [UShort]() As Integer
        pos += 2
        Return BitConverter.ToUInt16(data, pos - 2)
    End Function

    Private Function Take(ByVal count As Integer) As Byte()
        Dim result(count - 1) As Byte
        Buffer.BlockCopy(data, pos, result, 0, count)
        pos += count
        Return result
    End Function

    Public Function Unicode(ByVal chars As Integer) As String
        Return Encoding.Unicode.GetString(Take(chars * 2))
    End Function

    Public Function TypedValue() As Object
        Dim type = [Byte]()
        Select Case type
            Case &HE7, &HEF, &HA7, &HAF ' NVARCHAR, NCHAR, VARCHAR, CHAR
                Dim maxLength = [UShort]()
                Take(5) ' collation
                Dim unicodeText = type = &HE7 OrElse type = &HEF
                Dim bytes As Byte()
                If maxLength = &HFFFF Then
                    bytes = PartiallyLengthPrefixed()
                    If bytes Is Nothing Then Return DBNull.Value
                Else
                    Dim length = [UShort]()
                    If length = &HFFFF Then Return DBNull.Value
                    bytes = Take(length)
                End If
                Return If(unicodeText, Encoding.Unicode.GetString(bytes), Encoding.Latin1.GetString(bytes))
            Case &H26, &H68, &H6D, &H6F ' INTN, BITN, FLTN, DATETIMN
                [Byte]()
                Dim length = [Byte]()
                If length = 0 Then Return DBNull.Value
                Dim bytes = Take(length)
                Select Case type
                    Case &H26
                        Select Case length
                            Case 1 : Return CInt(bytes(0))
                            Case 2 : Return CInt(BitConverter.ToInt16(bytes, 0))
                            Case 4 : Return BitConverter.ToInt32(bytes, 0)
                            Case Else : Return BitConverter.ToInt64(bytes, 0)
                        End Select
                    Case &H68 : Return bytes(0) <> 0
                    Case &H6D : Return If(length = 4, CDbl(BitConverter.ToSingle(bytes, 0)), BitConverter.ToDouble(bytes, 0))
                    Case Else
                        If length = 4 Then Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(bytes, 0)).AddMinutes(BitConverter.ToUInt16(bytes, 2))
                        Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(bytes, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(bytes, 4) / 0.3))
                End Select
            Case &H6A, &H6C ' DECIMALN, NUMERICN
                [Byte]() : [Byte]()
                Dim scale = [Byte]()
                Dim length = [Byte]()
                If length = 0 Then Return DBNull.Value
                Dim positive = [Byte]() = 1
                Dim magnitude = Take(length - 1)
                Dim parts(3) As Integer
                Buffer.BlockCopy(magnitude, 0, parts, 0, Math.Min(12, magnitude.Length))
                Dim value As New Decimal(parts(0), parts(1), parts(2), Not positive, CByte(scale))
                Return value
            Case &H28 ' DATEN
                Dim length = [Byte]()
                If length = 0 Then Return DBNull.Value
                Dim b = Take(3)
                Return New DateTime(1, 1, 1).AddDays(b(0) Or (CInt(b(1)) << 8) Or (CInt(b(2)) << 16))
            Case &H2A ' DATETIME2N
                Dim scale = [Byte]()
                Dim length = [Byte]()
                If length = 0 Then Return DBNull.Value
                Dim b = Take(length)
                Dim timeUnits As Long = 0
                For i = length - 4 To 0 Step -1
                    timeUnits = (timeUnits << 8) Or b(i)
                Next
                Dim days = b(length - 3) Or (CInt(b(length - 2)) << 8) Or (CInt(b(length - 1)) << 16)
                Return New DateTime(1, 1, 1).AddDays(days).AddTicks(timeUnits * CLng(Math.Pow(10, 7 - scale)))
            Case Else
                Throw New TdsError(8009, "Parameter type 0x" & type.ToString("X2") & " is not supported by this stand-in.")
        End Select
    End Function

    ' PLP value: total length (8 bytes), then chunks each with its 4-byte length, ending with a zero chunk.
    Private Function PartiallyLengthPrefixed() As Byte()
        Dim total = BitConverter.ToUInt64(Take(8), 0)
        If total = &HFFFFFFFFFFFFFFFFUL Then Return Nothing
        Dim result As New MemoryStream
        Do
            Dim chunk = BitConverter.ToInt32(Take(4), 0)
            If chunk = 0 Then Exit Do
            result.Write(Take(chunk), 0, chunk)
        Loop
        Return result.ToArray()
    End Function
End Class
