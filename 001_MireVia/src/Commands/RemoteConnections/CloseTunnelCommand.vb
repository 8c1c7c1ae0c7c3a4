Imports MireVia.Commands.RemoteConnections
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.RemoteConnections.Tunnels.Interfaces
Imports EvvaLin.Models
Imports EvvaLin.Interfaces
Imports IxbeDor.Classes.TargetedObject
Imports MireVia.RemoteConnections.Tunnels

Namespace Commands.RemoteConnections
    ''' <summary>
    ''' Closes the tunnel with the name of the PC associated.
    ''' </summary>
    Public Class CloseTunnelCommand
        Inherits ActiveTunnelCommandBase

#Region "Fields"

#End Region

#Region "Constructor"
        Public Sub New(tunnelManager As ITunnelManager)
            MyBase.New(tunnelManager)
        End Sub
#End Region

#Region "Properties"
        ''' <summary>
        ''' Name of the command.
        ''' </summary>
        ''' <remarks>
        ''' Useful for input/binding in window elements.
        ''' </remarks>
        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Close Tunnel"
            End Get
        End Property

        ''' <summary>
        ''' Unique identifier for the command.
        ''' <remarks>
        ''' Associates a set of command permissisons with a given command.
        ''' </remarks>
        ''' </summary>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.CloseTunnelCommandGuid
            End Get
        End Property
#End Region

#Region "Methods"

#Region "Virtual Overrides"
        ''' <summary>
        ''' Open and execute any attached tasks or behaviors for the command.
        ''' </summary>
        Public Overrides Sub Execute(parameter As Object)
            ' Only the first computer of a collection is handled. MayExecute accepts a collection
            ' only when it holds exactly one computer.
            If TypeOf parameter Is EvvaLin.Models.Computer Then
                ' When the computer name is blank, the tag is "", and it is passed unchanged to
                ' the existence check.
                CloseTunnelAction(GetTunnelTagForModel(DirectCast(parameter, EvvaLin.Models.Computer)))
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
                CloseTunnelAction(GetTunnelTagForModel(DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Computer)).First))
            ElseIf TypeOf parameter Is String Then
                ' A String parameter is taken as the tunnel tag itself.
                CloseTunnelAction(DirectCast(parameter, String))
            End If

        End Sub
#End Region

        Private Sub CloseTunnelAction(tunnelTag As String)
            Try
                ' Existence is checked before indexing. The entry is cast to clsTunnel, so an
                ' entry of another type throws, and that error is logged below.
                If TunnelsManager.DoesTunnelExist(tunnelTag) Then
                    DirectCast(TunnelsManager.Tunnels(tunnelTag), clsTunnel).Stop()
                End If
            Catch e As Exception
                ' Failures are only logged; no dialog is shown.
                g_Logger.LogEvent($"An error occured in {CommandName} command during method {NameOf(CloseTunnelAction)}. Message: {e.Message}", EventLogEntryType.Error, 1, False)
            End Try

        End Sub

#End Region

    End Class
End Namespace
