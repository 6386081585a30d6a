' Waits on the port given as the argument for one TCP message, then one UDP datagram.
Module Program
    Sub Main(ByVal args As String())
        Dim port As Integer = CInt(args(0))
        Dim report As New ReportObject()
        Dim tcp As New TcpReceiver(port)
        tcp.StartListener()
        report.Message = tcp.WaitForTCP()
        tcp.StopListener()
        Console.WriteLine("TCP: " & report.Message)
        report.Message = New UdpReceiver(port).WaitForUDP()
        Console.WriteLine("UDP: " & report.Message)
    End Sub
End Module
