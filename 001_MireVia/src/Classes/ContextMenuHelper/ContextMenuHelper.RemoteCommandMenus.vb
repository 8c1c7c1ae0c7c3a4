' Builds context-menu trees for the currently selected targets: a reports menu grouped by report
' folder, and a remote-commands menu split into category submenus. Each BuildRemoteCommands_*
' helper fills a throwaway localized submenu and returns only its Children.
' BuildRemoteCommandsMenuForComputer copies those children into its own category submenus and then
' appends the matching custom commands from Depot. The helpers read the shared Targets selection,
' and most of them call Targets.First(), which throws on an empty sequence, so they expect at
' least one target. OS checks look only at the first target, while some entries also depend on
' whether exactly one target is selected.
Imports EvvaLinCommon
Imports EvvaLinCommon.EnumHelpers
Imports EvvaLinCommon.ManagedEnums
Imports MireVia.Classes.ContextMenuHelper.Interfaces

Namespace Classes.ContextMenuHelper
    Partial Public Class ContextMenuHelper
        ''' <summary>
        ''' Returns an empty list when the user lacks the global ViewReports permission. Otherwise
        ''' it returns one submenu per report folder, each holding that folder's reports sorted by
        ''' name.
        ''' </summary>
        Public Function BuildReportsMenuForComputer() As IEnumerable(Of IContextMenuBaseItem)
            ' Serves only as a holder; callers receive its Children, never the holder itself.
            Dim items = ContextSubMenu.CreateLocalizedSubMenu("", "")
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ViewReports) Then
                Return items.Children
            End If

            ' One folder submenu per row of the folder table, in table order, with the integer
            ' FolderID kept in Tag so that reports can be matched to it below.
            items.AppendCollection(From r In objCache.RSReportFolders.Tables(0) Select New ContextSubMenu With {.DisplayText = CStr(r("Name")), .Tag = CInt(r("FolderID"))})
            ' Sorting here fixes the order of reports inside each folder, because each report is
            ' appended as it is reached.
            For Each r In (From rp In objCache.RSReports.Tables(0) Order By CStr(rp("Name")))
                Dim folderId As Integer = CInt(r("FolderID"))
                ' Every child at this point is a folder submenu added on the line above, so the
                ' cast holds; the lookup scans the folders linearly for each report.
                Dim folder = TryCast(items.Children.FirstOrDefault(Function(fb As IContextMenuBaseItem) (CType(fb, IContextSubMenu)).Tag = folderId), IContextSubMenu)
                ' Reports whose FolderID matches no folder row are dropped without any entry.
                If folder Is Nothing Then Continue For
                Dim reportName As String = CStr(r("Name"))
                ' Only the label changes: a report named "Patch_Summary" displays as "Patch
                ' Summary".
                Dim displayName As String = reportName.Replace("_", " ")
                ' Tag is a two-element array of the report ID and the unaltered name, so
                ' OpenReportCommand still receives the underscored name.
                folder.Children.Add(New ContextMenuItem() With {.DisplayText = displayName, .Tag = {CInt(r("ReportID")), reportName}, .Command = OpenReportCommand})
            Next

            Return items.Children
        End Function

        ''' <summary>
        ''' Lists the resend commands; the patch and startup-list entries appear only when their
        ''' command can execute and the first target is Windows.
        ''' </summary>
        Private Function BuildRemoteCommands_Inventory() As IEnumerable(Of IContextMenuBaseItem)
            Dim items = ContextSubMenu.CreateLocalizedSubMenu("", "")
            ' The first target alone decides the OS-dependent entries for the whole selection.
            Dim first As Integer = Targets.First().TargetId
            items.AddLocalizedMenuItem("ComputerScreen", "ResendEverything", ResendEverythingCommand, Nothing)
            items.AddLocalizedMenuItem("ComputerScreen", "ResendEvents", ResendEventsCommand, Nothing)
            items.AddLocalizedMenuItem("ComputerScreen", "ResendHardware", ResendHardwareCommand, Nothing)
            items.AddLocalizedMenuItem("ComputerScreen", "ResendPrinters", ResendPrintersCommand, Nothing)
            items.AddLocalizedMenuItem("ComputerScreen", "ResendProcesses", ResendProcessesCommand, Nothing)
            ' VB's And evaluates both operands, so CanExecute runs even for a non-Windows target.
            ' This entry uses the "RemoteCommand" resource group, unlike its neighbours.
            If ResendPatchesCommand.CanExecute(Nothing) And IsWindows(first) Then
                items.AddLocalizedMenuItem("RemoteCommand", "ResendPatches", ResendPatchesCommand, Nothing)
            End If
            items.AddLocalizedMenuItem("ComputerScreen", "ResendServices", ResendServicesCommand, Nothing)
            If ResendStartupListCommand.CanExecute(Nothing) And IsWindows(first) Then items.AddLocalizedMenuItem("ComputerScreen", "ResendStartupList", ResendStartupListCommand, Nothing)
            items.AddLocalizedMenuItem("ComputerScreen", "ResendDiskInfo", ResendDiskInfoCommand, Nothing)
            items.AddLocalizedMenuItem("ComputerScreen", "ResendSoftware", ResendSoftwareCommand, Nothing)
            items.AddLocalizedMenuItem("ComputerScreen", "ResendSystemInfo", ResendSystemInfoCommand, Nothing)
            items.AddLocalizedMenuItem("ComputerScreen", "ResendNetworkInfo", ResendNetworkInfoCommand, Nothing)
            items.AddLocalizedMenuItem("ComputerScreen", "UpdateConfig", UpdateConfigCommand, Nothing)
            Return items.Children
        End Function

        ''' <summary>
        ''' File Explorer is always listed. Every other tool, including the Windows Update and patch
        ''' submenus, is added only when the first target is neither Mac nor Linux. That is a wider
        ''' condition than IsWindows.
        ''' </summary>
        Private Function BuildRemoteCommands_SystemTools() As IEnumerable(Of IContextMenuBaseItem)
            Dim items = ContextSubMenu.CreateLocalizedSubMenu("", "")
            Dim first = Targets.First().TargetId
            items.AddLocalizedMenuItem("ComputerScreen", "OpenFileExplorer", OpenFileExporerCommand, Nothing)
            ' And evaluates both IsMac and IsLinux; the block is skipped if either is true.
            If Not IsMac(first) And Not IsLinux(first) Then
                items.AddLocalizedMenuItem("ComputerScreen", "OpenRegistryEditor", OpenRegistryEditorCommand, Nothing)
                items.AddLocalizedMenuItem("ComputerScreen", "SetWindowsUpdateDefaults", SetWindowsUpdateDefaultsCommand, Nothing)
                ' AddLocalizedSubMenu returns the nested submenu, so the following items go one
                ' level deeper.
                Dim suWindowsUpdate = items.AddLocalizedSubMenu("ComputerScreen", "WindowsUpdateSettings")
                suWindowsUpdate.AddLocalizedMenuItem("ComputerScreen", "DisableUserAccessToWindowsUpdate", DisableUserAccessToWindowsUpdateCommand, Nothing)
                suWindowsUpdate.AddLocalizedMenuItem("ComputerScreen", "EnableUserAccessToWindowsUpdate", EnableUserAccessToWindowsUpdateCommand, Nothing)
                suWindowsUpdate.AddLocalizedMenuItem("ComputerScreen", "ForceWindowsUpdateToRun", ForceWindowsUpdateToRunCommand, Nothing)
                suWindowsUpdate.AddLocalizedMenuItem("ComputerScreen", "SetWSUSServerAddress", SetWSUSServerAddressCommand, Nothing)
                suWindowsUpdate.AddLocalizedMenuItem("ComputerScreen", "SetWindowsUpdateForEvvaLinOnly", SetWindowsUpdateToEvvaLinOnlyCommand, Nothing)
                suWindowsUpdate.AddLocalizedMenuItem("ComputerScreen", "DisableWindowsUpdate", DisableWindowsUpdateCommand, Nothing)
                suWindowsUpdate.AddLocalizedMenuItem("ComputerScreen", "InstallTheWindowsUpdateAgent", InstallWindowsUpdateAgentCommand, Nothing)
                items.AddLocalizedMenuItem("ComputerScreen", "ReattemptFailedPatches", ReattemptFailedPatchesCommand, Nothing)
                ' A second nested submenu grouping the two patch-deployment actions.
                Dim suDeployPatches = items.AddLocalizedSubMenu("ComputerScreen", "DeployPatches")
                suDeployPatches.AddLocalizedMenuItem("ComputerScreen", "DeployAllSecurityPatches", DeployAllSecurityPatchesCommand, Nothing)
                suDeployPatches.AddLocalizedMenuItem("ComputerScreen", "DeployApprovedPatches", DeployAllApprovedPatchesCommand, Nothing)
                items.AddLocalizedMenuItem("ComputerScreen", "ScheduleTask", ScheduledTaskCommand, Nothing)
                items.AddLocalizedMenuItem("ComputerScreen", "FullSystemVirusScan", FullSystemVirusScanCommand, Nothing)
                items.AddLocalizedMenuItem("ComputerScreen", "UpdateVirusDefs", UpdateVirusDefsCommand, Nothing)
            End If
            Return items.Children
        End Function

        ''' <summary>
        ''' The two download entries appear for any selection. The remaining entries appear only
        ''' when exactly one target is selected.
        ''' </summary>
        Private Function BuildRemoteCommands_File() As IEnumerable(Of IContextMenuBaseItem)
            Dim items = ContextSubMenu.CreateLocalizedSubMenu("", "")
            items.AddLocalizedMenuItem("ComputerScreen", "DownloadFileFromElnoLin", DownloadFileFromElnoLinCommand, Nothing)
            items.AddLocalizedMenuItem("ComputerScreen", "DownloadFileFromAddress", DownloadFileFromAddressCommand, Nothing)
            ' With several targets the menu stops here, before First() is even used.
            If Targets.Count <> 1 Then Return items.Children
            Dim first = Targets.First().TargetId
            ' FindAFile uses a not-Mac-and-not-Linux test, whereas DiskCleanup below requires
            ' IsWindows, so the two can differ for an OS matching none of the three checks.
            If Not IsMac(first) AndAlso Not IsLinux(first) Then items.AddLocalizedMenuItem("ComputerScreen", "FindAFile", FindAFileCommand, Nothing)
            If IsWindows(first) Then items.AddLocalizedMenuItem("ComputerScreen", "DiskCleanup", DiskCleanupCommand, Nothing)
            items.AddLocalizedMenuItem("ComputerScreen", "OpenFileExplorer", OpenFileExporerCommand, Nothing)
            Return items.Children
        End Function

        ''' <summary>
        ''' Browser and run-program entries depend only on the OS, so they also appear for
        ''' multi-target selections; screenshot and message entries additionally require a single
        ''' target.
        ''' </summary>
        Private Function BuildRemoteCommands_Desktop() As IEnumerable(Of IContextMenuBaseItem)
            Dim items = ContextSubMenu.CreateLocalizedSubMenu("", "")

            Dim first = Targets.First().TargetId
            If IsWindows(first) OrElse IsMac(first) Then
                ' The resource key names a specific browser, but the bound command is
                ' OpenBrowserCommand.
                items.AddLocalizedMenuItem("ComputerScreen", "OpenInternetExplorer", OpenBrowserCommand, Nothing)
                items.AddLocalizedMenuItem("ComputerScreen", "RunAProgram", RunAProgramCommand, Nothing)
            End If
            ' For a multi-target selection the menu holds at most the two entries above, or none
            ' for Linux.
            If Targets.Count <> 1 Then Return items.Children

            If Not IsLinux(first) Then items.AddLocalizedMenuItem("ComputerScreen", "RequestAScreenshot", RequestScreenshotCommand, Nothing)
            If IsWindows(first) OrElse IsMac(first) Then items.AddLocalizedMenuItem("ComputerScreen", "SendMessage", SendMessageCommand, Nothing)
            Return items.Children
        End Function

        ''' <summary>
        ''' Ping, DNS, port scan, IP and wake-on-LAN entries are always listed; drive mapping, host
        ''' scan and the sniffer need a Windows first target.
        ''' </summary>
        Private Function BuildRemoteCommands_Network() As IEnumerable(Of IContextMenuBaseItem)
            Dim items = ContextSubMenu.CreateLocalizedSubMenu("", "")
            Dim first As Integer = Targets.First().TargetId
            items.AddLocalizedMenuItem("ComputerScreen", "IpConfig", IpConfigCommand, Nothing)
            items.AddLocalizedMenuItem("ComputerScreen", "IpRenew", IpRenewCommand, Nothing)
            If IsWindows(first) Then items.AddLocalizedMenuItem("ComputerScreen", "MapNetworkDrive", MapNetworkDriveCommand, Nothing)
            items.AddLocalizedMenuItem("ComputerScreen", "QuickPing", QuickPingCommand, Nothing)
            items.AddLocalizedMenuItem("ComputerScreen", "ResolveHostnameDNS", ResolveHostnameCommand, Nothing)
            If IsWindows(first) Then items.AddLocalizedMenuItem("ComputerScreen", "ScanForHosts", ScanForHostsCommand, Nothing)
            items.AddLocalizedMenuItem("ComputerScreen", "PortScan", PortScanCommand, Nothing)
            ' The SnifferInit permission is checked only for the first target's ID, not for each
            ' selected target.
            If IsWindows(first) AndAlso g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.SnifferInit, first) Then
                items.AddLocalizedMenuItem("ComputerScreen", "StartSniffer", StartSnifferCommand, Nothing)
            End If
            items.AddLocalizedMenuItem("ComputerScreen", "WakeOnLANPacket", WakeOnLanPacketCommand, Nothing)
            Return items.Children
        End Function

        ''' <summary>
        ''' Two separate tests shape this menu. A single Windows target gets hibernate, logoff,
        ''' reboot and the two safe-mode entries. Then Mac or Linux gets Reboot, and any other first
        ''' target gets LastKnownGood instead. Suspend is Windows-only, and Shutdown is always last.
        ''' With two Windows targets, only LastKnownGood, Suspend and Shutdown appear.
        ''' </summary>
        Private Function BuildRemoteCommands_Shutdown() As IEnumerable(Of IContextMenuBaseItem)
            Dim items = ContextSubMenu.CreateLocalizedSubMenu("", "")
            ' AndAlso skips the OS check when the count is not 1.
            If Targets.Count = 1 AndAlso IsWindows(Targets.First().TargetId) Then
                items.AddLocalizedMenuItem("ComputerScreen", "Hibernate", HibernateCommand, Nothing)
                items.AddLocalizedMenuItem("ComputerScreen", "Logoff", LogoffCommand, Nothing)
                items.AddLocalizedMenuItem("ComputerScreen", "Reboot", RebootCommand, Nothing)
                items.AddLocalizedMenuItem("ComputerScreen", "RebootToSafeMode", RebootToSafeModeCommand, Nothing)
                items.AddLocalizedMenuItem("ComputerScreen", "RebootToSafeModeCommandPrompt", RebootToSafeModeCommandPromptCommand, Nothing)
            End If
            ' This test ignores the target count, so Mac or Linux targets get Reboot even when
            ' several are selected.
            If IsMac(Targets.First().TargetId) OrElse IsLinux(Targets.First().TargetId) Then
                items.AddLocalizedMenuItem("ComputerScreen", "Reboot", RebootCommand, Nothing)
            Else
                items.AddLocalizedMenuItem("ComputerScreen", "LastKnownGood", LastKnownGoodCommand, Nothing)
            End If

            If IsWindows(Targets.First().TargetId) Then items.AddLocalizedMenuItem("ComputerScreen", "Suspend", SuspendCommand, Nothing)
            items.AddLocalizedMenuItem("ComputerScreen", "Shutdown", ShutdownCommand, Nothing)
            Return items.Children
        End Function

        ''' <summary>
        ''' ForceRemoteToUpdate is always present; the four agent-maintenance entries need a Windows
        ''' first target.
        ''' </summary>
        Private Function BuildRemoteCommands_EvvaLin() As IEnumerable(Of IContextMenuBaseItem)
            Dim items = ContextSubMenu.CreateLocalizedSubMenu("", "")

            Dim first = Targets.First().TargetId
            items.AddLocalizedMenuItem("ComputerScreen", "ForceRemoteToUpdate", ForceRemoteToUpdateCommand, Nothing)
            If IsWindows(first) Then
                items.AddLocalizedMenuItem("ComputerScreen", "SendEvvaLinErrorLog", SendEvvaLinErrorLogCommand, Nothing)
                items.AddLocalizedMenuItem("ComputerScreen", "RestartEvvaLinAgent", RestartEvvaLinAgentCommand, Nothing)
                items.AddLocalizedMenuItem("ComputerScreen", "UpdatePlugins", UpdatePluginsCommand, Nothing)
                items.AddLocalizedMenuItem("ComputerScreen", "Tracing", TracingCommand, Nothing)
            End If

            ' Uninstall is offered only for a single selected target.
            If Targets.Count <> 1 Then Return items.Children
            items.AddLocalizedMenuItem("ComputerScreen", "UninstallEvvaLin", UninstallEvvaLinCommand, Nothing)

            Return items.Children
        End Function

        ''' <summary>
        ''' Entries use the "NetworkProbeCommand" resource group; only PushEvvaLin depends on the
        ''' selection count.
        ''' </summary>
        Private Function BuildRemoteCommands_Probe() As IEnumerable(Of IContextMenuBaseItem)
            Dim items = ContextSubMenu.CreateLocalizedSubMenu("", "")
            Dim props = ContextSubMenu.CreateLocalizedSubMenu("", "")
            items.AddLocalizedMenuItem("NetworkProbeCommand", "FasTalk", ProbeFasTalkCommand, Nothing)
            items.AddLocalizedMenuItem("NetworkProbeCommand", "InitiateNetworkScan", StartNetworkScanCommand, Nothing)
            items.AddLocalizedMenuItem("NetworkProbeCommand", "RunDeviceDetection", ForceDetectionCommand, Nothing)
            ' Pushing the agent is offered only when exactly one target is selected.
            If Targets.Count = 1 Then
                items.AddLocalizedMenuItem("NetworkProbeCommand", "PushEvvaLin", PushEvvaLinToPCCommand, Nothing)
            End If
            items.AddLocalizedMenuItem("NetworkProbeCommand", "RefreshLtSilent", RefreshPushInstallerCommand, Nothing)
            items.AddLocalizedMenuItem("NetworkProbeCommand", "EnableCollection", EnableCollectionCommand, Nothing)
            items.AddLocalizedMenuItem("NetworkProbeCommand", "DisableCollection", DisableCollectionCommand, Nothing)
            items.AddLocalizedMenuItem("NetworkProbeCommand", "PurgeDevices", PurgeDevicesCommand, Nothing)
            items.AddLocalizedMenuItem("NetworkProbeCommand", "TraceDump", TraceDumpCommand, Nothing)
            items.AddLocalizedMenuItem("NetworkProbeCommand", "ToggleDebugging", ProbeTracingCommand, Nothing)
            items.AddLocalizedMenuItem("NetworkProbeCommand", "RefreshConfig", RefreshConfigurationCommand, Nothing)
            Return items.Children
        End Function

        ''' <summary>
        ''' Returns a plain list rather than a submenu, so callers add its items one by one.
        ''' </summary>
        Private Function BuildRemoteCommands_Custom(category As CustomCommandCategory) As IEnumerable(Of IContextMenuBaseItem)
            Dim items As New List(Of IContextMenuBaseItem)
            ' Each record's Category text is parsed into a CustomCommandCategory and compared as
            ' an integer with the requested category. Items keep the enumeration order of
            ' Depot.CustomCommands.Values.
            For Each r In Depot.CustomCommands.Values.Where(Function(cm) CInt(EnumUtil.Parse(GetType(CustomCommandCategory), CStr(cm("Category")))) = category)
                ' Tag carries the whole command record, which CustomCommandCommand receives.
                items.Add(New ContextMenuItem() With {.DisplayText = CStr(r("Name")), .Tag = r, .Command = CustomCommandCommand})
            Next
            Return items
        End Function

        ''' <summary>
        ''' Returns an empty list unless every target passes the check on the next line. Otherwise
        ''' it returns up to eight category submenus followed by the custom menu items for the
        ''' RemoteCommands location.
        ''' </summary>
        Public Function BuildRemoteCommandsMenuForComputer() As IEnumerable(Of IContextMenuBaseItem)
            Dim items = ContextSubMenu.CreateLocalizedSubMenu("", "")
            ' A single non-computer target, or one lacking EditAccess or EditClient, hides the
            ' entire menu for the whole selection.
            If Targets.Any(Function(t) t.TargetType <> MessagingService.Constants.TargetTypes.Computer OrElse
                 Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.EditAccess, t.TargetId) OrElse
                 Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.EditClient, t.TargetId)) Then Return items.Children
            ' Despite its name, this flag gates the Desktop and Network submenus. It is true only
            ' when every target is Windows, so selecting one Windows and one Mac computer drops
            ' both submenus.
            Dim canSeeProbe As Boolean = Targets.All(Function(t) IsWindows(t.TargetId))
            ' Only the first target is passed here, and the result decides whether the Probe
            ' submenu is shown at all.
            Dim hasProbe As Boolean = objCache(Targets.First().TargetId, objdbMain, True)
            ' All submenus are created first, so their order on screen is fixed by these lines,
            ' regardless of the order in which they are filled below.
            Dim sInventory = items.AddLocalizedSubMenu("Global", "Inventory")
            Dim sTools = items.AddLocalizedSubMenu("Global", "SystemTools")
            Dim sFile = items.AddLocalizedSubMenu("Global", "File")
            ' Left as Nothing when hidden; the later fill steps are guarded by the same flag, so
            ' they never touch a Nothing submenu.
            Dim sDesktop = If(canSeeProbe, items.AddLocalizedSubMenu("ComputerScreen", "UsersDesktop"), Nothing)
            Dim sNetwork = If(canSeeProbe, items.AddLocalizedSubMenu("Global", "Network"), Nothing)
            Dim sShutdown = items.AddLocalizedSubMenu("ComputerScreen", "Shutdown")
            Dim sConnect = items.AddLocalizedSubMenu("ComputerScreen", "EvvaLinAgent")
            Dim sProbe = If(hasProbe, items.AddLocalizedSubMenu("ComputerScreen", "Probe"), Nothing)
            ' Built-in commands come first, and the custom commands of the same category are
            ' appended after them.
            sInventory.AppendCollection(BuildRemoteCommands_Inventory())
            For Each ci In BuildRemoteCommands_Custom(CustomCommandCategory.Inventory)
                sInventory.Children.Add(ci)
            Next
            sTools.AppendCollection(BuildRemoteCommands_SystemTools())
            For Each ci In BuildRemoteCommands_Custom(CustomCommandCategory.SystemTools)
                sTools.Children.Add(ci)
            Next

            sFile.AppendCollection(BuildRemoteCommands_File())
            For Each ci In BuildRemoteCommands_Custom(CustomCommandCategory.File)
                sFile.Children.Add(ci)
            Next

            ' Same condition as the submenu creation above, which keeps sDesktop and sNetwork
            ' non-null inside this block.
            If canSeeProbe Then
                sDesktop.AppendCollection(BuildRemoteCommands_Desktop())
                For Each ci In BuildRemoteCommands_Custom(CustomCommandCategory.Desktop)
                    sDesktop.Children.Add(ci)
                Next
                sNetwork.AppendCollection(BuildRemoteCommands_Network())
                For Each ci In BuildRemoteCommands_Custom(CustomCommandCategory.Network)
                    sNetwork.Children.Add(ci)
                Next
            End If

            sShutdown.AppendCollection(BuildRemoteCommands_Shutdown())
            For Each ci In BuildRemoteCommands_Custom(CustomCommandCategory.Shutdown)
                sShutdown.Children.Add(ci)
            Next
            ' The agent and Probe submenus get no custom commands, since no custom category is
            ' looked up for them.
            sConnect.AppendCollection(BuildRemoteCommands_EvvaLin())
            If hasProbe Then
                sProbe.AppendCollection(BuildRemoteCommands_Probe())
            End If

            ' Custom menu items are placed at the top level, after all category submenus.
            items.AppendCollection(BuildCustomMenuItems(CustomMenuLocation.RemoteCommands))
            Return items.Children
        End Function


    End Class
End Namespace
