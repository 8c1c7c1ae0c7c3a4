' Sends pings over tunnels. Execute passes a computer model, a collection of models or a tunnel
' tag to the PingRequestAction overload for that type. The model overloads build the tag from
' TunnelId, UserName, the computer name and the integer Id, then forward it to the string
' overload. That overload pings only tunnels the manager reports as existing.
Imports EvvaLin.DataAccess

Namespace Commands.RemoteConnections
Public Class PingRequestCommand
    Inherits ActiveTunnelCommandBase

    Private ReadOnly _dal As IControlCenterDAL
    Private ReadOnly _windowService As IxbeDor.Services.WindowService.Interfaces.IWindowService

    ''' <summary>
    ''' Throws when the data access layer or the window service is missing. Execute uses the window
    ''' service for the invalid-argument dialog.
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
            Return "Send Ping Request"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return IxbeDor.Classes.Constants.PingRequestCommandGuid
        End Get
    End Property

    Public Overrides Sub Execute(parameter As Object)
        If TypeOf parameter Is EvvaLin.Models.Computer Then
            PingRequestAction(DirectCast(parameter, EvvaLin.Models.Computer))
            Return
        End If

        If TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
            PingRequestAction(DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Computer)))
            Return
        End If

        If TypeOf parameter Is String Then
            PingRequestAction(DirectCast(parameter, String))
            Return
        End If

        ' Shown for every other parameter type. Nothing also ends here because it fails each
        ' TypeOf test.
        _windowService.ShowDialog("The Ping Request command requires either a computer model object or the tunnel tag.", "Invalid Argument", IxbeDor.Services.WindowService.Enums.DialogButtons.OK)
    End Sub

    Private Sub PingRequestAction(tunnelTag As String)
        ' An exception from any ping skips the remaining pings for this tag and is logged rather
        ' than rethrown.
        Try
            If TunnelsManager.DoesTunnelExist(tunnelTag) Then
                Dim bTunnel = DirectCast(TunnelsManager.Tunnels(tunnelTag), clsTunnel)
                ' The counter runs from 0 through 5 inclusive, so Ping is called six times per
                ' tunnel.
                Dim i As Integer = 0
                While i <= 5
                    bTunnel.Ping()
                    i = (i + 1)
                End While
            End If
        Catch exception As Exception
            g_Logger.LogEvent($"An error occured while attempting to send a ping request to a device. Exception Message: {exception.Message}", EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Private Sub PingRequestAction(computerModel As EvvaLin.Models.Computer)
        If computerModel Is Nothing Then Return

        ' Parsing happens before the guarded lookup, so an Id like "x1" throws to the caller,
        ' while "7" yields client id 7.
        Dim clientId As Integer = Integer.Parse(computerModel.Id)
        Dim computerName As String = computerModel.ComputerName
        Dim tunnelTag As String = MireVia.RemoteConnections.Tunnels.TunnelTools.GetTunnelTag(TunnelId, UserName, computerName, clientId)

        PingRequestAction(tunnelTag)
    End Sub

    ''' <summary>
    ''' Each model's tunnel receives its own six pings in turn. An empty collection does nothing,
    ''' and a bad Id stops the rest of the loop.
    ''' </summary>
    Private Sub PingRequestAction(computerModels As IEnumerable(Of EvvaLin.Models.Computer))
        If computerModels Is Nothing Then Return
        For Each model As EvvaLin.Models.Computer In computerModels
            Dim clientId As Integer = Integer.Parse(model.Id)
            Dim computerName As String = model.ComputerName
            Dim tunnelTag As String = MireVia.RemoteConnections.Tunnels.TunnelTools.GetTunnelTag(TunnelId, UserName, computerName, clientId)

            PingRequestAction(tunnelTag)
        Next
    End Sub


End Class
End Namespace
