' Opens a remote monitor window for a monitor chosen by an Integer, a single IMonitor, or a
' collection holding monitors. CanExecute reduces the parameter to a device or computer id and
' asks g_Permissions whether remote control is allowed for it, while Execute reduces it to a
' monitor id and hands that to OpenMonitor. OpenMonitor reads the Agents row for that id, builds a
' string key, and either brings the window already stored under that key in g_OpenWindows to the
' front or creates, registers, sets up and audits a new frmAgents. The key format is what lets a
' second request reuse an open window.
Imports IxbeDor.Classes.ClassUtility
Imports IxbeDor.Services.WindowService.Interfaces
Imports MireVia.EvvaLinConnection
Imports MireVia.ComputerScreen.Interfaces.Models
Imports EvvaLin.Interfaces
Namespace Commands.Monitors

    Public Class OpenRemoteMonitorCommand
        Inherits CommandBase

        ''' <summary>
        ''' The window service is only used to show the dialog that blocks opening while the Getting
        ''' Started window is open.
        ''' </summary>
        Public Sub New(ByVal windowService As IWindowService, ByVal logger As ILogger)
            _windowService = windowService
            _logger = logger
        End Sub

        Private ReadOnly _windowService As IWindowService
        Private ReadOnly _logger As ILogger = Nothing

        Public Overrides ReadOnly Property CommandName As String = "Open Remote Monitor"
        Public Overrides ReadOnly Property CommandKey As Guid = IxbeDor.Classes.Constants.OpenRemoteMonitorCommandGuid

        ''' <summary>
        ''' Any exception inside the Try ends in False. One example is a collection that cannot be
        ''' cast to IEnumerable(Of Object), such as a List(Of Integer), because that cast does not
        ''' apply to value-type elements.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            If parameter Is Nothing Then Return False

            Dim nullableDeviceId As Integer?
            Try
                If TypeOf parameter Is Integer Then
                    nullableDeviceId = CInt(parameter)
                ElseIf TypeOf parameter Is IEnumerable Then
                    Dim deviceList As IEnumerable(Of Object) = CType(parameter, IEnumerable(Of Object))

                    ' Exactly one selected item is required, so an empty selection or a
                    ' multi-selection disables the command.
                    If deviceList.Count <> 1 Then Return False
                    If Not TypeOf deviceList.FirstOrDefault Is IMonitor Then Return False

                    Dim monitor = CType(deviceList.FirstOrDefault, IMonitor)
                    If monitor Is Nothing Then Return False

                    ' A positive DeviceId wins and otherwise ComputerId is used. For example,
                    ' DeviceId 0 and ComputerId 42 checks permission for 42, while DeviceId 7
                    ' checks 7.
                    nullableDeviceId = If(monitor.DeviceId > 0, monitor.DeviceId, monitor.ComputerId)
                ElseIf TypeOf parameter Is IMonitor Then
                    Dim monitor = CType(parameter, IMonitor)
                    nullableDeviceId = If(monitor.DeviceId > 0, monitor.DeviceId, monitor.ComputerId)
                End If

                ' A parameter of any other type leaves the id without a value and falls through to
                ' False.
                If nullableDeviceId.HasValue Then
                    Return CheckMonitorOpenPermissions(nullableDeviceId.Value)
                End If
            Catch ex As Exception
            End Try

            Return False
        End Function

        ''' <summary>
        ''' Unlike CanExecute, a collection is not checked for size here: its first element is used,
        ''' and the id taken is MonitorId rather than the device or computer id. An Integer
        ''' parameter is treated directly as the monitor id.
        ''' </summary>
        Public Overrides Sub Execute(parameter As Object)
            Dim nullableMonitorId As Integer?

            If parameter Is Nothing Then
                g_Logger.LogEvent("Unable to perform open remote monitor command: invalid parameter.", EventLogEntryType.Warning, 1, False)
                Return
            End If

            If TypeOf parameter Is Integer Then
                nullableMonitorId = CInt(parameter)
            ElseIf TypeOf parameter Is IEnumerable Then
                Dim monitors As IEnumerable(Of Object) = CType(parameter, IEnumerable(Of Object))
                If Not TypeOf monitors.FirstOrDefault Is IMonitor Then Return

                Dim monitor = CType(monitors.FirstOrDefault, IMonitor)
                If monitor Is Nothing Then Return

                nullableMonitorId = monitor.MonitorId
            ElseIf TypeOf parameter Is IMonitor Then
                Dim monitor = CType(parameter, IMonitor)
                If monitor Is Nothing Then Return

                nullableMonitorId = monitor.MonitorId
            End If

            ' Nothing opens when objcache is not set or when the id is zero or negative, and no
            ' message is logged in those cases.
            If objcache IsNot Nothing AndAlso nullableMonitorId.HasValue AndAlso Not nullableMonitorId.Value <= 0 Then
                OpenMonitor(nullableMonitorId.Value)
            End If
        End Sub

        ''' <summary>
        ''' Returns without opening anything when no Agents row matches, when the Name is empty, or
        ''' when both ids are 0. TryParse leaves an id at 0 when the stored text is not numeric.
        ''' </summary>
        Private Sub OpenMonitor(ByVal monitorId As Integer)
            Dim intComputerId = 0
            Dim intDeviceId = 0
            Dim strName As String = Nothing

            Using con = New EvvaLinConnectionFactory().CreateConnection(objconfig)
                Using ds = con.ExecuteQuery($"SELECT `Name`, `ComputerId`, `DeviceId` FROM `Agents` WHERE `AgentID`= {monitorId} LIMIT 1;")
                    If IsDataSetEmpty(ds) Then Return
                    strName = Convert.ToString(ds.Tables(0).Rows(0).Item("Name"))
                    If String.IsNullOrEmpty(strName) Then Return

                    Integer.TryParse(ds.Tables(0).Rows(0).Item("ComputerId").ToString(), intComputerId)
                    Integer.TryParse(ds.Tables(0).Rows(0).Item("DeviceId").ToString(), intDeviceId)
                End Using
            End Using

            If intDeviceId = 0 AndAlso intComputerId = 0 Then Return

            Dim strWindowKey As String = Nothing
            Dim objForm As frmAgents = Nothing

            ' Adding a monitor is refused while the Getting Started window is registered; the user
            ' sees an OK-only dialog instead.
            If g_OpenWindows.List.ContainsKey("GettingStarted\Getting Started") Then
                _windowService.ShowDialog("Unable to add monitor while the Getting Started Wizard is being run.", "Cannot Execute Command", IxbeDor.Services.WindowService.Enums.DialogButtons.OK)
                Return
            End If

            ' When both ids are positive, the device branch is chosen. For example, ComputerId 42,
            ' DeviceId 0 and Name "Disk" gives "Monitor\42\Disk(2)", while DeviceId 7 with monitor
            ' 15 gives "Monitor\Device 7\Disk(15)".
            If intComputerId > 0 AndAlso intDeviceId = 0 Then
                strWindowKey = $"Monitor\{intComputerId}\{strName}(2)"
            ElseIf intDeviceId > 0 Then
                strWindowKey = $"Monitor\Device {intDeviceId}\{strName}({monitorId})"
            End If

            If g_OpenWindows.List.ContainsKey(strWindowKey) Then
                'We already have this Monitor opened, bring it to front
                objForm = CType(g_OpenWindows.List.Item(strWindowKey), frmAgents)
                BringFormToFront(objForm)
            Else
                'This must be the first time opening this features dialog
                If intComputerId > 0 AndAlso intDeviceId = 0 Then
                    objForm = New frmAgents(intComputerId, monitorId, frmAgents.RemoteDeviceType.ComputerMonitor)
                ElseIf intDeviceId > 0 Then
                    ' Device monitors receive the device id negated, so device 7 is passed as -7,
                    ' together with the NetDeivceMonitor type.
                    objForm = New frmAgents(-intDeviceId, monitorId, frmAgents.RemoteDeviceType.NetDeivceMonitor)
                End If

                ' The form is registered under its key before SetupWindow runs. It is sized from
                ' the "Agents" window setting in objconfig, converted to Boolean, and the audit
                ' records the key together with the form text and the monitor id.
                g_OpenWindows.List.Add(strWindowKey, objForm)
                SetupWindow(objForm, strWindowKey, Convert.ToBoolean(objconfig.Windows("Agents")), True, False)
                g_Audit.AuditAction($"{strWindowKey}-{objForm.Text}", EnumAuditType.itGUI_Opened_Window, monitorId, Nothing, "", "", "")
            End If
        End Sub

        ''' <summary>
        ''' The name says computerId, but CanExecute passes a device id here whenever that device id
        ''' is positive.
        ''' </summary>
        Private Shared Function CheckMonitorOpenPermissions(ByVal computerId As Integer) As Boolean
            Return g_Permissions.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.ComputerRemoteControl, computerId)
        End Function

    End Class

End Namespace
