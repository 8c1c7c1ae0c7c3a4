' Runs a bandwidth test over tunnels after the user confirms it. Execute sends a computer model, a
' collection of models or a tunnel tag to the matching StartBandwidthTestAction overload, and
' shows an invalid-argument dialog for anything else. The model overloads turn each computer into
' a tag. The string overload then resolves the tunnel, asks OK or Cancel, and starts the test.
Imports EvvaLin.DataAccess
Imports IxbeDor.Services.WindowService.Enums

Namespace Commands.RemoteConnections
Public Class StartBandwidthTestCommand
    Inherits ActiveTunnelCommandBase

    Private ReadOnly _dal As IControlCenterDAL
    Private ReadOnly _windowService As IxbeDor.Services.WindowService.Interfaces.IWindowService

    ''' <summary>
    ''' The data access layer and the window service are both required. The window service supplies
    ''' the confirmation and error dialogs.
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
            Return "Start Bandwidth Test"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return IxbeDor.Classes.Constants.StartBandwidthTestCommandGuid
        End Get
    End Property

    Public Overrides Sub Execute(parameter As Object)
        If TypeOf parameter Is EvvaLin.Models.Computer Then
            StartBandwidthTestAction(DirectCast(parameter, EvvaLin.Models.Computer))
            Return
        End If

        If TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
            StartBandwidthTestAction(DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Computer)))
            Return
        End If

        If TypeOf parameter Is String Then
            StartBandwidthTestAction(DirectCast(parameter, String))
            Return
        End If

        _windowService.ShowDialog("The start bandwidth test command requires either a computer model object or the tunnel tag.", "Invalid Argument", DialogButtons.OK)
    End Sub

    Private Sub StartBandwidthTestAction(tunnelTag As String)
        Try
            ' The lookup is inside the Try, so a failing indexer is logged. A Nothing result
            ' returns before any dialog appears.
            Dim tunnel As Object = TunnelsManager.Tunnels(tunnelTag)
            If tunnel Is Nothing Then Return
            Dim bTunnel As clsTunnel = DirectCast(tunnel, clsTunnel)

            ' OK and Cancel are combined as flags. Any result other than OK, including Cancel,
            ' leaves the tunnel untouched.
            Dim rslt = _windowService.ShowDialog("Start a bandwidth test by sending 1000 KB of data?", "Bandwidth Test", DialogButtons.OK Or DialogButtons.Cancel)
            If rslt <> IxbeDor.Services.WindowService.Enums.DialogResult.OK Then Return
            ' The value 1000000 matches the prompt's 1000 KB when a KB counts as 1000 units, since
            ' 1000 × 1000 = 1000000.
            bTunnel.BandwidthTest(1000000)
        Catch exception As Exception
            g_Logger.LogEvent($"An error occured while attempting to start a bandwidth test on a device. Exception Message: {exception.Message}", EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Private Sub StartBandwidthTestAction(computerModel As EvvaLin.Models.Computer)
        If computerModel Is Nothing Then Return

        ' Integer.Parse is outside the Try, so a non-numeric Id throws to the caller before any
        ' lookup.
        Dim clientId As Integer = Integer.Parse(computerModel.Id)
        Dim computerName As String = computerModel.ComputerName
        Dim tunnelTag As String = MireVia.RemoteConnections.Tunnels.TunnelTools.GetTunnelTag(TunnelId, UserName, computerName, clientId)

        StartBandwidthTestAction(tunnelTag)
    End Sub

    ''' <summary>
    ''' Every computer whose tunnel resolves gets its own confirmation dialog. With three selected,
    ''' the user answers up to three prompts and can cancel each one separately.
    ''' </summary>
    Private Sub StartBandwidthTestAction(computerModels As IEnumerable(Of EvvaLin.Models.Computer))
        If computerModels Is Nothing Then Return
        For Each model As EvvaLin.Models.Computer In computerModels
            Dim clientId As Integer = Integer.Parse(model.Id)
            Dim computerName As String = model.ComputerName
            Dim tunnelTag As String = MireVia.RemoteConnections.Tunnels.TunnelTools.GetTunnelTag(TunnelId, UserName, computerName, clientId)

            StartBandwidthTestAction(tunnelTag)
        Next
    End Sub

End Class
End Namespace
