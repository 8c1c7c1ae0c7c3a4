Imports EvvaLin.Models
Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor.Classes.Commands
Imports MireVia.Commands.MessagingServiceEnpoints

Namespace Commands.Computer.Probe


    ''' <summary>
    ''' Sends device detection to a probe. Through ProbeRemoteCommandBase it shares CommandId
    ''' ProbeCommand, allows one selection only, and is enabled only when a selected item passes the
    ''' probe check.
    ''' </summary>
    Public Class DeviceDetectionCommand
        Inherits ProbeRemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Probe Run Device Detection"
            End Get
        End Property


        ''' <summary>
        ''' Overrides CommandKey property.
        ''' </summary>
        ''' <value>A <c>Guid</c> reference to ProbeRunDeviceDetectionCommandGuid value.</value>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ProbeRunDeviceDetectionCommandGuid
            End Get
        End Property

        ''' <summary>
        ''' Calls <see cref="MessagingServiceEndpoints.RunDeviceDetection(Integer)"/> method.
        ''' </summary>
        ''' <param name="targetId">Target ComputerID.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            RunDeviceDetection(targetId)
        End Sub

    End Class

    ''' <summary>
    ''' Sends FasTalk to a probe, passing whether tracing is on according to probeconfig.
    ''' </summary>
    Public Class FasTalkCommand
        Inherits ProbeRemoteCommandBase

        Private ReadOnly _db As IDb

        Public Sub New(ByVal dal As IControlCenterDAL, ByVal db As IDb)
            MyBase.New(dal)
            _db = db
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Probe FasTalk"
            End Get
        End Property


        ''' <summary>
        ''' Overrides CommandKey property.
        ''' </summary>
        ''' <value>A <c>Guid</c> reference to ProbeFasTalkCommandGuid value.</value>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ProbeFasTalkCommandGuid
            End Get
        End Property

        ''' <summary>
        ''' Calls <see cref="MessagingServiceEndpoints.ProbeFasTalk(Integer, Boolean)"/> method.
        ''' </summary>
        ''' <param name="targetId">Target ComputerID.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            ' The SQL reduces StatusFlags to 1 when bit 0 is set and to 0 otherwise.
            Dim statusFlagText As String = _db.GetValue($"SELECT IF(`StatusFlags` & 1, 1, 0) FROM `probeconfig` WHERE `ProbeID` = {targetId};", "-9999", False)
            Dim flag As Integer = 0
            ' A non-numeric result is logged and nothing is sent. The fallback "-9999" does parse,
            ' so when GetValue returns it the command is sent with tracing off.
            If Not Int32.TryParse(statusFlagText, flag) Then
                LogEvent($"Couldn't get probe status flags from ProbeID: {targetId}")
                Return
            End If
            ' The second '=' is a comparison, so tracingOn is True only for flag 1.
            Dim tracingOn = flag = 1
            ProbeFasTalk(targetId, tracingOn)
        End Sub
    End Class

    ''' <summary>
    ''' Sends DisableCollection to a probe. EnableCollectionCommand is the counterpart.
    ''' </summary>
    Public Class DisableCollectionCommand
        Inherits ProbeRemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Probe Disable Collection"
            End Get
        End Property

        ''' <summary>
        ''' Overrides CommandKey property.
        ''' </summary>
        ''' <value>A <c>Guid</c> reference to ProbeDisableCollectionCommandGuid value.</value>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ProbeDisableCollectionCommandGuid
            End Get
        End Property

        ''' <summary>
        ''' Calls <see cref="MessagingServiceEndpoints.DisableCollection(Integer)"/> method.
        ''' </summary>
        ''' <param name="targetId">Target ComputerID.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            DisableCollection(targetId)
        End Sub

    End Class

    ''' <summary>
    ''' Sends EnableCollection to a probe.
    ''' </summary>
    Public Class EnableCollectionCommand
        Inherits ProbeRemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Probe Enable Collection"
            End Get
        End Property

        ''' <summary>
        ''' Overrides CommandKey property.
        ''' </summary>
        ''' <value>A <c>Guid</c> reference to ProbeEnableCollectionCommandGuid value.</value>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ProbeEnableCollectionCommandGuid
            End Get
        End Property

        ''' <summary>
        ''' Calls <see cref="MessagingServiceEndpoints.EnableCollection(Integer)"/> method.
        ''' </summary>
        ''' <param name="targetId">Target ComputerID.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            EnableCollection(targetId)
        End Sub

    End Class

    ''' <summary>
    ''' Shared base for probe commands. All subclasses report CommandId ProbeCommand, so one command
    ''' level governs every probe action. Subclasses are told apart only by CommandName and
    ''' CommandKey.
    ''' </summary>
    Public MustInherit Class ProbeRemoteCommandBase
        Inherits RemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        ''' <summary>
        ''' Overrides CommandId property.
        ''' </summary>
        ''' <value>A <c>RemoteCommandIDs</c> reference to ProbeCommand (126).</value>
        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
            Get
                Return RemoteCommandIDs.ProbeCommand
            End Get
        End Property

        ''' <summary>
        ''' One computer only. The Execute overrides in the subclasses reduce the selection to a
        ''' single computer id.
        ''' </summary>
        Protected Overrides ReadOnly Property SingleSelect As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Checks base class method, then checks if any computer in the list is a probe.
        ''' </summary>
        ''' <param name="parameter">Selected Clients/Searches/Groups in Control Center.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Public Overrides Function MayExecute(ByVal parameter As Object) As Boolean
            ' The base permission check runs first. After that, the command is enabled as soon as
            ' one item from GetComputersList passes objCache. An empty list, or no match, disables
            ' it.
            If Not MyBase.MayExecute(parameter) Then Return False
            For Each item In GetComputersList(parameter, CommandName, ProcedureResults)
                If objCache(item, objdbCMD, False) Then
                    Return True
                End If
            Next
            Return False
        End Function

        Public Overrides ReadOnly Property MayExecuteChanges As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            ' Ensure that we have a valid computerid before checking whether
            ' the "channel" is open for communication with the LT service.
            Dim computerId As Integer = GetComputerId(parameter, CommandName, ProcedureResults)
            If computerId = 0 Then
                Return False
            End If
            ' The 0 case returns earlier, so HasClientSendCommandsFromSingleComputer only ever
            ' gets a nonzero id.
            Return HasClientSendCommandsFromSingleComputer(computerId, CommandName, ProcedureResults)
        End Function

    End Class

    ''' <summary>
    ''' Sends a tracing command to a probe with an argument string entered in
    ''' frmProbeTracingCommandDialog, then audits it.
    ''' </summary>
    Public Class ProbeTracingCommand
        Inherits ProbeRemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Probe Tracing"
            End Get
        End Property

        ''' <summary>
        ''' Overrides CommandKey property.
        ''' </summary>
        ''' <value>A <c>Guid</c> reference to ProbeTracingCommandGuid value.</value>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ProbeTracingCommandGuid
            End Get
        End Property

        ''' <summary>
        ''' Gets the target Computer ID with <see cref="HelperMethods.GetComputerId(Object, String, FrmProcedureResults)"/>,
        ''' then calls <see cref="ComputerPerformCommand(Integer)"/> in order to perform the command.
        ''' </summary>
        ''' <param name="parameter">Command argument.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Public Overrides Sub Execute(ByVal parameter As Object)
            ' This override does not call the base Execute. Every selection is reduced to one id
            ' by GetComputerId, and only ComputerPerformCommand runs.
            ComputerPerformCommand(GetComputerId(parameter, CommandName, ProcedureResults))
        End Sub

        ''' <summary>
        ''' Calls <see cref="MessagingServiceEndpoints.ProbeTracing(Integer, String)"/> method after
        ''' getting the command argument string from a <see cref="frmProbeTracingCommandDialog"/>.
        ''' </summary>
        ''' <param name="targetId">Target ComputerID.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            ' Ids below 1, such as 0 when no computer resolved, end here without a dialog or an
            ' audit.
            If 1 <= targetId Then
                Using dialog As frmProbeTracingCommandDialog = New frmProbeTracingCommandDialog
                    ' Cancelling returns before anything is sent and before the audit below.
                    If dialog.ShowDialog <> DialogResult.OK Then Exit Sub
                    ProbeTracing(targetId, dialog.CommandArgumentString)
                End Using
                ' The audit runs after the dialog is disposed, and only when OK was chosen.
                PerformCommandAuditAfterAction(targetId, CommandName, ProcedureResults)
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Purges devices from a probe, but only after the user confirms a localized prompt.
    ''' </summary>
    Public Class PurgeDevicesCommand
        Inherits ProbeRemoteCommandBase

        ''' <summary>
        ''' Taken from the shared LocalizationService.Instance, not passed to New.
        ''' </summary>
        Private ReadOnly _localizationService As EvvaLin.Interfaces.Localization.ILocalizationService = MireVia.Localization.LocalizationService.Instance
        Private ReadOnly _windowService As IxbeDor.Services.WindowService.Interfaces.IWindowService


        Private ReadOnly Property LocalizationService As EvvaLin.Interfaces.Localization.ILocalizationService
            Get
                Return _localizationService
            End Get
        End Property

        Public Sub New(ByVal dal As IControlCenterDAL, ByVal windowService As IxbeDor.Services.WindowService.Interfaces.IWindowService)
            MyBase.New(dal)
            _windowService = windowService
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Probe Purge Devices"
            End Get
        End Property

        ''' <summary>
        ''' Overrides CommandKey property.
        ''' </summary>
        ''' <value>A <c>Guid</c> reference to ProbePurgeDevicesCommandGuid value.</value>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ProbePurgeDevicesCommandGuid
            End Get
        End Property

        ''' <summary>
        ''' Gets the target Computer ID with <see cref="HelperMethods.GetComputerId(Object, String, FrmProcedureResults)"/>,
        ''' then calls <see cref="ComputerPerformCommand(Integer)"/> in order to perform the command.
        ''' </summary>
        ''' <param name="parameter">Command argument.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Public Overrides Sub Execute(ByVal parameter As Object)
            ' Same single-id routing as ProbeTracingCommand.Execute, with no call to the base
            ' Execute.
            ComputerPerformCommand(GetComputerId(parameter, CommandName, ProcedureResults))
        End Sub

        ''' <summary>
        ''' Calls <see cref="MessagingServiceEndpoints.PurgeDevices(Integer)"/> method after
        ''' prompting for user consent.
        ''' </summary>
        ''' <param name="targetId">Target ComputerID.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            ' The prompt text and title come from the NetworkProbe localization resources. Nothing
            ' is purged or audited unless ActionableResult returns True.
            If _windowService.ActionableResult(LocalizationService.GetString("NetworkProbe", "PurgeDevicesDialogPrompt", True), LocalizationService.GetString("NetworkProbe", "PurgeDevicesDialogTitle", True), "YES") Then
                ' Purge devices from probe.
                PurgeDevices(targetId)
                ' Audit the command.
                PerformCommandAuditAfterAction(targetId, CommandName, ProcedureResults)
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Asks a probe to push the agent to another machine named by hostname or IP address.
    ''' </summary>
    Public Class PushRemoteAgentToPcCommand
        Inherits ProbeRemoteCommandBase

        Private ReadOnly _windowService As IxbeDor.Services.WindowService.Interfaces.IWindowService


        Public Sub New(ByVal dal As IControlCenterDAL,
                   ByVal windowService As IxbeDor.Services.WindowService.Interfaces.IWindowService)
            MyBase.New(dal)
            _windowService = windowService
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Probe Push Remote Agent To PC"
            End Get
        End Property

        ''' <summary>
        ''' Overrides CommandKey property.
        ''' </summary>
        ''' <value>A <c>Guid</c> reference to ProbePushRemoteAgentToPcCommandGuid value.</value>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ProbePushRemoteAgentToPcCommandGuid
            End Get
        End Property

        ''' <summary>
        ''' Gets the target Computer ID with <see cref="HelperMethods.GetComputerId(Object, String, FrmProcedureResults)"/>,
        ''' then calls <see cref="ComputerPerformCommand(Integer)"/> in order to perform the command.
        ''' </summary>
        ''' <param name="parameter">Command argument.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Public Overrides Sub Execute(ByVal parameter As Object)
            ComputerPerformCommand(GetComputerId(parameter, CommandName, ProcedureResults))
        End Sub

        ''' <summary>
        ''' Calls <see cref="MessagingServiceEndpoints.PushRemoteAgentToPC(Integer, String)"/> method after
        ''' prompting for hostname.
        ''' </summary>
        ''' <param name="targetId">Target ComputerID.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation</remarks>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            ' Ids below 1 end here with no prompt.
            If targetId >= 1 Then
                Dim strHostAddress = _windowService.InputBox("Enter the hostname or IP address of the computer to which you wish to push EvvaLin:", "Hostname", Nothing, Nothing, Nothing)
                ' Blank or whitespace-only input sends nothing and skips the audit. Leading
                ' backslashes are trimmed before sending, so "\\host01" is sent as "host01".
                If Not String.IsNullOrWhiteSpace(strHostAddress) Then
                    ' Push the remote agent to a PC.
                    PushRemoteAgentToPC(targetId, strHostAddress.TrimStart("\"c))
                    ' Audit the command.
                    PerformCommandAuditAfterAction(targetId, CommandName, ProcedureResults)
                End If
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Asks a probe to reload its configuration.
    ''' </summary>
    Public Class RefreshConfigurationCommand
        Inherits ProbeRemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Probe Refresh Configuration"
            End Get
        End Property

        ''' <summary>
        ''' Overrides CommandKey property.
        ''' </summary>
        ''' <value>A <c>Guid</c> reference to ProbeRefreshConfigurationCommandGuid value.</value>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ProbeRefreshConfigurationCommandGuid
            End Get
        End Property

        ''' <summary>
        ''' Calls <see cref="MessagingServiceEndpoints.RefreshConfiguration(Integer)"/> method.
        ''' </summary>
        ''' <param name="targetId">Target ComputerID.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            RefreshConfiguration(targetId)
        End Sub

    End Class

    ''' <summary>
    ''' Asks a probe to refresh its push installer.
    ''' </summary>
    Public Class RefreshPushInstallerCommand
        Inherits ProbeRemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Probe Refresh Push Installer"
            End Get
        End Property

        ''' <summary>
        ''' Overrides CommandKey property.
        ''' </summary>
        ''' <value>A <c>Guid</c> reference to ProbeRefreshPushInstallerCommandGuid value.</value>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ProbeRefreshPushInstallerCommandGuid
            End Get
        End Property

        ''' <summary>
        ''' Calls <see cref="MessagingServiceEndpoints.RefreshPushInstaller(Integer)"/> method.
        ''' </summary>
        ''' <param name="targetId">Target ComputerID.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            RefreshPushInstaller(targetId)
        End Sub

    End Class

    ''' <summary>
    ''' Starts a network scan on the probe at once. Unlike the tracing, purge and push commands, it
    ''' has no prompt and no audit call.
    ''' </summary>
    Public Class StartNetworkScanCommand
        Inherits ProbeRemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Probe Start Network Scan"
            End Get
        End Property

        ''' <summary>
        ''' Overrides CommandKey property.
        ''' </summary>
        ''' <value>A <c>Guid</c> reference to ProbeStartNetworkScanCommandGuid value.</value>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ProbeStartNetworkScanCommandGuid
            End Get
        End Property

        ''' <summary>
        ''' Calls <see cref="MessagingServiceEndpoints.StartNetworkScan(Integer)"/> method.
        ''' </summary>
        ''' <param name="targetId">Target ComputerID.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            StartNetworkScan(targetId)
        End Sub

    End Class

    ''' <summary>
    ''' Asks a probe for a trace dump. Like the scan, it sends at once without a prompt or an audit
    ''' call.
    ''' </summary>
    Public Class TraceDumpCommand
        Inherits ProbeRemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Probe Trace Dump"
            End Get
        End Property

        ''' <summary>
        ''' Overrides CommandKey property.
        ''' </summary>
        ''' <value>A <c>Guid</c> reference to ProbeTraceDumpCommandGuid value.</value>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ProbeTraceDumpCommandGuid
            End Get
        End Property

        ''' <summary>
        ''' Calls <see cref="MessagingServiceEndpoints.TraceDump(Integer)"/> method.
        ''' </summary>
        ''' <param name="targetId">Target ComputerID.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            TraceDump(targetId)
        End Sub

    End Class

End Namespace
