' Defines five tunnel command messages that share the computer id and name held by
' TunnelInternalCommandMessageBase and differ only in command id: opening, opened, close, start
' redirector and stop redirector. Both redirector messages add a redirector name. Each constructor
' forwards the computer id and name unchanged to the base, so the command id is what a receiver
' must check to tell them apart.
Imports EvvaLinCommon

Namespace MessagingService.InternalCommands.Tunnel
    ''' <summary>
    ''' Tagged OpeningTunnel; like OpenedTunnelMessage and CloseTunnelMessage, it carries only the
    ''' computer id and name.
    ''' </summary>
    Public Class OpeningTunnelMessage
        Inherits TunnelInternalCommandMessageBase
        Public Overrides ReadOnly Property InternalCommandId() As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.OpeningTunnel
            End Get
        End Property

        Public Sub New(ByVal computerId As Integer, ByVal computerName As String)
            MyBase.New(computerId, computerName)
        End Sub
    End Class

    ''' <summary>
    ''' Same shape as OpeningTunnelMessage; only the OpenedTunnel id distinguishes the two.
    ''' </summary>
    Public Class OpenedTunnelMessage
        Inherits TunnelInternalCommandMessageBase
        Public Overrides ReadOnly Property InternalCommandId() As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.OpenedTunnel
            End Get
        End Property

        Public Sub New(ByVal computerId As Integer, ByVal computerName As String)
            MyBase.New(computerId, computerName)
        End Sub
    End Class

    ''' <summary>
    ''' Tagged CloseTunnel, with no data beyond the computer id and name.
    ''' </summary>
    Public Class CloseTunnelMessage
        Inherits TunnelInternalCommandMessageBase
        Public Overrides ReadOnly Property InternalCommandId() As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.CloseTunnel
            End Get
        End Property

        Public Sub New(ByVal computerId As Integer, ByVal computerName As String)
            MyBase.New(computerId, computerName)
        End Sub
    End Class

    ''' <summary>
    ''' Adds a redirector name to the base computer fields; the name is stored as given, with no
    ''' check for Nothing or empty.
    ''' </summary>
    Public Class StartRedirectorMessage
        Inherits TunnelInternalCommandMessageBase
        Public Overrides ReadOnly Property InternalCommandId() As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.StartRedirector
            End Get
        End Property
        Public Property RedirectorName As String
        Public Sub New(ByVal computerId As Integer, ByVal computerName As String, ByVal redirectorName As String)
            MyBase.New(computerId, computerName)
            Me.RedirectorName = redirectorName
        End Sub
    End Class

    ''' <summary>
    ''' Mirrors StartRedirectorMessage field for field; only the StopRedirector id tells them apart.
    ''' </summary>
    Public Class StopRedirectorMessage
        Inherits TunnelInternalCommandMessageBase
        Public Overrides ReadOnly Property InternalCommandId() As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.StopRedirector
            End Get
        End Property
        Public Property RedirectorName As String
        Public Sub New(ByVal computerId As Integer, ByVal computerName As String, ByVal redirectorName As String)
            MyBase.New(computerId, computerName)
            Me.RedirectorName = redirectorName
        End Sub
    End Class
End Namespace
