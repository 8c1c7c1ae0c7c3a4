' Copies the status text of one tunnel to the clipboard. Execute accepts a computer model, a
' collection of models or a tunnel tag string. It turns a model into a tag through the base
' class's GetTunnelTagForModel, then passes the tag to CopyTunnelStatusAction.
Namespace Commands.RemoteConnections
Public Class CopyTunnelStatusCommand
    Inherits ActiveTunnelCommandBase

    Public Sub New(tunnelManager As MireVia.RemoteConnections.Tunnels.Interfaces.ITunnelManager)
        MyBase.New(tunnelManager)
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Copy Tunnels Status"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return IxbeDor.Classes.Constants.CopyTunnelStatusCommandGuid
        End Get
    End Property

    ''' <summary>
    ''' Any other parameter type, Nothing included, matches none of the TypeOf checks, so it is
    ''' ignored without a message or log entry.
    ''' </summary>
    Public Overrides Sub Execute(parameter As Object)
        If TypeOf parameter Is EvvaLin.Models.Computer Then
            CopyTunnelStatusAction(GetTunnelTagForModel(DirectCast(parameter, EvvaLin.Models.Computer)))
            Return
        End If

        If TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
            ' Only the first computer is used. An empty collection does nothing.
            Dim computers = DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Computer))
            If computers.Any() Then CopyTunnelStatusAction(GetTunnelTagForModel(computers.First()))
            Return
        End If

        If TypeOf parameter Is String Then
            CopyTunnelStatusAction(DirectCast(parameter, String))
        End If
    End Sub

    ''' <summary>
    ''' Looks the tag up in the manager's Tunnels, casts the entry to clsTunnel and sets its
    ''' TunnelStatus as clipboard text. A failing lookup, cast or clipboard call is logged and not
    ''' rethrown.
    ''' </summary>
    Private Sub CopyTunnelStatusAction(tunnelTag As String)
        Try
            My.Computer.Clipboard.SetText(DirectCast(TunnelsManager.Tunnels(tunnelTag), clsTunnel).TunnelStatus)
        Catch exception As Exception
            g_Logger.LogEvent($"An error occured in {CommandName} command during method {NameOf(CopyTunnelStatusAction)}. Message: {exception.Message}", EventLogEntryType.Error, 1, False)
        End Try
    End Sub
End Class
End Namespace
