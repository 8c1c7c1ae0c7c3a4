' Builds the patching context menu and supplies the relay commands that act on the currently
' selected Targets. Most actions loop over Targets and publish one encoded remote-command message
' per target through _messagingService. Their can-execute functions gate them on a command
' privilege, and the patch and startup checks also require every target to be a Windows computer.
' ResendEverythingAction chains the individual resend commands one after another. The exceptions
' are the editor commands, which open a single editor; the WSUS command, which prompts for an
' address first; the failed-patch reattempt, which writes straight to the database; and the deploy
' commands, which are gated by a verification step.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports DevExpress.Xpf.Grid
Imports EvvaLin.Interfaces
Imports EvvaLinCommon
Imports MireVia.Classes.ContextMenuHelper.Interfaces
Imports MireVia.MessagingService
Imports MireVia.MessagingService.RemoteCommands
Imports IxbeDor
Imports MireVia.Classes.ContextMenuHelper.Classes
Imports MireVia.EvvaLinConnection

Namespace Classes.ContextMenuHelper
    Partial Public Class ContextMenuHelper

        ''' <summary>
        ''' Returns the menu entries for the patching screen: Inventory, System Tools and Shutdown
        ''' submenus, then plugin commands, then custom items registered for the ComputerScreen
        ''' location, in that order.
        ''' </summary>
        Public Function BuildRemoteCommandsMenuForPatching() As IEnumerable(Of Interfaces.IContextMenuBaseItem)
            Dim subMenu As IContextSubMenu = ContextSubMenu.CreateLocalizedSubMenu("", "")

            ' The menu is filled only when every target is a computer and the user holds Build
            ' permission on each one. Any finds the first target that fails either test. With an
            ' empty Targets, Any is False, so the menu is built. A single non-computer target or
            ' one computer without Build permission means nothing is added, and the caller gets
            ' the children of a submenu that has had nothing appended.
            If Not Targets.Any(Function(t) t.TargetType <> MessagingService.Constants.TargetTypes.Computer OrElse Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Build, t.TargetId)) Then
                ' The three submenus are created first and filled afterwards, so their position in
                ' the parent does not depend on how many items each builder returns.
                Dim inventoryMenu = subMenu.AddLocalizedSubMenu("Global", "Inventory")
                Dim systemToolsMenu = subMenu.AddLocalizedSubMenu("Global", "SystemTools")
                Dim shutdownMenu = subMenu.AddLocalizedSubMenu("ComputerScreen", "Shutdown")

                inventoryMenu.AppendCollection(BuildRemoteCommands_Inventory())
                systemToolsMenu.AppendCollection(BuildRemoteCommands_SystemTools())
                shutdownMenu.AppendCollection(BuildRemoteCommands_Shutdown())

                ' Plugin and custom items go directly into the top-level submenu, not under one of
                ' the three groups created above.
                AppendPluginCommandsToSubMenu(subMenu)
                subMenu.AppendCollection(BuildCustomMenuItems(EvvaLinCommon.ManagedEnums.CustomMenuLocation.ComputerScreen))
                Return subMenu.Children
            End If
            ' Reached only when the permission check fails; the same Children collection is
            ' returned, holding only what the submenu was created with.
            Return subMenu.Children
        End Function

        ''' <summary>
        ''' Adds one item per plugin custom menu that both allows the current user and targets the
        ''' command screen. The visibility decision is left to each plugin through ShowMenu.
        ''' </summary>
        Public Sub AppendPluginCommandsToSubMenu(subMenu As IContextSubMenu)
            Try
                Dim groups = False
                For Each command As ICustomMenu In objPlugin.CustomMenuPlugin.Values
                    ' The plugin gets the user's command level, the low-permission flag, and the
                    ' user's class IDs joined into one comma-separated string, and returns whether
                    ' its menu should appear for this user.
                    If (command.ShowMenu(g_Permissions.User.CommandLevel, g_Permissions.UserPermissionLow, SqlHelper.IntegerListToCSV(g_Permissions.User.UserClasses))) Then
                        Dim menuName = command.MenuText
                        ' Plugins registered for other menu locations are skipped here even when
                        ' ShowMenu allows them.
                        If command.MenuLocation = MenuLocations.CommandScreen Then
                            If Not groups Then
                                groups = True
                            End If

                            ' Every item shares PluginComputerCommand. The parameter packs the
                            ' menu text and the plugin's GUID into one string, separated by a null
                            ' character, so both reach the command as its single argument.
                            subMenu.AddMenuItem(menuName, PluginComputerCommand, String.Concat(command.MenuText, vbNullChar, command.MenuGUID))
                        End If
                    End If
                Next
            Catch ex As Exception

            End Try

        End Sub

        ''' <summary>
        ''' Exposes the command held in its backing field. The same pattern repeats for each command
        ''' property below.
        ''' </summary>
        Public ReadOnly Property ResendEverythingCommand As RelayCommand
            Get
                Return _resendEverythingCommand
            End Get
        End Property

        ''' <summary>
        ''' Runs the configuration update first, then every inventory resend. Each is a separate
        ''' Execute call with a Nothing parameter, so each publishes its own message per target. For
        ''' 3 targets this queues 12 × 3 = 36 messages, in command order and, within each command,
        ''' in Targets order.
        ''' </summary>
        Private Sub ResendEverythingAction(param As Object)
            UpdateConfigCommand.Execute(Nothing)
            ResendEventsCommand.Execute(Nothing)
            ResendHardwareCommand.Execute(Nothing)
            ResendPrintersCommand.Execute(Nothing)
            ResendProcessesCommand.Execute(Nothing)
            ResendServicesCommand.Execute(Nothing)
            ResendStartupListCommand.Execute(Nothing)
            ResendNetworkInfoCommand.Execute(Nothing)
            ResendSystemInfoCommand.Execute(Nothing)
            ResendDiskInfoCommand.Execute(Nothing)
            ResendSoftwareCommand.Execute(Nothing)
            ResendPatchesCommand.Execute(Nothing)
        End Sub

        Public ReadOnly Property ResendEventsCommand As RelayCommand
            Get
                Return _resendEventsCommand
            End Get
        End Property

        ''' <summary>
        ''' Publishes one resend-inventory message per target with the Event inventory type. The
        ''' target's ID and type are passed through unchanged; an empty Targets publishes nothing.
        ''' The other resend actions below follow the same shape and differ only in the inventory
        ''' type.
        ''' </summary>
        Private Sub ResendEventsAction(param As Object)
            For Each Target In Targets
                _messagingService.Publish(RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(Target.TargetId, Target.TargetType, EvvaLinCommon.ManagedEnums.InventoryTypes.Event))
            Next
        End Sub

        ''' <summary>
        ''' Depends only on the user's privilege for the mapped remote command, not on what kind of
        ''' targets are selected.
        ''' </summary>
        Private Function CanResendEventsExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(EvvaLinCommon.ManagedEnums.RemoteCommandIDs.rcScriptAlert)
        End Function

        Public ReadOnly Property ResendHardwareCommand As RelayCommand
            Get
                Return _resendHardwareCommand
            End Get
        End Property

        Private Sub ResendHardwareAction(param As Object)
            For Each Target In Targets
                _messagingService.Publish(RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(Target.TargetId, Target.TargetType, EvvaLinCommon.ManagedEnums.InventoryTypes.Hardware))
            Next
        End Sub

        Private Function CanResendHardwareExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(EvvaLinCommon.ManagedEnums.RemoteCommandIDs.rcScriptHardware)
        End Function

        Public ReadOnly Property ResendPrintersCommand As RelayCommand
            Get
                Return _resendPrintersCommand
            End Get
        End Property

        Private Sub ResendPrintersAction(param As Object)
            For Each Target In Targets
                _messagingService.Publish(RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(Target.TargetId, Target.TargetType, EvvaLinCommon.ManagedEnums.InventoryTypes.Printer))
            Next
        End Sub

        Private Function CanResendPrintersExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(EvvaLinCommon.ManagedEnums.RemoteCommandIDs.rcScriptPrinter)
        End Function

        Public ReadOnly Property ResendProcessesCommand As RelayCommand
            Get
                Return _resendProcessesCommand
            End Get
        End Property

        Private Sub ResendProcessesAction(param As Object)
            For Each Target In Targets
                _messagingService.Publish(RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(Target.TargetId, Target.TargetType, EvvaLinCommon.ManagedEnums.InventoryTypes.Process))
            Next
        End Sub

        Private Function CanResendProcessesExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(EvvaLinCommon.ManagedEnums.RemoteCommandIDs.rcScriptProcess)
        End Function

        Public ReadOnly Property ResendPatchesCommand As RelayCommand
            Get
                Return _resendPatchesCommand
            End Get
        End Property

        ''' <summary>
        ''' Requests the Patch inventory. CanResendPatchesExecute restricts this to Windows
        ''' computers.
        ''' </summary>
        Private Sub ResendPatchesAction(param As Object)
            For Each target In Targets
                _messagingService.Publish(RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(target.TargetId, target.TargetType, EvvaLinCommon.ManagedEnums.InventoryTypes.Patch))
            Next
        End Sub

        Private Function CanResendPatchesExecute(sender As Object) As Boolean
            ' True only if every target is a computer, IsWindows reports it as Windows, and the
            ' rcPatchInventory privilege holds. AndAlso short-circuits, so IsWindows runs only for
            ' computer targets, and the privilege check is repeated per target. With no targets,
            ' All returns True.
            Return Targets.All(Function(t) t.TargetType = MessagingService.Constants.TargetTypes.Computer AndAlso IsWindows(t.TargetId) AndAlso CheckCommandPrivilege(EvvaLinCommon.ManagedEnums.RemoteCommandIDs.rcPatchInventory))
        End Function

        Public ReadOnly Property ResendServicesCommand As RelayCommand
            Get
                Return _resendServicesCommand
            End Get
        End Property

        Private Sub ResendServicesAction(param As Object)
            For Each Target In Targets
                _messagingService.Publish(RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(Target.TargetId, Target.TargetType, EvvaLinCommon.ManagedEnums.InventoryTypes.Service))
            Next
        End Sub

        Private Function CanResendServicesExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(EvvaLinCommon.ManagedEnums.RemoteCommandIDs.rcScriptService)
        End Function

        Public ReadOnly Property ResendStartupListCommand As RelayCommand
            Get
                Return _resendStartupListCommand
            End Get
        End Property

        ''' <summary>
        ''' Uses the Startup inventory type; CanResendStartupExecute applies the same
        ''' all-Windows-computers rule as the patch resend.
        ''' </summary>
        Private Sub ResendStartupListAction(param As Object)
            For Each Target In Targets
                _messagingService.Publish(RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(Target.TargetId, Target.TargetType, EvvaLinCommon.ManagedEnums.InventoryTypes.Startup))
            Next
        End Sub

        Private Function CanResendStartupExecute(sender As Object) As Boolean
            ' Mirrors CanResendPatchesExecute but checks rcScriptStartup. One non-Windows target
            ' makes the whole command unavailable, not just skipped for that target.
            Return Targets.All(Function(t) t.TargetType = MessagingService.Constants.TargetTypes.Computer AndAlso IsWindows(t.TargetId) AndAlso CheckCommandPrivilege(EvvaLinCommon.ManagedEnums.RemoteCommandIDs.rcScriptStartup))
        End Function

        Public ReadOnly Property ResendDiskInfoCommand As RelayCommand
            Get
                Return _resendDiskInfoCommand
            End Get
        End Property

        Private Sub ResendDiskInfoAction(param As Object)
            For Each Target In Targets
                _messagingService.Publish(RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(Target.TargetId, Target.TargetType, EvvaLinCommon.ManagedEnums.InventoryTypes.DiskDrive))
            Next
        End Sub

        Private Function CanResendDiskInfoExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(EvvaLinCommon.ManagedEnums.RemoteCommandIDs.rcScriptDrive)
        End Function

        Public ReadOnly Property ResendSoftwareCommand As RelayCommand
            Get
                Return _resendSoftwareCommand
            End Get
        End Property

        Private Sub ResendSoftwareAction(param As Object)
            For Each Target In Targets
                _messagingService.Publish(RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(Target.TargetId, Target.TargetType, EvvaLinCommon.ManagedEnums.InventoryTypes.Software))
            Next
        End Sub

        Private Function CanResendSoftwareExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(EvvaLinCommon.ManagedEnums.RemoteCommandIDs.rcScriptSoftware)
        End Function

        Public ReadOnly Property ResendSystemInfoCommand As RelayCommand
            Get
                Return _resendSystemInfoCommand
            End Get
        End Property

        ''' <summary>
        ''' Requests the System inventory type.
        ''' </summary>
        Private Sub ResendSystemInfoAction(param As Object)
            For Each Target In Targets
                _messagingService.Publish(RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(Target.TargetId, Target.TargetType, EvvaLinCommon.ManagedEnums.InventoryTypes.System))
            Next
        End Sub

        Private Function CanResendSystemInfoExecute(sender As Object) As Boolean
            ' Gated by the rcScheduledInventoryScript privilege; no system-specific privilege ID
            ' is used here.
            Return CheckCommandPrivilege(EvvaLinCommon.ManagedEnums.RemoteCommandIDs.rcScheduledInventoryScript)
        End Function

        Public ReadOnly Property ResendNetworkInfoCommand As RelayCommand
            Get
                Return _resendNetworkInfoCommand
            End Get
        End Property

        Private Sub ResendNetworkInfoAction(param As Object)
            For Each Target In Targets
                _messagingService.Publish(RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(Target.TargetId, Target.TargetType, EvvaLinCommon.ManagedEnums.InventoryTypes.Network))
            Next
        End Sub

        Private Function CanResendNetworkInfoExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(EvvaLinCommon.ManagedEnums.RemoteCommandIDs.rcNetworkInventory)
        End Function

        Public ReadOnly Property UpdateConfigCommand As RelayCommand
            Get
                Return _updateConfigCommand
            End Get
        End Property

        ''' <summary>
        ''' Publishes an update-config message per target. It carries no inventory type, so it is
        ''' built by a different encoder method than the resend actions.
        ''' </summary>
        Private Sub UpdateConfigAction(param As Object)
            For Each Target In Targets
                _messagingService.Publish(RemoteCommandMessageEncoder.CreateUpdateConfigRemoteCommandMessage(Target.TargetId, Target.TargetType))
            Next

        End Sub

        Private Function CanUpdateConfigExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(EvvaLinCommon.ManagedEnums.RemoteCommandIDs.rcScriptParameters)
        End Function

        Public ReadOnly Property OpenFileExporerCommand() As RelayCommand Implements IContextMenuHelper.OpenFileExporerCommand
            Get
                Return myOpenFileExplorerCommand
            End Get
        End Property
        ''' <summary>
        ''' Opens a file-explorer editor for the first target only. The loop body runs once and then
        ''' leaves through Exit For. With no targets, nothing opens. The editor is identified by an
        ''' OpenFileExplorerInfo that carries just the computer ID.
        ''' </summary>
        Private Sub OpenFileExplorerCommandHandler(ByVal param As Object)
            For Each Target In Targets
                Dim Info As New OpenFileExplorerInfo With {.ComputerId = Target.TargetId}
                objFrmMain.OpenEditor(Info, EventArgs.Empty)

                Exit For
            Next

        End Sub

        Public ReadOnly Property OpenRegistryEditorCommand() As RelayCommand Implements IContextMenuHelper.OpenRegistryEditorCommand
            Get
                Return myOpenRegistryEditorCommand
            End Get
        End Property

        ''' <summary>
        ''' Same single-target behaviour as the file explorer handler, using OpenRegistryEditorInfo
        ''' so objFrmMain opens the registry editor instead.
        ''' </summary>
        Private Sub OpenRegistryEditorCommandHandler(ByVal param As Object)
            For Each Target In Targets
                Dim Info As New OpenRegistryEditorInfo With {.ComputerId = Target.TargetId}
                objFrmMain.OpenEditor(Info, EventArgs.Empty)

                Exit For
            Next
        End Sub

        Public ReadOnly Property SetWindowsUpdateDefaultsCommand() As RelayCommand Implements IContextMenuHelper.SetWindowsUpdateDefaultsCommand
            Get
                Return mySetWindowsUpdateDefaultsCommand
            End Get
        End Property
        ''' <summary>
        ''' Sends the set-Windows-Update-defaults message to every target.
        ''' CanSetWindowsUpdateExecute gates it on the rcSetWindowsUpdateDefaults privilege.
        ''' </summary>
        Private Sub SetWindowsUpdateDefaults(ByVal param As Object)
            For Each target In Targets
                _messagingService.Publish(RemoteCommandMessageEncoder.CreateSetWindowsUpdateDefaultsCommandMessage(target.TargetId, target.TargetType))
            Next
        End Sub
        Private Function CanSetWindowsUpdateExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(EvvaLinCommon.ManagedEnums.RemoteCommandIDs.rcSetWindowsUpdateDefaults)
        End Function

        Public ReadOnly Property DisableUserAccessToWindowsUpdateCommand() As RelayCommand Implements IContextMenuHelper.DisableUserAccessToWindowsUpdateCommand
            Get
                Return myDisableUserAccessToWindowsUpdateCommand
            End Get
        End Property
        ''' <summary>
        ''' Publishes one message per target. It is the counterpart of
        ''' EnableUserAccessToWindowsUpdateCommandHandler, which uses a separate encoder method
        ''' rather than a flag.
        ''' </summary>
        Private Sub DisableUserAccessToWindowsUpdateCommandHandler(ByVal param As Object)
            For Each target In Targets
                _messagingService.Publish(RemoteCommandMessageEncoder.CreateDisableUserAccessToWindowsUpdateCommandMessage(target.TargetId, target.TargetType))
            Next
        End Sub

        Public ReadOnly Property EnableUserAccessToWindowsUpdateCommand() As RelayCommand Implements IContextMenuHelper.EnableUserAccessToWindowsUpdateCommand
            Get
                Return myEnableUserAccessToWindowsUpdateCommand
            End Get
        End Property
        Private Sub EnableUserAccessToWindowsUpdateCommandHandler(ByVal param As Object)
            For Each target In Targets
                _messagingService.Publish(RemoteCommandMessageEncoder.CreateEnableUserAccessToWindowsUpdateCommandMessage(target.TargetId, target.TargetType))
            Next
        End Sub

        Public ReadOnly Property ForceWindowsUpdateToRunCommand() As RelayCommand Implements IContextMenuHelper.ForceWindowsUpdateToRunCommand
            Get
                Return myForceWindowsUpdateToRunCommand
            End Get
        End Property
        ''' <summary>
        ''' Publishes a force-run message to every selected target in one pass; the sends are not
        ''' spaced out or batched.
        ''' </summary>
        Private Sub ForceWindowsUpdateToRunCommandHandler(ByVal param As Object)
            For Each target In Targets
                _messagingService.Publish(RemoteCommandMessageEncoder.CreateForceWindowsUpdateToRunCommandMessage(target.TargetId, target.TargetType))
            Next
        End Sub

        ''' <summary>
        ''' Asks for the WSUS address once and sends the same string to every target. If the input
        ''' box returns Nothing or an empty string, for example when the prompt is dismissed without
        ''' input, no message is published.
        ''' </summary>
        Private Sub SetWSUSServerAddressCommandHandler(ByVal param As Object)
            Dim wsusAddress = modMainHelper.InputBox("Enter Windows Software Update Server(WSUS) address.", "Set WSUS Server", "", " "c, Nothing)
            If Not String.IsNullOrEmpty(wsusAddress) Then
                For Each target In Targets
                    _messagingService.Publish(RemoteCommandMessageEncoder.CreateSetWSUSServerAddressCommandMessage(target.TargetId, target.TargetType, wsusAddress))
                Next
            End If
        End Sub

        Public ReadOnly Property SetWSUSServerAddressCommand() As RelayCommand Implements IContextMenuHelper.SetWSUSServerAddressCommand
            Get
                Return mySetWSUSServerAddressCommand
            End Get
        End Property

        Public ReadOnly Property SetWindowsUpdateToEvvaLinOnlyCommand() As RelayCommand Implements IContextMenuHelper.SetWindowsUpdateToEvvaLinOnlyCommand
            Get
                Return mySetWindowsUpdateToEvvaLinOnlyCommand
            End Get
        End Property
        ''' <summary>
        ''' Publishes one message per target, built by CreateSetWindowsUpdateToEvvaLinOnly.
        ''' </summary>
        Private Sub SetWindowsUpdateToEvvaLinOnlyCommandHandler(ByVal param As Object)
            For Each target In Targets
                _messagingService.Publish(RemoteCommandMessageEncoder.CreateSetWindowsUpdateToEvvaLinOnly(target.TargetId, target.TargetType))
            Next
        End Sub
        Public ReadOnly Property DisableWindowsUpdateCommand() As RelayCommand Implements IContextMenuHelper.DisableWindowsUpdateCommand
            Get
                Return myDisableWindowsUpdateCommand
            End Get
        End Property
        ''' <summary>
        ''' Publishes the disable-Windows-Update message per target. It is separate from the
        ''' user-access commands above, which use their own encoder methods.
        ''' </summary>
        Private Sub DisableWindowsUpdateCommandHandler(ByVal param As Object)
            For Each target In Targets
                _messagingService.Publish(RemoteCommandMessageEncoder.CreateDisableWindowsUpdateCommand(target.TargetId, target.TargetType))
            Next
        End Sub

        Public ReadOnly Property InstallWindowsUpdateAgentCommand() As RelayCommand Implements IContextMenuHelper.InstallWindowsUpdateAgentCommand
            Get
                Return myInstallWindowsUpdateAgentCommand
            End Get
        End Property

        ''' <summary>
        ''' Sends the install-Windows-Update-agent remote message to each target.
        ''' </summary>
        Private Sub InstallWindowsUpdateAgentCommandHandler(ByVal param As Object)
            For Each target In Targets
                _messagingService.Publish(RemoteCommandMessageEncoder.CreateInstallWindowsUpdateRemoteMessage(target.TargetId, target.TargetType))
            Next
        End Sub

        Public ReadOnly Property ReattemptFailedPatchesCommand() As RelayCommand Implements IContextMenuHelper.ReattemptFailedPatchesCommand
            Get
                Return myReattemptFailedPatchesCommand
            End Get
        End Property
        ''' <summary>
        ''' Sends no remote message. It clears the Failed flag on hotfix rows in the database for
        ''' the selected computers, so those patches are no longer marked as failed. Target IDs are
        ''' joined with commas into the IN list; for targets 5, 9 and 12 the clause reads IN
        ''' (5,9,12). Using disposes the connection once the statement has run.
        ''' </summary>
        Private Sub ReattemptFailedPatchesCommandHandler(ByVal param As Object)
            Dim connFactory As New EvvaLinConnectionFactory()
            Using vSqlConn = connFactory.CreateConnection(objConfig)
                vSqlConn.ExecuteNonQuery(String.Format("UPDATE `hotfix` SET `Failed` = 0 WHERE `Failed` <> 0 AND `ComputerId` IN ({0});", String.Join(",", Targets.Select(Function(t) t.TargetId))))
            End Using
        End Sub

        Public ReadOnly Property DeployAllSecurityPatchesCommand() As RelayCommand Implements IContextMenuHelper.DeployAllSecurityPatchesCommand
            Get
                Return myDeployAllSecurityPatchesCommand
            End Get
        End Property

        ''' <summary>
        ''' Nothing is issued unless VerifyPatchDeployment returns True. After that, an install
        ''' command for the security-patch type is issued per target, in Targets order.
        ''' </summary>
        Private Sub DeployAllSecurityPatchesCommandHandler(ByVal param As Object)
            If VerifyPatchDeployment() Then
                For Each target In Targets
                    IssueInstallCommandToComputerForGivenPatchType(target.TargetId, PatchType.DeployAllSecurityPatches)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Privilege check for patch installation, against the rcPatchInstall remote command ID.
        ''' </summary>
        Private Function CanDeployPatchesExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(EvvaLinCommon.ManagedEnums.RemoteCommandIDs.rcPatchInstall)
        End Function

        Public ReadOnly Property DeployAllApprovedPatchesCommand() As RelayCommand Implements IContextMenuHelper.DeployAllApprovedPatchesCommand
            Get
                Return myDeployAllApprovedPatchesCommand
            End Get
        End Property

        ''' <summary>
        ''' Same flow as the security-patch deployment, passing PatchType.DeployAllApprovedPatches
        ''' instead, so only the patch type sent to each computer differs.
        ''' </summary>
        Private Sub DeployAllApprovedPatchesCommandHandler(ByVal param As Object)
            If VerifyPatchDeployment() Then
                For Each target In Targets
                    IssueInstallCommandToComputerForGivenPatchType(target.TargetId, PatchType.DeployAllApprovedPatches)
                Next
            End If
        End Sub
    End Class

End Namespace
