' Stand-in for SQL Server, for running and testing this application where SQL Server cannot be had.
' It listens on 127.0.0.1 and speaks just the part of the TDS protocol that the pages' calls need
' (pre-login without encryption, login, SQL batch, sp_executesql with NVARCHAR parameters,
' NVARCHAR result sets, row counts and errors), and hands every statement to SQLite, which does
' the work. Arguments: port (14330), database file (ExportDb.db), schema script run when the
' database file is new (src/App_Data/ExportDb.sql).
Module Program
    ReadOnly Collation As Byte() = {9, 4, &HD0, 0, &H34}
    Dim ConnectionString As String

    Sub Main(args As String())
        Dim port = If(args.Length > 0, Integer.Parse(args(0)), 14330)
        Dim database = If(args.Length > 1, args(1), "ExportDb.db")
        Dim schema = If(args.Length > 2, args(2), "src/App_Data/ExportDb.sql")
        ConnectionString = "Data Source=" & database
        If Not File.Exists(database) Then
            Using db As New SqliteConnection(ConnectionString), command = db.CreateCommand()
                db.Open()
                For Each batch In Regex.Split(File.ReadAllText(schema), "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                    If batch.Trim() = "" Then Continue For
                    command.CommandText = batch
                    command.ExecuteNonQuery()
                Next
            End Using
        End If
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1," & port)
        Do
            Dim client = listener.AcceptTcpClient()
            Dim worker As New Thread(Sub() Serve(client)) With {.IsBackground = True}
            worker.Start()
        Loop
    End Sub

    Sub Serve(client As TcpClient)
        Using stream = client.GetStream(), db As New SqliteConnection(ConnectionString)
            db.Open()
            Try
                Do
                    Dim type As Byte, message = ReadMessage(stream, type)
                    Send(stream, Answer(db, type, message))
                Loop
            Catch ex As EndOfStreamException
            Catch ex As IOException
            End Try
        End Using
    End Sub

    Function ReadMessage(stream As Stream, ByRef type As Byte) As Byte()
        Dim message As New MemoryStream, header(7) As Byte
        Do
            stream.ReadExactly(header)
            type = header(0)
            Dim body(header(2) * 256 + header(3) - 9) As Byte
            stream.ReadExactly(body)
            message.Write(body)
            If (header(1) And 1) = 1 Then Return message.ToArray()
        Loop
    End Function

    Sub Send(stream As Stream, data As Byte())
        Dim offset = 0
        Do
            Dim size = Math.Min(7992, data.Length - offset)
            Dim last = offset + size = data.Length
            stream.Write(New Byte() {4, If(last, 1, 0), (size + 8) >> 8, (size + 8) And 255, 0, 0, 1, 0})
            stream.Write(data, offset, size)
            offset += size
        Loop Until offset = data.Length
    End Sub

    Function Answer(db As SqliteConnection, type As Byte, message As Byte()) As Byte()
        Dim reply As New MemoryStream, w As New BinaryWriter(reply)
        Select Case type
            Case &H12 ' pre-login: encryption not supported
                w.Write(New Byte() {1, 0, 6, 0, 1, &HFF, 2})
            Case &H10 ' login
                Dim name = Encoding.Unicode.GetBytes("SqlServer")
                ' The login is accepted without looking at the user name or password, unlike SQL
                ' Server, which checks them before sending LOGINACK.
                w.Write(CByte(&HAD)) : w.Write(CUShort(10 + name.Length)) : w.Write(CByte(1))
                w.Write(New Byte() {&H74, 0, 0, 4}) : w.Write(CByte(name.Length \ 2)) : w.Write(name)
                w.Write(New Byte() {16, 0, 0, 0})
                w.Write(New Byte() {&HE3, 8, 0, 7, 5}) : w.Write(Collation) : w.Write(CByte(0))
                Done(w, 0, 0, 0)
            Case &H1, &H3 ' SQL batch, RPC
                Try
                    Execute(db, type, message, w)
                Catch ex As Exception
                    reply = New MemoryStream : w = New BinaryWriter(reply)
                    Dim text = Encoding.Unicode.GetBytes(ex.Message)
                    w.Write(CByte(&HAA)) : w.Write(CUShort(14 + text.Length))
                    ' Every failure is reported as error 50000 at severity 16, where SQL Server
                    ' gives each error its own number and severity.
                    w.Write(50000) : w.Write(CByte(1)) : w.Write(CByte(16))
                    w.Write(CUShort(text.Length \ 2)) : w.Write(text) : w.Write(CByte(0)) : w.Write(CByte(0)) : w.Write(0)
                    Done(w, 2, 0, 0)
                End Try
            Case Else
                Done(w, 0, 0, 0)
        End Select
        Return reply.ToArray()
    End Function

    Sub Done(w As BinaryWriter, status As Integer, command As Integer, count As Long)
        w.Write(CByte(&HFD)) : w.Write(CUShort(status)) : w.Write(CUShort(command)) : w.Write(count)
    End Sub

    Sub Execute(db As SqliteConnection, type As Byte, message As Byte(), w As BinaryWriter)
        Dim r As New BinaryReader(New MemoryStream(message))
        r.ReadBytes(r.ReadInt32() - 4) ' ALL_HEADERS
        Dim command = db.CreateCommand()
        If type = 1 Then
            command.CommandText = Encoding.Unicode.GetString(r.ReadBytes(message.Length))
        Else
            ' Any RPC other than sp_executesql called by its ID is refused, while SQL Server runs
            ' any stored procedure.
            If r.ReadUInt16() <> &HFFFF OrElse r.ReadUInt16() <> 10 Then Throw New NotSupportedException("Only sp_executesql is supported.")
            r.ReadUInt16() ' option flags
            Dim index = 0
            While r.BaseStream.Position < message.Length
                Dim name = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
                r.ReadByte() ' status
                ' Parameters of any type other than NVARCHAR are refused, unlike SQL Server, which
                ' accepts all its types.
                If r.ReadByte() <> &HE7 Then Throw New NotSupportedException("Only NVARCHAR parameters are supported.")
                Dim max = r.ReadUInt16()
                r.ReadBytes(5) ' collation
                Dim value = ReadValue(r, max)
                ' The first two parameters are the statement and its parameter declarations.
                If index = 0 Then command.CommandText = value
                If index >= 2 Then command.Parameters.AddWithValue(name, If(value, CObj(DBNull.Value)))
                index += 1
            End While
        End If
        Using reader = command.ExecuteReader()
            Dim rows = 0L, query = False
            Do
                If reader.FieldCount = 0 Then Continue Do
                query = True : rows = 0
                w.Write(CByte(&H81)) : w.Write(CUShort(reader.FieldCount))
                For i = 0 To reader.FieldCount - 1
                    ' Every column is described as NVARCHAR(4000) and sent as text, whatever its
                    ' type, where SQL Server sends each column's own type.
                    w.Write(0) : w.Write(CUShort(9)) : w.Write(CByte(&HE7)) : w.Write(CUShort(8000)) : w.Write(Collation)
                    w.Write(CByte(reader.GetName(i).Length)) : w.Write(Encoding.Unicode.GetBytes(reader.GetName(i)))
                Next
                While reader.Read()
                    w.Write(CByte(&HD1))
                    For i = 0 To reader.FieldCount - 1
                        If reader.IsDBNull(i) Then
                            w.Write(CUShort(&HFFFF))
                        Else
                            Dim value = Encoding.Unicode.GetBytes(reader.GetString(i))
                            w.Write(CUShort(value.Length)) : w.Write(value)
                        End If
                    Next
                    rows += 1
                End While
            Loop While reader.NextResult()
            ' A count under CurCmd 0xC1 (select) is ignored by the client; 0xC3 (insert) is added up.
            Done(w, &H10, If(query, &HC1, &HC3), If(query, rows, reader.RecordsAffected))
        End Using
    End Sub

    Function ReadValue(r As BinaryReader, max As Integer) As String
        If max <> &HFFFF Then
            Dim length = r.ReadUInt16()
            Return If(length = &HFFFF, Nothing, Encoding.Unicode.GetString(r.ReadBytes(length)))
        End If
        If r.ReadUInt64() = UInt64.MaxValue Then Return Nothing ' PLP NULL
        Dim value As New MemoryStream
        Do
            Dim chunk = r.ReadInt32()
            If chunk = 0 Then Return Encoding.Unicode.GetString(value.ToArray())
            value.Write(r.ReadBytes(chunk))
        Loop
    End Function
End Module
