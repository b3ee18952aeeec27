' A stand-in for SQL Server, for running QTool here. It listens on 127.0.0.1, speaks only the TDS
' that Mono's System.Data.SqlClient sends (PRELOGIN, LOGIN7, SQL batch) and hands each batch on to
' one SQLite database (Mono.Data.Sqlite) that lives as long as the server.
Public Module SqlServer

    Private ReadOnly Db As New SqliteConnection("Data Source=:memory:")

    Public Sub Main(ByVal args() As String)
        Console.WriteLine("SQL Server stand-in on 127.0.0.1:" & Start(If(args.Length > 0, CInt(args(0)), 1433)))
        Thread.Sleep(Timeout.Infinite)
    End Sub

    ' Listens on the port (0 takes a free one) and returns it; each client is served on its own thread.
    Public Function Start(ByVal Port As Integer) As Integer
        If Db.State <> ConnectionState.Open Then Db.Open()
        Dim Listener As New TcpListener(IPAddress.Loopback, Port)
        Listener.Start()
        Dim Acceptor As New Thread(Sub()
                                       Do
                                           Dim Worker As New Thread(AddressOf Serve) : Worker.IsBackground = True
                                           Worker.Start(Listener.AcceptTcpClient())
                                       Loop
                                   End Sub)
        Acceptor.IsBackground = True : Acceptor.Start()
        Return DirectCast(Listener.LocalEndpoint, IPEndPoint).Port
    End Function

    Private Sub Serve(ByVal Client As Object)
        Using C As TcpClient = DirectCast(Client, TcpClient), S As NetworkStream = C.GetStream()
            Try
                Do
                    Dim Type As Byte, Data() As Byte = ReadMessage(S, Type)
                    Select Case Type
                        Case &H12 : Send(S, PreLogin)
                        Case &H10 : Send(S, LoginAck())
                        Case &H1
                            ' ALL_HEADERS starts with its own total length.
                            Dim Skip As Integer = BitConverter.ToInt32(Data, 0)
                            Send(S, Batch(Encoding.Unicode.GetString(Data, Skip, Data.Length - Skip)))
                    End Select
                Loop
            Catch ex As IOException
            End Try
        End Using
    End Sub

    ' Reads the packets of one message up to the one marked end of message.
    Private Function ReadMessage(ByVal S As Stream, ByRef Type As Byte) As Byte()
        Dim M As New MemoryStream, Header() As Byte
        Do
            Header = ReadFull(S, 8) : Type = Header(0)
            Dim Body() As Byte = ReadFull(S, (CInt(Header(2)) << 8 Or Header(3)) - 8)
            M.Write(Body, 0, Body.Length)
        Loop Until (Header(1) And 1) = 1
        Return M.ToArray()
    End Function

    Private Function ReadFull(ByVal S As Stream, ByVal Count As Integer) As Byte()
        Dim B(Count - 1) As Byte, Done As Integer = 0
        While Done < Count
            Dim N As Integer = S.Read(B, Done, Count - Done)
            If N = 0 Then Throw New EndOfStreamException()
            Done += N
        End While
        Return B
    End Function

    ' Sends a reply as tabular result packets of at most 4096 bytes, the size a login starts with.
    Private Sub Send(ByVal S As Stream, ByVal Data() As Byte)
        Dim Offset As Integer = 0, Id As Byte = 1
        Do
            Dim N As Integer = Math.Min(4088, Data.Length - Offset)
            Dim Last As Byte = CByte(If(Offset + N = Data.Length, 1, 0))
            S.Write(New Byte() {4, Last, CByte((N + 8) >> 8), CByte((N + 8) And 255), 0, 0, Id, 0}, 0, 8)
            S.Write(Data, Offset, N)
            Offset += N : Id = CByte((Id + 1) And 255)
        Loop While Offset < Data.Length
    End Sub

    ' Options VERSION 15.0, ENCRYPTION not supported, INSTOPT 0 and MARS off, then their data.
    Private ReadOnly PreLogin() As Byte = {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF, _
                                          15, 0, 0, 0, 0, 0, 2, 0, 0}

    Private Function LoginAck() As Byte()
        Dim M As New MemoryStream, W As New BinaryWriter(M), Name As String = "SQLite"
        ' Interface SQL, TDS 7.4, the program's name and version.
        W.Write(CByte(&HAD)) : W.Write(CShort(1 + 4 + 1 + Name.Length * 2 + 4))
        W.Write(CByte(1)) : W.Write(New Byte() {&H74, 0, 0, 4}) : BVarChar(W, Name) : W.Write(New Byte() {15, 0, 0, 0})
        Done(W, 0, 0)
        Return M.ToArray()
    End Function

    ' Each statement that returns columns becomes one result set, every value as nvarchar text.
    Private Function Batch(ByVal Sql As String) As Byte()
        Dim M As New MemoryStream, W As New BinaryWriter(M)
        SyncLock Db
            Try
                Using Cmd As New SqliteCommand(Sql, Db), R As SqliteDataReader = Cmd.ExecuteReader()
                    Do
                        If R.FieldCount > 0 Then
                            W.Write(CByte(&H81)) : W.Write(CShort(R.FieldCount))
                            For i As Integer = 0 To R.FieldCount - 1
                                ' User type, flags (nullable), NVARCHAR(4000) with its collation, the name.
                                W.Write(0) : W.Write(CShort(1)) : W.Write(CByte(&HE7)) : W.Write(CShort(8000))
                                W.Write(New Byte() {9, 4, &HD0, 0, 0}) : BVarChar(W, R.GetName(i))
                            Next
                            Dim Rows As Long = 0
                            While R.Read()
                                W.Write(CByte(&HD1)) : Rows += 1
                                For i As Integer = 0 To R.FieldCount - 1
                                    If R.IsDBNull(i) Then
                                        W.Write(CShort(-1))
                                    Else
                                        Dim B() As Byte = Encoding.Unicode.GetBytes(Convert.ToString(R.GetValue(i), CultureInfo.InvariantCulture))
                                        W.Write(CShort(B.Length)) : W.Write(B)
                                    End If
                                Next
                            End While
                            Done(W, &H11, Rows)
                        End If
                    Loop While R.NextResult()
                End Using
                Done(W, 0, 0)
            Catch ex As Exception
                ' Number, state, class 16, the message, no server or procedure name, line 1.
                W.Write(CByte(&HAA)) : W.Write(CShort(4 + 1 + 1 + 2 + ex.Message.Length * 2 + 1 + 1 + 4))
                W.Write(50000) : W.Write(CByte(1)) : W.Write(CByte(16))
                W.Write(CShort(ex.Message.Length)) : W.Write(Encoding.Unicode.GetBytes(ex.Message))
                W.Write(CByte(0)) : W.Write(CByte(0)) : W.Write(1)
                Done(W, 2, 0)
            End Try
        End SyncLock
        Return M.ToArray()
    End Function

    ' Status &H1 more follows, &H2 error, &H10 the count is valid.
    Private Sub Done(ByVal W As BinaryWriter, ByVal Status As Short, ByVal Count As Long)
        W.Write(CByte(&HFD)) : W.Write(Status) : W.Write(CShort(0)) : W.Write(Count)
    End Sub

    Private Sub BVarChar(ByVal W As BinaryWriter, ByVal Text As String)
        W.Write(CByte(Text.Length)) : W.Write(Encoding.Unicode.GetBytes(Text))
    End Sub

End Module
