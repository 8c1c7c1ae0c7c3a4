' Handles the commands of a network probe's maximized tile: the scan port list, the ordered SNMP
' password list, rescans and agent retries, SNMP trap and syslog filters, TFTP file transfers, the
' advanced settings window and the network device grid. Edits to ports, passwords and extra fields
' stay local and call MarkDirty, so they are saved later with the tile. Filter edits are sent at
' once as messages and then copied into the bound collections, using the message's Id so that
' later edits and deletes refer to the same record. ObjectId identifies the probe in most outgoing
' messages, and each command property simply returns its backing field.
Imports System.Data.SqlClient
Imports DevExpress.Data
Imports EvvaLinCommon
Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor
Imports IxbeDor.Classes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.Controls
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.Constants.PermissionScopes
Imports MireVia.Constants.Strings
Imports MireVia.Localization
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Constants
Imports MireVia.MessagingService.InternalCommands.NetworkDevice
Imports MireVia.MessagingService.InternalCommands.NetworkProbe
Imports MireVia.MessagingService.NetworkProbeCommands
Imports MireVia.MessagingService.RemoteCommands
Imports MireVia.MessagingService.SynchronizeCommands
Imports MireVia.ViewModels.Tiles.Data.BaseClasses
Imports LinkFormatGenerator = MireVia.ComputerScreen.Classes.LinkFormatGenerator

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized
    Partial Public Class NetworkProbeMaximizedDataTileViewModel
        Inherits ComputerScreenMaximizedDataTileViewModelBase
        Implements IxbeDor.Controls.IGridControlMenuProvider

#Region "Commands"

#Region "ExtraField Handlers"

        ' If you do not mark a change here, changes to Extra Fields will not save...
        Private Sub MarkDirtyAction(sender As Object)
            ' Only an ExtraFieldViewModel sender records its definition id; any other sender skips
            ' that step but still reaches MarkForEdfChange.
            Dim edf = TryCast(sender, ExtraFieldViewModel)
            ' PendingExtraFieldChanges keeps each definition id only once, however many times the
            ' same field is edited.
            If edf IsNot Nothing AndAlso Not PendingExtraFieldChanges.Contains(edf.ExtraFieldDefinitionId) Then
                PendingExtraFieldChanges.Add(edf.ExtraFieldDefinitionId)
            End If

            MarkForEdfChange()
        End Sub

#End Region

#Region "Add/Delete Network Port Commands"

        Public ReadOnly Property AddPortCommand As System.Windows.Input.ICommand
            Get
                Return _addPortCommand
            End Get
        End Property

#Region "Add Port Predicates"

        Private Sub AddPortAction(sender As Object)
            ' Accepts an empty string or a comma-separated list of numbers from 0 to 65535 with no
            ' spaces and no empty entries. The alternatives cover 0-9999, 10000-59999,
            ' 60000-64999, 65000-65499, 65500-65529 and 65530-65535, so "80,443" passes and
            ' "65536" or "80,,443" fails.
            Const numericPortRange As String = "^(([0-9]{1,4}|[1-5][0-9]{4}|6[0-4][0-9]{3}|65[0-4][0-9]{2}|655[0-2][0-9]|6553[0-5])(,([0-9]{1,4}|[1-5][0-9]{4}|6[0-4][0-9]{3}|65[0-4][0-9]{2}|655[0-2][0-9]|6553[0-5]))*)?$"
            ' Limits the characters the dialog accepts while typing to digits and commas; the full
            ' list is checked against numericPortRange.
            Const constraintString As String = "[0-9,]"
            ' The first argument is the starting text of the dialog's edit box, so it opens empty.
            Dim viewModel As New EditValueModalViewModel(String.Empty, LocalizationService.Instance.GetString("NetworkProbeTile", "AddPortsTitle", True), False, numericPortRange, constraintString)

            Dim result = DialogService.ShowDialog(LocalizationService.Instance.GetString("NetworkTile", "AddScanningPort", True), viewModel)
            If result IsNot Nothing AndAlso Not result.IsCancel Then
                Dim portResponse = viewModel.ReturnString
                Dim newPorts As New List(Of Integer)
                Dim hasDuplicate As Boolean = False

                ' Because the pattern allows an empty answer, a blank response adds nothing but
                ' still reaches MarkDirty below.
                If Not String.IsNullOrWhiteSpace(portResponse) Then
                    For Each sPort In portResponse.Split(","c)
                        Dim Port As Integer = 0
                        ' The pattern already ensures each entry is numeric and within range. If
                        ' TryParse fails anyway, Port is left at 0.
                        Integer.TryParse(sPort, Port)

                        ' A port already being scanned is skipped and flagged, and a repeat inside
                        ' the same answer is dropped without any message. For example, with
                        ' ScanningPorts {80} and input "80,443,443", hasDuplicate is True,
                        ' newPorts is [443], the error is shown and then 443 is added.
                        If ScanningPorts.Contains(Port) Then
                            hasDuplicate = True
                        ElseIf Not newPorts.Contains(Port) Then
                            newPorts.Add(Port)
                        End If
                    Next
                End If

                ' The error dialog appears before the new ports are added, so accepting ports and
                ' reporting duplicates happen on the same confirm.
                If hasDuplicate Then
                    DialogService.ShowDialog(LocalizationService.Instance.GetString("NetworkTile", "ExistingPortMessage", True), LocalizationService.Instance.GetString("Global", "Error", True), IxbeDor.Services.IDialogService.DialogButtons.OK)
                End If

                If newPorts.Count > 0 Then
                    For Each port In newPorts
                        ScanningPorts.Add(port)
                    Next
                End If
                ' Runs on every confirmed dialog, even when every entered port was a duplicate.
                MarkDirty(True)
            End If
        End Sub

#End Region

        Public ReadOnly Property DeletePortCommand As System.Windows.Input.ICommand
            Get
                Return _deletePortCommand
            End Get
        End Property

#Region "Delete Port Predicates"

        ''' <summary>
        ''' DeletePortAction expects sender to be a boxed Integer, the port to remove. DirectCast
        ''' unboxes it, so any other type throws.
        ''' </summary>
        Private Sub DeletePortAction(sender As Object)
            If sender IsNot Nothing Then
                ScanningPorts.Remove(DirectCast(sender, Integer))
                MarkDirty(True)
            End If
        End Sub

#End Region

#End Region

#Region "SNMP Passwords"

        Public ReadOnly Property AddPasswordCommand As System.Windows.Input.ICommand
            Get
                Return _addPasswordCommand
            End Get
        End Property

#Region "Add Password Predicates"

        ''' <summary>
        ''' Adds a password to the end of the attempt list. Duplicates are rejected by PasswordId,
        ''' not by object reference, so a different PasswordViewModel instance for the same password
        ''' is still refused.
        ''' </summary>
        Private Sub AddPasswordAction(sender As Object)
            If sender IsNot Nothing Then
                Dim pw = CType(sender, PasswordViewModel)

                ' The error dialog and early exit leave the list and the dirty state unchanged.
                If PasswordsToAttempt.Select(Function(p) p.PasswordId).Contains(pw.PasswordId) Then
                    DialogService.ShowDialog(LocalizationService.Instance.GetString("NetworkTile", "ExistingPasswordMessage", True), LocalizationService.Instance.GetString("Global", "Error", True), IxbeDor.Services.IDialogService.DialogButtons.OK)
                    Exit Sub
                End If

                ' The check by PasswordId above has already passed, so this add normally happens.
                If Not PasswordsToAttempt.Contains(pw) Then PasswordsToAttempt.Add(pw)

                MarkDirty(True)
            End If
        End Sub

#End Region

        Public ReadOnly Property DeletePasswordCommand As System.Windows.Input.ICommand
            Get
                Return _deletePasswordCommand
            End Get
        End Property

#Region "Delete Password Predicates"

        Private Sub DeletePasswordAction(sender As Object)
            If sender IsNot Nothing Then
                ' Only the removal and the dirty flag change here. Nothing is published until the
                ' tile is saved.
                PasswordsToAttempt.Remove(CType(sender, PasswordViewModel))
                MarkDirty(True)
            End If
        End Sub

#End Region

        Public ReadOnly Property MovePasswordUpCommand As System.Windows.Input.ICommand
            Get
                Return _movePasswordUpCommand
            End Get
        End Property

#Region "Move Password Predicates"

        ''' <summary>
        ''' Moves one password a place earlier in the attempt order by taking it out and inserting
        ''' it one index lower. For [A,B,C] and C: ix is 2, removal gives [A,B], and inserting at 1
        ''' gives [A,C,B].
        ''' </summary>
        Private Sub MovePasswordUpAction(sender As Object)
            If sender IsNot Nothing Then
                Dim pw = CType(sender, PasswordViewModel)
                ' The first item cannot move up. This check keeps ix - 1 from becoming -1.
                If pw IsNot PasswordsToAttempt.First Then
                    ' The index is read before Remove, while it still shows the item's current
                    ' position.
                    Dim ix = PasswordsToAttempt.IndexOf(pw)
                    PasswordsToAttempt.Remove(pw)
                    PasswordsToAttempt.Insert(ix - 1, pw)
                    MarkDirty(True)
                End If
            End If
        End Sub

#End Region

        Public ReadOnly Property MovePasswordDownCommand As System.Windows.Input.ICommand
            Get
                Return _movePasswordDownCommand
            End Get
        End Property

#Region "Move Password Predicates"

        ''' <summary>
        ''' Moves a password one place later in the attempt order. For [A,B,C] and B: ix is 1,
        ''' removal gives [A,C], and inserting at 2 gives [A,C,B].
        ''' </summary>
        Private Sub MovePasswordDownAction(sender As Object)
            If sender IsNot Nothing Then
                Dim pw = CType(sender, PasswordViewModel)
                ' The last item cannot move down, so after removal ix + 1 is never beyond the end
                ' of the shortened list.
                If pw IsNot PasswordsToAttempt.Last Then
                    Dim ix = PasswordsToAttempt.IndexOf(pw)
                    PasswordsToAttempt.Remove(pw)
                    PasswordsToAttempt.Insert(ix + 1, pw)
                    MarkDirty(True)
                End If
            End If
        End Sub

#End Region

#End Region

#Region "Rescan Network Command"

        Public ReadOnly Property RescanNetworkCommand As System.Windows.Input.ICommand
            Get
                Return _rescanNetworkCommand
            End Get
        End Property

#Region "Rescan Network Predicates"

        ''' <summary>
        ''' Only publishes a rescan request for this probe. The tile's data does not change here,
        ''' and any new results arrive through the messaging service.
        ''' </summary>
        Private Sub RescanNetworkAction(sender As Object)
            MessagingService.Publish(Of INetworkProbeCommandMessage)(NetworkProbeCommandMessageEncoder.CreateRescanNetworkNetworkProbeCommandMessage(ObjectId))
        End Sub

#End Region

#End Region

#Region "Redetect Network Devices Command"

        Public ReadOnly Property RedetectDevicesCommand As System.Windows.Input.ICommand
            Get
                Return _redetectDevicesCommand
            End Get
        End Property

#Region "Redetect Network Devices Predicates"

        ''' <summary>
        ''' Like the rescan action, it publishes a request for this probe and changes nothing
        ''' locally.
        ''' </summary>
        Private Sub RedetectDevicesAction(sender As Object)
            MessagingService.Publish(Of INetworkProbeCommandMessage)(NetworkProbeCommandMessageEncoder.CreateRedetectDevicesNetworkProbeCommandMessage(ObjectId))
        End Sub

#End Region

#End Region

#Region "Reattempt Failed Agent Installs Command"

        Public ReadOnly Property ReattemptCommand As System.Windows.Input.ICommand
            Get
                Return _reattemptCommand
            End Get
        End Property

#Region "Redetect Network Devices Predicates"

        ''' <summary>
        ''' Sent as a remote command aimed at a computer target, the probe's own ObjectId, and not
        ''' as a probe command message.
        ''' </summary>
        Private Sub ReattemptAction(sender As Object)
            MessagingService.Publish(Of IRemoteCommandMessage)(RemoteCommandMessageEncoder.CreateProbeReattemptFailedAgentInstallsCommandMessage(ObjectId, TargetTypes.Computer))
        End Sub

#End Region

#End Region

#Region "Device Grid Commands"

        Public ReadOnly Property DeleteProbeCommandCommand As RelayCommand
            Get
                Return _deleteProbeCommandCommand
            End Get
        End Property

        Public ReadOnly Property DeleteReceivedTrapCommand As RelayCommand
            Get
                Return _deleteReceivedTrapCommand
            End Get
        End Property

#End Region

#Region "SNMP Acceptance Filter Grid Commands"

#Region "Add SNMP Filter Command"

        Public ReadOnly Property AddSnmpTrapAcceptanceCriteriaCommand As System.Windows.Input.ICommand
            Get
                Return _addSnmpTrapAcceptanceCriteriaCommand
            End Get
        End Property

#Region "Add SNMP Filter Predicates"

        ''' <summary>
        ''' Opens an empty filter dialog. On confirm, it publishes an add message and appends a
        ''' matching row, so the grid shows the filter without reloading.
        ''' </summary>
        Private Sub AddSnmpTrapAcceptanceCriteriaAction(sender As Object)
            Dim dialog As New SnmpTrapAcceptanceCriteriaModalViewModel(UnitOfWorkFactory)
            Dim result = DialogService.ShowDialog(LocalizationService.Instance.GetString("NetworkTile", "NewSNMPTrapFilter", True), dialog)
            If result IsNot Nothing AndAlso Not result.IsCancel Then
                ' The message gets the IP range marked by MarkAsAddressRange, but the local row
                ' below keeps the IpAddress exactly as typed. An AlertActionId of 0 is sent when
                ' no alert template was chosen.
                Dim msg As New AddSnmpTrapAcceptanceCriteriaMessage(ObjectId, dialog.Name, dialog.SelectedEvaluationOrder, IpAddressRangeRegexConverter.MarkAsAddressRange(dialog.IpAddress), dialog.Oid, dialog.SelectedOidComparison, dialog.OidComparisonResult, dialog.SelectedGenericComparison, dialog.GenericComparisonResult, dialog.SelectedSpecificComparison, dialog.SpecificComparisonResult, If(dialog.SelectedAlertTemplate IsNot Nothing, dialog.SelectedAlertTemplate.AlertActionId, 0), dialog.AlertMessage)
                ' The message is published before the row is created, and the row takes msg.Id, so
                ' edits and deletes of this row refer to the same id the message carried.
                MessagingService.Publish(msg)
                ' AlertName becomes an empty string when no template was chosen, matching the
                ' AlertActionId of 0 used in the message.
                SnmpTrapAcceptanceCriterias.Add(New SnmpTrapAcceptanceCriteriaViewModel With {.AlertActionId = If(dialog.SelectedAlertTemplate IsNot Nothing, dialog.SelectedAlertTemplate.AlertActionId, 0), .AlertMessage = dialog.AlertMessage, .AlertName = If(dialog.SelectedAlertTemplate IsNot Nothing, dialog.SelectedAlertTemplate.Name, String.Empty), .EvaluationOrder = dialog.SelectedEvaluationOrder, .GenericComparison = dialog.SelectedGenericComparison, .GenericResult = dialog.GenericComparisonResult, .Id = msg.Id, .IpAddress = dialog.IpAddress, .Name = dialog.Name, .Oid = dialog.Oid, .OidComparison = dialog.SelectedOidComparison, .OidComparisonResult = dialog.OidComparisonResult, .SpecificComparison = dialog.SelectedSpecificComparison, .SpecificResult = dialog.SpecificComparisonResult})
            End If
        End Sub

#End Region

#End Region

#Region "Edit SNMP Filter Command"

        Public ReadOnly Property EditSnmpTrapAcceptanceCriteriaCommand As System.Windows.Input.ICommand
            Get
                Return _editSnmpTrapAcceptanceCriteriaCommand
            End Get
        End Property

#Region "Edit SNMP Filter Predicates"

        ''' <summary>
        ''' Opens the dialog filled from the selected row. On confirm, it publishes an update keyed
        ''' by the row's existing Id and then copies the dialog values back into that row.
        ''' </summary>
        Private Sub EditSnmpTrapAcceptanceCriteriaAction(sender As Object)
            If sender IsNot Nothing Then
                Dim vm As SnmpTrapAcceptanceCriteriaViewModel = DirectCast(sender, SnmpTrapAcceptanceCriteriaViewModel)
                ' The dialog edits its own copy of the values. The row is changed only in the
                ' block below, so cancelling leaves it as it was.
                Dim dialog As New SnmpTrapAcceptanceCriteriaModalViewModel(vm, UnitOfWorkFactory)
                Dim result = DialogService.ShowDialog(LocalizationService.Instance.GetString("NetworkTile", "EditSNMPTrapFilter", True), dialog)
                If result IsNot Nothing AndAlso Not result.IsCancel Then
                    ' vm.Id is passed unchanged, so the record keeps its identity. As with adding,
                    ' only the outgoing IP range goes through MarkAsAddressRange.
                    Dim msg As New UpdateSnmpTrapAcceptanceCriteriaMessage(ObjectId, vm.Id, dialog.Name, dialog.SelectedEvaluationOrder, IpAddressRangeRegexConverter.MarkAsAddressRange(dialog.IpAddress), dialog.Oid, dialog.SelectedOidComparison, dialog.OidComparisonResult, dialog.SelectedGenericComparison, dialog.GenericComparisonResult, dialog.SelectedSpecificComparison, dialog.SpecificComparisonResult, If(dialog.SelectedAlertTemplate IsNot Nothing, dialog.SelectedAlertTemplate.AlertActionId, 0), dialog.AlertMessage)
                    MessagingService.Publish(msg)
                    ' Each dialog field is copied to the row one by one. A field added to the
                    ' dialog and the message also needs a line here, or the grid will show the old
                    ' value.
                    vm.AlertActionId = If(dialog.SelectedAlertTemplate IsNot Nothing, dialog.SelectedAlertTemplate.AlertActionId, 0)
                    vm.AlertMessage = dialog.AlertMessage
                    vm.AlertName = If(dialog.SelectedAlertTemplate IsNot Nothing, dialog.SelectedAlertTemplate.Name, String.Empty)
                    vm.EvaluationOrder = dialog.SelectedEvaluationOrder
                    vm.GenericComparison = dialog.SelectedGenericComparison
                    vm.GenericResult = dialog.GenericComparisonResult
                    vm.IpAddress = dialog.IpAddress
                    vm.Name = dialog.Name
                    vm.Oid = dialog.Oid
                    vm.OidComparison = dialog.SelectedOidComparison
                    vm.OidComparisonResult = dialog.OidComparisonResult
                    vm.SpecificComparison = dialog.SelectedSpecificComparison
                    vm.SpecificResult = dialog.SpecificComparisonResult
                End If
            End If
        End Sub

#End Region

#End Region

#Region "Delete SNMP Filter Command"

        Public ReadOnly Property DeleteSnmpTrapAcceptanceCriteriaCommand As System.Windows.Input.ICommand
            Get
                Return _deleteSnmpTrapAcceptanceCriteriaCommand
            End Get
        End Property

#Region "Delete SNMP Filter Predicates"

        ''' <summary>
        ''' Publishes a delete by Id only, since the id alone names the filter, and then removes the
        ''' row from the bound collection.
        ''' </summary>
        Private Sub DeleteSnmpTrapAcceptanceCriteriaAction(sender As Object)
            If sender IsNot Nothing Then
                Dim vm = CType(sender, SnmpTrapAcceptanceCriteriaViewModel)
                Dim msg As New DeleteSnmpTrapAcceptanceCriteriaMessage(vm.Id)
                MessagingService.Publish(msg)
                SnmpTrapAcceptanceCriterias.Remove(vm)
            End If
        End Sub

#End Region

#End Region

#End Region

#Region "Syslog Commands"

#Region "Add New Syslog Command"

        Public ReadOnly Property AddSyslogMonitorCommand As System.Windows.Input.ICommand
            Get
                Return _addSyslogMonitorCommand
            End Get
        End Property

#Region "Add New Syslog Predicates"

        ''' <summary>
        ''' Works like adding an SNMP filter, but the dialog is built with GetUnitOfWork and the
        ''' message carries facility, severity and one comparison. The new row takes msg.Id for
        ''' later edits and deletes.
        ''' </summary>
        Private Sub AddSyslogMonitorAction(sender As Object)
            Dim dialog As New SyslogMonitorModalViewModel(GetUnitOfWork)
            Dim result = DialogService.ShowDialog(LocalizationService.Instance.GetString("NetworkTile", "AddSyslogFilter", True), dialog)
            If result IsNot Nothing AndAlso Not result.IsCancel Then
                ' The IP range is marked only in the message, and an AlertActionId of 0 means no
                ' alert template was chosen.
                Dim msg As New AddSyslogMonitorMessage(ObjectId, dialog.Name, dialog.SelectedEvaluationOrder, IpAddressRangeRegexConverter.MarkAsAddressRange(dialog.IpAddress), dialog.SelectedFacility, dialog.SelectedSeverity, dialog.SelectedComparison, dialog.ComparisonResult, If(dialog.SelectedAlertTemplate IsNot Nothing, dialog.SelectedAlertTemplate.AlertActionId, 0), dialog.AlertMessage)
                MessagingService.Publish(msg)
                SyslogMonitors.Add(New SyslogMonitorViewModel With {.AlertActionId = If(dialog.SelectedAlertTemplate IsNot Nothing, dialog.SelectedAlertTemplate.AlertActionId, 0), .AlertMessage = dialog.AlertMessage, .AlertName = If(dialog.SelectedAlertTemplate IsNot Nothing, dialog.SelectedAlertTemplate.Name, String.Empty), .Comparison = dialog.SelectedComparison, .EvaluationOrder = dialog.SelectedEvaluationOrder, .Facility = dialog.SelectedFacility, .IpAddress = dialog.IpAddress, .Name = dialog.Name, .Severity = dialog.SelectedSeverity, .Id = msg.Id, .Result = dialog.ComparisonResult})
            End If
        End Sub

#End Region

#End Region

#Region "Edit Syslog Command"

        Public ReadOnly Property EditSyslogMonitorCommand As System.Windows.Input.ICommand
            Get
                Return _editSyslogMonitorCommand
            End Get
        End Property

#Region "Edit Syslog Predicates"

        ''' <summary>
        ''' Publishes an update for the existing Id and then copies every dialog value back into the
        ''' selected row. The row is left unchanged when the dialog is cancelled.
        ''' </summary>
        Private Sub EditSyslogMonitorAction(sender As Object)
            If sender IsNot Nothing Then
                Dim vm As SyslogMonitorViewModel = DirectCast(sender, SyslogMonitorViewModel)
                Dim dialog As New SyslogMonitorModalViewModel(vm, GetUnitOfWork)
                Dim result = DialogService.ShowDialog(LocalizationService.Instance.GetString("NetworkTile", "EditSyslogFilter", True), dialog)
                If result IsNot Nothing AndAlso Not result.IsCancel Then
                    Dim msg As New UpdateSyslogMonitorMessage(ObjectId, vm.Id, dialog.Name, dialog.SelectedEvaluationOrder, IpAddressRangeRegexConverter.MarkAsAddressRange(dialog.IpAddress), dialog.SelectedFacility, dialog.SelectedSeverity, dialog.SelectedComparison, dialog.ComparisonResult, If(dialog.SelectedAlertTemplate IsNot Nothing, dialog.SelectedAlertTemplate.AlertActionId, 0), dialog.AlertMessage)
                    MessagingService.Publish(msg)
                    vm.AlertActionId = If(dialog.SelectedAlertTemplate IsNot Nothing, dialog.SelectedAlertTemplate.AlertActionId, 0)
                    vm.AlertMessage = dialog.AlertMessage
                    vm.AlertName = If(dialog.SelectedAlertTemplate IsNot Nothing, dialog.SelectedAlertTemplate.Name, String.Empty)
                    vm.Comparison = dialog.SelectedComparison
                    vm.EvaluationOrder = dialog.SelectedEvaluationOrder
                    vm.Facility = dialog.SelectedFacility
                    vm.IpAddress = dialog.IpAddress
                    vm.Name = dialog.Name
                    vm.Result = dialog.ComparisonResult
                    vm.Severity = dialog.SelectedSeverity
                End If
            End If
        End Sub

#End Region

#End Region

#Region "Delete Syslog Command"

        Public ReadOnly Property DeleteSyslogMonitorCommand As System.Windows.Input.ICommand
            Get
                Return _deleteSyslogMonitorCommand
            End Get
        End Property

#Region "Delete Syslog Predicates"

        ''' <summary>
        ''' Sends a delete message for the row's Id and then removes the row locally.
        ''' </summary>
        Private Sub DeleteSyslogMonitorAction(sender As Object)
            If sender IsNot Nothing Then
                Dim vm As SyslogMonitorViewModel = DirectCast(sender, SyslogMonitorViewModel)
                Dim msg As New DeleteSyslogMonitorMessage(vm.Id)
                MessagingService.Publish(msg)
                SyslogMonitors.Remove(vm)
            End If
        End Sub

#End Region

#End Region

#End Region

#Region "TFTP File Commands"

#Region "Send File from Remote to LT Share Command"

        Public ReadOnly Property SendFileFromRemoteToElnoLinCommand As System.Windows.Input.ICommand
            Get
                Return _sendFileFromRemoteToElnoLinCommand
            End Get
        End Property

#Region "Send File from Remote to LT Share Predicates"

        ''' <summary>
        ''' The sender is the file entry picked in the grid. Only its Name is sent, in a remote
        ''' command asking the agent on this computer to transfer that file to the server.
        ''' </summary>
        Private Sub SendFileFromRemoteToElnoLinAction(sender As Object)
            If sender IsNot Nothing Then
                Dim f = DirectCast(sender, ElnoLinFileTargetObject)
                Dim msg As IRemoteCommandMessage = RemoteCommandMessageEncoder.CreateTftpTransferAgentToServerRemoteCommandMessage(ObjectId, TargetTypes.Computer, f.Name)
                MessagingService.Publish(msg)
            End If
        End Sub

#End Region

#End Region

#Region "Send File from LT-Share to Remote Command"

        Public ReadOnly Property SendFileFromElnoLinToRemoteCommand As System.Windows.Input.ICommand
            Get
                Return _sendFileFromElnoLinToRemoteCommand
            End Get
        End Property

#Region "Send File from LT-Share to Remote Predicates"

        Private Sub SendFileFromElnoLinToRemoteAction(sender As Object)
            'We need to get the latest file list at the time of command execution
            _elnoLinFiles = Nothing
            ' Builds the picker from ElnoLinFiles just after the cached list was cleared. The
            ' picker allows selecting rows.
            Dim [select] = New ElnoLinFileSelectionModalViewModel(ElnoLinFiles, DevExpress.Xpf.Grid.MultiSelectMode.Row)
            ' With no files to offer, the user gets a notice instead of an empty picker.
            If [select].Items.OfType(Of ElnoLinFileTargetObject)().Count = 0 Then
                DialogService.ShowDialog(LocalizationService.Instance.GetString("NetworkProbeTile", "NoTftpFilesMessage", True), String.Empty, IxbeDor.Services.IDialogService.DialogButtons.OK)
            Else
                Dim dlg = DialogService.ShowDialog(LocalizationService.Instance.GetString("NetworkProbeTile", "DownloadFromElnoLinModalHeader", True), IxbeDor.Services.IDialogService.DialogButtons.Continue, [select])

                ' Any result other than Cancel counts as confirmation, but something must also be
                ' selected.
                If dlg <> DialogResult.Cancel AndAlso [select].SelectedItems.Count <> 0 Then
                    ' Only the first selected file is sent, even though the picker allows more
                    ' than one row.
                    Dim f = [select].SelectedItems.First
                    ' The transfer goes from the server to the agent and names the file by Name
                    ' only.
                    Dim msg As IRemoteCommandMessage = RemoteCommandMessageEncoder.CreateTftpTransferServerToAgentRemoteCommandMessage(ObjectId, TargetTypes.Computer, f.Name)
                    MessagingService.Publish(msg)
                End If
            End If
        End Sub

#End Region

#End Region

        Public ReadOnly Property SendFileToNetworkDeviceCommand As System.Windows.Input.ICommand
            Get
                Return _sendFileToNetworkDeviceCommand
            End Get
        End Property

        Public ReadOnly Property DeleteRemoteFileCommand As System.Windows.Input.ICommand
            Get
                Return _deleteRemoteFileCommand
            End Get
        End Property

#Region "Delete Remote File Predicates"

        ''' <summary>
        ''' Asks the agent to delete the file named by the selected entry. The local file list is
        ''' not changed here.
        ''' </summary>
        Private Sub DeleteRemoteFileAction(sender As Object)
            If sender IsNot Nothing Then
                Dim f As ElnoLinFileTargetObject = DirectCast(sender, ElnoLinFileTargetObject)
                Dim msg As IRemoteCommandMessage = RemoteCommandMessageEncoder.CreateTftpDeleteAgentFileRemoteCommandMessage(ObjectId, TargetTypes.Computer, f.Name)
                MessagingService.Publish(msg)
            End If
        End Sub

#End Region

#End Region

#Region "Advanced Settings Command"

        Public ReadOnly Property ShowAdvancedSettingsCommand As System.Windows.Input.ICommand
            Get
                Return _showAdvancedSettingsCommand
            End Get
        End Property

        ''' <summary>
        ''' Looks up this probe's ObjectId in _disabledFeatures and returns False when the probe has
        ''' no entry.
        ''' </summary>
        Public ReadOnly Property AreFeaturesDisabled As Boolean
            Get
                If _disabledFeatures.ContainsKey(ObjectId) Then
                    Return CBool(_disabledFeatures(ObjectId))
                End If
                Return False
            End Get
        End Property

        ''' <summary>
        ''' IsAdvancedAvailable works as a single-instance latch. It is cleared before the form
        ''' opens and set back only in AdvancedForm_Closed.
        ''' </summary>
        Private Sub ShowAdvancedSettingsAction(sender As Object)
            'only want to show one instance of this window.
            If Me.IsAdvancedAvailable Then
                Me.IsAdvancedAvailable = False
                _advancedForm = New frmProbeAdvConfig() With {.ProbeID = Me.ObjectId, .objDB = modMain.objdbfrm}
                ' The form is shown modelessly, so this handler is the only point where the latch
                ' is reset.
                AddHandler _advancedForm.FormClosed, AddressOf AdvancedForm_Closed
                _advancedForm.Show()
            End If
        End Sub

        ''' <summary>
        ''' Restores the latch so the settings window can be opened again, and unhooks the handler
        ''' from the closed form.
        ''' </summary>
        Private Sub AdvancedForm_Closed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs)
            Me.IsAdvancedAvailable = True
            RemoveHandler Me._advancedForm.FormClosed, AddressOf Me.AdvancedForm_Closed
        End Sub

#End Region

#Region "Network Devices Commands"

        Public ReadOnly Property RowDoubleClickCommand As System.Windows.Input.ICommand
            Get
                Return _rowDoubleClickCommand
            End Get
        End Property

#Region "Row Double Click Predicates"

        ''' <summary>
        ''' Opens the device's window or brings it to the front. The window key built from client,
        ''' location, device name, IP and id keeps each device down to a single window.
        ''' </summary>
        Private Sub RowDoubleClickAction(sender As Object)
            If sender IsNot Nothing AndAlso TypeOf sender Is NetworkDeviceViewModel Then
                Dim vm = CType(sender, NetworkDeviceViewModel)
                Dim strWName As String = $"Clients\{GeneralComputerInfo.ComputerClient} ({GeneralComputerInfo.ComputerClientId})\{GeneralComputerInfo.ComputerLocation} ({GeneralComputerInfo.ComputerLocationId})\Network\{vm.Name} ({vm.DeviceIpAddress}) ({vm.TargetId})"

                ' An open window is reused without repeating the permission check.
                If g_OpenWindows.List.ContainsKey(strWName) Then
                    Dim netd As frmNetDevice = DirectCast(g_OpenWindows.List.Item(strWName), frmNetDevice)
                    modUtil.BringFormToFront(netd)
                Else
                    ' Counts usersec rows that link the current user to the computer that owns
                    ' this device. Any count below 1, including a negative one, is treated as
                    ' denied.
                    Dim accessRowCount As Integer = Integer.Parse(objdbfrm.GetValue($"SELECT COUNT(*) FROM `usersec` JOIN `networkdevices` USING (`ComputerID`) WHERE `Userid` = {g_Permissions.User.UserID} AND `DeviceID` = {vm.TargetId};", "-9999", False))
                    If accessRowCount < 1 Then
                        ' permission denied
                        DialogService.ShowDialog("Permission denied.", String.Empty, IxbeDor.Services.IDialogService.DialogButtons.OK)
                        Exit Sub
                    End If

                    ' The window is registered under its key before setup, so a second
                    ' double-click finds it through the ContainsKey branch.
                    g_OpenWindows.List.Add(strWName, New frmNetDevice(vm.TargetId, 0, frmNetDevice.NetworkDeviceTabPages.Main))
                    Dim netd As frmNetDevice = DirectCast(g_OpenWindows.List.Item(strWName), frmNetDevice)
                    modUtil.SetupWindow(netd, strWName, CType(modMain.objConfig.Windows("Computers"), Boolean), True, False)
                    g_Audit.AuditAction(strWName & "-" & netd.Text(), 17, vm.TargetId, objdbfrm, "", "", "")
                End If
            End If
        End Sub

#End Region

        Public ReadOnly Property SelectionChangedCommand As System.Windows.Input.ICommand
            Get
                Return _selectionChangedCommand
            End Get
        End Property

#Region "Selection Changed Predicates"

        ''' <summary>
        ''' Bindings reread SelectedItems and RedirectorsMenuItems, which depend on the grid
        ''' selection. No other state changes here.
        ''' </summary>
        Private Sub SelectionChangedAction(param As Object)
            NotifyPropertyChanged("SelectedItems")
            NotifyPropertyChanged("RedirectorsMenuItems")
        End Sub

#End Region

        Public ReadOnly Property IgnoreNetworkDeviceCommand As RelayCommand
            Get
                Return _ignoreNetworkDeviceCommand
            End Get
        End Property

#Region "Ignore Network Device Predicates"

        ''' <summary>
        ''' Runs only when the device list is shown, its device view is selected and something is
        ''' selected. After confirmation it publishes one ignore message per device and removes
        ''' those rows from NetworkDevices.
        ''' </summary>
        Private Sub IgnoreNetworkDeviceAction(param As Object)
            If IsNetworkDevicesVisible AndAlso IsNetworkDevices_NetworkDevicesSelected AndAlso SelectedObjects.Count <> 0 Then
                Dim devResult = DialogService.ShowDialog(LocalizationService.Instance.GetString("NetworkDevice", "IgnoreDeviceConfirmation", True), String.Empty, IxbeDor.Services.IDialogService.DialogButtons.YesNo)

                ' Any answer other than No is taken as confirmation.
                If devResult <> DialogResult.No Then
                    Dim devs As New List(Of Integer)

                    ' Each selected object is cast to NetworkDeviceViewModel, so every selected
                    ' item must be a device row or the cast throws.
                    For Each d In SelectedObjects.Select(Function(n) DirectCast(n, NetworkDeviceViewModel))
                        MessagingService.Publish(New IgnoreDeviceMessage(d.TargetId, ObjectId, d.DeviceMac))
                        ' Ids are collected here and the rows are removed in a second loop. This
                        ' way the enumeration of SelectedObjects ends before NetworkDevices
                        ' changes.
                        devs.Add(d.TargetId)
                    Next

                    For Each id In devs
                        ' The loop variable is copied to a local so the lambda captures a separate
                        ' value on each pass.
                        Dim rowId = id
                        ' First needs a matching row. Every id here came from a selected device
                        ' just before this loop.
                        Dim deviceRow = NetworkDevices.First(Function(n) n.TargetId = rowId)
                        NetworkDevices.Remove(deviceRow)
                    Next
                End If
            End If
        End Sub

        ''' <summary>
        ''' Ignoring needs both delete permission for devices and the ignore-device command
        ''' privilege, so a user with only one of them cannot ignore.
        ''' </summary>
        Private Function CanIgnoreDevice(sender As Object) As Boolean
            Return CanDeleteDevice(Nothing) AndAlso Global.MireVia.Classes.ContextMenuHelper.ContextMenuHelper.CheckCommandPrivilege(RemoteCommandIDs.IgnoreDevice)
        End Function

#End Region

        Public ReadOnly Property DeleteNetworkDeviceCommand As RelayCommand
            Get
                Return _deleteNetworkDeviceCommand
            End Get
        End Property

#End Region

#End Region

    End Class
End Namespace
