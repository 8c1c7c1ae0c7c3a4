' Turns context-menu commands into actions on every item in Targets, the objects the menu was
' opened for. Most actions loop over Targets and publish one or more network-probe or
' remote-command messages through _messagingService, keyed by each target's TargetId. Other
' actions open dialogs or windows, or build run-info objects that they hand to script, report and
' redirector handlers. Each RelayCommand property only returns a backing field. Shared state is
' the Targets list, the global caches, permissions and audit objects, and the window and dialog
' services. Helpers near the end classify computers by platform, read virus-scanner settings, ask
' for confirmation and check command privileges.
Imports System.Data.SqlClient
Imports System.Text
Imports EvvaLin.Data.Access
Imports EvvaLin.Extensions
Imports EvvaLin.Models
Imports EvvaLin.Repositories
Imports EvvaLin.Repositories.Interfaces
Imports EvvaLin.Repositories.REST
Imports EvvaLin.RepositoryAccess
Imports EvvaLin.RepositoryAccess.Interfaces
Imports EvvaLin.Utilities
Imports EvvaLinCommon
Imports EvvaLinCommon.Extensions
Imports EvvaLinCommon.ManagedEnums
Imports EvvaLinCommon.PermissionsManager
Imports EvvaLinCommon.SqlRelated
Imports IxbeDor
Imports IxbeDor.Controls.SearchMenu.Interfaces
Imports IxbeDor.Services
Imports IxbeDor.Services.WindowService
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces
Imports MireVia.Classes.ContextMenuHelper.Classes
Imports MireVia.Classes.ContextMenuHelper.Interfaces
Imports MireVia.ComputerScreen.Converters
Imports MireVia.ControlCenter.ViewModels.Modals
Imports MireVia.ControlCenter.Views.Modals
Imports MireVia.Extensions
Imports MireVia.Localization
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Interfaces
Imports MireVia.UserControls
Imports nsoftware.IPWorksSSL
Imports Microsoft.VisualBasic.MsgBoxResult
Imports Microsoft.VisualBasic.MsgBoxStyle

Namespace Classes.ContextMenuHelper
    Partial Public Class ContextMenuHelper

#Region "Injected Properties"
#End Region

#Region "functions for Commands"
#Region "Dataview Menu"
#End Region

#Region "UpdateServer Menu"
#End Region

#Region "Robots Menu"
#End Region

#Region "Network Menu"

        ''' <summary>
        ''' Publishes one update-agent-installer message per target, in Targets order. With no
        ''' targets nothing is sent.
        ''' </summary>
        Private Sub RefreshPushInstallerAction(sender As Object)
            For Each t In Targets
                _messagingService.
                    Publish(Of NetworkProbeCommands.INetworkProbeCommandMessage)(NetworkProbeCommands.NetworkProbeCommandMessageEncoder.
                                                                                 CreateUpdateAgentInstallerNetworkProbeCommandMessage(t.TargetId))
            Next

        End Sub


        Public ReadOnly Property StartNetworkScanCommand As RelayCommand
            Get
                Return _startNetworkScanCommand
            End Get
        End Property

        ''' <summary>
        ''' Sends one rescan-network probe message for each target. The sender argument is not used.
        ''' </summary>
        Private Sub StartNetworkScanAction(sender As Object)
            For Each t In Targets
                _messagingService.
                    Publish(Of NetworkProbeCommands.INetworkProbeCommandMessage)(NetworkProbeCommands.NetworkProbeCommandMessageEncoder.
                                                                                 CreateRescanNetworkNetworkProbeCommandMessage(t.TargetId))
            Next

        End Sub

        Public ReadOnly Property ForceDetectionCommand As RelayCommand
            Get
                Return _ForceDetectionCommand
            End Get
        End Property

        ''' <summary>
        ''' Each target gets two messages in a fixed order: first a refresh-config message, then a
        ''' redetect-devices message. Reordering them changes the order in which the probe receives
        ''' the requests.
        ''' </summary>
        Private Sub ForceDetectionAction(sender As Object)
            For Each t In Targets
                _messagingService.
                    Publish(Of NetworkProbeCommands.INetworkProbeCommandMessage)(NetworkProbeCommands.NetworkProbeCommandMessageEncoder.
                                                                                 CreateRefreshConfigNetworkProbeCommandMessage(t.TargetId))

                _messagingService.
                    Publish(Of NetworkProbeCommands.INetworkProbeCommandMessage)(NetworkProbeCommands.NetworkProbeCommandMessageEncoder.
                                                                                 CreateRedetectDevicesNetworkProbeCommandMessage(t.TargetId))
            Next

        End Sub

        Public ReadOnly Property TraceDumpCommand As RelayCommand
            Get
                Return _traceDumpCommand
            End Get
        End Property

        ''' <summary>
        ''' Publishes one trace-dump probe message per target. The command parameter plays no part.
        ''' </summary>
        Private Sub TraceDumpAction(sender As Object)
            For Each t In Targets
                _messagingService.
                    Publish(Of NetworkProbeCommands.INetworkProbeCommandMessage)(NetworkProbeCommands.NetworkProbeCommandMessageEncoder.
                                                                                 CreateTraceDumpNetworkProbeCommandMessage(t.TargetId))
            Next
        End Sub

        Public ReadOnly Property ProbeTracingCommand As RelayCommand
            Get
                Return _probeTracingCommand
            End Get
        End Property

        ''' <summary>
        ''' Opens the tracing dialog once for each target and sends that dialog's argument string
        ''' with the toggle-debugging message. Cancelling any dialog leaves the whole Sub, so later
        ''' targets get neither a dialog nor a message. Targets handled earlier keep the messages
        ''' already published.
        ''' </summary>
        Private Sub ProbeTracingAction(sender As Object)
            For Each t In Targets
                Using frm As New frmProbeTracingCommandDialog
                    If frm.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub

                    _messagingService.
                    Publish(Of NetworkProbeCommands.INetworkProbeCommandMessage)(NetworkProbeCommands.NetworkProbeCommandMessageEncoder.
                                                                                 CreateToggleDebuggingNetworkProbeCommandMessage(t.TargetId, frm.CommandArgumentString))
                End Using
            Next

        End Sub
#End Region

#Region "Plugin Menu"

        Public ReadOnly Property PluginComputerCommand As RelayCommand
            Get
                Return _pluginComputerCommand
            End Get
        End Property

        ''' <summary>
        ''' One MenuItem and one EvvaLinCommandArgs instance serve all targets. Only computerID is
        ''' overwritten before each SendCustomPluginCommand call, so the text taken from the
        ''' parameter stays the same for every target.
        ''' </summary>
        Private Sub PluginComputerCommandAction(sender As Object)
            Dim mCurrentItem = New MenuItem()
            Dim achArgs = New EvvaLinCommandArgs()
            mCurrentItem.Text = sender.ToString
            For Each t In Targets
                achArgs.computerID = t.TargetId
                SendCustomPluginCommand(mCurrentItem, achArgs)
            Next
        End Sub

        Public ReadOnly Property CustomCommandCommand As RelayCommand
            Get
                Return _customCommandCommand
            End Get
        End Property

        ''' <summary>
        ''' The parameter must be a search result whose Tag is a DataRow with an "ID" column. Any
        ''' other parameter makes the action return without doing anything.
        ''' </summary>
        Private Sub CustomCommandAction(param As Object)
            If Not (TypeOf param Is ISearchableResult) Then Exit Sub

            Dim commandId = CInt(DirectCast(DirectCast(param, ISearchableResult).Tag, DataRow)("ID"))

            For Each t In Targets
                ' The encoder can return several messages for one target. They are published in
                ' the order the set yields them, target by target.
                For Each c As RemoteCommands.IRemoteCommandMessage In RemoteCommands.RemoteCommandMessageEncoder.CreateCustomCommandMessageSet(t.TargetId, t.TargetType, commandId)
                    _messagingService.Publish(c)
                Next

            Next

        End Sub

        Public ReadOnly Property RunScriptCommand As RelayCommand
            Get
                Return _runScriptCommand
            End Get
        End Property

        ''' <summary>
        ''' The script id comes from a search result's Tag or from a plain Integer. Any other
        ''' parameter leaves it at 0. Exceptions thrown here, including the ones
        ''' GetProbeForNetworkDevice throws after showing its dialog, are caught and logged at the
        ''' end.
        ''' </summary>
        Private Sub RunScriptAction(sender As Object)
            Try
                Dim scriptId As Integer = 0

                If TypeOf sender Is ISearchableResult Then
                    scriptId = CInt(DirectCast(sender, ISearchableResult).Tag)
                ElseIf TypeOf sender Is Integer Then
                    scriptId = CInt(sender)
                End If

                Dim targetedObjects = Targets

                ' Only the first target's type picks the branch. Computer and network-device
                ' targets go to ScriptMenuClick, and every other type does nothing.
                Select Case targetedObjects.ElementAtOrDefault(0).TargetType
                    Case Constants.TargetTypes.Computer, Constants.TargetTypes.NetworkDevice
                        ScriptMenuClick(PopulateComputerScriptRunInfo(targetedObjects, scriptId), EventArgs.Empty, Nothing)
                End Select
            Catch ex As Exception
                g_Logger.LogException(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Ids holds every target id. The single ComputerId, NetworkDeviceId and name fields come
        ''' from the first target only. Example: computer targets 5 and 9 give Ids {5, 9},
        ''' ComputerId 5, and the name of computer 5.
        ''' </summary>
        Private Function PopulateComputerScriptRunInfo(targetList As IEnumerable(Of ITargetedObject), scriptId As Integer) As ScriptRunInfo
            Dim targetIds As List(Of Integer) = New List(Of Integer)(targetList.Select(Function(t) t.TargetId))
            Dim computerScriptInfo = New ScriptRunInfo() With {
                        .ScriptId = scriptId,
                        .ScriptName = objCache.Scripts.GetValue(scriptId),
                        .Ids = targetIds
                    }

            Select Case targetList.First.TargetType
                Case Constants.TargetTypes.Computer
                    computerScriptInfo.Type = Constants.TargetTypes.Computer
                    computerScriptInfo.ComputerId = targetIds.First
                    computerScriptInfo.ComputerName = getComputerName(computerScriptInfo.ComputerId)
                Case Constants.TargetTypes.NetworkDevice
                    ' For a network device the script runs on its probe computer. ComputerId is
                    ' therefore the probe found by GetProbeForNetworkDevice, and the device id is
                    ' kept separately.
                    computerScriptInfo.NetworkDeviceId = targetIds.First
                    computerScriptInfo.ComputerId = GetProbeForNetworkDevice(computerScriptInfo.NetworkDeviceId)
                    computerScriptInfo.ComputerName = getComputerName(computerScriptInfo.ComputerId)
                    computerScriptInfo.NetworkDeviceName = getNetworkDeviceName(computerScriptInfo.NetworkDeviceId)
                    computerScriptInfo.Type = Constants.TargetTypes.NetworkDevice
            End Select

            Return computerScriptInfo
        End Function

        ''' <summary>
        ''' Finds the computer that reports for a network device. The query joins the device to its
        ''' computer and accepts it only if that computer's LastContact is less than 35 seconds
        ''' before the database's NOW(). The device id is passed as a query parameter, not built
        ''' into the SQL text.
        ''' </summary>
        Private Function GetProbeForNetworkDevice(netDeviceId As Integer) As Integer
            Dim foundProbeMachine As String
            Using cn = (New EvvaLinConnection.EvvaLinConnectionFactory()).CreateConnection(objConfig)
                Dim qParams = New EvvaLin.Interfaces.ParameterizedQuery()
                qParams.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@netdevice", netDeviceId.ToString))
                qParams.Query = "Select Computers.ComputerID " +
                                "From networkdevices join Computers Using (ComputerID) " +
                                "Where TIMESTAMPDIFF(Second,Computers.LastContact,NOW())<35 and networkdevices.DeviceID=@netdevice"
                'Execute the Query
                foundProbeMachine = CStr(cn.ExecuteScalarQuery(qParams))
            End Using
            ' An empty or null result means there is no recently active probe. The user sees a
            ' dialog, and then an exception stops the script run so that no ScriptRunInfo is
            ' built.
            If String.IsNullOrWhiteSpace(foundProbeMachine) Then
                DialogService.ShowDialog($"Unable to locate an active Probe Machine for Network Device with ID {netDeviceId}. The Probe Machine must have checked in within 35 seconds ago.",
                                         "Unable To Run Script",
                                         IDialogService.DialogButtons.OK,
                                         Nothing)
                Throw New Exception($"Unable to locate an active Probe Machine for Network Device with ID {netDeviceId}. The Probe Machine must have checked in within 35 seconds ago.")
            End If

            Dim probeId = Integer.Parse(foundProbeMachine)

            ' Even when an active probe is found, the user also needs RunScripts permission on
            ' that probe computer. Without it, a dialog is shown and an exception is thrown, just
            ' as in the no-probe case.
            If Not g_Permissions.ComputerAccess(ComputerPermissions.RunScripts, probeId) Then
                DialogService.ShowDialog($"You do not have the required permissions to run scripts against the Probe Machine with ID {probeId}.",
                                         "Unable To Run Script",
                                         IDialogService.DialogButtons.OK,
                                         Nothing)
                Throw New Exception($"User does not have permission to run network device scripts on probe machine id {probeId}.")
            End If
            Return Integer.Parse(foundProbeMachine)
        End Function

        Public ReadOnly Property ShowDataViewCommand As RelayCommand
            Get
                Return myShowDataviewCommand
            End Get
        End Property

        ''' <summary>
        ''' A single commandArgs object is reused for all targets. Its computerID is overwritten
        ''' just before each OpenWindow_DataView call, so each window opens with the id of its own
        ''' target. Failures are logged rather than rethrown.
        ''' </summary>
        Private Sub ShowDataviewAction(param As Object)
            Try
                Dim commandArgs As EvvaLinCommandArgs
                If TypeOf param Is ISearchableResult Then
                    ' Tag is assigned through late-bound conversion, so it must hold a
                    ' EvvaLinCommandArgs or the assignment throws and is logged.
                    commandArgs = DirectCast(param, ISearchableResult).Tag
                Else
                    commandArgs = param
                End If

                For Each t In Targets
                    commandArgs.computerID = t.TargetId
                    objFrmMain.OpenWindow_DataView(Nothing, commandArgs)
                Next
            Catch ex As Exception
                g_Logger.LogException(ex)
            End Try
        End Sub

#End Region

#Region "Probe Devices Menu"
        Public ReadOnly Property LegacyStartRedirectorCommand As RelayCommand
            Get
                Return _legacyStartRedirectorCommand
            End Get
        End Property

        ''' <summary>
        ''' Runs only when exactly one item is targeted. The run info is built from that target and
        ''' the current parameter, then passed to BackingRedirectorCommand.
        ''' </summary>
        Private Sub LegacyStartRedirectorAction(sender As Object)
            If Targets.Any() AndAlso Targets.Count = 1 Then
                BackingRedirectorCommand.Execute(ConvertParameterToRedirectorRunInfo(sender))
            End If
        End Sub

        ''' <summary>
        ''' Mirrors the guard in LegacyStartRedirectorAction. With zero or several targets the
        ''' command is disabled, and otherwise the decision is left to the backing command's
        ''' CanExecute for the same run info.
        ''' </summary>
        Private Function LegacyStartRedirectorCanExecute(sender As Object) As Boolean
            If Not Targets.Any OrElse Targets.Count <> 1 Then
                Return False
            End If

            Return BackingRedirectorCommand.CanExecute(ConvertParameterToRedirectorRunInfo(sender))
        End Function

        ''' <summary>
        ''' Builds the run info from the first target. Any target type other than Computer becomes
        ''' the NetworkDevice managed type.
        ''' </summary>
        Private Function ConvertParameterToRedirectorRunInfo(param As Object) As RedirectorRunInfo
            ' GetAsyncKeyState returns a negative value while the key is held down. The state is
            ' read each time this runs, including from CanExecute.
            Dim returnValue = New RedirectorRunInfo With {
                    .ShiftKey = LibWrap.GetAsyncKeyState(CInt(Keys.ShiftKey)) < 0,
                    .TargetId = Targets.First.TargetId,
                    .TargetType = If(Targets.First.TargetType = Constants.TargetTypes.Computer,
                                    EvvaLinCommon.ManagedEnums.ManagedTargetType.Computer,
                                    EvvaLinCommon.ManagedEnums.ManagedTargetType.NetworkDevice)
                }

            ' The menu item comes either from a search result's Tag or from the parameter itself.
            Dim sender As MenuItem = Nothing
            If TypeOf param Is ISearchableResult Then
                sender = DirectCast(param, ISearchableResult).Tag
            ElseIf TypeOf param Is MenuItem Then
                sender = DirectCast(param, MenuItem)
            End If

            ' A TaggedMenuItem whose own Tag is set supplies the redirector id. Otherwise the
            ' plain MenuItem Tag is used. Integer.TryParse writes the parsed value or 0, so a Tag
            ' of "12" gives RedirectorId 12 and a Tag of "abc" gives 0.
            Dim tag = TryCast(sender, TaggedMenuItem)
            If tag IsNot Nothing AndAlso tag.Tag IsNot Nothing Then
                Integer.TryParse(tag.Tag.ToString(), returnValue.RedirectorId)
            Else
                Integer.TryParse(sender.Tag.ToString, returnValue.RedirectorId)
            End If
            Return returnValue
        End Function

#End Region

#Region "Monitoring Menu"
        Public ReadOnly Property OpenReportCommand As RelayCommand
            Get
                Return _openReportCommand
            End Get
        End Property

        ''' <summary>
        ''' The report text is the second element (index 1) of the sequence carried by the
        ''' parameter. If the parameter has neither supported shape, the text stays empty and
        ''' ReportGen is still called for each target.
        ''' </summary>
        Private Sub OpenReportAction(sender As Object)
            Dim reportText = String.Empty

            If TypeOf sender Is ISearchableResult Then
                reportText = CStr(DirectCast(DirectCast(sender, ISearchableResult).Tag, IEnumerable(Of Object)).ElementAt(1))
            ElseIf TypeOf sender Is IEnumerable(Of Object) Then
                reportText = CStr(DirectCast(sender, IEnumerable(Of Object)).ElementAt(1))
            End If

            For Each t In Targets
                ReportGen(New ViewReportInfo(t.TargetId, reportText), EventArgs.Empty)
            Next
        End Sub
#End Region

#Region "Tools Menu"

        Public ReadOnly Property FasTalkCommand As RelayCommand
            Get
                Return _fasTalkCommand
            End Get
        End Property

        ''' <summary>
        ''' Sends a toggle message with each target's id and type. Since it is a toggle, every
        ''' target switches its own current state, so mixed starting states stay mixed.
        ''' </summary>
        Private Sub FasTalkAction(sender As Object)
            For Each t In Targets
                _messagingService.
                    Publish(Of RemoteCommands.IRemoteCommandMessage)(RemoteCommands.
                                                                         RemoteCommandMessageEncoder.CreateToggleFasTalkRemoteCommandMessage(t.TargetId, t.TargetType))
            Next

        End Sub

        Public ReadOnly Property SetMaintenanceModeCommand As RelayCommand
            Get
                Return _setMaintenanceModeCommand
            End Get
        End Property

        ''' <summary>
        ''' A new window service is created on each call, and the view model-to-view mapping is
        ''' registered before ShowModal so the modal can resolve its view. Any result other than
        ''' Cancel counts as confirmation.
        ''' </summary>
        Private Sub SetMaintenanceModeAction(sender As Object)
            _ltpWindowService = New IxbeDor.Services.WindowService.WindowService
            _ltpWindowService.RegisterType(Of SetMaintenanceModeViewModel, SetMaintenanceModeView)()
            Dim m = New SetMaintenanceModeViewModel(g_Permissions.User.UserID)

            If _ltpWindowService.ShowModal(m, "Set Maintenance Mode", DialogButtons.OKCancel, False) <> DialogResult.Cancel Then
                Dim converter = New VerboseMaintenanceModeConverter()
                Dim IgnoredType = ""
                Dim auditChange = ""

                ' For each target, one settings message is published and one audit entry is
                ' written, both built from the same dialog values.
                For Each t In Targets
                    _messagingService.Publish(Of InternalCommands.Computer.SetComputerMaintenanceSettingsMessage)(
                        New InternalCommands.Computer.SetComputerMaintenanceSettingsMessage(t.TargetId, m.IgnoredType, m.StartDate, m.Duration, g_Permissions.User.UserID, m.Comments, 0))

                    ' The converter turns the ignored type into readable text with "Ignore" as its
                    ' converter parameter. It is used only for the audit sentence.
                    IgnoredType = converter.Convert(m.IgnoredType, Nothing, "Ignore", Globalization.CultureInfo.InvariantCulture).ToString
                    auditChange = $"Set maintenance mode on computer ""{getComputerName(t.TargetId)}"" starting at {m.StartDate} for {m.Duration} minutes, ignoring {IgnoredType}.  Reason: ""{m.Comments}"""
                    g_Audit.AuditAction(auditChange, 108, t.TargetId, Nothing, "", "", "")
                Next
            End If
        End Sub

        Public ReadOnly Property ClearMaintenanceModeCommand As RelayCommand
            Get
                Return _clearMaintenanceModeCommand
            End Get
        End Property

        ''' <summary>
        ''' Asks for confirmation with a Yes/No dialog and goes on whenever the result is not 2.
        ''' Each target then gets one clear message and one audit entry.
        ''' </summary>
        Private Sub ClearMaintenanceModeAction(sender As Object)
            _ltpWindowService = New IxbeDor.Services.WindowService.WindowService

            If _ltpWindowService.ShowDialog("Are you sure you want to clear all maintenance modes? Note: this will not effect future reoccurring maintenance modes.", "Clear All Maintenance Modes", DialogButtons.YesNo) <> 2 Then
                Dim computerID = 0
                Dim auditChange = ""

                For Each t In Targets
                    _messagingService.Publish(Of InternalCommands.Computer.ClearComputerMaintenanceSettingsMessage)(
                        New InternalCommands.Computer.ClearComputerMaintenanceSettingsMessage(t.TargetId))

                    computerID = t.TargetId
                    auditChange = $"Cleared all maintenance modes on computer ""{getComputerName(t.TargetId)}"""
                    g_Audit.AuditAction(auditChange, 109, computerID, objdbCMD, "", "", "")
                Next
            End If
        End Sub

        Public ReadOnly Property CreateTicketCommand As RelayCommand
            Get
                Return _createTicketCommand
            End Get
        End Property

        ''' <summary>
        ''' Without the CreateTickets system permission, a console line is written and no window
        ''' opens. With it, OpenWindow_Ticket is called once per target, and the target values are
        ''' not passed.
        ''' </summary>
        Private Sub CreateTicketAction(sender As Object)
            If Not g_Permissions.SystemAccess(UserPermissions.CreateTickets) Then
                ConsoleAddLine("Permission to Create Tickets Denied")
                Exit Sub
            End If

            For Each t In Targets
                objFrmMain.OpenWindow_Ticket(Nothing, EventArgs.Empty)
            Next

        End Sub


        ''' <summary>
        ''' Returns True only when the user answers Yes. Any other answer returns False.
        ''' </summary>
        Public Function VerifyPatchDeployment() As Boolean
            If MsgBox("Run Patch Deployment on this computer(s)?", YesNo) <> MsgBoxResult.Yes Then
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' Only targets that are TargetedComputer instances receive the new console id. Other
        ''' target kinds are skipped without error.
        ''' </summary>
        Public Sub UpdateConsoleId(consoleId As Integer)
            For Each t In Targets
                If TypeOf t Is TargetedComputer Then
                    DirectCast(t, TargetedComputer).ConsoleId = consoleId
                End If
            Next
        End Sub

        ''' <summary>
        ''' Depth-first search: the folder is checked first, then each submenu child in order,
        ''' recursively. The first match wins and Nothing means no match. Every Tag visited must
        ''' convert to an Integer through CInt.
        ''' </summary>
        Private Function FindFolder(folder As IContextSubMenu, folderId As Integer) As IContextSubMenu
            If CInt(folder.Tag) = folderId Then
                Return folder
            End If

            For Each subfolder In folder.Children.Where(Function(c) TypeOf c Is IContextSubMenu)
                Dim holdMenu = FindFolder(DirectCast(subfolder, IContextSubMenu), folderId)
                If holdMenu IsNot Nothing Then
                    Return holdMenu
                End If
            Next

            Return Nothing
        End Function

        ''' <summary>
        ''' Leaf items become commands bound to LegacyStartRedirectorCommand, with the original
        ''' MenuItem kept in Tag so its Tag can later supply the redirector id. Items with children
        ''' become submenus, built recursively with the same structure.
        ''' </summary>
        Private Function RedirectorMenuItemToContextMenuItem(item As MenuItem) As IContextMenuBaseItem
            If item.MenuItems.Count = 0 Then
                Return New ContextMenuItem() With {.DisplayText = item.Text, .Command = LegacyStartRedirectorCommand, .Tag = item}
            Else
                Dim returnValue = New ContextSubMenu() With {.DisplayText = item.Text}
                For Each child As MenuItem In item.MenuItems
                    returnValue.Children.Add(RedirectorMenuItemToContextMenuItem(child))
                Next
                Return returnValue
            End If
        End Function

        Private Function IsMac(id As Integer) As Boolean
            Return objCache.MACs.Contains(id)
        End Function

        ''' <summary>
        ''' A computer counts as Windows when its id is in none of the Mac, Unix, Posix or Mobile
        ''' caches. An id that is not in any cache is therefore treated as Windows.
        ''' </summary>
        Private Function IsWindows(id As Integer) As Boolean
            Return Not (objCache.MACs.Contains(id) OrElse objCache.Unix.Contains(id) OrElse objCache.Posix.Contains(id) OrElse objCache.Mobiles.Contains(id))
        End Function

        Private Function IsLinux(id As Integer) As Boolean
            Return objCache.Unix.Contains(id)
        End Function

        ''' <summary>
        ''' Returns an empty VirusDefinitionInfo when the computer has no scanner above 0 or no row
        ''' comes back. Otherwise the fields are filled from the first matching row.
        ''' </summary>
        Private Function GetVirusDefinitionInfo(computerId As Integer) As VirusDefinitionInfo
            Dim returnValue = New VirusDefinitionInfo()
            Dim strSQL As String = $"SELECT VirusScanner,ProgLocation,ScanTemplate,UpdateCMD FROM Computers JOIN VirusScanners ON VirusScanners.VScanID=Computers.VirusScanner WHERE VirusScanner>0 AND ComputerId= {computerId} LIMIT 1;"
            Dim values As Hashtable = objdbCMD.GetValuesTable(strSQL, False, False)
            If values IsNot Nothing AndAlso values.ContainsKey("VirusScanner") Then
                Integer.TryParse(values("VirusScanner").ToString, returnValue.VirusDefinitionId)
                returnValue.ScanCommand = values("ProgLocation").ToString
                returnValue.ScanTemplate = values("ScanTemplate").ToString
                returnValue.UpdateCommand = values("UpdateCMD").ToString
            End If

            Return returnValue
        End Function

        ''' <summary>
        ''' When no title is given, the localized command-confirmation title is used. Only a Yes
        ''' answer returns True.
        ''' </summary>
        Private Function Affirm(prompt As String, Optional title As String = Nothing) As Boolean
            If title Is Nothing Then
                title = LocalizationService.Instance.GetString("Global", "CommandConfirmation", True)
            End If
            Return (DialogService.ShowDialog(prompt, title, IDialogService.DialogButtons.YesNo, Nothing) = IDialogService.DialogResult.Yes)
        End Function

        ''' <summary>
        ''' Commands missing from CommandLevels are always allowed, and super admins are allowed
        ''' every command. Everyone else needs a command level at or below UserCommandLevel.
        ''' Example: a command at level 3 and a user at level 2 gives False.
        ''' </summary>
        Public Shared Function CheckCommandPrivilege(ByVal id As RemoteCommandIDs) As Boolean
            If Not CommandLevels.ContainsKey(id) Then
                Return True
            Else
                Return If(g_Permissions.SuperAdmin, True, CommandLevels(id) <= UserCommandLevel)
            End If

        End Function

        Private Function CreateProbeCommandInfo(probeId As Integer, probeCommand As NetworkProbeCommandID) As ProbeCommandInfo
            Return New ProbeCommandInfo() With {.ProbeId = probeId, .ProbeCommandId = probeCommand}
        End Function
#End Region

#End Region
    End Class
End Namespace
