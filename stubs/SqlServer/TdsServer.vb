' Stand-in for Microsoft SQL Server: not the real server. It listens on a loopback port, speaks
' enough TDS (the SQL Server protocol) for System.Data.SqlClient with a SQL login, and hands every
' SQL batch to an in-memory SQLite database that sccm.sql, beside it, fills at start.
' Start: mono SqlServerStandIn.exe PORT DATABASE USER PASSWORD
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Mono.Data.Sqlite

''' <summary>
''' Stands in for SQL Server on loopback. Each accepted connection gets its own background thread,
''' which answers PRELOGIN, LOGIN7 and SQL batch messages. Every batch runs under a lock on one
''' shared SQLite connection, so all connections see the same data.
''' </summary>
Public Class TdsServer
    Private Const PacketSize As Integer = 4096
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private ReadOnly _listener As TcpListener
    Private ReadOnly _database, _user, _password As String
    Private ReadOnly _sqlite As New SqliteConnection("Data Source=:memory:")

    Public Shared Sub Main(args As String())
        Dim server As New TdsServer(CInt(args(0)), args(1), args(2), args(3))
        Console.WriteLine("SQL Server stand-in serving " & args(1) & " on 127.0.0.1:" & server.Port)
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Public Sub New(port As Integer, database As String, user As String, password As String)
        _database = database
        _user = user
        _password = password
        _sqlite.Open()
        Using create As New SqliteCommand(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sccm.sql")), _sqlite)
            create.ExecuteNonQuery()
        End Using
        _listener = New TcpListener(IPAddress.Loopback, port)
        _listener.Start()
        Dim acceptor As New Thread(AddressOf Accept) With {.IsBackground = True}
        acceptor.Start()
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(_listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Private Sub Accept()
        Do
            Dim connection As New Thread(AddressOf Serve) With {.IsBackground = True}
            connection.Start(_listener.AcceptTcpClient())
        Loop
    End Sub

    ' One connection: PRELOGIN, LOGIN7, then SQL batches until the client closes.
    Private Sub Serve(state As Object)
        Using client As TcpClient = CType(state, TcpClient)
            Dim stream As NetworkStream = client.GetStream()
            Try
                Do
                    Dim type As Byte
                    Dim body As Byte() = ReadMessage(stream, type)
                    If body Is Nothing Then Exit Do
                    Select Case type
                        Case &H12
                            Send(stream, Prelogin())
                        Case &H10
                            Dim answer As Byte() = Login(body)
                            Send(stream, answer)
                            If answer(0) = &HAA Then Exit Do
                        Case &H1
                            Send(stream, Batch(body))
                        Case Else
                            ' Any other message type ends the connection here, where SQL Server
                            ' would act on it. One such type is the RPC request that SqlClient
                            ' sends for a command with parameters.
                            Exit Do
                    End Select
                Loop
            Catch ex As IOException
                ' The client went away.
            End Try
        End Using
    End Sub

    ' Reads the packets of one message; Nothing when the connection closes.
    Private Shared Function ReadMessage(stream As Stream, ByRef type As Byte) As Byte()
        Dim body As New MemoryStream()
        Do
            Dim header As Byte() = ReadExactly(stream, 8)
            If header Is Nothing Then Return Nothing
            type = header(0)
            Dim data As Byte() = ReadExactly(stream, header(2) * 256 + header(3) - 8)
            If data Is Nothing Then Return Nothing
            body.Write(data, 0, data.Length)
            If (header(1) And &H1) <> 0 Then Return body.ToArray()
        Loop
    End Function

    Private Shared Function ReadExactly(stream As Stream, count As Integer) As Byte()
        Dim buffer(count - 1) As Byte
        Dim done As Integer = 0
        While done < count
            Dim read As Integer = stream.Read(buffer, done, count - done)
            If read = 0 Then Return Nothing
            done += read
        End While
        Return buffer
    End Function

    ' Sends one answer message, split into packets of at most PacketSize bytes.
    Private Shared Sub Send(stream As Stream, message As Byte())
        Dim offset As Integer = 0
        Dim packetId As Byte = 1
        Do
            Dim length As Integer = Math.Min(PacketSize - 8, message.Length - offset)
            Dim last As Boolean = offset + length = message.Length
            Dim header As Byte() = {&H4, CByte(If(last, 1, 0)), CByte((length + 8) >> 8), CByte((length + 8) And &HFF), 0, 0, packetId, 0}
            stream.Write(header, 0, 8)
            stream.Write(message, offset, length)
            offset += length
            packetId = CByte((packetId + 1) And &HFF)
            If last Then Exit Do
        Loop
    End Sub

    Private Shared Function Prelogin() As Byte()
        ' VERSION, ENCRYPTION (not supported, so no TLS follows), INSTOPT, THREADID, MARS.
        Return {0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 0, 4, 0, 34, 0, 1, &HFF,
                &HF, 0, &H7, &HD0, 0, 0, 2, 0, 0}
    End Function

    Private Function Login(body As Byte()) As Byte()
        Dim user As String = LoginField(body, 40)
        Dim password As New StringBuilder()
        Dim passwordAt As Integer = BitConverter.ToUInt16(body, 44)
        For i As Integer = 0 To BitConverter.ToUInt16(body, 46) - 1
            Dim bytes(1) As Byte
            For j As Integer = 0 To 1
                Dim x As Integer = body(passwordAt + 2 * i + j) Xor &HA5
                bytes(j) = CByte(((x >> 4) Or (x << 4)) And &HFF)
            Next
            password.Append(Encoding.Unicode.GetString(bytes))
        Next
        Dim database As String = LoginField(body, 68)
        Dim answer As New Tokens()
        ' Any SSPI data fails the login here, whereas SQL Server can accept Windows
        ' authentication.
        If BitConverter.ToUInt16(body, 80) > 0 Then
            answer.Error(18452, 14, "Login failed. The login is from an untrusted domain and cannot be used with Windows authentication.")
        ElseIf user <> _user OrElse password.ToString() <> _password Then
            answer.Error(18456, 14, "Login failed for user '" & user & "'.")
        ElseIf database <> "" AndAlso Not String.Equals(database, _database, StringComparison.OrdinalIgnoreCase) Then
            answer.Error(4060, 14, "Cannot open database """ & database & """ requested by the login. The login failed.")
        Else
            answer.Token(&HE3, Sub(w)
                                   w.Write(CByte(1))
                                   BVarChar(w, _database)
                                   BVarChar(w, "master")
                               End Sub)
            answer.Token(&HE3, Sub(w)
                                   w.Write(CByte(7))
                                   w.Write(CByte(Collation.Length))
                                   w.Write(Collation)
                                   w.Write(CByte(0))
                               End Sub)
            answer.Token(&HE3, Sub(w)
                                   w.Write(CByte(4))
                                   BVarChar(w, PacketSize.ToString())
                                   BVarChar(w, PacketSize.ToString())
                               End Sub)
            answer.Token(&HAD, Sub(w)
                                   w.Write(New Byte() {1, &H74, 0, 0, 4})
                                   BVarChar(w, "SQL Server stand-in")
                                   w.Write(New Byte() {&HF, 0, &H7, &HD0})
                               End Sub)
            answer.Done(0, 0, 0)
            Return answer.ToArray()
        End If
        answer.Done(2, 0, 0)
        Return answer.ToArray()
    End Function

    Private Shared Function LoginField(body As Byte(), at As Integer) As String
        Return Encoding.Unicode.GetString(body, BitConverter.ToUInt16(body, at), 2 * BitConverter.ToUInt16(body, at + 2))
    End Function

    ' Runs the batch's SQL on SQLite and answers with its result set, or with its error.
    Private Function Batch(body As Byte()) As Byte()
        Dim headers As Integer = BitConverter.ToInt32(body, 0)
        Dim sql As String = Encoding.Unicode.GetString(body, headers, body.Length - headers)
        Dim names As New List(Of String)
        Dim rows As New List(Of Object())
        Dim answer As New Tokens()
        Try
            SyncLock _sqlite
                ' Only the reader's current result set is read and sent, because NextResult is
                ' never called; SQL Server sends a result set for each statement in a batch that
                ' returns rows.
                Using command As New SqliteCommand(sql, _sqlite), reader As SqliteDataReader = command.ExecuteReader()
                    For i As Integer = 0 To reader.FieldCount - 1
                        names.Add(reader.GetName(i))
                    Next
                    While reader.Read()
                        Dim row(reader.FieldCount - 1) As Object
                        reader.GetValues(row)
                        rows.Add(row)
                    End While
                End Using
            End SyncLock
        Catch ex As SqliteException
            ' Every SQLite error goes out as number 50000 with severity 16, not as the number SQL
            ' Server would give for that error.
            answer.Error(50000, 16, ex.Message)
            answer.Done(2, 0, 0)
            Return answer.ToArray()
        End Try
        If names.Count = 0 Then
            answer.Done(0, 0, 0)
            Return answer.ToArray()
        End If
        ' A column whose values are all whole numbers is sent as INT, or BIGINT when one does not fit;
        ' any other column, one of NULLs only too, as NVARCHAR (size 0 here).
        Dim sizes(names.Count - 1) As Integer
        For c As Integer = 0 To names.Count - 1
            Dim column As Integer = c
            Dim values As Object() = rows.Select(Function(row) row(column)).Where(Function(v) Not IsDBNull(v)).ToArray()
            If values.Length > 0 AndAlso values.All(Function(v) TypeOf v Is Long) Then
                sizes(c) = If(values.All(Function(v) CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue), 4, 8)
            End If
        Next
        answer.Writer.Write(CByte(&H81))
        answer.Writer.Write(CUShort(names.Count))
        For c As Integer = 0 To names.Count - 1
            answer.Writer.Write(0UI)
            answer.Writer.Write(CUShort(1))
            If sizes(c) = 0 Then
                answer.Writer.Write(CByte(&HE7))
                answer.Writer.Write(CUShort(8000))
                answer.Writer.Write(Collation)
            Else
                answer.Writer.Write(New Byte() {&H26, CByte(sizes(c))})
            End If
            BVarChar(answer.Writer, names(c))
        Next
        For Each row As Object() In rows
            answer.Writer.Write(CByte(&HD1))
            For c As Integer = 0 To names.Count - 1
                If sizes(c) = 0 AndAlso IsDBNull(row(c)) Then
                    answer.Writer.Write(&HFFFFUS)
                ElseIf sizes(c) = 0 Then
                    Dim text As Byte() = Encoding.Unicode.GetBytes(Convert.ToString(row(c), Globalization.CultureInfo.InvariantCulture))
                    answer.Writer.Write(CUShort(text.Length))
                    answer.Writer.Write(text)
                ElseIf IsDBNull(row(c)) Then
                    answer.Writer.Write(CByte(0))
                Else
                    answer.Writer.Write(CByte(sizes(c)))
                    answer.Writer.Write(If(sizes(c) = 4, BitConverter.GetBytes(CInt(row(c))), BitConverter.GetBytes(CLng(row(c)))))
                End If
            Next
        Next
        answer.Done(&H10, &HC1, rows.Count)
        Return answer.ToArray()
    End Function

    Private Shared Sub BVarChar(w As BinaryWriter, text As String)
        w.Write(CByte(text.Length))
        w.Write(Encoding.Unicode.GetBytes(text))
    End Sub

    ' The tokens of one answer message.
    Private Class Tokens
        Private ReadOnly _buffer As New MemoryStream()
        Public ReadOnly Writer As New BinaryWriter(_buffer)

        ' A token whose body follows a 2-byte length.
        Public Sub Token(type As Byte, write As Action(Of BinaryWriter))
            Dim body As New MemoryStream()
            write(New BinaryWriter(body))
            Writer.Write(type)
            Writer.Write(CUShort(body.Length))
            Writer.Write(body.ToArray())
        End Sub

        Public Sub [Error](number As Integer, severity As Byte, message As String)
            Token(&HAA, Sub(w)
                            w.Write(number)
                            w.Write(CByte(1))
                            w.Write(severity)
                            w.Write(CUShort(message.Length))
                            w.Write(Encoding.Unicode.GetBytes(message))
                            BVarChar(w, "localhost")
                            BVarChar(w, "")
                            w.Write(1)
                        End Sub)
        End Sub

        Public Sub Done(status As UShort, command As UShort, count As Long)
            Writer.Write(CByte(&HFD))
            Writer.Write(status)
            Writer.Write(command)
            Writer.Write(count)
        End Sub

        Public Function ToArray() As Byte()
            Writer.Flush()
            Return _buffer.ToArray()
        End Function
    End Class
End Class
