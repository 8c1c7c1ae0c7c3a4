' Shows a tunnel's TunnelStatus text in a dialog titled with the localized
' ComputerScreen/TunnelStatus string. Execute accepts a computer model, a collection whose first
' item is used, or a tunnel tag, and it ignores other parameter types, including Nothing. Both
' ShowTunnelStatusAction overloads first check the manager's Tunnels for the tag and show a
' not-started dialog when the tag is absent.
Namespace Commands.RemoteConnections
Public Class ShowRealTimePingCommand
    Inherits ActiveTunnelCommandBase

    Private ReadOnly _windowService As IxbeDor.Services.WindowService.Interfaces.IWindowService

    ''' <summary>
    ''' Unlike the data-access commands, this constructor does not check the window service for
    ''' Nothing.
    ''' </summary>
    Public Sub New(tunnelManager As MireVia.RemoteConnections.Tunnels.Interfaces.ITunnelManager, windowService As IxbeDor.Services.WindowService.Interfaces.IWindowService)
        MyBase.New(tunnelManager)

        _windowService = windowService
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Show Real Time Ping"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return IxbeDor.Classes.Constants.ShowRealTimePingCommandGuid
        End Get
    End Property

    Public Overrides Sub Execute(parameter As Object)
        If TypeOf parameter Is EvvaLin.Models.Computer Then
            ShowTunnelStatusAction(DirectCast(parameter, EvvaLin.Models.Computer))
            Return
        End If

        If TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
            ' Only the first computer is shown. An empty collection does nothing.
            Dim computers = DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Computer))
            If computers.Any() Then ShowTunnelStatusAction(computers.First())
            Return
        End If

        If TypeOf parameter Is String Then
            ShowTunnelStatusAction(DirectCast(parameter, String))
        End If
    End Sub

    Private Sub ShowTunnelStatusAction(tunnelTag As String)

        ' The ContainsKey check comes before the cast, so an unknown tag produces the generic
        ' not-started dialog. Only the cast and the dialog inside the Try are logged if they fail.
        If TunnelsManager.Tunnels.ContainsKey(tunnelTag) Then
            Try
                _windowService.ShowDialog(DirectCast(TunnelsManager.Tunnels(tunnelTag), clsTunnel).TunnelStatus, MireVia.Localization.LocalizationService.Instance.GetString("ComputerScreen", "TunnelStatus", True), IxbeDor.Services.WindowService.Enums.DialogButtons.OK)
            Catch exception As Exception
                g_Logger.LogEvent($"Unable to perform {CommandName} command as an error occured in {NameOf(ShowTunnelStatusAction)}(String). Message: {exception.Message}", EventLogEntryType.Error, 1, False)
            End Try

        Else
            _windowService.ShowDialog("Tunnel has not been started for this device.", "Tunnel Not Started", IxbeDor.Services.WindowService.Enums.DialogButtons.OK)
        End If
    End Sub

    Private Sub ShowTunnelStatusAction(model As EvvaLin.Models.Computer)
        ' The tag comes from the module values modTunnels.TunnelID and modMain.objConfig.Username
        ' rather than the base class members. Convert.ToInt32 turns an Id of "12" into 12.
        Dim tunnelTag As String = MireVia.RemoteConnections.Tunnels.TunnelTools.GetTunnelTag(modTunnels.TunnelID, modMain.objConfig.Username, model.ComputerName, Convert.ToInt32(model.Id))
        If TunnelsManager.Tunnels.ContainsKey(tunnelTag) Then
            Try
                _windowService.ShowDialog(DirectCast(TunnelsManager.Tunnels(tunnelTag), clsTunnel).TunnelStatus, MireVia.Localization.LocalizationService.Instance.GetString("ComputerScreen", "TunnelStatus", True), IxbeDor.Services.WindowService.Enums.DialogButtons.OK)
            Catch exception As Exception
                g_Logger.LogEvent($"Unable to perform {CommandName} command as an error occured in {NameOf(ShowTunnelStatusAction)}(EvvaLin.Models.Computer). Message: {exception.Message}", EventLogEntryType.Error, 1, False)
            End Try
        Else
            ' The not-started message names the computer and its Id, so a computer called PC1 with
            ' Id 12 reads as PC1 (12).
            _windowService.ShowDialog($"Tunnel for computer {model.ComputerName} ({model.Id}) has not been started.", "Tunnel Not Started", IxbeDor.Services.WindowService.Enums.DialogButtons.OK)
        End If
    End Sub
End Class
End Namespace
