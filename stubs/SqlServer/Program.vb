Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

' Stand-in for SQL Server, for the SQL Config window: a TDS server on 127.0.0.1 (port as its
' argument). It answers PRELOGIN without encryption, takes LOGIN7 with its Kerberos (SPNEGO)
' token unchecked and answers LOGINACK, then runs each batch against its own state (Batch.vb).
' Each batch and its outcome are written to standard output.
Module Program

    ''' <summary>
    ''' The registry values of a new default instance, by key and value name, and the sa login.
    ''' </summary>
    Public ReadOnly State As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {
        {"Software\Microsoft\Microsoft SQL Server\MSSQLServer\LoginMode", 1},
        {"Software\Microsoft\Microsoft SQL Server\MSSQLServer\SuperSocketNetLib\Tcp\Enabled", 0},
        {"Software\Microsoft\Microsoft SQL Server\MSSQLServer\SuperSocketNetLib\Tcp\IpAll\TcpPort", ""},
        {"Software\Microsoft\Microsoft SQL Server\MSSQLServer\SuperSocketNetLib\Tcp\IpAll\TcpDynamicPorts", "0"},
        {"LOGIN sa\Enabled", False}}

    Sub Main(ByVal args As String())
        Dim listener As New TcpListener(IPAddress.Loopback, Integer.Parse(args(0)))
        listener.Start()
        Console.WriteLine("SQL Server stand-in on 127.0.0.1:" & args(0))
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim worker As New Thread(Sub() Serve(client)) With {.IsBackground = True}
            worker.Start()
        Loop
    End Sub

    Private Sub Serve(ByVal client As TcpClient)
        Using client
            Dim stream As NetworkStream = client.GetStream()
            Try
                Do
                    Dim type As Byte
                    Dim message As Byte() = ReadMessage(stream, type)
                    If message Is Nothing Then Exit Do
                    Select Case type
                        Case &H12 : Send(stream, Prelogin())
                        Case &H10 : Send(stream, Login())
                        Case &H1
                            ' A batch starts with ALL_HEADERS, whose first four bytes give its length.
                            Dim skip As Integer = BitConverter.ToInt32(message, 0)
                            Dim strSql As String = Encoding.Unicode.GetString(message, skip, message.Length - skip)
                            Dim reply As Byte()
                            SyncLock State
                                reply = New Batch(strSql).Run()
                            End SyncLock
                            Send(stream, reply)
                        Case &H6 : Send(stream, Done(&H20, 0))
                        Case Else : Send(stream, Concat(ErrorToken("Unsupported request."), Done(2, 0)))
                    End Select
                Loop
            Catch ex As IOException
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Reads the packets of one message; Nothing when the client has gone.
    ''' </summary>
    Private Function ReadMessage(ByVal stream As Stream, ByRef type As Byte) As Byte()
        Dim message As New MemoryStream()
        Do
            Dim header As Byte() = ReadExactly(stream, 8)
            If header Is Nothing Then Return Nothing
            type = header(0)
            Dim length As Integer = (CInt(header(2)) << 8 Or header(3)) - 8
            message.Write(ReadExactly(stream, length), 0, length)
            If (header(1) And 1) = 1 Then Return message.ToArray()
        Loop
    End Function

    Private Function ReadExactly(ByVal stream As Stream, ByVal count As Integer) As Byte()
        Dim buffer(count - 1) As Byte
        Dim done As Integer = 0
        While done < count
            Dim read As Integer = stream.Read(buffer, done, count - done)
            If read = 0 Then Return Nothing
            done += read
        End While
        Return buffer
    End Function

    Private Sub Send(ByVal stream As Stream, ByVal payload As Byte())
        Const size As Integer = 4088
        Dim offset As Integer = 0
        Do
            Dim part As Integer = Math.Min(size, payload.Length - offset)
            Dim last As Boolean = offset + part = payload.Length
            Dim length As Integer = part + 8
            stream.Write({4, If(last, CByte(1), CByte(0)), CByte(length >> 8), CByte(length And &HFF), 0, 0, 1, 0}, 0, 8)
            stream.Write(payload, offset, part)
            offset += part
            If last Then Exit Do
        Loop
    End Sub

    Private Function Prelogin() As Byte()
        ' VERSION, ENCRYPTION (2: not supported), INSTOPT, THREADID, MARS, then the terminator.
        Dim options As Byte()() = {New Byte() {15, 0, 7, 208, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim header As New List(Of Byte)
        Dim body As New List(Of Byte)
        Dim offset As Integer = options.Length * 5 + 1
        For i As Integer = 0 To options.Length - 1
            header.AddRange({CByte(i), CByte(offset >> 8), CByte(offset And &HFF), 0, CByte(options(i).Length)})
            body.AddRange(options(i))
            offset += options(i).Length
        Next
        header.Add(&HFF)
        Return header.Concat(body).ToArray()
    End Function

    Private Function Login() As Byte()
        Dim database As Byte() = Concat({1}, BVarChar("master"), BVarChar("master"))
        Dim collation As Byte() = {7, 5, 9, 4, &HD0, 0, &H34, 0}
        Dim ack As Byte() = Concat({1, &H74, 0, 0, 4}, BVarChar("Microsoft SQL Server"), {12, 0, 0, 0})
        Return Concat(Token(&HE3, database), Token(&HE3, collation), Token(&HAD, ack), Done(0, 0))
    End Function

    Public Function Concat(ByVal ParamArray parts As Byte()()) As Byte()
        Return parts.SelectMany(Function(p) p).ToArray()
    End Function

    ''' <summary>
    ''' A token with a two-byte length before its body.
    ''' </summary>
    Public Function Token(ByVal type As Byte, ByVal body As Byte()) As Byte()
        Return Concat({type}, BitConverter.GetBytes(CUShort(body.Length)), body)
    End Function

    Public Function BVarChar(ByVal strText As String) As Byte()
        Return Concat({CByte(strText.Length)}, Encoding.Unicode.GetBytes(strText))
    End Function

    Public Function Done(ByVal status As UShort, ByVal count As Long) As Byte()
        Return Concat({&HFD}, BitConverter.GetBytes(status), {0, 0}, BitConverter.GetBytes(count))
    End Function

    Public Function ErrorToken(ByVal strMessage As String) As Byte()
        Return Token(&HAA, Concat(BitConverter.GetBytes(50000), {1, 16}, BitConverter.GetBytes(CUShort(strMessage.Length)),
                                  Encoding.Unicode.GetBytes(strMessage), BVarChar("STANDIN"), BVarChar(""), BitConverter.GetBytes(1)))
    End Function

    ''' <summary>
    ''' A one-row result of one column: INT for a number, else NVARCHAR.
    ''' </summary>
    Public Function Result(ByVal strName As String, ByVal value As Object, ByVal isNumber As Boolean) As Byte()
        Dim type As Byte() = If(isNumber, New Byte() {&H26, 4}, New Byte() {&HE7, &H40, &H1F, 9, 4, &HD0, 0, &H34})
        Dim metadata As Byte() = Concat({&H81, 1, 0, 0, 0, 0, 0, 1, 0}, type, BVarChar(strName))
        Dim row As Byte()
        If value Is Nothing Then
            row = If(isNumber, New Byte() {0}, New Byte() {&HFF, &HFF})
        ElseIf isNumber Then
            row = Concat({4}, BitConverter.GetBytes(CInt(value)))
        Else
            Dim text As Byte() = Encoding.Unicode.GetBytes(CStr(value))
            row = Concat(BitConverter.GetBytes(CUShort(text.Length)), text)
        End If
        Return Concat(metadata, {&HD1}, row, Done(&H11, 1))
    End Function
End Module
