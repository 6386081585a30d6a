' Collects the whole ASCII text sent over one TCP connection: call StartListener first, then each
' WaitForTCP blocks for a client, reads until the client closes, and closes it.
Imports System.Net.Sockets
Imports System.Text
Public Class TcpReceiver
    Dim tcplist As New TcpListener(1221)
    Dim tcpclient As TcpClient
    Dim port As Integer

    Public Sub New(ByVal _port As Integer)
        port = _port
    End Sub

    Sub StartListener()
        tcplist = New TcpListener(port)
        tcplist.Start()
    End Sub
    Sub StopListener()
        tcplist.Stop()
    End Sub
    Function WaitForTCP()
        tcpclient = tcplist.AcceptTcpClient()
        Try
            Dim stream As NetworkStream = tcpclient.GetStream()
            Dim bytes(1024) As Byte
            Dim data As String = Nothing
            Dim i As Int32
            i = stream.Read(bytes, 0, bytes.Length)
            ' Read returns 0 once the sender closes, so data gets everything sent; it stays
            ' Nothing if no bytes arrived.
            While (i <> 0)
                data = data + System.Text.ASCIIEncoding.ASCII.GetString(bytes, 0, i)
                i = stream.Read(bytes, 0, bytes.Length)
            End While
            Return data
        Finally
            tcpclient.Close()
        End Try
    End Function


End Class
