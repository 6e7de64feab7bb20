Imports System.Net
Imports System.Net.Sockets

Public Class PortTests

    <Fact>
    Public Sub SavedPortIsReadBack()
        Dim file As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\BrireLor\IDLink.txt"
        ' Without the saved-port file FindDefaultTCPPort falls back to 55001; after
        ' SaveDefaultTCPPort the next lookup returns the saved 55123.
        If IO.File.Exists(file) Then IO.File.Delete(file)
        Assert.Equal(55001, TCPControl.FindDefaultTCPPort())
        TCPControl.SaveDefaultTCPPort(55123)
        Assert.Equal(55123, TCPControl.FindDefaultTCPPort())
    End Sub

    <Fact>
    Public Sub AvailablePortSkipsAHeldPort()
        Dim port As Integer = 56400
        Dim held As TcpListener = Nothing
        ' Climbs from 56400 until a loopback listener starts, so the test ends up holding a port
        ' that no other program had; a SocketException means the port is taken and the next one is
        ' tried.
        Do
            Try
                held = New TcpListener(IPAddress.Loopback, port)
                held.Start()
            Catch ex As SocketException
                held = Nothing
                port += 1
            End Try
        Loop While held Is Nothing
        Try
            Assert.NotEqual(port, TCPControl.FindAvailableServerPort(port))
            Assert.True(TCPControl.FindAvailableServerPort(port) > port)
        Finally
            held.Stop()
        End Try
    End Sub

End Class
