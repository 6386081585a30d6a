' Sends and receives plain ASCII text messages over TCP port 1221 and UDP port 99. StartListener
' must run before WaitForTCP, which handles one client per call. UdpService opens a new socket for
' each call.
Imports WindowsApplication1.UdpService
Imports WindowsApplication1.TcpService
Imports WindowsApplication1.ReportObject


Public Class ReportObject
    Private _msg As String
    Public Property Message As String
        Get
            Return _msg
        End Get
        Set(ByVal value As String)
            _msg = value
        End Set
    End Property
End Class
Public Class TcpService
    ''' <summary>
    ''' The listener is created on port 1221 along with the object, but it accepts nothing until
    ''' StartListener runs.
    ''' </summary>
    Private tcplist As New System.Net.Sockets.TcpListener(1221)
    Private tcpclient As System.Net.Sockets.TcpClient
    Public Sub StartListener()
        tcplist.Start()
    End Sub
    Public Sub StopListener()
        tcplist.Stop()
    End Sub
    Public Function WaitForTCP()
        ' This blocks until a client connects. The Finally block closes the client even if reading
        ' throws.
        tcpclient = tcplist.AcceptTcpClient()
        Try
            Dim NewStream As System.Net.Sockets.NetworkStream = tcpclient.GetStream()
            Beep()
            Dim bytes(1024) As Byte
            Dim data As String = Nothing
            Dim numBytesRead As Integer
            numBytesRead = NewStream.Read(bytes, 0, bytes.Length)
            ' Loop to receive all the data sent by the client.
            While numBytesRead <> 0
                data = data + System.Text.Encoding.ASCII.GetString(bytes, 0, numBytesRead)
                numBytesRead = NewStream.Read(bytes, 0, bytes.Length)
            End While
            Return data
        Finally
            tcpclient.Close()
        End Try
    End Function
   
End Class
Public Class UdpService
    Public Function WaitForUDP()
        Dim udpclient As New System.Net.Sockets.UdpClient(99)
        Dim msg As Byte() = New Byte(1024) {}
        ' This blocks for one datagram from any sender on port 99. The port is bound only for this
        ' call.
        msg = udpclient.Receive(New System.Net.IPEndPoint(System.Net.IPAddress.Any, 99))
       
        Dim post As New String(System.Text.Encoding.ASCII.GetChars(msg))
        udpclient.Close()
        Return post
    End Function
    Public Sub SendUDP(ByVal msg As String, ByVal host As String)
        ' Sends from a free local port, so that a WaitForUDP on port 99 here can still receive.
        Using udpclient As New System.Net.Sockets.UdpClient()
            Dim msgbyte As Byte() = System.Text.Encoding.ASCII.GetBytes(msg)
            udpclient.Send(msgbyte, msgbyte.Length, host, 99)
        End Using
    End Sub
End Class
