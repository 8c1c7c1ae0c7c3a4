Namespace Access.Models
    ''' <summary>
    ''' A redirector of the redirectors table as the tunnel manager holds it: its name and menu
    ''' group, the probe flag, and per target kind (Console, Computer, Device, Probe, Mac, Unix,
    ''' Mobile, Basic) whether it is offered there. TunnelManager.GetRedirectors fills it row by row.
    ''' </summary>
    Public Class Redirector
        Public Property RedirectorID As Integer
        Public Property UseProbe As Integer
        Public Property Name As String
        Public Property Group As String
        Public Property Console As SByte
        Public Property Computer As SByte
        Public Property Device As SByte
        Public Property Probe As SByte
        Public Property Mac As SByte
        Public Property Unix As SByte
        Public Property Mobile As SByte
        Public Property Basic As SByte
    End Class
End Namespace
