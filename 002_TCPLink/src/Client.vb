Imports System.Net.Sockets

Public Class Client

    Private Const BUFSIZE As Integer = 32768
    Private Const TBLOCK As Integer = 1024

    Private byteData(BUFSIZE) As Byte
    Private mySocket As Socket
    ' Keeps the bytes of a character that a block splits until the next block completes it.
    Private utf8 As System.Text.Decoder = System.Text.Encoding.UTF8.GetDecoder()

    ' This connection's request in progress: its command, option, length and the text so far.
    Friend Waiting As Boolean = True
    Friend Cmd, Arg As Byte
    Friend NChars As Integer
    Friend InputString As String

    Friend Event Disconnected()
    Friend Event DataReceived(ByVal sender As Client, ByVal Data As String)

    Friend Sub New(ByVal s As Socket)

        mySocket = s
        Send("OK")
        mySocket.BeginReceive(byteData, 0, TBLOCK, SocketFlags.None, AddressOf DoReceive, Nothing)

    End Sub

    Private Sub DoReceive(ByVal ar As IAsyncResult)

        Try

            Dim iRx As Integer = mySocket.EndReceive(ar)

            ' Zero bytes read means the peer has closed the connection.
            If iRx < 1 Then
                RaiseEvent Disconnected()
                Return
            End If

            ' Queued bytes are drained only while another 1024-byte block fits, so reading stops
            ' once 31744 bytes are held. One message can span several DataReceived events.
            While mySocket.Available > 0 And iRx < (BUFSIZE - TBLOCK)
                Dim block As Integer = mySocket.Receive(byteData, iRx, TBLOCK, SocketFlags.None)
                iRx += block
            End While

            Dim chars(iRx) As Char
            Dim msg As String = New String(chars, 0, utf8.GetChars(byteData, 0, iRx, chars, 0))
            RaiseEvent DataReceived(Me, msg)
            mySocket.BeginReceive(byteData, 0, TBLOCK, SocketFlags.None, AddressOf DoReceive, Nothing)

        Catch ex As Exception
            RaiseEvent Disconnected()
            ' The peer learns that its request failed (e.g. the main program is closed).
            mySocket.Close()

        End Try

    End Sub

    Public Sub Send(ByVal Data As String)

        ' An empty reply is replaced by one character so the peer always receives some bytes.
        If Data = "" Then
            Data = "￼"
        End If
        Dim bytes = System.Text.Encoding.UTF8.GetBytes(Data)
        mySocket.Send(bytes)

    End Sub

End Class
