Imports System
Imports System.Text
Imports System.Threading
Imports System.IO
Imports System.IO.Pipes
Imports System.Windows.Forms
Imports System.Net.Sockets
Imports System.Net.NetworkInformation

Public Module TCPControl
    Dim tcpThread As Thread
    Dim tcpListener As TcpListener
    Dim newClient As Client
    Dim tcpPort As Integer
    Dim cmd, arg As Byte
    Dim OutputString As String
    Dim nChars As Integer
    Dim PipeLock As New Object

    Public Sub StartTCPListener(ByVal port As Integer)
        'Start a thread to listen on the TCP socket
        tcpPort = port
        tcpThread = New Thread(AddressOf Listen)
        tcpThread.Start()
    End Sub

    Public Sub CloseTCPListener()
        'Close the currently running TCP listener
        Try
            tcpListener.Stop()
        Catch
        End Try
    End Sub

    Private Sub Listen()
        'Task called by the thread to listen for TCP connections
        'A TCP server is basically always running, simply sleeping waiting for an incoming connection
        'To work like a traditional client, you can link by making a TCP connection from your application to
        'the server and then sending in the first byte a command code as an 'Up' character (1 to 255),
        'a command option as a number (3 characters, 0 to 255), the length you are sending in (6 characters, padded
        'with zeroes) and the string to send, then eventually reading the response from the server. You should
        'not send any string longer that 100,000 characters
        'For multiple requests, you can send multiple commands over the same connection.
        Dim started As Boolean = False
        Try
            tcpListener = New TcpListener(System.Net.IPAddress.Loopback, tcpPort)
            tcpListener.Start()
            started = True
            'In the application, you can now use a TCP client to connect to this server
            Do
                'This thread will block until there's an incoming connection waiting - We are now listening!
                newClient = New Client(tcpListener.AcceptSocket)
                AddHandler newClient.Disconnected, AddressOf OnDisconnected 'ignore
                AddHandler newClient.DataReceived, AddressOf OnDataReceived 'run each line
            Loop
        Catch ex As Exception
            ' Stopping the listener ends AcceptSocket here too; only a failed start is reported.
            If Not started Then MsgBox("Unable to listen on TCP port " & tcpPort & ":" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "CyteNex 8 TCP Link for InDesign")
        End Try
    End Sub

    Private Sub OnDisconnected()
        'Stuff when disconnected (ignore for now)
    End Sub

    Private Sub OnDataReceived(ByVal sender As Client, ByVal Data As String)
        'Line of data sent to the client from the remote program
        'Assume first byte is the command to send
        ' Each connection keeps its own request and gets its own reply; one request at a time
        ' goes to the pipe.
        SyncLock PipeLock
            If sender.Waiting Then
                sender.Cmd = CByte(AscW(Data.Chars(0)))
                sender.Arg = Val(Mid(Data, 2, 3)) 'Command option as 3 digits
                sender.NChars = Val(Mid(Data, 5, 6)) 'Number of characters in the rest of the string as 6 digits, eg "000042"
                sender.InputString = Mid(Data, 11)
                sender.Waiting = False
            Else
                sender.InputString += Data
            End If
            If sender.InputString.Length >= sender.NChars Then
                'Got all of the data
                cmd = sender.Cmd
                arg = sender.Arg
                OutputString = ProcessData(sender.InputString)
                'Send back the result
                nChars = OutputString.Length
                OutputString = nChars.ToString("000000") + OutputString
                While Len(OutputString) > 100
                    sender.Send(Left(OutputString, 100))
                    OutputString = Mid(OutputString, 101)
                End While
                sender.Send(OutputString)
                'Wait for next command
                sender.Waiting = True
            End If
        End SyncLock
    End Sub

    Public Function ProcessData(ByVal data As String) As String
        If Len(data) = 0 Then Return ""
        Using pipeClient As New NamedPipeClientStream("BrireLor") 'inter-process communication
            Dim strResult As String
            ' A closed main program is given up after 15 seconds, as in Licensed.
            pipeClient.Connect(15000)
            Dim ss As New StreamString(pipeClient)

            'Send a request from client to server
            ss.WriteString(cmd, arg, data)
            strResult = ss.ReadString()
            pipeClient.Close()
            Return strResult
        End Using
    End Function

    Friend Function Licensed() As Boolean
        Dim pipeClient As New NamedPipeClientStream("BrireLor")
        Dim strResult As String
        Dim licence As Integer
        Try
            pipeClient.Connect(15000) 'this will timeout if we aren't licensed
        Catch
            Return False
        End Try
        pipeClient.Close()
        cmd = CByte(AscW("A"))
        arg = CByte(2)
        strResult = ProcessData("Test")
        licence = 0
        Try
            licence = Convert.ToInt16(strResult)
        Catch
            licence = 0
        End Try
        Return (licence And 7) = 7
    End Function

    Public Function FindAvailableServerPort(Optional ByVal port As Integer = 55001) As Integer
        Dim portArray() As Integer
        Dim properties As IPGlobalProperties = IPGlobalProperties.GetIPGlobalProperties()
        Dim connections() As System.Net.IPEndPoint = properties.GetActiveTcpListeners()
        Dim n, m As Integer
        m = UBound(connections)
        If m < 0 Then Return port 'No listeners at all
        ReDim portArray(m)
        For n = 0 To UBound(connections)
            portArray(n) = connections(n).Port
        Next
        Array.Sort(portArray)
        Do While port < 59000
            If Array.BinarySearch(portArray, port) < 0 Then
                Return port
            End If
            port += 1
        Loop
        Return 0 'No available ports
    End Function

    Public Function FindDefaultTCPPort() As Integer
        'Read the default port number from the application data directory
        Dim appPath As String
        Dim tcpPortText As String
        Dim defaultPort As Integer = 55001
        appPath = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        If appPath = "" Then
            Return defaultPort 'No application data directory specified?
        End If
        Try
            tcpPortText = My.Computer.FileSystem.ReadAllText(appPath + "\BrireLor\IDLink.txt")
        Catch ex As DirectoryNotFoundException
            Return defaultPort 'Typical error if no programs have yet been saved
        Catch ex As FileNotFoundException
            Return defaultPort 'Typical error if no programs have yet been saved
        End Try
        Return Val(tcpPortText)
    End Function

    Public Sub SaveDefaultTCPPort(ByVal tcpPort As Integer)
        'Save the default port number into the application data directory
        Dim appPath As String
        appPath = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        If appPath = "" Then Return 'ignore - if we don't have an application data directory, what can we do?
        If Not My.Computer.FileSystem.DirectoryExists(appPath) Then
            My.Computer.FileSystem.CreateDirectory(appPath)
        End If
        appPath += "\BrireLor"
        If Not My.Computer.FileSystem.DirectoryExists(appPath) Then
            My.Computer.FileSystem.CreateDirectory(appPath)
        End If
        My.Computer.FileSystem.WriteAllText(appPath + "\IDLink.txt", tcpPort.ToString, False)
    End Sub

    ' Defines the data protocol for reading and writing strings on our stream 
    Public Class StreamString
        Private ioStream As Stream
        Private streamEncoding As UnicodeEncoding
        Public Sub New(ByVal ioStream As Stream)
            Me.ioStream = ioStream
            streamEncoding = New UnicodeEncoding(False, False)
        End Sub
        Public Function ReadString() As String
            'read the data you need from the pipe here.
            Dim len As Integer = 0
            len = ioStream.ReadByte()
            len = len + ioStream.ReadByte * 256
            Dim inBuffer(len - 1) As Byte
            ' A long reply can take several reads.
            Dim got As Integer = 0
            Dim n As Integer = 1
            While got < len And n > 0
                n = ioStream.Read(inBuffer, got, len - got)
                got += n
            End While
            Return streamEncoding.GetString(inBuffer)
        End Function

        Public Function WriteString(ByVal cmd As Byte, ByVal arg As Byte, ByVal outString As String) As Integer
            Dim outBuffer() As Byte = New Byte(2 * Microsoft.VisualBasic.Strings.Len(outString) + 2) {}
            outBuffer(0) = cmd
            outBuffer(1) = arg
            Dim len As Integer = streamEncoding.GetBytes(outString, 0, outString.Length, outBuffer, 2)
            len = len + 2
            ioStream.Write(outBuffer, 0, len)
            ioStream.Flush()

            Return len
        End Function
    End Class
End Module
