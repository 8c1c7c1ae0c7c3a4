' Turns context-menu choices into remote-control messages for the selected targets. Most actions
' loop over Targets and publish one message per target through _messagingService, built by
' RemoteCommandMessageEncoder, by NetworkProbeCommandMessageEncoder or as a plain message object.
' Each read-only command property only hands back its RelayCommand backing field. Each
' Can...Execute function answers with CheckCommandPrivilege for one RemoteCommandIDs value and
' ignores its sender. Reboot variants, shutdown, uninstall and purge ask for confirmation once for
' the whole selection and publish nothing when declined. Wake-on-LAN finds another computer at the
' target's location to send the packets.
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Extensions
Imports EvvaLin.Interfaces
Imports EvvaLinCommon
Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor
Imports IxbeDor.Services
Imports IxbeDor.Services.WindowService
Imports IxbeDor.Services.WindowService.Classes
Imports IxbeDor.Services.WindowService.Enums
Imports MireVia.Classes.ContextMenuHelper.Classes
Imports MireVia.Classes.ContextMenuHelper.Interfaces
Imports MireVia.Localization
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Constants
Imports MireVia.MessagingService.InternalCommands.Labs
Imports MireVia.MessagingService.InternalCommands.NetworkProbe
Imports MireVia.MessagingService.Interfaces
Imports MireVia.MessagingService.NetworkProbeCommands
Imports MireVia.MessagingService.RemoteCommands
Imports MireVia.ViewModels.Dialogs
Imports MireVia.Views.Dialogs
Imports LTOutlookService

Namespace Classes.ContextMenuHelper
    Partial Public Class ContextMenuHelper


#Region "Commands"

#Region "Control"

        ''' <summary>
        ''' For each target, finds its location with getLocationID, then a computer at that location
        ''' with GetMasterComputer. Wake-on-LAN messages are addressed to that computer, with the
        ''' sleeping machine's MAC as payload. One message goes out for each usable network card,
        ''' plus one more for the MAC on the computer row. For example, a target with two valid
        ''' cards and a valid computer MAC produces three messages, all sent to the same master
        ''' computer id.
        ''' </summary>
        Private Sub WakeOnLanPacketAction(ByVal sender As Object)
            For Each cbo As ITargetedObject In Targets
                Dim consoleId = getLocationID(cbo.TargetId, objdbCMD)
                Dim masterComputerId = GetMasterComputer(consoleId, objdbCMD, cbo.TargetId)
                ' A master id of 0 means no online computer was found; this target is skipped and
                ' later targets are still processed.
                If masterComputerId = 0 Then
                    ConsoleAddLine("Unable to find online computer at location.")
                    Continue For
                End If
                ' The target cannot wake itself, so this target is skipped and later targets are
                ' still processed.
                If masterComputerId = cbo.TargetId Then
                    ConsoleAddLine("Unable to send WakeOnLan Packet for computer using that computer")
                    Continue For
                End If

                ' Loads the inventory network cards that belong to this target. The next query
                ' keeps only cards with both a MAC and an IP address, and drops cards whose
                ' address is 0.0.0.0.
                Dim invnetcards = (From n In UnitOfWork.InventoryNetworkCards.GetAll() Where n.ComputerId = cbo.TargetId).ToList()
                Dim invnetcardsWithValues = From n In invnetcards Where Not String.IsNullOrEmpty(n.MAC) AndAlso Not String.IsNullOrEmpty(n.IPAddress) AndAlso n.IPAddress <> "0.0.0.0"

                For Each item As EvvaLin.Data.Access.Models.InventoryNetworkCard In invnetcardsWithValues
                    ' A MAC of "err" is compared in lower case, so "ERR" or "Err" is also skipped.
                    ' Each remaining card sends its own MAC and IP address.
                    If Not String.IsNullOrEmpty(item.MAC) AndAlso Not item.MAC.ToLower = "err" Then
                        _messagingService.Publish(
                            Of IRemoteCommandMessage)(
                            RemoteCommandMessageEncoder.CreateWakeOnLanRemoteCommandMessage(
                                masterComputerId, TargetTypes.Computer, item.MAC, item.IPAddress))
                    End If
                Next
                ' First throws if no computer row has this id. That exception leaves the method,
                ' so targets after this one get no messages, while messages already published for
                ' earlier targets stand.
                Dim mac = (From c In UnitOfWork.Computers.GetAll() Where c.ComputerID = cbo.TargetId).First.MAC
                ' This skips only the current target; later targets are still processed.
                If String.IsNullOrEmpty(mac) OrElse mac.ToLower = "err" Then Continue For
                ' This extra packet passes Nothing for the IP address, so it carries only the MAC
                ' from the computer record. It is sent even when card packets were already
                ' published.
                _messagingService.Publish(
                    Of IRemoteCommandMessage)(
                    RemoteCommandMessageEncoder.CreateWakeOnLanRemoteCommandMessage(
                        masterComputerId, TargetTypes.Computer, mac, Nothing))
            Next
        End Sub

        Private Function CanWakeOnLanExecute(ByVal sender As Object) As Boolean
            Return CheckCommandPrivilege(RemoteCommandIDs.WakeOnLan)
        End Function

        Public ReadOnly Property HibernateCommand As RelayCommand
            Get
                Return _hibernateCommand
            End Get
        End Property

        Private Sub HibernateAction(ByVal sender As Object)
            For Each target As ITargetedObject In Targets
                _messagingService.Publish(Of IRemoteCommandMessage)(
                    RemoteCommandMessageEncoder.CreateHibernateRemoteCommandMessage(target.TargetId, target.TargetType))
            Next
        End Sub

        Private Function CanHibernateExecute(ByVal sender As Object) As Boolean
            Return CheckCommandPrivilege(RemoteCommandIDs.Hibernate)
        End Function

        Public ReadOnly Property LogoffCommand As RelayCommand
            Get
                Return _logoffCommand
            End Get
        End Property

        ''' <summary>
        ''' consoleid is declared outside the loop and is set only for TargetedComputer targets, so
        ''' it is never reset between targets. A non-computer target sends -1 only if no computer
        ''' target came before it. Otherwise it sends the console id of the last computer seen.
        ''' </summary>
        Private Sub LogoffAction(ByVal sender As Object)
            Dim consoleid As Integer = -1

            For Each target As ITargetedObject In Targets
                ' Only TargetedComputer exposes ConsoleId; for other target types the cast is
                ' skipped and the current consoleid value is passed unchanged.
                If TypeOf target Is TargetedComputer Then
                    consoleid = CType(target, TargetedComputer).ConsoleId
                End If
                _messagingService.Publish(Of IRemoteCommandMessage)(
                    RemoteCommandMessageEncoder.CreateLogoffRemoteCommandMessage(target.TargetId, target.TargetType,
                                                                                 consoleid))
            Next
        End Sub

        Private Function CanLogoffExecute(ByVal sender As Object) As Boolean
            Return CheckCommandPrivilege(RemoteCommandIDs.Logoff)
        End Function

        Public ReadOnly Property RebootCommand As RelayCommand
            Get
                Return _rebootCommand
            End Get
        End Property

        Private Sub RebootAction(ByVal sender As Object)
            ' Affirm is asked once before the loop. Declining returns before any target gets a
            ' message, so a selection is either rebooted as a whole or not at all.
            If Not Affirm("Are you sure you want to issue a reboot command to the target(s)?", Nothing) Then Return
            For Each target As ITargetedObject In Targets
                _messagingService.Publish(Of IRemoteCommandMessage)(
                    RemoteCommandMessageEncoder.CreateRebootRemoteCommandMessage(target.TargetId, target.TargetType))
            Next
        End Sub

        Private Function CanRebootExecute(ByVal sender As Object) As Boolean
            Return CheckCommandPrivilege(RemoteCommandIDs.Reboot)
        End Function

        Public ReadOnly Property RebootToSafeModeCommand As RelayCommand
            Get
                Return _rebootToSafeModeCommand
            End Get
        End Property

        Private Sub RebootToSafeModeAction(ByVal sender As Object)
            ' Uses the same confirmation text as a plain reboot; only the encoder method chosen
            ' below makes this a safe-mode reboot.
            If Not Affirm("Are you sure you want to issue a reboot command to the target(s)?", Nothing) Then Return
            For Each target As ITargetedObject In Targets
                _messagingService.Publish(Of IRemoteCommandMessage)(
                    RemoteCommandMessageEncoder.CreateRebootToSafeModeRemoteCommandMessage(
                        target.TargetId, target.TargetType))
            Next
        End Sub

        Public ReadOnly Property RebootToSafeModeCommandPromptCommand As RelayCommand
            Get
                Return _rebootToSafeModeCommandPromptCommand
            End Get
        End Property

        Private Sub RebootToSafeModeCommandPromptAction(ByVal sender As Object)
            ' The prompt is again the generic reboot question; the command-prompt variant differs
            ' only in the encoder it calls.
            If Not Affirm("Are you sure you want to issue a reboot command to the target(s)?", Nothing) Then Return
            For Each target As ITargetedObject In Targets
                _messagingService.Publish(Of IRemoteCommandMessage)(
                    RemoteCommandMessageEncoder.CreateRebootToSafeModeCommandPromptRemoteCommandMessage(
                        target.TargetId, target.TargetType))
            Next
        End Sub

        Public ReadOnly Property LastKnownGoodCommand As RelayCommand
            Get
                Return _lastKnownGoodCommand
            End Get
        End Property

        Private Sub LastKnownGoodAction(ByVal sender As Object)
            ' Confirmation is shared with the other reboot variants; after it passes, each target
            ' gets a last-known-good message.
            If Not Affirm("Are you sure you want to issue a reboot command to the target(s)?", Nothing) Then Return
            For Each target As ITargetedObject In Targets
                _messagingService.Publish(Of IRemoteCommandMessage)(
                    RemoteCommandMessageEncoder.CreateLastKnownGoodRemoteCommandMessage(target.TargetId,
                                                                                        target.TargetType))
            Next
        End Sub

        Public ReadOnly Property SuspendCommand As RelayCommand
            Get
                Return _suspendCommand
            End Get
        End Property

        Private Sub SuspendAction(ByVal sender As Object)
            For Each target As ITargetedObject In Targets
                _messagingService.Publish(Of IRemoteCommandMessage)(
                    RemoteCommandMessageEncoder.CreateSuspendRemoteCommandMessage(target.TargetId, target.TargetType))
            Next
        End Sub

        ''' <summary>
        ''' Suspend is gated by the Sleep privilege id, not by an id named after suspend.
        ''' </summary>
        Private Function CanSuspendExecute(ByVal sender As Object) As Boolean
            Return CheckCommandPrivilege(RemoteCommandIDs.Sleep)
        End Function

        Public ReadOnly Property ShutdownCommand As RelayCommand
            Get
                Return _shutdownCommand
            End Get
        End Property

        Private Sub ShutdownAction(ByVal sender As Object)
            ' A declined shutdown prompt returns before the loop, so no target is shut down.
            If Not Affirm("Are you sure you want to issue a shutdown command to the target(s)?", Nothing) Then Return
            For Each target As ITargetedObject In Targets
                _messagingService.Publish(Of IRemoteCommandMessage)(
                    RemoteCommandMessageEncoder.CreateShutdownRemoteCommandMessage(target.TargetId, target.TargetType))
            Next
        End Sub

        Private Function CanShutdownExecute(ByVal sender As Object) As Boolean
            Return CheckCommandPrivilege(RemoteCommandIDs.Shutdown)
        End Function

        Public ReadOnly Property ForceRemoteToUpdateCommand As RelayCommand
            Get
                Return _forceRemoteToUpdateCommand
            End Get
        End Property

        ''' <summary>
        ''' GetRemoteAgentVersion is called separately for each target, so each update message
        ''' carries that target's own current agent version.
        ''' </summary>
        Private Sub ForceRemoteToUpdateAction(ByVal sender As Object)
            For Each target As ITargetedObject In Targets
                _messagingService.Publish(Of IRemoteCommandMessage)(
                    RemoteCommandMessageEncoder.CreateForceRemoteToUpdateRemoteCommandMessage(
                        target.TargetId, target.TargetType, GetRemoteAgentVersion(target.TargetId)))
            Next
        End Sub

        Private Function CanUpdateAgentExecute(ByVal sender As Object) As Boolean
            ' The update command is gated by the DownloadandInstallLTechAgentUpdate privilege.
            Return CheckCommandPrivilege(RemoteCommandIDs.DownloadandInstallLTechAgentUpdate)
        End Function

        Public ReadOnly Property SendEvvaLinErrorLogCommand As RelayCommand
            Get
                Return _sendEvvaLinErrorLogCommand
            End Get
        End Property

        Private Sub SendEvvaLinErrorLogAction(ByVal sender As Object)
            For Each target As ITargetedObject In Targets
                _messagingService.Publish(Of IRemoteCommandMessage)(
                    RemoteCommandMessageEncoder.CreateSendEvvaLinErrorLogRemoteCommandMessage(target.TargetId,
                                                                                              target.TargetType))
            Next
        End Sub

        Private Function CanSendEvvaLinErrorLogExecute(ByVal sender As Object) As Boolean
            Return CheckCommandPrivilege(RemoteCommandIDs.RetrieveErrorLog)
        End Function

        Public ReadOnly Property UninstallEvvaLinCommand As RelayCommand
            Get
                Return _uninstallEvvaLinCommand
            End Get
        End Property

        Private Sub UninstallEvvaLinAction(ByVal sender As Object)
            ' The dialog offers "UNINSTALL" and "CANCEL". The action stops only when the result
            ' equals DialogResult.No; any other result goes on to publish an uninstall message for
            ' every target.
            If WindowService.ShowDialog("Uninstall the remote agent?", "Uninstall Remote Agent",
                                        ButtonProviderGenerator.Generate(New String() {"UNINSTALL", "CANCEL"}, Nothing)) =
               DialogResult.No Then Return

            For Each target As ITargetedObject In Targets
                _messagingService.Publish(Of IRemoteCommandMessage)(
                    RemoteCommandMessageEncoder.CreateUninstallEvvaLinRemoteCommandMessage(target.TargetId,
                                                                                           target.TargetType))
            Next
        End Sub

        Public ReadOnly Property RestartEvvaLinAgentCommand As RelayCommand
            Get
                Return _restartEvvaLinAgentCommand
            End Get
        End Property

        Private Sub RestartEvvaLinAgentAction(ByVal sender As Object)
            For Each target As ITargetedObject In Targets
                _messagingService.Publish(Of IRemoteCommandMessage)(
                    RemoteCommandMessageEncoder.CreateRestartEvvaLinAgentRemoteCommandMessage(
                        target.TargetId, target.TargetType))
            Next
        End Sub

        Private Function CanRestartEvvaLinAgentExecute(ByVal sender As Object) As Boolean
            Return CheckCommandPrivilege(RemoteCommandIDs.RestartAgent)
        End Function

        Public ReadOnly Property UpdatePluginsCommand As RelayCommand
            Get
                Return _updatePluginsCommand
            End Get
        End Property

        Private Sub UpdatePluginsAction(ByVal sender As Object)
            For Each target As ITargetedObject In Targets
                _messagingService.Publish(Of IRemoteCommandMessage)(
                    RemoteCommandMessageEncoder.CreateUpdatePluginsRemoteCommandMessage(
                        target.TargetId, target.TargetType))
            Next
        End Sub

        Private Function CanUpdatePluginsExecute(ByVal sender As Object) As Boolean
            Return CheckCommandPrivilege(RemoteCommandIDs.UpdatePlugins)
        End Function

        Public ReadOnly Property TracingCommand As RelayCommand
            Get
                Return _tracingCommand
            End Get
        End Property

        ''' <summary>
        ''' Opens a fresh tracing dialog for each target, so each target can get its own argument
        ''' string. A result other than OK returns from the whole method. Targets already handled
        ''' keep their published messages, and later targets get none.
        ''' </summary>
        Private Sub TracingAction(ByVal sender As Object)
            For Each target As ITargetedObject In Targets
                ' Using disposes the dialog at the end of each pass, including on the early
                ' Return.
                Using dlg = New frmAgentTracingDialog()
                    If Not dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then Return
                    _messagingService.Publish(Of IRemoteCommandMessage)(
                        RemoteCommandMessageEncoder.CreateSetTracingOptionsRemoteCommandMessage(
                            target.TargetId, target.TargetType, dlg.CommandArgumentString))
                End Using
            Next
        End Sub

        Private Function CanTracingExecute(ByVal sender As Object) As Boolean
            Return CheckCommandPrivilege(RemoteCommandIDs.EnableAgentTracing)
        End Function

        Public ReadOnly Property DisableCollectionCommand As RelayCommand
            Get
                Return _disableCollectionCommand
            End Get
        End Property

        Private Sub DisableCollectionAction(ByVal sender As Object)
            For Each target As ITargetedObject In Targets
                ' Collection toggles publish their own message types carrying only the target id;
                ' unlike the remote commands, no target type goes with them.
                _messagingService.Publish(Of DisableCollectionMessage)(
                    New DisableCollectionMessage(target.TargetId))
            Next
        End Sub

        Public ReadOnly Property EnableCollectionCommand As RelayCommand
            Get
                Return _enableCollectionCommand
            End Get
        End Property

        Private Sub EnableCollectionAction(ByVal sender As Object)
            For Each target As ITargetedObject In Targets
                _messagingService.Publish(Of EnableCollectionMessage)(
                    New EnableCollectionMessage(target.TargetId))
            Next
        End Sub

        Public ReadOnly Property ProbeFasTalkCommand As RelayCommand
            Get
                Return _probeFasTalkCommand
            End Get
        End Property

        ''' <summary>
        ''' Each selected probe gets one FasTalk message. That message carries a busy flag read from
        ''' the probe's configuration row.
        ''' </summary>
        Private Sub ProbeFasTalkAction(ByVal sender As Object)
            ' Assigns a newly created unit of work to _unitOfWork before the loop; the probe
            ' configs below are read through the UnitOfWork property.
            _unitOfWork = UnitOfWorkFactory.CreateUnitOfWork()
            For Each cbo As ITargetedObject In Targets
                ' busy is bit 0 of StatusFlags. For example, 5 (binary 101) And 1 gives 1, so busy
                ' is True, while 4 And 1 gives 0, so busy is False. First throws if the probe has
                ' no config row, and .Value is read from StatusFlags without a check.
                Dim busy As Boolean = ((From c In UnitOfWork.ProbeConfigs.GetAll Where c.ProbeID = cbo.TargetId) _
                    .First() _
                    .StatusFlags.Value And 1) = 1
                _messagingService.Publish(Of INetworkProbeCommandMessage)(
                    NetworkProbeCommandMessageEncoder.CreateFasTalkNetworkProbeCommandMessage(cbo.TargetId, busy))
            Next
        End Sub

        Public ReadOnly Property PurgeDevicesCommand As RelayCommand
            Get
                Return _purgeDevicesCommand
            End Get
        End Property

        Private Sub PurgeDevicesAction(ByVal sender As Object)
            ' The prompt and title come from the "NetworkProbe" localization strings. Only a No
            ' result cancels; after Yes every selected probe is processed.
            If DialogService.ShowDialog(
                LocalizationService.Instance.GetString("NetworkProbe", "PurgeDevicesDialogPrompt", True),
                LocalizationService.Instance.GetString("NetworkProbe", "PurgeDevicesDialogTitle", True),
                IDialogService.DialogButtons.YesNo, Nothing) =
               IDialogService.DialogResult.No Then _
                Return

            For Each target As ITargetedObject In Targets
                ' Each publish has its own Try. A failure for one probe shows an error dialog and
                ' the loop goes on to the next probe instead of stopping.
                Try
                    _messagingService.Publish(Of PurgeDevicesMessage)(
                        New PurgeDevicesMessage(target.TargetId))
                Catch ex As Exception
                    ' Builds the error text in parts. For example, probe 7 failing with "Timeout"
                    ' and inner "Refused" reads "...for probe 7." then a new line with "Error:
                    ' Timeout", then a new line with "Inner exception: Refused". The inner line is
                    ' added only when InnerException is set.
                    Dim message = String.Format(
                        "An error occurred while attempting to purge the network devices for probe {0}.{1}",
                        target.TargetId, Environment.NewLine)

                    message &= String.Format("Error: {0}", ex.Message)
                    If ex.InnerException IsNot Nothing Then _
                        message &= String.Format("{1}Inner exception: {0}", ex.InnerException.Message,
                                                 Environment.NewLine)

                    DialogService.ShowDialog(message, "Error", IDialogService.DialogButtons.Ok, Nothing)
                End Try
            Next
        End Sub

        Public ReadOnly Property PushEvvaLinToPCCommand As RelayCommand
            Get
                Return _pushEvvaLinToPCCommand
            End Get
        End Property

        Private Sub PushEvvaLinToPCAction(ByVal sender As Object)
            ' Asks for one hostname or address; the whole selection shares it, and only the first
            ' target is used below.
            Dim targetAddress As String = modMainHelper.InputBox(
                "Enter the hostname or IP address of the computer to which you wish to push EvvaLin:",
                "Hostname", "", " "c, Nothing)

            ' Leading backslashes are stripped so a UNC-style entry such as "\\HOST" becomes
            ' "HOST". An entry made only of backslashes ends up empty and cancels the push.
            targetAddress = targetAddress.TrimStart("\"c)
            If String.IsNullOrEmpty(targetAddress) Then Return

            ' The message goes to the first selected target's id, with the typed address as the
            ' machine to push the agent to. Targets.First throws if the selection is empty.
            _messagingService.Publish(Of INetworkProbeCommandMessage)(
                NetworkProbeCommandMessageEncoder.CreatePushRemoteAgentProbeCommandMessage(
                    Targets.First.TargetId, targetAddress))
        End Sub


        Public ReadOnly Property RefreshConfigurationCommand As RelayCommand
            Get
                Return _refreshConfigurationCommand
            End Get
        End Property

        ''' <summary>
        ''' Each selected probe gets its own refresh-configuration message, keyed only by the target
        ''' id.
        ''' </summary>
        Private Sub RefreshConfigurationAction(ByVal sender As Object)
            For Each target As ITargetedObject In Targets
                _messagingService.Publish(Of INetworkProbeCommandMessage)(
                    NetworkProbeCommandMessageEncoder.CreateRefreshConfigNetworkProbeCommandMessage(target.TargetId))
            Next
        End Sub

        Public ReadOnly Property RefreshPushInstallerCommand As RelayCommand
            Get
                Return _refreshPushInstallerCommand
            End Get
        End Property

#End Region

#End Region

    End Class
End Namespace
