' Ports 1221 and 99 are fixed by the code, so these tests stay in one class and run in turn.
Public Class ServiceTests
    <Fact>
    Public Sub TcpServiceReturnsWhatTheClientSent()
        Dim service As New TcpService()
        service.StartListener()
        ' 3000 ASCII characters encode as 3000 bytes, matching the count passed to Write.
        Dim text As New String("x"c, 3000)
        Dim wait = Task.Run(Function() service.WaitForTCP())
        Using client As New TcpClient("127.0.0.1", 1221)
            client.GetStream().Write(Encoding.ASCII.GetBytes(text), 0, text.Length)
        End Using
        Assert.True(wait.Wait(5000))
        ' Stopping before the equality check keeps a mismatch from leaving port 1221 held.
        service.StopListener()
        Assert.Equal(text, CStr(wait.Result))
    End Sub

    <Fact>
    Public Sub SendUdpReachesWaitForUdpOnTheSameHost()
        Dim service As New UdpService()
        Dim wait = Task.Run(Function() service.WaitForUDP())
        ' A datagram arriving before WaitForUDP binds is dropped, so this resends it; 50 tries of
        ' 100 ms cap the wait near five seconds.
        For i = 1 To 50
            service.SendUDP("hello", "127.0.0.1")
            If wait.Wait(100) Then Exit For
        Next
        Assert.True(wait.IsCompleted)
        Assert.Equal("hello", CStr(wait.Result))
    End Sub
End Class
