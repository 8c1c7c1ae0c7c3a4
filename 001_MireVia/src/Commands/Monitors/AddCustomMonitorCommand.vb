' Opens the new-monitor window for one computer or network device, and accepts several parameter
' shapes. CanExecute checks add-monitor permission for the target first. Execute then reduces the
' parameter to one signed id, positive for a computer and negative for a network device, and
' AddCustomMonitor turns that id back into the matching window. Windows are tracked in
' g_OpenWindows under a key built from the target's name, so a second request for the same target
' brings the open window forward instead of opening another.
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Services
Imports IxbeDor.Services.WindowService
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces
Imports EvvaLinCommon.PermissionsManager
Imports MireVia.Commands.Computer
Imports EvvaLin.Interfaces
Imports EvvaLin.Models
Imports EvvaLin
Imports System.Windows.Forms

Namespace Commands.Monitors
Public Class AddCustomMonitorCommand
    Inherits CommandBase

    Private ReadOnly _dal As IControlCenterDAL
    Private ReadOnly _windowService As IWindowService
    ''' <summary>
    ''' Only the unparsable-string case in Execute writes to this logger, and it checks for Nothing
    ''' first; all other messages go to g_Logger.
    ''' </summary>
    Private ReadOnly _logger As ILogger = Nothing

    Public Sub New(dal As IControlCenterDAL, windowService As IWindowService, logger As ILogger)
        _dal = dal
        _windowService = windowService
        _logger = logger
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Add Custom Monitor"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return Constants.AddCustomMonitorCommandGuid
        End Get
    End Property

    ''' <summary>
    ''' Permission is checked before shape, so a caller without rights gets False whatever the
    ''' parameter is. A computer collection passes only with exactly one item, and every other
    ''' permitted shape returns True.
    ''' </summary>
    Public Overrides Function CanExecute(parameter As Object) As Boolean
        If Not CheckMonitorAddPermissions(parameter, _dal) Then
            Return False
        End If

        If TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
            Return DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Computer)).Count = 1
        End If

        Return True
    End Function

    ''' <summary>
    ''' compID follows the sign rule AddCustomMonitor reads: positive is a computer, negative is a
    ''' network device, and zero means nothing usable was found. A parameter of any other type
    ''' leaves it at zero.
    ''' </summary>
    Public Overrides Sub Execute(parameter As Object)
        Dim compID = 0
        If TypeOf parameter Is TargetedObject Then
            compID = DirectCast(DirectCast(parameter, TargetedObject).TargetId, Int32)
            ' Network-device targets are negated, so a TargetId of 42 reaches AddCustomMonitor as
            ' -42 and opens the window for device 42.
            If DirectCast(parameter, TargetedObject).TargetType = ManagedType.NetworkDevice Then compID = 0 - compID
        ElseIf TypeOf parameter Is EvvaLin.Models.Computer OrElse TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
            compID = HelperMethods.GetComputerId(parameter, CommandName, _dal)
            If compID < 1 Then Return
        ElseIf TypeOf parameter Is NetworkDevice Then
            ' If the Id text does not parse, TryParse sets compID to 0 and the negation keeps it
            ' at 0, which AddCustomMonitor rejects.
            Int32.TryParse(DirectCast(parameter, NetworkDevice).Id, compID)
            compID = 0 - compID
        ElseIf TypeOf parameter Is IEnumerable(Of NetworkDevice) Then
            ' Only the first device is used, and Convert.ToInt32 throws on non-numeric text,
            ' unlike the TryParse used for a single device.
            compID = 0 - Convert.ToInt32(DirectCast(parameter, IEnumerable(Of NetworkDevice)).First().Id)
        ElseIf TypeOf parameter Is Int32 Then
            compID = DirectCast(parameter, Int32)
        ElseIf TypeOf parameter Is String Then
            Dim i As Int32 = Nothing
            If Int32.TryParse(DirectCast(parameter, String), i) Then
                compID = i
            ElseIf _logger IsNot Nothing Then
                _logger.Debug("Invalid computerId provided to Add Monitor. Id: {0}", parameter.ToString())
            End If
        End If

        AddCustomMonitor(compID)
    End Sub

    Private Sub AddCustomMonitor(id As Integer)
        Try
            If (g_OpenWindows.List.ContainsKey("GettingStarted\Getting Started")) Then
                _windowService.ShowDialog("Unable to add monitor while the Getting Started Wizard is being run.",
                                          "Cannot Execute Command",
                                          DialogButtons.Ok)
                Return
            End If

            Dim strWindowKey As String = Nothing
            Dim frmAgents As frmAgents = Nothing
            Dim intComputerId As Int32 = 0
            Dim intNetworkDeviceId As Int32 = 0

            ' Zero covers both an explicit 0 and every parameter Execute could not resolve. It is
            ' logged as a warning and the method returns.
            If id = 0 Then
                g_Logger.LogEvent("AddCustomMonitorCommand recieved invalid parameter. Exiting command.",
                                  EventLogEntryType.Warning)
                Return
            ElseIf (id > 0)
                intComputerId = id
                strWindowKey = String.Format("New Monitor\{0}\New Monitor", getComputerName(id))
            Else
                ' The form receives the positive id, so -42 gives intNetworkDeviceId 42.
                intNetworkDeviceId = Math.Abs(id)
                strWindowKey = String.Format("New Monitor\{0}\New Monitor", getNetworkDeviceName(id))
            End If

            ' The key must match the one registered below exactly, or the same target would get a
            ' second window.
            If (g_OpenWindows.List.ContainsKey(strWindowKey)) Then
                frmAgents = DirectCast(g_OpenWindows.List(strWindowKey), frmAgents)
                BringFormToFront(frmAgents)
                Return
            End If

            If intComputerId > 0 Then
                frmAgents = New frmAgents(intComputerId, False)
            ElseIf intNetworkDeviceId > 0 Then
                frmAgents = New frmAgents(intNetworkDeviceId, type:=frmAgents.RemoteDeviceType.NetDeivceMonitor)
            End If

            ' Registering before SetupWindow lets the lookup above find this form on the next
            ' call.
            g_OpenWindows.List.Add(strWindowKey, frmAgents)
            SetupWindow(frmAgents, strWindowKey, Convert.ToBoolean(objConfig.Windows("Agents")), True, False)
            g_Audit.AuditAction(
                String.Format("{0}-{1}:{2}", strWindowKey, frmAgents.Text, "Add Custom Monitor Command"), 20,
                If(intComputerId > 0, intComputerId, intNetworkDeviceId), Nothing)
        Catch ex As Exception
            ' Any failure here is logged and swallowed, so the caller sees no error.
            g_Logger.LogEvent("Unable to add custom monitor through the command service. Message: " & ex.Message,
                              EventLogEntryType.Error)
        End Try
    End Sub

    Private Function CheckMonitorAddPermissions(parameter As Object, dal As IControlCenterDAL) As Boolean
        If parameter Is Nothing Then
            Return False
        End If

        If TypeOf parameter Is TargetedObject Then
            Dim obj = DirectCast(parameter, TargetedObject)
            Select Case obj.TargetType
                Case ManagedType.Computer
                    Dim id As Integer = DirectCast(obj.TargetId, Int32)
                    If id = 0 Then Return False
                    ' A computer passes with either its own AddMonitor permission or the
                    ' AddMonitor permission of the client that owns it. If neither grants access,
                    ' the Select ends and the final False is returned.
                    If g_Permissions.ComputerAccess(ComputerPermissions.AddMonitor, id) Then Return True
                    If g_Permissions.ClientAccess(ClientPermissions.AddMonitor, getClientID(id)) Then Return True
                Case ManagedType.NetworkDevice
                    Return g_Permissions.ClientAccess(ClientPermissions.AddMonitor,
                                                      GetClientIDFromNetworkDevice(DirectCast(obj.TargetId, Int32)))
            End Select
        ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) OrElse TypeOf parameter Is EvvaLin.Models.Computer Then
            Dim id = HelperMethods.GetComputerId(parameter, CommandName, dal)
            If id < 0 Then Return False
            If g_Permissions.ComputerAccess(ComputerPermissions.AddMonitor, id) Then Return True
            If g_Permissions.ClientAccess(ClientPermissions.AddMonitor, getClientID(id)) Then Return True
        ElseIf TypeOf parameter Is NetworkDevice Then
            Dim id As Integer = 0
            If Int32.TryParse(DirectCast(parameter, NetworkDevice).Id, id) Then
                Return g_Permissions.ClientAccess(ClientPermissions.AddMonitor, GetClientIDFromNetworkDevice(id))
            End If
        ElseIf TypeOf parameter Is IEnumerable(Of NetworkDevice) Then
            Dim networkDevices = DirectCast(parameter, IEnumerable(Of NetworkDevice))
            ' A device collection must hold exactly one item, and that item's id must parse to a
            ' positive number.
            If networkDevices.Count <> 1 Then Return False
            Dim id As Integer = 0
            If Int32.TryParse(networkDevices.First().Id, id) Then
                If id <= 0 Then Return False
                If g_Permissions.ClientAccess(ClientPermissions.AddMonitor, GetClientIDFromNetworkDevice(id)) Then
                    Return True
                End If
            End If
        ElseIf TypeOf parameter Is Int32 Then
            ' Plain integers and numeric strings are checked only as computer ids, without the
            ' client fallback used for computer models.
            Return g_Permissions.ComputerAccess(ComputerPermissions.AddMonitor, DirectCast(parameter, Int32))
        ElseIf TypeOf parameter Is String Then
            Dim i As Int32 = Nothing
            If Int32.TryParse(parameter.ToString(), i) Then
                Return g_Permissions.ComputerAccess(ComputerPermissions.AddMonitor, i)
            End If
        End If

        Return False
    End Function
End Class
End Namespace
