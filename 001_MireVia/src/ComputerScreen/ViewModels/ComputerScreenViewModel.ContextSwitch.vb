' Switches the computer screen between computers, removes computers from the shortcut list, and
' loads the contact list for a client. ChangeContextAsync and DeleteContextAsync both hold
' _infoLock, so a switch and a delete never run at the same time. On a switch, the outgoing
' GeneralComputerInfo is parked in ComputerShortcutList and the incoming one is taken out of it,
' or fetched on demand when it isn't there. After that, the tunnel view model, users, plugins,
' data tiles and menus are rebuilt for the new _computerId. GetContactsAsync returns a cached list
' for the computer when one exists, and otherwise queries the database.
Imports System.Data.SqlClient
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Integrations.Interfaces
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.Interfaces
Imports MireVia.ComputerScreen.ViewModels.Tiles
Imports MireVia.RemoteConnections.Tunnels.Controls.ViewModels

Namespace ComputerScreen.ViewModels

    Partial Public NotInheritable Class ComputerScreenViewModel
        Inherits ViewModelBase
        Implements IDisposable

        ''' <summary>
        ''' Change context to a new client
        ''' </summary>
        ''' <param name="id">ClientId</param>
        ''' <returns>True if we could switch to the CLIENT, False otherwise</returns>
        Public Async Function ChangeContextAsync(ByVal id As Integer) As Task(Of Boolean)
            ' The outer Try covers the workspace change and the lock wait, which run before the
            ' inner Finally can take effect, so their failures are logged and return False.
            Try
                ' Immediately set the False to fire the overlay visibility
                Await ChangeWorkspaceAsync(CustomWorkspaces.First(Function(ws) ws.IsDefault), False, True).ConfigureAwait(True)

                ' The activity id is taken before the lock so that the inner Finally can log
                ' LoadComplete against it on every path, including early returns and failures.
                Dim indicatorActivityId = IndicatorService.LogActivityStart(IndicatorService.Activities.ComputerScreenContextSwitch, id.ToString)
                ' The inner Finally releases this lock on every exit. If WaitAsync itself throws,
                ' the outer Catch handles it and nothing is released.
                Await _infoLock.WaitAsync().ConfigureAwait(True)
                Try
                    ' Choosing the computer already shown returns False. The Finally still hides
                    ' the overlay, releases the lock and logs completion.
                    If GeneralComputerInfo.ComputerId = id Then Return False
                    IsOverlayVisible = True

                    ' This signals cancellation to work started for the outgoing computer's
                    ' plugins; InitializePlugins below starts them again for the new one.
                    If _pluginCancelTokenSource IsNot Nothing Then
                        _pluginCancelTokenSource.Cancel()
                    End If

                    ' Add the existing ComputerInfo into the list -- if not already existing
                    ComputerShortcutList.Add(GeneralComputerInfo, False)
                    ' Save the User Index
                    _selectedUserLookup.AddOrUpdate(_computerId, SelectedUserIndex, Function(k, v) SelectedUserIndex)

                    ' Then check to see if we have an existing GeneralComputerInfo from the list
                    Dim info = ComputerShortcutList.FirstOrDefault(Function(i) i.ComputerId = id)
                    ' A cached entry is reused as it is, without MaybeSendFasTalk or
                    ' RefreshComputerAsync. Removing it here, after adding the outgoing computer
                    ' above, leaves the list holding the computers that are not on screen.
                    If info IsNot Nothing Then
                        ' Then pull from the ComputerInfo list
                        ComputerShortcutList.Remove(info)
                        GeneralComputerInfo = info
                    Else

                        ' On failure this returns before _computerId is reassigned, so
                        ' GeneralComputerInfo stays the previous computer; it is taken back out
                        ' of the shortcut list and its plugins are started again.
                        Try
                            ' If not, then retrieve the info on-demand
                            GeneralComputerInfo = Await GetGeneralComputerInfoAsync(id).ConfigureAwait(True)
                        Catch ex As Exception
                            DialogService.ShowDialog("Couldn't retrieve info for this computer. Please see the logs.", "Error", IDialogService.DialogButtons.Ok, Nothing)
                            Log("ChangeContextAsync: Error in GetGeneralComputerInfoAsync: {0}", ex.Message)
                            ComputerShortcutList.Remove(GeneralComputerInfo)
                            InitializePlugins(GeneralComputerInfo.ComputerId)
                            Return False
                        End Try

                        ' If user has faspip and has turned faspip on as an option
                        MaybeSendFasTalk(GeneralComputerInfo)
                        ' The model refresh runs only for a computer fetched on demand, not for
                        ' one taken from the shortcut list.
                        Await ModelDepot.Instance.RefreshComputerAsync(id, False).ConfigureAwait(True)
                    End If

                    ' The AddOrUpdate above is keyed on the outgoing _computerId, so it must run
                    ' before this reassignment; otherwise the saved user index would land under
                    ' the new computer.
                    _computerId = GeneralComputerInfo.ComputerId

                    ' Move these calls here so that the TunnelClients can have access to the _computerId variable
                    TunnelViewModel.Dispose()
                    TunnelViewModel = New TunnelControlViewModel(GeneralComputerInfo.ComputerId, GeneralComputerInfo.ComputerName)

                    ' Users and plugins are initialised only after _computerId and
                    ' GeneralComputerInfo both refer to the new computer.
                    InitializeUsers()
                    InitializePlugins(GeneralComputerInfo.ComputerId)

                    ' Data tiles receive the new GeneralComputerInfo through Safe. Every tile,
                    ' data tile or not, then rechecks its accessibility.
                    For Each tile In _dataTileLookup.Values
                        Dim dataTile = TryCast(tile, IComputerScreenDataTileViewModel)
                        If dataTile IsNot Nothing Then
                            Await Safe(dataTile.ChangeContext(GeneralComputerInfo)).ConfigureAwait(True)
                        End If

                        tile.CheckAccessibility()
                    Next

                    ' The menus are rebuilt first, and then the search menu properties are
                    ' announced so that bindings read the rebuilt items.
                    RebuildWorkspaceMenus()
                    InitializeSearchMenu()
                    NotifyPropertyChanged("SearchMenuItems")
                    NotifyPropertyChanged("SearchMenuStatics")


                    ' IsComputerConnected is raised only when UpdateActiveData reports that
                    ' something changed.
                    Dim activeDataUpdated = Await GeneralComputerInfo.UpdateActiveData(0).ConfigureAwait(True)
                    If activeDataUpdated Then
                        NotifyPropertyChanged("IsComputerConnected")
                    End If

                    Return True
                Catch ex As Exception
                    ' Fields that were already reassigned before the exception, such as
                    ' GeneralComputerInfo or _computerId, keep their new values when False is
                    ' returned.
                    Log("ChangeContextAsync: {0}", ex.Message)
                    Return False
                Finally
                    IsOverlayVisible = False
                    _infoLock.Release()

                    IndicatorService.LogEntry(
                        indicatorActivityId,
                        IndicatorService.Activities.ComputerScreenContextSwitch,
                        IndicatorService.ActivitySequence.LoadComplete,
                        id.ToString)
                End Try
            Catch ex As Exception
                Log("ChangeContextAsync: {0}", ex.Message)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Deletes a client from the list.
        ''' </summary>
        ''' <param name="id">ClientId</param>
        ''' <returns>True if successfully deleted, false otherwise</returns>
        Public Async Function DeleteContextAsync(ByVal id As Integer) As Task(Of Boolean)
            ' The outer Catch covers a failure of the lock wait; failures after the lock is taken
            ' are handled by the inner Catch.
            Try
                Await _infoLock.WaitAsync().ConfigureAwait(True)
                Try
                    ' First, check to see if we have an existing GeneralComputerInfo from the list
                    Dim info = ComputerShortcutList.FirstOrDefault(Function(i) i.ComputerId = id)
                    ' Only computers in the shortcut list can be deleted. The computer on screen
                    ' is not in that list, so deleting it returns False and changes nothing.
                    If info IsNot Nothing Then
                        ' Then remove it from the ComputerInfo list
                        ComputerShortcutList.Remove(info)
                    Else
                        Return False
                    End If

                    ' This drops the context menu helper kept for the deleted computer.
                    _contextMenuHelpers.Remove(id)

                    ' Dispose of all the tiles associate with this computer
                    For Each tile In _dataTileLookup.Values
                        Dim dataTile = TryCast(tile, IComputerScreenDataTileViewModel)
                        If dataTile IsNot Nothing Then
                            ' Data tiles are told the id is gone so they can discard anything they
                            ' hold for it.
                            Await dataTile.OnComputerContextRemoved(id).ConfigureAwait(True)
                        End If
                    Next

                    ' Each OnClose call has its own Try, so one failing legacy plugin is logged by
                    ' name and the remaining plugins are still closed.
                    For Each legacyPluginTile In LegacyPluginTiles
                        If legacyPluginTile.OnClose IsNot Nothing Then
                            Try
                                legacyPluginTile.OnClose.Invoke(id)
                            Catch ex As Exception
                                Dim logMessage = "DeleteContextAsync: " &
                                    "An error occured while closing the legacy plugin named ""{0}"". " &
                                    "Message ""{1}""."
                                Log(logMessage, legacyPluginTile.Name, ex.Message)
                            End Try
                        End If
                    Next

                    ' Now delete the current context
                    Dim nodeKey = modDBaseHelper.getnodekey(id, objdbfrm)
                    ' If the node key is missing from the open windows list, the result is False
                    ' even though the shortcut, menu helper and tiles were already cleaned up
                    ' above.
                    If g_OpenWindows.List.ContainsKey(nodeKey) Then
                        g_OpenWindows.List.Remove(nodeKey)
                    Else
                        Return False
                    End If
                Catch ex As Exception
                    Log("DeleteContextAsync: {0}", ex.Message)
                    Return False
                Finally
                    _infoLock.Release()
                End Try

                ' This line is reached only when the inner Try finished without returning.
                Return True
            Catch ex As Exception
                Log("DeleteContextAsync: {0}", ex.Message)
                Return False
            End Try
        End Function

        Private Async Function GetContactsAsync(ByVal computerId As Integer, ByVal clientId As Integer) As Task(Of IEnumerable(Of ComputerContactViewModel))
            Try
                ' The cache is checked outside the inner Try, so a failure here reaches the outer
                ' Catch and is rethrown to the caller.
                If Me._contactLists.ContainsKey(computerId) Then Return Me._contactLists(computerId)

                Dim result As New List(Of ComputerContactViewModel)

                Try
                    ' The column aliases match the names read in the loop below. FIND_IN_SET
                    ' against '0,{clientId}' keeps contacts of the client plus those with ClientID
                    ' 0; for example, clientId 42 gives '0,42', which matches ClientID 0 and
                    ' ClientID 42. Rows are sorted by last name, then first name.
                    Using s = Await AsyncHelpers.GetDataSetAsync(
                        $"SELECT `ContactID` AS `ContactId`, `Cell` AS `CellNumber`, `Fax` AS `FaxNumber`, " & $"`Firstname` AS `FirstName`, `LastName` AS " & $"`LastName`, `Phone` AS `PhoneNumber`, `Email` AS `Email` FROM `contacts` " & $"WHERE FIND_IN_SET(`contacts`.`ClientID`, '0,{clientId}') > 0 ORDER BY `LastName`, " & $"`FirstName`;").ConfigureAwait(
                        True)

                        ' An empty result returns an empty list without the placeholder entry.
                        If Not SqlHelper.IsDataSetPopulated(s) Then
                            Log("GetUsersAsync: No users")
                            Return result
                        End If
                        For Each row As DataRow In s.Tables(0).Rows
                            ' Field(Of String) gives Nothing for database nulls, so the string
                            ' properties may be Nothing. Field(Of Integer) throws on a null
                            ' ContactId, which the inner Catch handles.
                            result.Add(
                                New ComputerContactViewModel() With {
                                    .ContactID = row.Field(Of Integer)("ContactId"),
                                    .CellNumber = row.Field(Of String)("CellNumber"),
                                    .FaxNumber = row.Field(Of String)("FaxNumber"),
                                    .FirstName = row.Field(Of String)("FirstName"),
                                    .LastName = row.Field(Of String)("LastName"),
                                    .Email = row.Field(Of String)("Email"),
                                    .PhoneNumber = row.Field(Of String)("PhoneNumber")
                            })
                        Next
                    End Using

                    ' The placeholder with ContactID 0 is inserted at index 0 only when at least
                    ' one row was read, giving a "Not Selected" choice ahead of the sorted
                    ' contacts.
                    result.Insert(
                        0,
                        New ComputerContactViewModel() With {.ContactID = 0, .FirstName = "Not", .LastName = "Selected"})
                Catch ex As Exception
                    ' Query and conversion errors produce an empty list with no placeholder
                    ' instead of an exception.
                    Log("GetUsersAsync: Error retrieving and converting contact rows: {0}", ex.Message)
                    Return New List(Of ComputerContactViewModel)
                End Try

                Return result
            Catch ex As Exception
                Log("GetUsersAsync: {0}", ex.Message)
                Throw
            End Try
        End Function
    End Class
End Namespace
