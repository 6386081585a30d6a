' With no arguments, waits for one TCP message on port 1221, then one UDP datagram on port 99.
' With a message and a host, sends the message to UDP port 99 of that host.
Module Program
    Sub Main(ByVal args As String())
        Dim udp As New UdpService()
        If args.Length = 2 Then
            udp.SendUDP(args(0), args(1))
            Return
        End If
        Dim report As New ReportObject()
        Dim tcp As New TcpService()
        tcp.StartListener()
        report.Message = tcp.WaitForTCP()
        tcp.StopListener()
        Console.WriteLine("TCP: " & report.Message)
        report.Message = udp.WaitForUDP()
        Console.WriteLine("UDP: " & report.Message)
    End Sub
End Module
