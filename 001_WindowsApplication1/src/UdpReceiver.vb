' Each WaitForUDP call binds a new socket to the port, blocks for one datagram, and returns it as
' ASCII text.
Imports System.Net.Sockets
Imports System.Text
Imports System.Net
Public Class UdpReceiver
    Dim port As Integer
    Public Sub New(ByVal _port As Integer)
        port = _port
    End Sub

    Function WaitForUDP()
        Dim udpclient As New UdpClient(port)
        Dim receiveBytes(1024) As Byte
        ' Receive returns a new array sized to the datagram.
        receiveBytes = udpclient.Receive(New IPEndPoint(IPAddress.Any, port))
        Dim returnData As String = System.Text.Encoding.ASCII.GetChars(receiveBytes)
        udpclient.Close()
        Return returnData
    End Function

End Class
