' Launches a redirector (tunnel) session to a managed computer or network device after permission,
' online and probe checks, and asks the user for a target address and an audit reason.
' RunRedirectorCommand takes a RedirectorRunInfo. Its CanExecute filters on permissions, tunnel
' settings and the redirector entry held by the tunnel manager. Execute dispatches by target type,
' either to a computer path (modal dialog, probe or master selection, clear-failed handling) or to
' a network-device path that always connects through the location's probe.
' RunRedirectorCommandWrapper binds one redirector id to the command, turns a selected computer or
' device model (or a one-item selection) into a RedirectorRunInfo, and delegates.
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Interfaces
Imports EvvaLinCommon
Imports IxbeDor.Classes
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces
Imports MireVia.Classes
Imports MireVia.Classes.ContextMenuHelper.Classes
Imports EvvaLin.Models
Imports MireVia.ControlCenter.ViewModels.Dataviews
Imports MireVia.RemoteConnections.Tunnels
Imports MireVia.RemoteConnections.Tunnels.Controls.ViewModels
Imports MireVia.RemoteConnections.Tunnels.Interfaces

Namespace Commands.Redirectors
    Public Class RunRedirectorCommand
        Inherits CommandBase

        ''' <summary>
        ''' Shared, so every construction overwrites it, and the shared WindowService property
        ''' returns the service given to the most recently constructed instance.
        ''' </summary>
        Private Shared _windowService As IWindowService
        Private ReadOnly _dal As IControlCenterDAL
        Private ReadOnly _connectionFactory As IEvvaLinConnectionFactory
        Private ReadOnly _connectionSettings As IEvvaLinConnectionSettings
        Private ReadOnly _tunnelManager As ITunnelManager

        Public Sub New(dal As IControlCenterDAL, windowService As IWindowService, connectionFactory As IEvvaLinConnectionFactory, connectionSettings As IEvvaLinConnectionSettings, tunnelManager As ITunnelManager)
            _dal = dal
            _windowService = windowService
            _connectionSettings = connectionSettings
            _connectionFactory = connectionFactory
            _tunnelManager = tunnelManager
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Run Redirector"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return Constants.RunRedirectorCommandGuid
            End Get
        End Property

        Public Shared ReadOnly Property WindowService As IWindowService
            Get
                Return _windowService
            End Get
        End Property

        Private ReadOnly Property ConnectionFactory As IEvvaLinConnectionFactory
            Get
                Return _connectionFactory
            End Get
        End Property

        Private ReadOnly Property ConnectionSettings As IEvvaLinConnectionSettings
            Get
                Return _connectionSettings
            End Get
        End Property

        ''' <summary>
        ''' Only reports whether any redirectors are loaded; per-target and per-redirector checks
        ''' are left to CanExecute and to the wrapper's MayExecute.
        ''' </summary>
        Public Overrides Function MayExecute(parameter As Object) As Boolean
            Return _tunnelManager IsNot Nothing AndAlso _tunnelManager.Redirectors IsNot Nothing AndAlso _tunnelManager.Redirectors.Count > 0
        End Function

        Public Overrides ReadOnly Property MayExecuteChanges As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            If Not (TypeOf parameter Is RedirectorRunInfo) Then
                Return False
            End If

            Dim runInfo = DirectCast(parameter, RedirectorRunInfo)
            Dim redirector As EvvaLin.Data.Access.Models.Redirector = Nothing
            ' Linear lookup of the redirector entry by id. It stays Nothing when the id is not in
            ' the tunnel manager's list, and the branches below then refuse the run, except for id
            ' -1 on computers.
            For Each entry In _tunnelManager.Redirectors
                If entry.RedirectorID = runInfo.RedirectorId Then
                    redirector = entry
                    Exit For
                End If
            Next

            ' Computer targets need DoCommand rights on the computer and View rights on its owning
            ' client before any redirector-specific check.
            If runInfo.TargetType = ManagedEnums.ManagedTargetType.ttComputer Then
                If Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.DoCommand, runInfo.TargetId) Then
                    Return False
                End If

                ' Confirm access to client of computer
                If Not g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.View, getClientID(runInfo.TargetId, Nothing)) Then
                    Return False
                End If

                ' If the user clicks Clear Failed... show the option no matter what
                If runInfo.RedirectorId = -1 Then
                    ' Id -1 is the clear-failed entry: it needs no redirector record, only tunnels
                    ' enabled and the computer present in the tunnel-enabled list.
                    Return _tunnelManager.TunnelsEnabled() AndAlso _tunnelManager.TunnelEnabledComputers.Contains(runInfo.TargetId)
                ElseIf redirector Is Nothing Then
                    Return False
                Else
                    ' A non-basic redirector additionally needs tunnels enabled, the computer in
                    ' the tunnel-enabled list and Connect permission; basic redirectors skip these
                    ' three checks.
                    If redirector.Basic = 0 OrElse runInfo.RedirectorId = -1 Then  ' Note: AlwaysAllowClearFail
                        If (Not _tunnelManager.TunnelsEnabled() OrElse Not _tunnelManager.TunnelEnabledComputers.Contains(runInfo.TargetId) OrElse Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Connect, runInfo.TargetId)) Then
                            Return False
                        End If
                    End If

                    ' Platform filter from the object cache: a computer listed as Mac accepts only
                    ' redirectors with Mac = 1, and one listed as Unix only those with Unix = 1;
                    ' computers in neither list accept any redirector that got this far.
                    If objCache.MACs IsNot Nothing AndAlso objCache.MACs.Contains(runInfo.TargetId) Then
                        Return redirector.Mac = 1
                    ElseIf objCache.Unix IsNot Nothing AndAlso objCache.Unix.Contains(runInfo.TargetId) Then
                        Return redirector.Unix = 1
                    End If

                    Return True
                End If
            ElseIf runInfo.TargetType = ManagedEnums.ManagedTargetType.ttNetworkDevice Then
                ' Network devices are checked only against their owning client's View permission;
                ' no per-device permission is checked here.
                Dim clientID = GetClientIDFromNetworkDevice(runInfo.TargetId)
                ' Confirm access to client of computer
                If Not g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.View, clientID) Then
                    Return False
                End If

                ' The clear-failed id -1 and redirectors missing from the list are never offered
                ' for devices.
                If runInfo.RedirectorId = -1 OrElse redirector Is Nothing Then
                    Return False
                End If

                ' This truth table is the same as the same earlier logic for computers, but keeping the logic self-contained is easier to understand.
                ' Orb only allows tunnels to networkdevices to be Basic, so this security check is all that is necessary.
                If redirector.Basic = 0 AndAlso Not _tunnelManager.TunnelsEnabled() Then
                    Return False
                End If

                Return True
            End If

            Return False
        End Function

        Public Overrides Sub Execute(parameter As Object)
            ' A wrong parameter type is logged and ignored rather than thrown.
            If Not (TypeOf parameter Is RedirectorRunInfo) Then
                g_Logger.LogEvent(String.Format("Invalid parameter type given to {0}. Parameter must be of type RedirectorRunInfo", CommandName), EventLogEntryType.Error, modEnums.LogLevel.Normal, False)
                Return
            End If

            Dim runInfo = DirectCast(parameter, RedirectorRunInfo)
            ' GetAsyncKeyState sets the high bit while a key is down, so a negative result means
            ' Shift is held at the moment the command runs; the flag is recorded on the run info.
            runInfo.ShiftKey = (LibWrap.GetAsyncKeyState(Keys.ShiftKey) < 0)

            If runInfo.TargetType = ManagedEnums.ManagedTargetType.ttComputer Then
                RunRedirectorForComputer(runInfo)
            ElseIf runInfo.TargetType = ManagedEnums.ManagedTargetType.ttNetworkDevice Then
                RunRedirectorForNetworkDevice(runInfo)
            End If
        End Sub

        ''' <summary>
        ''' Device path: the device is reached through its location's probe computer, which must
        ''' exist and be online. The address comes from the run info or, if that is blank, from the
        ''' NetworkDevices table, and the user must enter a reason before the redirector starts.
        ''' </summary>
        Private Sub RunRedirectorForNetworkDevice(info As RedirectorRunInfo)
            If info.TargetType <> ManagedEnums.ManagedTargetType.ttNetworkDevice Then
                Return
            End If

            ' First throws if the id is not in the list, and this line sits outside the Try below,
            ' so that exception propagates to the caller of Execute.
            Dim redirector = _tunnelManager.Redirectors.Where(Function(match) match.RedirectorID = info.RedirectorId).First()
            Dim ProbeComputerId As Integer = GetProbeForNetworkDevice(info.TargetId)
            ' GetProbeForNetworkDevice returns 0 for a missing or invalid probe, which ends the
            ' command here with a dialog.
            If ProbeComputerId = 0 Then
                WindowService.ShowDialog("Unable to perform command. No Probe computer was found for this location.", "Probe Not Found", DialogButtons.OK)
                Return
            End If
            If IsComputerOffline(ProbeComputerId) Then
                Dim message As String = String.Format("The Probe computer '{0}' ({1}) that must be connected through is not online so this command cannot be accomplished.", getComputerName(ProbeComputerId), ProbeComputerId)
                WindowService.ShowDialog(message, "Offline Computer", DialogButtons.OK)
                Return
            End If

            'Confirm IP and run redirector
            Dim DestRow = -1
            ' An address already carried by the run info, such as the model's LocalIPAddress set
            ' by the wrapper, takes precedence over the database lookup.
            Dim managedTargetAddress As String = If(String.IsNullOrWhiteSpace(info.IpAddress), GetNetworkDeviceIPAdresss(info.TargetId), info.IpAddress)
            ' If both sources are blank, the method ends silently, with no dialog, audit or log
            ' entry.
            If Not String.IsNullOrWhiteSpace(managedTargetAddress) Then
                'Ask for a new reason if not connecting to a standard managed computer
                Dim reason = WindowService.InputBox("Reason:", "Remote Connection Settings", objConfig.Prop("CCVNCReason", "Requested by the user"), "SUBMIT", Nothing)

                ' Bail if no reason provided
                If String.IsNullOrWhiteSpace(reason) Then
                    ' Cancelling or leaving the reason empty is audited as a remote-control action
                    ' against the target before returning.
                    g_Audit.AuditAction(String.Format("Redirector/Tunnel ({0}) - No Reason Given", info.RedirectorId), AuditActions.RemoteControl, info.TargetId, objdbCMD, "", "", "")
                    Return
                End If

                Dim redirectorHidden = False
                ' if the user option "Basic Tunnels Enabled" wasn't found or equals Show all... show the option no matter what
                If redirector.Basic = 0 OrElse (_tunnelManager.TunnelsEnabled() AndAlso _tunnelManager.TunnelEnabledComputers.Contains(info.TargetId)) Then
                    redirectorHidden = True
                End If

                ' Auto open the console window for legacy redirector only
                If Not redirectorHidden AndAlso objFrmConsole Is Nothing Then g_WindowOpener.Console(Nothing)

                ' The listed redirector ids are launched with the sixth argument True and all
                ' others with False. Otherwise the two calls are identical: the probe id fills
                ' both computer positions and DestRow stays -1.
                Try
                    ' ScreenConnect failboat
                    If {7, 54, 25, 1}.Contains(info.RedirectorId) Then
                        ' Run the Redirector tunnel command and keep it open
                        RunRedirector(info.RedirectorId, ProbeComputerId, managedTargetAddress, DestRow, ProbeComputerId, True, redirectorHidden, reason)
                    Else
                        ' Run the Redirector tunnel command and keep it open
                        RunRedirector(info.RedirectorId, ProbeComputerId, managedTargetAddress, DestRow, ProbeComputerId, False, redirectorHidden, reason)
                    End If

                    ' If redirector console is not hidden show the console window 
                    If Not redirectorHidden Then
                        WindowService.ShowDialog("Legacy redirector requires the console window to be active. Please do not close the window until the redirector session is finished.", "Redirector Requires Console", DialogButtons.OK)

                        If objFrmConsole Is Nothing Then g_WindowOpener.Console(Nothing)
                    End If
                Catch ex As Exception
                    g_Logger.LogEvent(String.Format("An error occured in {0} command performing {1}. Message: {2}", CommandName, NameOf(RunRedirectorForComputer), ex.Message), EventLogEntryType.Error, modEnums.LogLevel.Normal, False)
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Computer path: checks that the target is online, looks up its location, probe and local
        ''' address, then asks for an address and a reason in a modal. Redirector id -1 clears a
        ''' failed tunnel instead of launching. Other ids resolve a redirector entry, choose a
        ''' second computer when that redirector uses a probe, and start it. Any exception is logged
        ''' by the outer Catch.
        ''' </summary>
        Private Sub RunRedirectorForComputer(info As RedirectorRunInfo)
            If info.TargetType <> ManagedEnums.ManagedTargetType.ttComputer Then
                Return
            End If

            If IsComputerOffline(info.TargetId) Then
                Dim message As String = String.Format("The computer '{0}' ({1}) that must be connected through is not online so this command cannot be accomplished.", getComputerName(info.TargetId), info.TargetId)
                WindowService.ShowDialog(message, "Offline Computer", DialogButtons.OK)
                Return
            End If

            ' SecondComputerID defaults to the target itself and changes only when the redirector
            ' uses a probe and the address is the loopback or the target's own local address.
            Dim ComputerID = info.TargetId
            Dim SecondComputerID = info.TargetId
            Dim RedirectorID = info.RedirectorId
            Dim PrintOut = 1
            Dim loopbackAddress = "127.0.0.1"
            Dim LocationId As Integer
            Dim ProbeId As Integer
            Dim managedTargetAddress As String
            Try
                ' Before asking for IP check for an adjacent computer to use as a Second Computer Id
                LocationId = TunnelTools.GetComputerLocationId(ComputerID, ConnectionFactory, ConnectionSettings)
                ProbeId = TunnelTools.GetLocationProbeId(ComputerID, ConnectionFactory, ConnectionSettings)

                'Confirm IP and run redirector
                Dim localAddress As String = TunnelTools.GetTargetsLocalAddress(ManagedEnums.ManagedTargetType.ttComputer, ComputerID, ConnectionFactory, ConnectionSettings)
                managedTargetAddress = localAddress

                ' The modal is prefilled with the looked-up local address when one exists, and the
                ' user may replace it.
                Dim modal = New TunnelCreationModalViewModel
                If Not String.IsNullOrEmpty(managedTargetAddress) Then
                    modal.TargetAddress = managedTargetAddress
                End If

                ' Get IP address and reason
                If WindowService.ShowModal(modal, "Remote Connection Settings", False) = IxbeDor.Services.WindowService.Enums.DialogResult.OK Then
                    managedTargetAddress = modal.TargetAddress
                    Dim reason = modal.Reason

                    ' Bail if no reason provided
                    If String.IsNullOrWhiteSpace(reason) Then
                        g_Audit.AuditAction(String.Format("Redirector/Tunnel ({0}) - No Reason Given", info.RedirectorId), AuditActions.RemoteControl, info.TargetId, objdbCMD, "", "", "")
                        Return
                    End If

                    ' If Clear Failed Redirector selected; dont start a tunnel... just clear the specified agents flag
                    If RedirectorID = -1 Then
                        ' Already running a failed tunnel... start a new tunnel or detect the agent is alive
                        If modTunnels.TunnelComputers.Contains(ComputerID) Then
                            modTunnels.StartTunnel(ComputerID, False, False, reason)
                        Else
                            'If basic tunnel fails for reasons other than an anavailable computer...  then Send a Clear Failed Request to the Failed Computer...
                            sendCommand(ComputerID, modEnums.RemoteCommandIDs.TunnelControl, "1|1", -1, False, 0, "", False, False, False, 0, 0, "", "", 0)

                            WindowService.ShowDialog("The agent has been told to clear its failed tunnel flags, when this command completes the Tunnel Only option will be available.", "Clear Failed Initiated", DialogButtons.OK)
                        End If
                    Else
                        ' Id 0 means use the global default, read from the GlobalRedirector column
                        ' of the first row of the cached configuration. Without cached
                        ' configuration rows, the id stays 0 and is looked up as is below.
                        If RedirectorID = 0 AndAlso objCache.RSCCConfig IsNot Nothing AndAlso objCache.RSCCConfig.Tables(0).Rows.Count > 0 Then
                            RedirectorID = CInt(objCache.RSCCConfig.Tables(0).Rows(0)("GlobalRedirector"))

                            ' If the configured value is 0 or less, id 8 is used when a redirector
                            ' with the queried name exists in the redirectors table; otherwise the
                            ' error is logged and nothing runs.
                            If RedirectorID <= 0 Then
                                ' Nope, neither of those available, this that LabVNC controller installed?
                                If Not "0".Equals(objdbCMD.GetValue("SELECT COUNT(*) FROM redirectors WHERE `name` = 'LabVNC';", "0", False)) Then
                                    ' LabVNC available, default to LabVNC
                                    RedirectorID = 8
                                Else
                                    ' No valid redirectors found
                                    LogEvent("StartRedirector Error: No valid redirector found.")
                                    Return
                                End If
                            End If
                        End If

                        ' Settings are read from the entry for the resolved RedirectorID, which
                        ' the launch also uses. First throws if the entry is
                        ' missing, and the Catch below logs it.
                        Dim redirector = _tunnelManager.Redirectors.Where(Function(match) match.RedirectorID = RedirectorID).First()

                        ' Is running in legacy/console mode?
                        Dim consoleHidden = False
                        ' if the user option "Basic Tunnels Enabled" wasn't found or equals Show all... show the option no matter what
                        If redirector.Basic = 0 OrElse (_tunnelManager.TunnelsEnabled() AndAlso _tunnelManager.TunnelEnabledComputers.Contains(info.TargetId)) Then
                            consoleHidden = True
                        End If

                        ' Verify that the probe is available when needed... probe not on this location, 
                        If redirector.UseProbe = 1 Then
                            If managedTargetAddress.Trim() <> loopbackAddress AndAlso managedTargetAddress.Trim() <> localAddress Then
                                'custom IP address
                                If {2, 5, 8, 10}.Contains(RedirectorID) Then
                                    Dim notice As String = "Specifying an IP address is not avilable for this option, because the target machine must have the EvvaLin agent installed."
                                    WindowService.ShowDialog(notice, "Invalid IP Address", DialogButtons.OK)
                                    Return
                                End If
                            Else
                                ' When the target is itself the probe, or the location has no
                                ' probe, a master computer of the location is used instead. For
                                ' example, target 42 with probe 42 asks GetMasterComputer, and a
                                ' result of 42 or 0 fails the check below.
                                If ComputerID = ProbeId OrElse ProbeId < 1 Then
                                    SecondComputerID = GetMasterComputer(LocationId, objdbCMD, ComputerID)
                                Else
                                    SecondComputerID = ProbeId
                                End If
                                If SecondComputerID < 1 OrElse ComputerID = SecondComputerID Then
                                    Dim notice As String = "This command requires another computer to execute." & _
                                        "The Probe is not available at this location and there are no other usable computers."
                                    WindowService.ShowDialog(notice, "Probe/Master Unavailable", DialogButtons.OK)
                                    Return
                                End If
                            End If
                        End If
                        ' The second computer is checked for being online only when it differs
                        ' from the target, which was already checked at the start.
                        If SecondComputerID <> ComputerID AndAlso IsComputerOffline(SecondComputerID) Then
                            Dim message As String = String.Format("The secondary computer '{0}' ({1}) that must be connected through is not online so this command cannot be accomplished.", getComputerName(SecondComputerID), SecondComputerID)
                            WindowService.ShowDialog(message, "Offline Computer", DialogButtons.OK)
                            Return
                        End If

                        ' If redirector console is not hidden show the console window 
                        If Not consoleHidden Then
                            WindowService.ShowDialog("Legacy redirector requires the console window to be active. Please do not close the window until the redirector session is finished.", "Redirector Requires Console", DialogButtons.OK)

                            ' Reuses the existing console form where possible: recreates it if it
                            ' is missing or disposed, shows it if it is hidden, then brings it to
                            ' the front.
                            If objFrmConsole Is Nothing OrElse objFrmConsole.IsDisposed Then
                                g_WindowOpener.Console(Nothing)
                            ElseIf Not objFrmConsole.Visible Then
                                objFrmConsole.Show()
                            End If
                            objFrmConsole.BringToFront()
                        End If

                        ' ScreenConnect failboat
                        If {7, 54, 25, 1}.Contains(RedirectorID) Then
                            ' Run the Redirector tunnel command and keep it open
                            RunRedirector(RedirectorID, SecondComputerID, managedTargetAddress, PrintOut, ComputerID, True, consoleHidden, reason)
                        Else
                            ' Run the Redirector tunnel command and keep it open
                            RunRedirector(RedirectorID, SecondComputerID, managedTargetAddress, PrintOut, ComputerID, False, consoleHidden, reason)
                        End If
                    End If
                End If
            Catch ex As Exception
                g_Logger.LogEvent(String.Format("An error occured in {0} command performing {1}. Message: {2}", CommandName, NameOf(RunRedirectorForComputer), ex.Message), EventLogEntryType.Error, modEnums.LogLevel.Normal, False)
            End Try
        End Sub

        ''' <summary>
        ''' Treats a computer as offline when its LastContact is more than 600 seconds old; for
        ''' example, a contact 660 seconds ago yields 'true' and one 540 seconds ago yields 'false'.
        ''' The string result is converted to Boolean.
        ''' </summary>
        Private Function IsComputerOffline(computerId As Integer) As Boolean
            Using conn As IEvvaLinConnection = ConnectionFactory.CreateConnection(ConnectionSettings)
                Return Convert.ToBoolean(conn.ExecuteScalarQuery(String.Format("SELECT IF(TIMESTAMPDIFF(SECOND, `LastContact`, NOW()) > 600, 'true', 'false') FROM `Computers` WHERE `ComputerId` = {0};", computerId)))
            End Using
        End Function

        ''' <summary>
        ''' Returns the device's IPAddress from a parameterized query, or an empty string when no
        ''' row comes back or the query fails; a failure is logged. The device path treats the empty
        ''' result as having no address.
        ''' </summary>
        Private Function GetNetworkDeviceIPAdresss(deviceId As Integer) As String
            Try
                Dim query = "SELECT `IPAddress` FROM `NetworkDevices` WHERE `DeviceId` = @id"
                Dim queryParameters = New List(Of IQueryParameter) From
                    {
                        New QueryParameter("@id", deviceId.ToString())
                    }
                Using conn As IEvvaLinConnection = ConnectionFactory.CreateConnection(ConnectionSettings)
                    Using ds As DataSet = conn.ExecuteQuery(CreateParameterizedQuery(query, queryParameters))
                        If Not IsDataSetEmpty(ds) Then
                            ' DirectCast requires the column value to be a String; a DBNull here
                            ' throws, which the Catch logs, and the method returns an empty
                            ' string.
                            Return DirectCast(ds.Tables(0).Rows(0)(0), String)
                        End If
                    End Using
                End Using
            Catch ex As Exception
                g_Logger.LogEvent(String.Format("An error occured in {0} command. Unable to get Network Device (Id: {1}) Ip address. Message: {2}", CommandName, deviceId, ex.Message), EventLogEntryType.Error, modEnums.LogLevel.Normal, False)
            End Try
            Return String.Empty
        End Function

        ''' <summary>
        ''' Follows the device to its location and returns that location's ProbeId. An empty,
        ''' non-numeric or non-positive value gives 0, which the caller reads as having no probe.
        ''' </summary>
        Private Function GetProbeForNetworkDevice(deviceId As Integer) As Integer
            Dim probeId As Integer = 0
            Using conn As IEvvaLinConnection = ConnectionFactory.CreateConnection(ConnectionSettings)
                Dim value = conn.ExecuteScalarQuery(String.Format("SELECT `ProbeId` FROM `Locations` WHERE `LocationId` = (SELECT `LocationId` FROM `NetworkDevices` WHERE `DeviceId` = {0})", deviceId))
                If String.IsNullOrEmpty(value) OrElse Not Integer.TryParse(value, probeId) OrElse probeId < 1 Then
                    Return 0
                End If
            End Using

            Return probeId
        End Function
    End Class

    ''' <summary>
    ''' Binds one redirector id to the shared RunRedirectorCommand, so each redirector can be
    ''' offered as its own entry. It converts selected computer or device models into a
    ''' RedirectorRunInfo carrying that id and delegates to the backing command.
    ''' </summary>
    Public Class RunRedirectorCommandWrapper
        Inherits CommandBase

        ''' <summary>
        ''' Not ReadOnly because the BackingCommand property may fill it lazily.
        ''' </summary>
        Private _backingCommand As RunRedirectorCommand
        Private ReadOnly _redirectorId As Integer
        Private ReadOnly _tunnelManager As ITunnelManager

        Public Sub New(baseCommand As RunRedirectorCommand, redirectorId As Integer, tunnelManager As ITunnelManager)
            _backingCommand = baseCommand
            _redirectorId = redirectorId
            _tunnelManager = tunnelManager
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Run Redirector Command Base"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                ' Reading the key always throws, so this wrapper cannot be registered or looked up
                ' by key.
                Throw New NotImplementedException(CommandName & " is an interum command not requiring a key.")
            End Get
        End Property

        Public ReadOnly Property BackingCommand As RunRedirectorCommand
            Get
                ' Fetches the registered command by its GUID when none was injected, and caches
                ' it; a failed lookup is logged and Nothing is returned. Only MayExecute reads
                ' through this property, while Execute, CanExecute and MayExecuteChanges use the
                ' field directly.
                If _backingCommand Is Nothing Then
                    _backingCommand = TryCast(CommandHelpers.GetPermissionCommand(Constants.RunRedirectorCommandGuid), RunRedirectorCommand)
                    If _backingCommand Is Nothing Then
                        g_Logger.LogEvent($"{NameOf(RunRedirectorCommandWrapper)} was not given a backing command and command was not found in Command Service.", EventLogEntryType.Error, modEnums.LogLevel.Normal, False)
                    End If
                End If
                Return _backingCommand
            End Get
        End Property

        Public Overrides Sub Execute(parameter As Object)
            ' The parameter is normalized first, so the backing command receives a
            ' RedirectorRunInfo or Nothing; the backing command logs and ignores Nothing.
            _backingCommand.Execute(NormalizeParameter(parameter))
        End Sub

        Public Overrides Function MayExecute(parameter As Object) As Boolean
            Dim runInfo = NormalizeParameter(parameter)
            ' A parameter that cannot be normalized, or no loaded redirectors, hides the entry
            ' before any redirector-specific check.
            If runInfo Is Nothing OrElse Not BackingCommand.MayExecute(runInfo) Then
                Return False
            End If

            ' The clear-failed entry (-1) is offered whenever tunnels are enabled, without needing
            ' a redirector record.
            If _redirectorId = -1 Then
                Return _tunnelManager.TunnelsEnabled()
            Else
                Dim redirector As EvvaLin.Data.Access.Models.Redirector = Nothing
                For Each entry In _tunnelManager.Redirectors
                    If entry.RedirectorID = _redirectorId Then
                        redirector = entry
                        Exit For
                    End If
                Next
                If redirector Is Nothing Then
                    Return False
                End If
                ' The redirector must be flagged for the target kind (Computer = 1 or Device = 1),
                ' and a non-basic one also needs tunnels enabled.
                If runInfo.TargetType = ManagedEnums.ManagedTargetType.ttComputer AndAlso redirector.Computer <> 1 Then
                    Return False
                ElseIf runInfo.TargetType = ManagedEnums.ManagedTargetType.ttNetworkDevice AndAlso redirector.Device <> 1 Then
                    Return False
                ElseIf redirector.Basic = 0 AndAlso Not _tunnelManager.TunnelsEnabled() Then
                    Return False
                End If
            End If

            Return True
        End Function

        Public Overrides ReadOnly Property MayExecuteChanges As Boolean
            Get
                Return _backingCommand.MayExecuteChanges()
            End Get
        End Property

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            ' Single models are normalized and checked by the backing command, and one-element
            ' collections the same way. Collections of any other size and all other parameter
            ' types are refused; for example, selecting two computers gives Count 2 and returns
            ' False.
            If TypeOf parameter Is EvvaLin.Models.Computer OrElse TypeOf parameter Is ComputerModel OrElse
                    TypeOf parameter Is NetworkDevice OrElse TypeOf parameter Is NetworkDeviceModel Then
                Return _backingCommand.CanExecute(NormalizeParameter(parameter))
            ElseIf (TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) OrElse TypeOf parameter Is IEnumerable(Of ComputerModel)) Then ' We'll allow selecting a single computer (in AC) or network device (in ND)
                If DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Computer)).Count <> 1 Then
                    Return False
                End If
                Return _backingCommand.CanExecute(NormalizeParameter(parameter))
            ElseIf (TypeOf parameter Is IEnumerable(Of NetworkDevice) OrElse TypeOf parameter Is IEnumerable(Of NetworkDeviceModel)) Then
                If DirectCast(parameter, IEnumerable(Of NetworkDevice)).Count <> 1 Then
                    Return False
                End If
                Return _backingCommand.CanExecute(NormalizeParameter(parameter))
            End If

            Return False
        End Function

        ''' <summary>
        ''' Returns Nothing for unsupported types and for collections that do not hold exactly one
        ''' item. IpAddress is copied from the model's LocalIPAddress: the device path uses it in
        ''' place of the database address, while the computer path looks its address up itself and
        ''' ignores it.
        ''' </summary>
        Private Function NormalizeParameter(parameter As Object) As RedirectorRunInfo
            If TypeOf parameter Is EvvaLin.Models.Computer OrElse TypeOf parameter Is ComputerModel Then
                Dim computer = DirectCast(parameter, EvvaLin.Models.Computer)
                Return New RedirectorRunInfo(ManagedEnums.ManagedTargetType.ttComputer, Convert.ToInt32(computer.Id), _redirectorId) _
                    With {.IpAddress = computer.LocalIPAddress}
            ElseIf TypeOf parameter Is NetworkDevice OrElse TypeOf parameter Is NetworkDeviceModel Then
                Dim device = DirectCast(parameter, NetworkDevice)
                Return New RedirectorRunInfo(ManagedEnums.ManagedTargetType.ttNetworkDevice, Convert.ToInt32(device.Id), _redirectorId) _
                    With {.IpAddress = device.LocalIPAddress}
            ElseIf (TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) OrElse TypeOf parameter Is IEnumerable(Of ComputerModel)) Then
                Dim computers = DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Computer))
                If computers.Count = 1 Then
                    Dim computer = computers.First()
                    Return New RedirectorRunInfo(ManagedEnums.ManagedTargetType.ttComputer, Convert.ToInt32(computer.Id), _redirectorId) _
                        With {.IpAddress = computer.LocalIPAddress}
                End If
            ElseIf (TypeOf parameter Is IEnumerable(Of NetworkDevice) OrElse TypeOf parameter Is IEnumerable(Of NetworkDeviceModel)) Then
                Dim devices = DirectCast(parameter, IEnumerable(Of NetworkDevice))
                If devices.Count = 1 Then
                    Dim device = devices.First()
                    Return New RedirectorRunInfo(ManagedEnums.ManagedTargetType.ttNetworkDevice, Convert.ToInt32(device.Id), _redirectorId) _
                        With {.IpAddress = device.LocalIPAddress}
                End If
            End If

            Return Nothing
        End Function

    End Class
End Namespace
