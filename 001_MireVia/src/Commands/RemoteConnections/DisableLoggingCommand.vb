Imports MireVia.Commands.RemoteConnections
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.RemoteConnections.Tunnels.Interfaces
Imports EvvaLin.Models
Imports EvvaLin.Interfaces
Imports MireVia.RemoteConnections.Tunnels
Imports IxbeDor.Services.WindowService.Interfaces
Imports IxbeDor.Services.WindowService.Enums

Namespace Commands.RemoteConnections
    ''' <summary>
    ''' Disables logging on the tunnel with the name of the PC associated.
    ''' </summary>
    Partial Public Class DisableLoggingCommand
        Inherits ActiveTunnelCommandBase

#Region "Constructor"
        Public Sub New(dal As IControlCenterDAL, windowService As IWindowService, tunnelManager As ITunnelManager)
            MyBase.New(tunnelManager)
            ' Both checks fail with an ArgumentException or a subclass of it, so catching
            ' ArgumentException covers either.
            If dal Is Nothing Then Throw New ArgumentNullException("Data Access Layer")
            If windowService Is Nothing Then Throw New ArgumentException("Window Service")
            _dal = dal
            _windowService = windowService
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
                Return "Disable Logging"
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
                Return IxbeDor.Classes.Constants.DisableTunnelLoggingCommandGuid
            End Get
        End Property
#End Region

#Region "Methods"

        ''' <summary>
        ''' Open and execute any attached tasks or behaviors for the command.
        ''' </summary>
        Public Overrides Sub Execute(parameter As Object)
            ' Unlike Close Tunnel, a collection here has every computer handled. Any other
            ' parameter type shows a dialog instead of logging.
            If TypeOf parameter Is EvvaLin.Models.Computer Then
                DisableLoggingAction(DirectCast(parameter, EvvaLin.Models.Computer))
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
                DisableLoggingAction(DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Computer)))
            ElseIf TypeOf parameter Is String Then
                DisableLoggingAction(DirectCast(parameter, String))
            Else
                _windowService.ShowDialog("The disable logging command requires either a computer model object or the tunnel tag.", "Invalid Argument", DialogButtons.OK)
            End If


        End Sub


        Private Sub DisableLoggingAction(tunnelTag As String)
            Try
                If TunnelsManager.DoesTunnelExist(tunnelTag) Then
                    ' An unknown tag is skipped silently. An existing tunnel keeps running with
                    ' logging set to None.
                    DirectCast(TunnelsManager.Tunnels(tunnelTag), clsTunnel).LogLevel = TunnelLoggingLevel.None
                End If
            Catch ex As Exception
                g_Logger.LogEvent($"An error occured while attempting to disable tunnel logging. Exception Message: {ex.Message}", EventLogEntryType.Error, 1, False)
            End Try
        End Sub

        Private Sub DisableLoggingAction(computerModel As EvvaLin.Models.Computer)
            If computerModel Is Nothing Then Return
            ' Int32.Parse throws on a non-numeric Id, and nothing in this method catches it.
            Dim computerId = Int32.Parse(computerModel.Id)
            Dim computerName = computerModel.ComputerName
            ' The tag is built from the same four values the base class uses in MayExecute, so it
            ' matches the tag that check found.
            Dim tag = TunnelTools.GetTunnelTag(TunnelId, UserName, computerName, computerId)

            DisableLoggingAction(tag)
        End Sub

        Private Sub DisableLoggingAction(computerModels As IEnumerable(Of EvvaLin.Models.Computer))
            If computerModels Is Nothing Then Return
            ' A Parse failure on one computer stops the loop for the computers after it.
            For Each computerModel As EvvaLin.Models.Computer In computerModels
                Dim computerId = Int32.Parse(computerModel.Id)
                Dim computerName = computerModel.ComputerName
                Dim tag = TunnelTools.GetTunnelTag(TunnelId, UserName, computerName, computerId)

                DisableLoggingAction(tag)
            Next

        End Sub

#End Region

    End Class
End Namespace
