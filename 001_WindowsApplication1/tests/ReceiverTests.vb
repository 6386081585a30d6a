''' <summary>
''' Runs each blocking receive on a worker task while a loopback client sends, bounding every wait
''' so a hang fails the test. One started TcpReceiver serves two successive waits before
''' StopListener is called.
''' </summary>
Public Class ReceiverTests
    <Fact>
    Public Sub TcpReceiverReturnsWhatEachClientSentThenFreesThePort()
        Dim receiver As New TcpReceiver(5201)
        receiver.StartListener()
        Dim text As New String("x"c, 3000)
        Dim wait = Task.Run(Function() receiver.WaitForTCP())
        Using client As New TcpClient("127.0.0.1", 5201)
            client.GetStream().Write(Encoding.ASCII.GetBytes(text), 0, text.Length)
        End Using
        Assert.True(wait.Wait(5000))
        Assert.Equal(text, CStr(wait.Result))

        wait = Task.Run(Function() receiver.WaitForTCP())
        ' A client that connects and closes without writing must make the wait return Nothing.
        Using client As New TcpClient("127.0.0.1", 5201)
        End Using
        Assert.True(wait.Wait(5000))
        Assert.Null(wait.Result)

        receiver.StopListener()
        ' Starting a listener here throws if StopListener left port 5201 held.
        Dim listener As New TcpListener(IPAddress.Any, 5201)
        listener.Start()
        listener.Stop()
    End Sub

    <Fact>
    Public Sub UdpReceiverReturnsOneDatagram()
        Dim wait = Task.Run(Function() New UdpReceiver(5202).WaitForUDP())
        Using sender As New UdpClient()
            ' A datagram sent before the receiver binds is lost, so it is resent every 100 ms.
            For i = 1 To 50
                sender.Send(Encoding.ASCII.GetBytes("hello"), 5, "127.0.0.1", 5202)
                If wait.Wait(100) Then Exit For
            Next
        End Using
        Assert.True(wait.IsCompleted)
        Assert.Equal("hello", CStr(wait.Result))
    End Sub
End Class
