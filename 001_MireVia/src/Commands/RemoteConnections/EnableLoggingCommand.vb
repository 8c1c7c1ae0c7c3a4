' Sets the log level of tunnels to Enabled. Execute routes a computer model, a collection of
' models or a tunnel tag to the matching EnableLoggingAction overload. The model overloads build a
' tag from TunnelId, UserName, the computer name and the parsed Id. Every path ends in the tag
' overload, which changes a tunnel only if the manager reports that it exists.
Imports EvvaLin.DataAccess

Namespace Commands.RemoteConnections
Public Class EnableLoggingCommand
    Inherits ActiveTunnelCommandBase

    Private ReadOnly _dal As IControlCenterDAL
    Private ReadOnly _windowService As IxbeDor.Services.WindowService.Interfaces.IWindowService

    ''' <summary>
    ''' Both the data access layer and the window service must be non-null. The window service is
    ''' needed for the invalid-argument dialog in Execute.
    ''' </summary>
    Public Sub New(dal As IControlCenterDAL, windowService As IxbeDor.Services.WindowService.Interfaces.IWindowService, tunnelManager As MireVia.RemoteConnections.Tunnels.Interfaces.ITunnelManager)
        MyBase.New(tunnelManager)

        If dal Is Nothing Then Throw New ArgumentNullException("Data Access Layer")
        If windowService Is Nothing Then Throw New ArgumentException("Window Service")

        _dal = dal
        _windowService = windowService
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Enable Logging"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return IxbeDor.Classes.Constants.EnableTunnelLoggingCommandGuid
        End Get
    End Property

    Public Overrides Sub Execute(parameter As Object)
        If TypeOf parameter Is EvvaLin.Models.Computer Then
            EnableLoggingAction(DirectCast(parameter, EvvaLin.Models.Computer))
            Return
        End If

        If TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
            EnableLoggingAction(DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Computer)))
            Return
        End If

        If TypeOf parameter Is String Then
            EnableLoggingAction(DirectCast(parameter, String))
            Return
        End If

        ' Reached for any other type, including Nothing, because TypeOf Nothing is always False.
        _windowService.ShowDialog("The enable logging command requires either a computer model object or the tunnel tag.", "Invalid Argument", IxbeDor.Services.WindowService.Enums.DialogButtons.OK)
    End Sub

    ''' <summary>
    ''' A tag with no tunnel is skipped silently. An exception from the lookup or from the cast to
    ''' clsTunnel is logged and swallowed.
    ''' </summary>
    Private Sub EnableLoggingAction(tunnelTag As String)
        Try
            If TunnelsManager.DoesTunnelExist(tunnelTag) Then
                DirectCast(TunnelsManager.Tunnels(tunnelTag), clsTunnel).LogLevel = Global.MireVia.RemoteConnections.Tunnels.TunnelLoggingLevel.Enabled
            End If
        Catch exception As Exception
            g_Logger.LogEvent($"An error occured while attempting to enable tunnel logging. Exception Message: {exception.Message}", EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Private Sub EnableLoggingAction(computerModel As EvvaLin.Models.Computer)
        If computerModel Is Nothing Then Return

        ' Integer.Parse runs outside any Try, so a non-numeric Id such as "abc" throws to the
        ' caller. An Id of "42" gives client id 42 for the tag.
        Dim clientId As Integer = Integer.Parse(computerModel.Id)
        Dim computerName As String = computerModel.ComputerName
        Dim tunnelTag As String = MireVia.RemoteConnections.Tunnels.TunnelTools.GetTunnelTag(TunnelId, UserName, computerName, clientId)

        EnableLoggingAction(tunnelTag)
    End Sub

    ''' <summary>
    ''' Each model gets its own tag and call, and an empty collection does nothing. A parse failure
    ''' stops the loop, and the tunnels before it stay changed.
    ''' </summary>
    Private Sub EnableLoggingAction(computerModels As IEnumerable(Of EvvaLin.Models.Computer))
        If computerModels Is Nothing Then Return
        For Each model As EvvaLin.Models.Computer In computerModels
            Dim clientId As Integer = Integer.Parse(model.Id)
            Dim computerName As String = model.ComputerName
            Dim tunnelTag As String = MireVia.RemoteConnections.Tunnels.TunnelTools.GetTunnelTag(TunnelId, UserName, computerName, clientId)

            EnableLoggingAction(tunnelTag)
        Next
    End Sub

End Class
End Namespace
