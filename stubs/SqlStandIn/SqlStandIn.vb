' Stand-in for the kiosk's SQL Server (database dorvedex), which can't be had here. It listens
' for TDS on 127.0.0.1 at the port on its command line, answers the pre-login (encryption not
' supported, so no TLS) and the login of Mono's SqlClient, and runs each SQL batch or
' sp_executesql call, with its parameters, on SQLite: the data file named on its command line,
' made from the schema file when new, with GETDATE() answered. It sends back the result rows and
' the row counts. Usage: mono SqlStandIn.exe <data file> <port> <schema file>
Module SqlStandIn
    Private Const SQLBATCH As Byte = 1, RPC As Byte = 3, TABULAR_RESULT As Byte = 4, LOGIN7 As Byte = &H10, PRELOGIN As Byte = &H12
    Private Const DONE As Byte = &HFD, DONEPROC As Byte = &HFE
    Private Const DONE_ERROR As UShort = 2, DONE_COUNT As UShort = &H10
    ' SQL_Latin1_General_CP1_CI_AS, as a TDS collation
    Private ReadOnly collation() As Byte = {&H9, &H4, &HD0, &H0, &H34}
    Private database As SqliteConnection

    Sub Main(ByVal args() As String)
        Dim isNew As Boolean = Not File.Exists(args(0))
        SqliteFunction.RegisterFunction(GetType(GetDate))
        database = New SqliteConnection("Data Source=" & args(0))
        database.Open()
        If isNew Then
            Using schema As New SqliteCommand(File.ReadAllText(args(2)), database)
                schema.ExecuteNonQuery()
            End Using
        End If
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(1)))
        listener.Start()
        Console.WriteLine("listening on 127.0.0.1," & args(1))
        Do
            Dim session As New Thread(AddressOf Serve) With {.IsBackground = True}
            session.Start(listener.AcceptTcpClient())
        Loop
    End Sub

    <SqliteFunction(Name:="GETDATE", Arguments:=0, FuncType:=FunctionType.Scalar)>
    Public Class GetDate
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return Date.Now.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
        End Function
    End Class

    Private Sub Serve(ByVal client As Object)
        Using connection As TcpClient = DirectCast(client, TcpClient)
            Dim stream As NetworkStream = connection.GetStream()
            Try
                Do
                    Dim type As Byte
                    Dim message() As Byte = ReadMessage(stream, type)
                    If message Is Nothing Then Exit Do
                    Select Case type
                        Case PRELOGIN
                            ' options VERSION, ENCRYPTION, INSTOPT and MARS (offset and length each),
                            ' then their data: version 11.0, encryption not supported, no instance, no MARS
                            Send(stream, {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF,
                                          11, 0, 0, 0, 0, 0, 2, 0, 0})
                        Case LOGIN7
                            Send(stream, LoginAck())
                        Case SQLBATCH, RPC
                            Send(stream, Execute(message, type))
                    End Select
                Loop
            Catch ex As IOException
            End Try
        End Using
    End Sub

    ' A client message: the bodies of its packets up to the one marked end of message.
    Private Function ReadMessage(ByVal stream As Stream, ByRef type As Byte) As Byte()
        Dim message As New MemoryStream
        Dim header(7) As Byte
        Do
            If Not ReadFully(stream, header) Then Return Nothing
            type = header(0)
            Dim body(header(2) * 256 + header(3) - 9) As Byte
            If Not ReadFully(stream, body) Then Return Nothing
            message.Write(body, 0, body.Length)
        Loop Until (header(1) And 1) = 1
        Return message.ToArray()
    End Function

    Private Function ReadFully(ByVal stream As Stream, ByVal buffer() As Byte) As Boolean
        Dim done As Integer = 0
        Do While done < buffer.Length
            Dim count As Integer = stream.Read(buffer, done, buffer.Length - done)
            If count = 0 Then Return False
            done += count
        Loop
        Return True
    End Function

    ' Sends a reply in packets of at most 4096 bytes, the last marked end of message.
    Private Sub Send(ByVal stream As Stream, ByVal reply() As Byte)
        Dim offset As Integer = 0
        Dim number As Byte = 1
        Do
            Dim size As Integer = Math.Min(4088, reply.Length - offset)
            Dim last As Boolean = offset + size = reply.Length
            Dim header() As Byte = {TABULAR_RESULT, CByte(If(last, 1, 0)), CByte((size + 8) >> 8), CByte((size + 8) And 255), 0, 0, number, 0}
            stream.Write(header, 0, 8)
            stream.Write(reply, offset, size)
            offset += size
            number = CByte((number + 1) Mod 256)
        Loop Until offset = reply.Length
    End Sub

    ' The login's answer: the collation (ENVCHANGE), LOGINACK for TDS 7.4 and DONE.
    Private Function LoginAck() As Byte()
        Dim reply As New MemoryStream
        Dim w As New BinaryWriter(reply, Encoding.Unicode)
        w.Write({&HE3, 8, 0, 7, 5}) : w.Write(collation) : w.Write(CByte(0))
        Const name As String = "SqlStandIn"
        w.Write(CByte(&HAD)) : w.Write(CUShort(10 + 2 * name.Length))
        w.Write({1, &H74, 0, 0, 4}) : w.Write(CByte(name.Length)) : w.Write(name.ToCharArray()) : w.Write({11, 0, 0, 0})
        WriteDone(w, DONE, 0, 0)
        Return reply.ToArray()
    End Function

    ' Runs a SQL batch, or an sp_executesql call with its parameters, on SQLite: the result rows
    ' (COLMETADATA and ROW tokens) and the row count, or the error (ERROR token).
    Private Function Execute(ByVal message() As Byte, ByVal type As Byte) As Byte()
        Dim reply As New MemoryStream
        Dim w As New BinaryWriter(reply, Encoding.Unicode)
        Dim doneToken As Byte = If(type = RPC, DONEPROC, DONE)
        Try
            Dim r As New BinaryReader(New MemoryStream(message), Encoding.Unicode)
            r.ReadBytes(r.ReadInt32() - 4) ' ALL_HEADERS
            SyncLock database
                Using command As New SqliteCommand(database)
                    If type = SQLBATCH Then
                        command.CommandText = New String(r.ReadChars(CInt(r.BaseStream.Length - r.BaseStream.Position) \ 2))
                    Else
                        If r.ReadUInt16() = &HFFFF Then r.ReadUInt16() ' the procedure, by number (sp_executesql is the only one called)
                        r.ReadUInt16() ' option flags
                        Dim index As Integer = 0
                        Do While r.BaseStream.Position < r.BaseStream.Length
                            Dim name As New String(r.ReadChars(r.ReadByte()))
                            r.ReadByte() ' status flags
                            Dim value As Object = ReadValue(r)
                            ' sp_executesql's parameters: the statement, the parameter list, then the values
                            If index = 0 Then command.CommandText = CStr(value)
                            If index >= 2 Then command.Parameters.AddWithValue(name, value)
                            index += 1
                        Loop
                    End If
                    Using reader As SqliteDataReader = command.ExecuteReader()
                        Dim rows As Long = 0
                        If reader.FieldCount > 0 Then
                            w.Write(CByte(&H81)) : w.Write(CUShort(reader.FieldCount))
                            For column As Integer = 0 To reader.FieldCount - 1
                                w.Write(0) : w.Write(CUShort(1)) ' user type, nullable
                                If IsInteger(reader, column) Then
                                    w.Write({&H26, 8})
                                Else
                                    w.Write(CByte(&HE7)) : w.Write(CUShort(8000)) : w.Write(collation)
                                End If
                                w.Write(CByte(reader.GetName(column).Length)) : w.Write(reader.GetName(column).ToCharArray())
                            Next
                            Do While reader.Read()
                                w.Write(CByte(&HD1))
                                For column As Integer = 0 To reader.FieldCount - 1
                                    If IsInteger(reader, column) Then
                                        If reader.IsDBNull(column) Then w.Write(CByte(0)) Else w.Write(CByte(8)) : w.Write(reader.GetInt64(column))
                                    ElseIf reader.IsDBNull(column) Then
                                        w.Write(UShort.MaxValue)
                                    Else
                                        Dim text() As Byte = Encoding.Unicode.GetBytes(Convert.ToString(reader.GetValue(column), CultureInfo.InvariantCulture))
                                        w.Write(CUShort(text.Length)) : w.Write(text)
                                    End If
                                Next
                                rows += 1
                            Loop
                        Else
                            rows = reader.RecordsAffected
                        End If
                        WriteDone(w, doneToken, DONE_COUNT, rows)
                    End Using
                End Using
            End SyncLock
        Catch ex As Exception
            reply.SetLength(0)
            w.Write(CByte(&HAA)) : w.Write(CUShort(20 + 2 * ex.Message.Length))
            w.Write(50000) : w.Write({1, 16}) : w.Write(CUShort(ex.Message.Length)) : w.Write(ex.Message.ToCharArray())
            w.Write({0, 0}) : w.Write(1) ' no server or procedure name, line 1
            WriteDone(w, doneToken, DONE_ERROR, 0)
        End Try
        Return reply.ToArray()
    End Function

    Private Function IsInteger(ByVal reader As SqliteDataReader, ByVal column As Integer) As Boolean
        Return reader.GetFieldType(column) Is GetType(Long) OrElse reader.GetFieldType(column) Is GetType(Integer)
    End Function

    ' A parameter's value, of the types that SqlClient sends for strings and integers.
    Private Function ReadValue(ByVal r As BinaryReader) As Object
        Dim type As Byte = r.ReadByte()
        If type = &HE7 Then ' NVARCHAR: maximum length, collation, then length and UTF-16 text
            r.ReadBytes(7)
            Dim length As UShort = r.ReadUInt16()
            If length = UShort.MaxValue Then Return DBNull.Value
            Return Encoding.Unicode.GetString(r.ReadBytes(length))
        ElseIf type = &H26 Then ' INTN: maximum length, then length and value
            r.ReadByte()
            Select Case r.ReadByte()
                Case 0 : Return DBNull.Value
                Case 1 : Return r.ReadByte()
                Case 2 : Return r.ReadInt16()
                Case 4 : Return r.ReadInt32()
                Case Else : Return r.ReadInt64()
            End Select
        End If
        Throw New NotSupportedException("parameter type " & type)
    End Function

    Private Sub WriteDone(ByVal w As BinaryWriter, ByVal token As Byte, ByVal status As UShort, ByVal rows As Long)
        w.Write(token) : w.Write(status) : w.Write(CUShort(0)) : w.Write(rows)
    End Sub
End Module
