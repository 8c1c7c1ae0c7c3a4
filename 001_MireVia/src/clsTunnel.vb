''' <summary>
''' Stand-in for the peer-to-peer tunnel to an agent (the "new tunnels" of the P2P engine, which
''' is not available here): it keeps the tunnel's state and its redirectors and sends nothing,
''' so a tunnel never connects. Code that opens tunnels falls back to the TCP redirectors.
''' </summary>
Public Class clsTunnel
    Implements IDisposable

    Public Property Name As String = ""
    Public Property ComputerID As Integer
    Public Property ComputerName As String = ""
    Public ReadOnly Property TimeCreated As Date = Date.Now
    Public Property LastTunnelActivity As Date = Date.Now
    Public Property LogLevel As Integer
    Public Property KeepRunning As Boolean
    Public ReadOnly Property Bandwidth As String = "0"
    Public ReadOnly Property Redirectors As New Hashtable

    Public mFinished As Boolean
    Public mReason As String = ""

    ''' <summary>False: without the P2P engine the tunnel never connects.</summary>
    Public ReadOnly Property Connected As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Started As Boolean
        Get
            Return Not mFinished
        End Get
    End Property

    Public ReadOnly Property Finished As Boolean
        Get
            Return mFinished
        End Get
    End Property

    Public ReadOnly Property Reason As String
        Get
            Return mReason
        End Get
    End Property

    Public ReadOnly Property TunnelStatus As String
        Get
            Return String.Format("Tunnel {0} to {1} ({2}): {3}, {4} redirector(s){5}", Name, ComputerName, ComputerID,
                                 If(mFinished, "finished", "not connected"), Redirectors.Count, If(mReason = "", "", ". " & mReason))
        End Get
    End Property

    ''' <summary>
    ''' Text for the agent; False, as nothing can be sent without a connection.
    ''' </summary>
    Public Function SendText(text As String) As Boolean
        Return Connected
    End Function

    Public Sub AddRedirector(redirector As Object)
        Dim key As String = If(TryCast(redirector, modTunnels.Redirector)?.mName, redirector.ToString())
        Redirectors(key) = redirector
        LastTunnelActivity = Date.Now
    End Sub

    Public Sub RemoveRedirector(name As String)
        Redirectors.Remove(name)
        LastTunnelActivity = Date.Now
    End Sub

    Public Sub [Stop]()
        mFinished = True
        If mReason = "" Then mReason = "Stopped"
        Redirectors.Clear()
    End Sub

    Public Sub Close(state As Object)
        [Stop]()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        [Stop]()
    End Sub
End Class
