' A UDP client bound at construction to a local endpoint or port, whose Socket method returns the
' underlying socket.
Imports System.Net

Friend Class clsUDP
    Inherits Net.Sockets.UdpClient
    Public Sub New(ByVal localEP As System.Net.IPEndPoint)
        MyBase.New(localEP)
    End Sub
    Public Sub New(ByVal port As Integer)
        MyBase.New(port)
    End Sub
    Public Function Socket() As System.Net.Sockets.Socket
        Return Client
    End Function
End Class
