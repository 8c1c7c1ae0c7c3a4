Imports System.Collections.ObjectModel
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLinCommon
Imports EvvaLinCommon.PermissionsManager
Imports IxbeDor
Imports IxbeDor.Classes.Constants
Imports IxbeDor.Controls.SearchMenu.Classes
Imports IxbeDor.Controls.SearchMenu.Interfaces
Imports IxbeDor.Integrations.Interfaces
Imports IxbeDor.Services
Imports MireVia.Classes.ContextMenuHelper.Classes
Imports MireVia.Classes.ContextMenuHelper.Interfaces
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.Controls
Imports MireVia.ComputerScreen.Interfaces
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data
Imports MireVia.MessagingService.Notifications
Imports MireVia.RemoteConnections.Tunnels
Imports MireVia.RemoteConnections.Tunnels.Controls.ViewModels

Namespace ComputerScreen.ViewModels
    Partial Public NotInheritable Class ComputerScreenViewModel

#Region "Fields"
        ''' <summary>
        ''' One unit of work per screen, opened on first use and disposed with the screen.
        ''' </summary>
        Private _unitOfWork As IUnitOfWork
        ''' <summary>
        ''' Set while a metronome tick runs, so a slow tick is not overlapped by the next one.
        ''' </summary>
        Private _metronomeBusy As Boolean
        ''' <summary>
        ''' Seconds between two reads of a computer's check-in fields (last contact, memory, idle
        ''' time) while the screen is open.
        ''' </summary>
        Private Const ContactInterval As Integer = 60
#End Region

#Region "Data access"
        Private Function ExecuteNonQueryAsync(ByVal sql As String) As Task
            Return AsyncHelpers.ExecuteNonQueryAsync(sql)
        End Function

        Private Function GetDataSetAsync(ByVal sql As String) As Task(Of DataSet)
            Return AsyncHelpers.GetDataSetAsync(sql)
        End Function

        Private Function RenderAsync() As Task
            Return AsyncHelpers.RenderAsync()
        End Function

        Private Function GetUnitOfWork() As IUnitOfWork
            If _unitOfWork Is Nothing Then _unitOfWork = UnitOfWorkFactory.CreateUnitOfWork()
            Return _unitOfWork
        End Function

        ''' <summary>
        ''' Reads the computer's row (GeneralComputerInfo.GetDataRowSql) and its client's contacts.
        ''' Throws when the computer does not exist.
        ''' </summary>
        Private Async Function GetGeneralComputerInfoAsync(ByVal id As Integer) As Task(Of Classes.GeneralComputerInfo)
            Using ds As DataSet = Await AsyncHelpers.GetDataSetAsync(Classes.GeneralComputerInfo.GetDataRowSql, id)
                If Not SqlHelper.IsDataSetPopulated(ds) Then Throw New InvalidOperationException(String.Format("Computer {0} was not found", id))

                Dim info = Classes.GeneralComputerInfo.FromDataRow(id, ds.Tables(0).Rows(0))
                For Each contact In Await GetContactsAsync(id, info.ComputerClientId)
                    info.Contacts.Add(contact)
                Next
                Return info
            End Using
        End Function
#End Region

#Region "Initialization"
        ''' <summary>
        ''' Loads the computer, its users, tiles, workspaces, plugins and search menu, fills the
        ''' current custom workspace and starts the metronome. The view awaits this once, right
        ''' after it is first rendered.
        ''' </summary>
        Public Async Function InitialLoadAsync() As Task
            IsOverlayVisible = True
            Try
                GeneralComputerInfo = Await GetGeneralComputerInfoAsync(_computerId)
                MaybeSendFasTalk(GeneralComputerInfo)
                TunnelViewModel = New TunnelControlViewModel(GeneralComputerInfo.ComputerId, GeneralComputerInfo.ComputerName)

                InitializeUsers()

                For Each tile In GetStockDataTileViewModels()
                    tile.CheckAccessibility()
                    _dataTileLookup(tile.Guid) = tile
                Next

                ' Also starts the plugins of this computer.
                InitializeSystemWorkspaces()
                Await InitializeCustomWorkspacesAsync()
                RebuildWorkspaceMenus()
                InitializeSearchMenu()

                Await InitialTileLoadAsync()

                AddHandler _metronome.Elapsed, AddressOf Metronome_Elapsed
                _metronome.Start()
            Finally
                IsOverlayVisible = False
            End Try
        End Function

        ''' <summary>
        ''' Fills Users from the agent's user list ("user1,user2:..."; the console id of a user is
        ''' its place in the list, as in the legacy computer window) and restores the user chosen
        ''' the last time this computer was shown.
        ''' </summary>
        Private Sub InitializeUsers()
            Users.Clear()
            Dim userList As String = If(GeneralComputerInfo.ComputerUserList, String.Empty).Split(":"c)(0)
            Dim consoleId As Integer = 0
            For Each userName In userList.Split(","c)
                If String.IsNullOrWhiteSpace(userName) Then Continue For
                Users.Add(New ComputerUserViewModel() With {.ConsoleId = consoleId, .Username = userName.Trim(), .CurrentlyLoggedIn = True})
                consoleId += 1
            Next

            Dim index As Integer
            If Not _selectedUserLookup.TryGetValue(_computerId, index) Then index = If(Users.Count > 0, 0, -1)
            If index >= Users.Count Then index = Users.Count - 1
            ' The setter also updates GeneralComputerInfo.User and the context menu's console.
            SelectedUserIndex = index
        End Sub

        ''' <summary>
        ''' GeneralComputerInfo.User is the selected user, whose console the tiles send their
        ''' commands to.
        ''' </summary>
        Private Sub UpdateComputerUser()
            If GeneralComputerInfo Is Nothing Then Return
            If SelectedUserIndex < 0 OrElse SelectedUserIndex >= Users.Count Then
                GeneralComputerInfo.User = Nothing
                Return
            End If
            Dim state As ComputerUserState = If(Not GeneralComputerInfo.IsOnline, ComputerUserState.Offline, If(GeneralComputerInfo.IsUserActive, ComputerUserState.Active, ComputerUserState.Idle))
            GeneralComputerInfo.User = New Global.MireVia.ComputerUserViewModel() With {
                .ConsoleId = Users(SelectedUserIndex).ConsoleId,
                .Username = Users(SelectedUserIndex).Username,
                .State = state
            }
        End Sub

        ''' <summary>
        ''' The console of the selected user, or -1 (no console) when no user is selected.
        ''' </summary>
        Private Function GetConsoleId() As Integer
            If SelectedUserIndex >= 0 AndAlso SelectedUserIndex < Users.Count Then Return Users(SelectedUserIndex).ConsoleId
            Return -1
        End Function

        ''' <summary>
        ''' Loads the plugin tiles, shortcuts and action items of a computer: the new plugins that
        ''' serve computer screen contexts, and the legacy tab plugins. Work still running for a
        ''' previous computer is cancelled.
        ''' </summary>
        Private Async Sub InitializePlugins(ByVal computerId As Integer)
            If _pluginCancelTokenSource IsNot Nothing Then _pluginCancelTokenSource.Cancel()
            _pluginCancelTokenSource = New Threading.CancellationTokenSource()
            Dim token = _pluginCancelTokenSource.Token

            Try
                Dim contexts As IList(Of IComputerScreenPluginContext) = New List(Of IComputerScreenPluginContext)
                If objPlugin IsNot Nothing AndAlso objPlugin.IPlugins IsNot Nothing Then
                    contexts = objPlugin.IPlugins.OfType(Of IComputerScreenPluginContext)().ToList()
                End If
                _pluginContexts(computerId) = New List(Of IList(Of IComputerScreenPluginContext)) From {contexts}

                NewPluginTiles.Clear()
                For Each tile In Factories.ComputerScreenItemFactory.CreateTiles(contexts, computerId).OfType(Of IComputerScreenPluginDataTileViewModel)()
                    NewPluginTiles.Add(tile)
                Next
                PluginShortcuts.ReplaceWith(Factories.ComputerScreenItemFactory.CreatePluginShortcuts(contexts))
                PluginActionItems.ReplaceWith(Factories.ComputerScreenItemFactory.CreatePluginActionItems(contexts))

                Dim tabs As IEnumerable(Of TabPage) = New List(Of TabPage)
                If objPlugin IsNot Nothing AndAlso objPlugin.TabPlugin IsNot Nothing AndAlso objPlugin.TabPlugin.Count > 0 Then
                    tabs = Await LegacyPluginHelper.GetTabsForComputerAsync(computerId)
                End If
                If token.IsCancellationRequested Then Return

                LegacyPluginTiles.Clear()
                For Each tabPage In tabs
                    LegacyPluginTiles.Add(New LegacyPluginDataTileViewModel(GeneralComputerInfo, tabPage, AddressOf CloseLegacyPlugins))
                Next

                PluginWorkspace.TileGuids.Clear()
                For Each tile In NewPluginTiles
                    PluginWorkspace.TileGuids.Add(tile.Guid)
                Next
                For Each tile In LegacyPluginTiles
                    PluginWorkspace.TileGuids.Add(tile.Guid)
                Next
                PluginWorkspace.IsEnabled = PluginWorkspace.TileGuids.Count > 0
            Catch ex As Exception
                Log("InitializePlugins: {0}", ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Tells every legacy tab plugin that the computer's screen is closed.
        ''' </summary>
        Private Sub CloseLegacyPlugins(ByVal computerId As Integer)
            For Each tabPlugin As EvvaLin.Interfaces.ITabs In objPlugin.TabPlugin.OfType(Of EvvaLin.Interfaces.ITabs)()
                Try
                    tabPlugin.ComputerClose(computerId)
                Catch ex As Exception
                    Log("CloseLegacyPlugins: {0}", ex.Message)
                End Try
            Next
        End Sub

        ''' <summary>
        ''' Makes sure this computer has its context menu helper and builds the search menu: the
        ''' automation and device tiles (maximized when chosen), the remote commands and the
        ''' scripts of the computer.
        ''' </summary>
        Private Sub InitializeSearchMenu()
            If Not _contextMenuHelpers.ContainsKey(_computerId) Then
                Dim targets As New ObservableCollection(Of ITargetedObject) From {New TargetedComputer(_computerId) With {.ConsoleId = GetConsoleId()}}
                _contextMenuHelpers.Add(_computerId, New Global.MireVia.Classes.ContextMenuHelper.ContextMenuHelper(targets, UnitOfWorkFactory))
            End If

            Dim items As New List(Of ISearchable)

            Dim tileResults As New List(Of ISearchable)
            For Each w In {AutomationWorkspace, DeviceWorkspace}
                For Each tileGuid In w.TileGuids
                    Dim tile As IDataTileViewModel = Nothing
                    If _dataTileLookup.TryGetValue(tileGuid, tile) AndAlso tile.IsAccessible AndAlso tile.IsVisible Then
                        Dim result As SearchableResult = Nothing
                        ' The result passes itself to the command, which reads the tile Guid from
                        ' its Tag.
                        result = New SearchableResult(tile.Name, Nothing, New List(Of String) From {w.Name}, Sub(p) SearchMenuDataTileCommand.Execute(result), tile.Guid)
                        tileResults.Add(result)
                    End If
                Next
            Next
            items.Add(New SearchableFamily(Localize("ComputerScreen", "DataTiles"), Nothing, tileResults.OrderBy(Function(r) r.DisplayText)))

            Try
                For Each menuItem In ContextMenuHelper.BuildRemoteCommandsMenuForComputer().Concat(ContextMenuHelper.BuildScriptsMenuForComputer())
                    Dim searchable = ContextMenuBaseItemToSearchable(menuItem)
                    If searchable IsNot Nothing Then items.Add(searchable)
                Next
            Catch ex As Exception
                Log("InitializeSearchMenu: {0}", ex.Message)
            End Try

            SearchMenuItems.ReplaceWith(items)
        End Sub
#End Region

#Region "Workspaces"
        ''' <summary>
        ''' Rebuilds the menu of each custom workspace: the custom workspaces to switch to, the
        ''' workspace's own tiles to maximize, and the workspace editor.
        ''' </summary>
        Private Sub SetupCustomWorkspaceMenu()
            For Each w In CustomWorkspaces
                For Each item In w.MenuItems
                    item.Dispose()
                Next
                w.MenuItems.Clear()

                For Each other In CustomWorkspaces.OrderBy(Function(c) c.Name)
                    w.MenuItems.Add(New WorkspaceMenuItem(other.Name, other.Guid, IWorkspaceMenuItem.MenuItemMode.Workspace, ChangeWorkspaceCommand) With {.CommandParameter = other.Guid})
                Next

                For Each tileGuid In w.TileGuids
                    Dim tile As IDataTileViewModel = Nothing
                    If _dataTileLookup.TryGetValue(tileGuid, tile) AndAlso tile.IsAccessible AndAlso tile.IsVisible AndAlso (Not TypeOf tile Is IComputerScreenDataTileViewModel OrElse CType(tile, IComputerScreenDataTileViewModel).IsMaximizable) Then
                        w.MenuItems.Add(New WorkspaceMenuItem(tile.Name, tile.Guid, IWorkspaceMenuItem.MenuItemMode.DataTile, MaximizeWorkspaceTileCommand) With {
                            .CommandParameter = New KeyValuePair(Of Guid, Guid)(w.Guid, tile.Guid)
                        })
                    End If
                Next

                w.MenuItems.Add(New WorkspaceMenuItem(Localize("ComputerScreen", "EditWorkspaces"), w.Guid, IWorkspaceMenuItem.MenuItemMode.Workspace, OpenWorkspaceEditorCommand))
            Next
        End Sub

        Public Async Function ChangeWorkspaceByGuidAsync(ByVal workspaceGuid As Guid) As Task(Of Boolean)
            Dim workspace As IWorkspace = Nothing
            If Not _workspaceLookup.TryGetValue(workspaceGuid, workspace) Then
                Log("ChangeWorkspaceByGuidAsync: workspace {0} not found", workspaceGuid)
                Return False
            End If
            Return Await ChangeWorkspaceAsync(workspace)
        End Function

        Private Function ChangeWorkspaceByReferenceAsync(ByVal workspace As IWorkspace, ByVal force As Boolean) As Task(Of Boolean)
            Return ChangeWorkspaceAsync(workspace, force)
        End Function

        ''' <summary>
        ''' True when the screen may leave the maximized tile: it has no pending changes, or the
        ''' user saved (Yes) or dropped (No) them. Cancel keeps the tile and returns False.
        ''' </summary>
        Public Function PassThroughPendingChanges() As Boolean
            For Each tile In {MaximizedTile, MaximizedLegacyPluginTile}
                If tile Is Nothing Then Continue For
                Dim maximized = TryCast(tile.MaximizedViewModel, IComputerScreenMaximizedDataTileViewModel)
                If maximized Is Nothing OrElse Not maximized.HasPendingChanges Then Continue For

                Select Case maximized.NotifyPendingChanges()
                    Case IDialogService.DialogResult.Yes
                        maximized.SaveChangesCommand.Execute(Nothing)
                    Case IDialogService.DialogResult.No
                        maximized.CancelChangesCommand.Execute(Nothing)
                    Case Else
                        Return False
                End Select
            Next
            Return True
        End Function

        ''' <summary>
        ''' Moves a tile of the active custom workspace from one place to another (indexes into
        ''' CurrentDataTileViewModels) and saves the new order of the workspace's tiles.
        ''' </summary>
        Public Async Function ReorderTilesAsync(ByVal oldIndex As Integer, ByVal newIndex As Integer) As Task
            If CurrentCustomWorkspace Is Nothing OrElse Not CurrentCustomWorkspace.IsActive Then Return
            If oldIndex < 0 OrElse newIndex < 0 OrElse oldIndex >= CurrentDataTileViewModels.Count OrElse newIndex >= CurrentDataTileViewModels.Count OrElse oldIndex = newIndex Then Return

            Dim movedGuid = CurrentDataTileViewModels(oldIndex).Guid
            Dim targetGuid = CurrentDataTileViewModels(newIndex).Guid
            CurrentDataTileViewModels.Move(oldIndex, newIndex)

            Dim tileGuids = CurrentCustomWorkspace.TileGuids
            Dim targetIndex = tileGuids.IndexOf(targetGuid)
            tileGuids.Remove(movedGuid)
            tileGuids.Insert(Math.Min(targetIndex, tileGuids.Count), movedGuid)

            Try
                For i = 0 To tileGuids.Count - 1
                    Await AsyncHelpers.ExecuteNonQueryAsync("UPDATE `workspacedatatilerelations` SET `Order` = {0} WHERE `WorkspaceGUID` = '{1}' AND `DatatileGUID` = '{2}';",
                                                            i, CurrentCustomWorkspace.Guid, tileGuids(i))
                Next
            Catch ex As Exception
                Log("ReorderTilesAsync: {0}", ex.Message)
            End Try
        End Function

        Private Sub OpenWorkspaceEditorAction(ByVal param As Object)
            Try
                Dim settings As New List(Of WorkspaceSettingsViewModel)
                For Each w In CustomWorkspaces
                    settings.Add(New WorkspaceSettingsViewModel(w.Guid, w.Name, w.TileGuids.ToList(), w.Icon, w.IsDefault, False))
                Next

                Dim toSettings = Function(w As IWorkspace) As IList(Of DataTileSettingsViewModel)
                                     Dim list As New List(Of DataTileSettingsViewModel)
                                     For Each tileGuid In w.TileGuids
                                         Dim tile As IDataTileViewModel = Nothing
                                         If Not _dataTileLookup.TryGetValue(tileGuid, tile) AndAlso Not NewPluginTiles.TryGetTileByGuid(tileGuid, tile) AndAlso Not LegacyPluginTiles.TryGetTileByGuid(tileGuid, tile) Then Continue For
                                         If tile.IsAccessible AndAlso tile.IsVisible Then list.Add(New DataTileSettingsViewModel(tile.Guid, tile.Name, tile.Icon))
                                     Next
                                     Return list
                                 End Function

                IsOverlayVisible = True
                _editor = New WorkspaceEditorViewModel(UnitOfWorkFactory, DialogService, settings, toSettings(AutomationWorkspace), toSettings(DeviceWorkspace), toSettings(PluginWorkspace))
                ' The editor is modal; the callback reloads the workspaces once it is closed.
                DialogService.ShowDialog(Localize("ComputerScreen", "WorkspaceEditor"), _editor)
                WorkspaceEditorCallback(Me, EventArgs.Empty)
            Catch ex As Exception
                IsOverlayVisible = False
                Log("OpenWorkspaceEditorAction: {0}", ex.Message)
            End Try
        End Sub
#End Region

#Region "Contacts"
        ''' <summary>
        ''' Makes the contact the computer's contact (ContactID 0 for "Not Selected").
        ''' </summary>
        Public Async Function UpdateContactAsync(ByVal contact As ComputerContactViewModel) As Task
            If contact Is Nothing OrElse GeneralComputerInfo Is Nothing Then Return
            If contact.ContactID = GeneralComputerInfo.ComputerContactId Then Return
            Try
                Await AsyncHelpers.ExecuteNonQueryAsync("UPDATE `computers` SET `ContactID` = {0} WHERE `ComputerID` = {1};", contact.ContactID, GeneralComputerInfo.ComputerId)
                GeneralComputerInfo.ComputerContactId = contact.ContactID
                GeneralComputerInfo.ComputerContact = If(contact.ContactID = 0, String.Empty, contact.FirstName & contact.LastName)
                g_Audit.AuditAction(String.Format("Contact of computer {0} set to {1} {2}", GeneralComputerInfo.ComputerName, contact.FirstName, contact.LastName), 0, GeneralComputerInfo.ComputerId)
            Catch ex As Exception
                Log("UpdateContactAsync: {0}", ex.Message)
                DialogService.ShowDialog("The contact could not be changed. Please see the logs.", "Error")
            End Try
        End Function
#End Region

#Region "Computer actions"
        ''' <summary>
        ''' Turns FasTalk on for a computer that is online and has it off, when the agent's
        ''' heartbeat does not already keep it in touch (or the config forces FasTalk): at once
        ''' with the AutoFastTalk option, after asking with the ShowFastTalk option.
        ''' </summary>
        Private Sub MaybeSendFasTalk(ByVal info As Classes.GeneralComputerInfo)
            Try
                If info Is Nothing OrElse info.InFasTalk OrElse Not info.IsOnline Then Return
                If info.HeartbeatRunning AndAlso Val(objConfig.HBForceFasTalk) = 0 Then Return

                If CBool(objConfig.Windows("AutoFastTalk")) Then
                    sendCommand(info.ComputerId, modEnums.RemoteCommandIDs.FastTalk, "1")
                ElseIf CBool(objConfig.Windows("ShowFastTalk")) Then
                    If DialogService.ShowDialog(FasTalkPrompt, "Enable FasTalk?", IDialogService.DialogButtons.YesNo) = IDialogService.DialogResult.Yes Then
                        sendCommand(info.ComputerId, modEnums.RemoteCommandIDs.FastTalk, "1")
                    End If
                End If
            Catch ex As Exception
                Log("MaybeSendFasTalk: {0}", ex.Message)
            End Try
        End Sub

        Private Sub ToggleFasTalkAction(ByVal param As Object)
            If Not g_Permissions.ComputerAccess(ComputerPermissions.SendCommands, _computerId) Then Return
            ' FastTalk with "1" turns FasTalk on and with "0" off, as in the legacy computer window.
            sendCommand(_computerId, modEnums.RemoteCommandIDs.FastTalk, If(GeneralComputerInfo.InFasTalk, "0", "1"))
        End Sub

        Private Sub RunAction(ByVal param As Object)
            ' Runs a command line on the computer (as the legacy window's command box does).
            If Not g_Permissions.ComputerAccess(ComputerPermissions.Run, _computerId) Then Return
            Dim vm As New EditValueModalViewModel(String.Empty)
            DialogService.ShowDialog(Localize("ComputerScreen", "Run"), vm)
            If vm.DialogResult <> IDialogService.DialogResult.OK OrElse String.IsNullOrWhiteSpace(vm.ReturnString) Then Return
            sendCommand(_computerId, CInt(ManagedEnums.RemoteCommandIDs.execute), vm.ReturnString, GetConsoleId())
        End Sub

        Private Sub EditConfigurationAction(ByVal param As Object)
            If Not g_Permissions.ComputerAccess(ComputerPermissions.Edit, _computerId) Then Return
            objFrmMain.OpenWindow_ComputerToSection(Nothing, EventArgs.Empty, _computerId, "tabInfo")
        End Sub

        Private Function MayOpenCommandPrompt(ByVal param As Object) As Boolean
            Return g_Permissions.ComputerAccess(ComputerPermissions.DOS_Command_Prompt, _computerId)
        End Function

        ''' <summary>
        ''' Opens the command prompt window of the computer, or brings back the one already open.
        ''' </summary>
        Private Sub OpenCommandPromptAction(ByVal param As Object)
            Dim computerId = GeneralComputerInfo.ComputerId
            Dim window As Controls.CommandPromptModal = Nothing
            If _commandPromptWindows.TryGetValue(computerId, window) Then
                window.Activate()
                Return
            End If

            window = New Controls.CommandPromptModal() With {
                .DataContext = New CommandPromptModalViewModel(GeneralComputerInfo, GetUnitOfWork(), MessagingService),
                .Title = String.Format("{0} - Command Prompt", GeneralComputerInfo.ComputerName)
            }
            AddHandler window.Closed, Sub(s, e) _commandPromptWindows.Remove(computerId)
            _commandPromptWindows.Add(computerId, window)
            window.Show()
        End Sub

        Private Function MayOpenTelnet(ByVal param As Object) As Boolean
            Return g_Permissions.ComputerAccess(ComputerPermissions.Telnet, _computerId)
        End Function

        Private Sub OpenTelnetAction(ByVal param As Object)
            DialogService.ShowDialog(String.Format("{0} - Telnet Session", GeneralComputerInfo.ComputerName), New TelnetSSHModalViewModel(_computerId))
        End Sub

        Private Function MayShowComputerHistory(ByVal param As Object) As Boolean
            Return g_Permissions.ComputerAccess(ComputerPermissions.ShowHistory, _computerId)
        End Function

        Private Sub ShowComputerHistoryAction(ByVal param As Object)
            Dim history As New Global.MireVia.Commands.History.frmHistory(_computerId, Global.MireVia.Commands.History.HistoryTable.Computer, String.Empty) With {
                .Text = String.Format("{0} History", GeneralComputerInfo.ComputerName)
            }
            history.Show()
        End Sub

        Private Sub OpenScreenShotsAction(ByVal param As Object)
            DialogService.ShowDialog(String.Format("{0} - Screenshots", GeneralComputerInfo.ComputerName), New ScreenshotViewerModalViewModel(_computerId, GetConsoleId(), GetUnitOfWork()))
        End Sub

        ''' <summary>
        ''' Opens a chat with the selected user's console. One chat per computer and console:
        ''' _chatLookup holds the consoles that have one open.
        ''' </summary>
        Private Sub OpenChatAction(ByVal param As Object)
            Dim computerId = GeneralComputerInfo.ComputerId
            Dim consoleId = Math.Max(GetConsoleId(), 0)
            SyncLock _chatLookup
                If Not _chatLookup.ContainsKey(computerId) Then _chatLookup.Add(computerId, New List(Of Integer))
                If _chatLookup(computerId).Contains(consoleId) Then Return
                _chatLookup(computerId).Add(consoleId)
            End SyncLock

            Dim chat As New ucChat() With {.ComputerID = computerId, .ConsoleID = consoleId, .Dock = DockStyle.Fill}
            Dim chatForm As New Form() With {
                .Text = String.Format("Chat - {0} ({1})", GeneralComputerInfo.ComputerName, If(GetConsoleId() >= 0, Users(SelectedUserIndex).Username, consoleId.ToString())),
                .Width = 480,
                .Height = 400
            }
            chatForm.Controls.Add(chat)
            AddHandler chatForm.FormClosed, Sub(s, e)
                                                SyncLock _chatLookup
                                                    If _chatLookup.ContainsKey(computerId) Then _chatLookup(computerId).Remove(consoleId)
                                                End SyncLock
                                            End Sub
            chatForm.Show()
        End Sub

        Private Function GetTunnelTag(ByVal info As Classes.GeneralComputerInfo) As String
            Return TunnelTools.GetTunnelTag(TunnelID, objConfig.Username, info.ComputerName, info.ComputerId)
        End Function

        Private Sub LegacyCloseTunnelAction(ByVal param As Object)
            Try
                Dim tunnelTag = GetTunnelTag(GeneralComputerInfo)
                If Tunnels.ContainsKey(tunnelTag) Then DirectCast(Tunnels(tunnelTag), clsTunnel).Stop()
            Catch ex As Exception
                Log("LegacyCloseTunnelAction: {0}", ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Turns a redirector entry of the legacy (WinForms) agent menu into a WPF menu item that runs
        ''' its redirector (Tag) on this computer; submenus keep their children.
        ''' </summary>
        Private Function RedirectorItemToContextMenuItem(ByVal item As System.Windows.Forms.MenuItem) As IxbeDor.Classes.ContextMenuItem
            Dim command As RelayCommand = Nothing
            If item.MenuItems.Count = 0 Then command = New RelayCommand(Sub(p) modRedirectorMenus.RunAgentRedirector(CInt(item.Tag), _computerId))
            Dim result As New IxbeDor.Classes.ContextMenuItem(item.Text.Replace("&", String.Empty), command, Nothing, False, IxbeDor.Interfaces.IContextMenuItem.SubItemSelectionMode.None)
            For Each child As System.Windows.Forms.MenuItem In item.MenuItems
                result.Children.Add(RedirectorItemToContextMenuItem(child), False)
            Next
            Return result
        End Function

        ''' <summary>
        ''' Asks for a new value in the edit dialog; Nothing when the user cancels or keeps the
        ''' value.
        ''' </summary>
        Private Function AskForValue(ByVal title As String, ByVal oldValue As String) As String
            Dim vm As New EditValueModalViewModel(oldValue)
            DialogService.ShowDialog(title, vm)
            If vm.DialogResult <> IDialogService.DialogResult.OK OrElse vm.ReturnString = oldValue Then Return Nothing
            Return vm.ReturnString
        End Function

        Private Async Sub ChangeComputerAssetTagAction(ByVal param As Object)
            Try
                If Not g_Permissions.ComputerAccess(ComputerPermissions.AssetEdit, _computerId) Then Return
                Dim value = AskForValue(Localize("ComputerScreen", "AssetTag"), GeneralComputerInfo.ComputerAssetTag)
                If value Is Nothing Then Return
                Await AsyncHelpers.ExecuteNonQueryAsync("UPDATE `computers` SET `AssetTag` = '{0}' WHERE `ComputerID` = {1};", value, GeneralComputerInfo.ComputerId)
                GeneralComputerInfo.ComputerAssetTag = value
            Catch ex As Exception
                Log("ChangeComputerAssetTagAction: {0}", ex.Message)
            End Try
        End Sub

        Private Async Sub ChangeComputerAssetDateAction(ByVal param As Object)
            Try
                If Not g_Permissions.ComputerAccess(ComputerPermissions.AssetEdit, _computerId) Then Return
                Dim value = AskForValue(Localize("ComputerScreen", "AssetDate"), GeneralComputerInfo.ComputerAssetDate.ToShortDateString())
                If value Is Nothing Then Return
                Dim assetDate As DateTime
                If Not DateTime.TryParse(value, assetDate) Then
                    DialogService.ShowDialog(String.Format("""{0}"" is not a date.", value), "Error")
                    Return
                End If
                Await AsyncHelpers.ExecuteNonQueryAsync("UPDATE `computers` SET `AssetDate` = '{0}' WHERE `ComputerID` = {1};", assetDate.ToString("yyyy-MM-dd HH:mm:ss"), GeneralComputerInfo.ComputerId)
                GeneralComputerInfo.ComputerAssetDate = assetDate
            Catch ex As Exception
                Log("ChangeComputerAssetDateAction: {0}", ex.Message)
            End Try
        End Sub

        Private Async Sub ChangeComputerCommentAction(ByVal param As Object)
            Try
                If Not g_Permissions.ComputerAccess(ComputerPermissions.AssetEdit, _computerId) Then Return
                Dim value = AskForValue(Localize("ComputerScreen", "Comment"), If(GeneralComputerInfo.ComputerComment, String.Empty))
                If value Is Nothing Then Return
                Await AsyncHelpers.ExecuteNonQueryAsync("UPDATE `computers` SET `Comment` = '{0}' WHERE `ComputerID` = {1};", value, GeneralComputerInfo.ComputerId)
                GeneralComputerInfo.ComputerComment = value
            Catch ex As Exception
                Log("ChangeComputerCommentAction: {0}", ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Rereads the account the agent service runs under (the services inventory of the
        ''' computer) and asks the agent to change it (ChangeServiceLogin): "1" runs the service
        ''' under the local account when it runs as LocalSystem, "0" runs it as LocalSystem again.
        ''' The inventory shows the new account once the agent sends it.
        ''' </summary>
        Private Async Sub ToggleRunAgentAsLocalAccountAction(ByVal param As Object)
            Try
                If Not g_Permissions.ComputerAccess(ComputerPermissions.Client_Modify, _computerId) Then Return
                Dim account = Await AsyncHelpers.GetValueAsync(Of Object)("SELECT LOWER(`UserName`) FROM `services` WHERE `ComputerID` = {0} AND `Name` = 'ltservice';", GeneralComputerInfo.ComputerId)
                GeneralComputerInfo.AgentRunningAsSystemAccount = account IsNot Nothing AndAlso Not IsDBNull(account) AndAlso CStr(account) = "localsystem"
                If sendCommand(GeneralComputerInfo.ComputerId, CInt(modEnums.RemoteCommandIDs.ChangeServiceLogin), If(GeneralComputerInfo.AgentRunningAsSystemAccount, "1", "0")) Then
                    DialogService.ShowDialog(String.Format("The agent service runs as {0}; the agent was asked to run it as {1}.", If(account Is Nothing OrElse IsDBNull(account), "an unknown account", CStr(account)), If(GeneralComputerInfo.AgentRunningAsSystemAccount, "the local account", "LocalSystem")), String.Empty)
                End If
            Catch ex As Exception
                Log("ToggleRunAgentAsLocalAccountAction: {0}", ex.Message)
            End Try
        End Sub

        Private Sub ShowNet40NotInstalled()
            DialogService.ShowDialog(Localize("ComputerScreen", "Net40NotInstalled"), Localize("ComputerScreen", "NetworkProbeSettings"))
        End Sub

        ''' <summary>
        ''' The network address of an IPv4 address under a mask, e.g. 192.168.1.20 and
        ''' 255.255.255.0 give 192.168.1.0.
        ''' </summary>
        Private Shared Function GetNetworkAddress(ByVal address As String, ByVal subnetMask As String) As Net.IPAddress
            Dim addressBytes = Net.IPAddress.Parse(address).GetAddressBytes()
            Dim maskBytes = Net.IPAddress.Parse(subnetMask).GetAddressBytes()
            If addressBytes.Length <> maskBytes.Length Then Throw New ArgumentException("The address and the mask are not of one kind")
            Dim network(addressBytes.Length - 1) As Byte
            For i = 0 To addressBytes.Length - 1
                network(i) = addressBytes(i) And maskBytes(i)
            Next
            Return New Net.IPAddress(network)
        End Function
#End Region

#Region "Notifications"
        Private Function CanClearNotifications(ByVal param As Object) As Boolean
            Return Notifications.Count > 0 OrElse NotificationQueue.Count > 0 OrElse CurrentNotification IsNot Nothing
        End Function

        Private Sub ClearNotificationsAction(ByVal param As Object)
            NotificationQueue.Clear()
            Notifications.Clear()
            UnviewedNotificationsCount = 0
        End Sub

        Private Function CanMarkNotificationsRead(ByVal param As Object) As Boolean
            Return UnviewedNotificationsCount > 0
        End Function

        Private Sub MarkNotificationsReadAction(ByVal param As Object)
            UnviewedNotificationsCount = 0
        End Sub
#End Region

#Region "Message handlers"
        ''' <summary>
        ''' A notification is shown at once when none is showing, else queued; the view shows the
        ''' queue one after another.
        ''' </summary>
        Private Async Sub HandleNotificationMessage(ByVal message As INotificationMessage)
            Await AsyncHelpers.ExecuteOnUiThreadAsync(
                Sub()
                    If CurrentNotification Is Nothing Then
                        CurrentNotification = message
                    Else
                        NotificationQueue.Enqueue(message)
                        UnviewedNotificationsCount += 1
                    End If
                End Sub)
        End Sub

        ''' <summary>
        ''' A remote command of this computer that finished may have changed its state (FasTalk,
        ''' check-in fields), so those are read again.
        ''' </summary>
        Private Async Sub HandleRemoteCommandModifiedMessage(ByVal message As Global.MireVia.MessagingService.InternalCommands.RemoteCommand.ModifiedMessage)
            Try
                If GeneralComputerInfo Is Nothing OrElse message.TargetId <> GeneralComputerInfo.ComputerId Then Return
                If message.TargetType <> Global.MireVia.MessagingService.Constants.TargetTypes.Computer Then Return
                If message.RemoteCommandStatus <> ManagedEnums.RemoteCommandStatus.Completed Then Return

                If Await GeneralComputerInfo.UpdateActiveData(0) Then NotifyPropertyChanged("IsComputerConnected")
            Catch ex As Exception
                Log("HandleRemoteCommandModifiedMessage: {0}", ex.Message)
            End Try
        End Sub

        Private Sub HandleTunnelMessage(ByVal message As Global.MireVia.MessagingService.InternalCommands.Tunnel.TunnelInternalCommandMessageBase)
            If GeneralComputerInfo Is Nothing OrElse message.ComputerId <> GeneralComputerInfo.ComputerId Then Return
            If TypeOf message Is Global.MireVia.MessagingService.InternalCommands.Tunnel.OpeningTunnelMessage Then
                GeneralComputerInfo.IsTunnelConnecting = True
            ElseIf TypeOf message Is Global.MireVia.MessagingService.InternalCommands.Tunnel.OpenedTunnelMessage Then
                GeneralComputerInfo.IsTunnelConnecting = False
                GeneralComputerInfo.IsTunnelActive = True
            ElseIf TypeOf message Is Global.MireVia.MessagingService.InternalCommands.Tunnel.CloseTunnelMessage Then
                GeneralComputerInfo.IsTunnelConnecting = False
                GeneralComputerInfo.IsTunnelActive = False
            End If
            NotifyPropertyChanged("RedirectorsContextMenu")
        End Sub

        ''' <summary>
        ''' Reloads the tiles of the current workspace when this computer's tiles are reset.
        ''' </summary>
        Private Async Sub HandleResetTilesEventMessage(ByVal message As Global.MireVia.MessagingService.Events.UIEvents.ComputerScreen.ResetDataTilesEventMessage)
            Try
                If GeneralComputerInfo Is Nothing OrElse message.ComputerId <> GeneralComputerInfo.ComputerId Then Return
                Await ChangeWorkspaceAsync(CurrentWorkspace, True)
            Catch ex As Exception
                Log("HandleResetTilesEventMessage: {0}", ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Another screen made a computer the probe of a location: the other computers of that
        ''' location shown here are no probe any more.
        ''' </summary>
        Private Sub HandleEnableNetworkProbeEventMessage(ByVal message As Global.MireVia.MessagingService.Events.DataEvents.EnableNetworkProbeEventMessage)
            If message.Source Is Me Then Return
            Dim infos As New List(Of Classes.GeneralComputerInfo)(ComputerShortcutList)
            If GeneralComputerInfo IsNot Nothing Then infos.Add(GeneralComputerInfo)
            For Each info In infos
                If info.ComputerLocationId <> message.LocationId Then Continue For
                Dim isProbe = info.ComputerId = message.ProbeId
                If info.IsNetworkProbe <> isProbe Then
                    info.IsNetworkProbe = isProbe
                    info.AgentFlags = info.AgentFlags Xor ProbeFlag
                End If
            Next
        End Sub

        ''' <summary>
        ''' A script of this computer finished: shown as a notification.
        ''' </summary>
        Private Sub HandleScriptResultMessage(ByVal message As Global.MireVia.MessagingService.ScriptResults.IScriptResultMessage)
            If GeneralComputerInfo Is Nothing OrElse message.ComputerId <> GeneralComputerInfo.ComputerId Then Return
            HandleNotificationMessage(New NotificationMessage(String.Format("Script ""{0}"" {1}", message.ScriptName, If(message.Success, "succeeded", "failed")),
                                                              If(message.Success, "Success", "Failure"),
                                                              message.ComputerName,
                                                              Date.Now))
        End Sub

        ''' <summary>
        ''' Once a second: the tiles shown tick (their data age), and the computer's check-in
        ''' fields are read when due.
        ''' </summary>
        Private Async Sub Metronome_Elapsed(ByVal sender As Object, ByVal e As Timers.ElapsedEventArgs)
            SyncLock _metronomeLock
                If _metronomeBusy Then Return
                _metronomeBusy = True
            End SyncLock
            Try
                Await AsyncHelpers.ExecuteOnUiThreadAsync(
                    Sub()
                        For Each tile In CurrentDataTileViewModels.ToList()
                            If tile.NormalViewModel IsNot Nothing Then tile.NormalViewModel.Tick()
                        Next
                    End Sub)
                If GeneralComputerInfo IsNot Nothing AndAlso Not _maximizing AndAlso Await GeneralComputerInfo.UpdateActiveData(ContactInterval) Then
                    NotifyPropertyChanged("IsComputerConnected")
                End If
            Catch ex As Exception
                Log("Metronome: {0}", ex.Message)
            Finally
                SyncLock _metronomeLock
                    _metronomeBusy = False
                End SyncLock
            End Try
        End Sub
#End Region

#Region "IDisposable"
        Private Sub Dispose(ByVal disposing As Boolean)
            If disposedValue Then Return
            If disposing Then
                MessagingService.Deregister(Me)

                SyncLock _metronomeLock
                    _metronome.Stop()
                    RemoveHandler _metronome.Elapsed, AddressOf Metronome_Elapsed
                    _metronome.Dispose()
                End SyncLock

                If _pluginCancelTokenSource IsNot Nothing Then _pluginCancelTokenSource.Cancel()

                For Each window In _commandPromptWindows.Values.ToList()
                    window.Close()
                Next
                _commandPromptWindows.Clear()

                ' Legacy plugins are told that every computer of this screen is closed.
                Dim computerIds As New List(Of Integer)(ComputerShortcutList.Select(Function(i) i.ComputerId))
                If GeneralComputerInfo IsNot Nothing Then computerIds.Add(GeneralComputerInfo.ComputerId)
                For Each legacyPluginTile In LegacyPluginTiles
                    For Each id In computerIds
                        Try
                            If legacyPluginTile.OnClose IsNot Nothing Then legacyPluginTile.OnClose.Invoke(id)
                        Catch ex As Exception
                            Log("Dispose: {0}", ex.Message)
                        End Try
                    Next
                Next

                If TunnelViewModel IsNot Nothing Then TunnelViewModel.Dispose()
                For Each w In Workspaces
                    w.Dispose()
                Next
                Workspaces.Clear()
                _workspaceLookup.Clear()
                _dataTileLookup.Clear()
                _contextMenuHelpers.Clear()

                For Each relayCommand In {_changeWorkspaceCommand, _changeContextCommand, _deleteContextCommand, _maximizeWorkspaceTileCommand, _maximizeMinimizedTileCommand,
                                     _popoutViceroyCommand, _deleteViceroyCommand, _openWorkspaceEditorCommand, _searchMenuDataTileCommand, _runCommand,
                                     _editConfigurationCommand, _openCommandPromptCommand, _openTelnetCommand, _showComputerHistoryCommand, _openScreenshotsCommand,
                                     _openChatCommand, _clearNotificationsCommand, _markNotificationsReadCommand, _toggleNetworkProbeCommand, _legacyCloseTunnelCommand,
                                     _showTunnelInfoCommand, _maintenanceModeCommand, _toggleAgentMasterModeCommand, _toggleRunAgentAsLocalAccountCommand,
                                     _changeComputerAssetTagCommand, _changeComputerAssetDateCommand, _changeComputerCommentCommand, _toggleFasTalkCommand}
                    relayCommand.Dispose()
                Next

                If _unitOfWork IsNot Nothing Then _unitOfWork.Dispose()
                _unitOfWork = Nothing
            End If
            disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class
End Namespace
