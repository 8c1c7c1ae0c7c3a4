#Region "Imports"
Imports EvvaLin.Models
Imports MireVia.RemoteConnections.Tunnels
Imports MireVia.RemoteConnections.Tunnels.Interfaces

#End Region

Namespace Commands.RemoteConnections

#Region "Active Tunnel Command Base"
    Partial Public MustInherit Class ActiveTunnelCommandBase
        Inherits CommandBase

#Region "Constructor"
        Public Sub New(tunnelManager As ITunnelManager)
            ' A tunnel manager is required; every check and action in derived commands goes
            ' through it.
            If tunnelManager Is Nothing Then Throw New ArgumentNullException("TunnelManager")
            _tunnelManager = tunnelManager
        End Sub
#End Region

#Region "Properties"
        ''' <summary>
        ''' An ITunnelManager from a remote connection.
        ''' </summary>
        ''' <remarks>
        ''' To set this property, use one of the tunnel manager constructors.
        ''' </remarks>
        Public ReadOnly Property TunnelsManager As ITunnelManager
            Get
                Return _tunnelManager
            End Get
        End Property

        ''' <summary>
        ''' Read from modTunnels on every access, so it always reflects the current value.
        ''' </summary>
        Public ReadOnly Property TunnelId As Integer
            Get
                Return modTunnels.TunnelID
            End Get
        End Property

        Public ReadOnly Property UserName As String
            Get
                Return objConfig.Username
            End Get
        End Property


#End Region

#Region "Methods"

#Region "Virtual Overrides"
        ''' <summary>
        ''' A String is taken as a tunnel tag. A collection must hold exactly one computer. In every
        ''' case the command is allowed only when a matching tunnel exists.
        ''' </summary>
        Public Overrides Function MayExecute(parameter As Object) As Boolean

            ' Check if the provided computer has an open tunnel
            If TypeOf parameter Is EvvaLin.Models.Computer Then
                Return CheckComputerMayExecute(DirectCast(parameter, EvvaLin.Models.Computer))
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
                Dim mixedTarget = DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Computer))
                If mixedTarget.Count <> 1 Then
                    Return False

                Else
                    Return CheckComputerMayExecute(mixedTarget.First())
                End If

            ElseIf TypeOf parameter Is String Then
                Return _tunnelManager.DoesTunnelExist(DirectCast(parameter, String))
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Always True, because MayExecute depends on which tunnels currently exist, not only on
        ''' the parameter.
        ''' </summary>
        Public Overrides ReadOnly Property MayExecuteChanges As Boolean
            Get
                Return True
            End Get
        End Property

#End Region

        Private Function CheckComputerMayExecute(model As EvvaLin.Models.Computer) As Boolean
            ' A blank computer name can never match a tunnel, so it is refused before the tag is
            ' built.
            If String.IsNullOrWhiteSpace(model.ComputerName) Then Return False

            Dim computerId = -1
            If Not Int32.TryParse(model.Id, computerId) AndAlso computerId < 1 Then Return False

            Return _tunnelManager.DoesTunnelExist(TunnelTools.GetTunnelTag(modTunnels.TunnelID, modMain.objConfig.Username, model.ComputerName, computerId))
        End Function

        ''' <summary>
        ''' Returns "" when the computer name is blank. Otherwise it builds the tag from the current
        ''' tunnel id, the configured user name, the computer name and the parsed id.
        ''' </summary>
        Public Function GetTunnelTagForModel(model As EvvaLin.Models.Computer) As String
            If String.IsNullOrWhiteSpace(model.ComputerName) Then Return ""

            Dim computerId = -1
            If Not Int32.TryParse(model.Id, computerId) AndAlso computerId < 1 Then Return ""

            Return TunnelTools.GetTunnelTag(modTunnels.TunnelID, modMain.objConfig.Username, model.ComputerName, computerId)
        End Function
#End Region


    End Class
#End Region

End Namespace
