Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' TCPLink between a TCP client and a pipe server standing in for BrireLor, which answers each
''' request with its letter, option and text length.
''' </summary>
Public Class LinkTests

    ''' <summary>
    ''' Serves one connection for each expected request size in bytes (0: a probe that writes nothing);
    ''' the answer counts what was sent.
    ''' </summary>
    Private Shared Sub ServePipe(ByVal sizes() As Integer)
        Dim path As String = IO.Path.GetTempPath() & "CoreFxPipe_BrireLor"
        If IO.File.Exists(path) Then IO.File.Delete(path)
        Using listener As New Socket(AddressFamily.Unix, SocketType.Stream, ProtocolType.Unspecified)
            listener.Bind(New Mono.Unix.UnixEndPoint(path))
            listener.Listen(4)
            For Each size As Integer In sizes
                Using pipe As Socket = listener.Accept()
                    If size = 0 Then Continue For
                    Dim buffer(size - 1) As Byte
                    Dim n As Integer = 0
                    While n < size
                        n += pipe.Receive(buffer, n, size - n, SocketFlags.None)
                    End While
                    ' Bytes beyond the expected size count too.
                    Thread.Sleep(100)
                    n += pipe.Available
                    Dim answer As String
                    If buffer(0) = AscW("A") And buffer(1) = 2 Then answer = "31" Else answer = ChrW(buffer(0)) & buffer(1) & ":" & (n - 2) \ 2
                    Dim reply As New List(Of Byte) From {CByte(answer.Length * 2 And 255), CByte(answer.Length * 2 >> 8)}
                    reply.AddRange(System.Text.Encoding.Unicode.GetBytes(answer))
                    pipe.Send(reply.ToArray)
                End Using
            Next
        End Using
        IO.File.Delete(path)
    End Sub

    Private Shared Function ReadText(ByVal s As NetworkStream, ByVal chars As Integer) As String
        Dim b(chars - 1) As Byte
        Dim got As Integer = 0
        While got < chars
            got += s.Read(b, got, chars - got)
        End While
        Return System.Text.Encoding.ASCII.GetString(b)
    End Function

    Private Shared Function Connect(ByVal port As Integer) As TcpClient
        Dim client As New TcpClient("127.0.0.1", port) With {.ReceiveTimeout = 25000}
        Assert.Equal("OK", ReadText(client.GetStream(), 2))
        Return client
    End Function

    <Fact>
    Public Sub LicenceCheckAndForwardingInOrder()
        Dim server As New Thread(Sub() ServePipe({0, 10, 8, 10002})) With {.IsBackground = True}
        server.Start()
        Thread.Sleep(200)
        Assert.True(TCPControl.Licensed())
        Dim port As Integer = TCPControl.FindAvailableServerPort(56500)
        TCPControl.StartTCPListener(port)
        Try
            Thread.Sleep(300)
            Using client As New TcpClient("127.0.0.1", port)
                Dim s As NetworkStream = client.GetStream()
                Assert.Equal("OK", ReadText(s, 2))
                ' Requests one after another on the connection, the last longer than a read.
                Dim first As Byte() = System.Text.Encoding.ASCII.GetBytes("B001000003abc")
                s.Write(first, 0, first.Length)
                Assert.Equal("000004B1:3", ReadText(s, 10))
                Dim longText As String = New String("x"c, 5000)
                Dim one As Byte() = System.Text.Encoding.ASCII.GetBytes("R000005000" & longText)
                s.Write(one, 0, one.Length)
                Assert.Equal("000007R0:5000", ReadText(s, 13))
            End Using
        Finally
            TCPControl.CloseTCPListener()
        End Try
    End Sub

    <Fact>
    Public Sub EachClientGetsItsOwnReplyAndWholeCharacters()
        ' 1000 Lao characters are 3000 UTF-8 bytes, sent in two parts that split one character.
        Dim server As New Thread(Sub() ServePipe({2002, 8})) With {.IsBackground = True}
        server.Start()
        Thread.Sleep(200)
        Dim port As Integer = TCPControl.FindAvailableServerPort(56600)
        TCPControl.StartTCPListener(port)
        Try
            Thread.Sleep(300)
            Using first As TcpClient = Connect(port), second As TcpClient = Connect(port)
                Dim lao As Byte() = System.Text.Encoding.UTF8.GetBytes("J000001000" & New String("ກ"c, 1000))
                first.GetStream().Write(lao, 0, 1001)
                Thread.Sleep(300)
                first.GetStream().Write(lao, 1001, lao.Length - 1001)
                Assert.Equal("000007J0:1000", ReadText(first.GetStream(), 13))
                ' The connection made last does not take the first one's reply.
                Dim request As Byte() = System.Text.Encoding.ASCII.GetBytes("B001000003abc")
                first.GetStream().Write(request, 0, request.Length)
                Assert.Equal("000004B1:3", ReadText(first.GetStream(), 10))
            End Using
        Finally
            TCPControl.CloseTCPListener()
        End Try
    End Sub

    <Fact>
    Public Sub ARequestWithoutTheMainProgramEndsTheConnection()
        Dim port As Integer = TCPControl.FindAvailableServerPort(56700)
        TCPControl.StartTCPListener(port)
        Try
            Thread.Sleep(300)
            Using client As TcpClient = Connect(port)
                Dim request As Byte() = System.Text.Encoding.ASCII.GetBytes("B001000003abc")
                client.GetStream().Write(request, 0, request.Length)
                ' After the pipe's 15 seconds the connection closes instead of waiting on.
                Assert.Equal(-1, client.GetStream().ReadByte())
            End Using
        Finally
            TCPControl.CloseTCPListener()
        End Try
    End Sub

End Class
