' Creates a personal dashboard workspace for the current user by copying the default custom
' workspace's tile layout in the database, and switches the screen to a selected workspace. The
' clone writes three things in order: the workspace row, a default non-global permission for the
' current user, and one relation row per copied tile with its original Order. The switch holds
' _infoLock for its whole run and shows an overlay while it works. It rebuilds
' CurrentDataTileViewModels from the plugin tile lists or from the workspace's tile GUIDs via
' _dataTileLookup. Unless the switch is subtle, it then passes each tile the current computer
' context.
Imports System.Security.Cryptography.X509Certificates
Imports System.Windows
Imports System.Windows.Interop
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Classes.Constants
Imports IxbeDor.Integrations.Interfaces
Imports EvvaLinRepositories
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.Interfaces
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data

Namespace ComputerScreen.ViewModels

    Partial Public NotInheritable Class ComputerScreenViewModel
        Inherits ViewModelBase
        Implements IDisposable

        ''' <summary>
        ''' The returned workspace already holds its tiles sorted by their default Order values. For
        ''' example, tiles stored with orders 3, 1 and 2 are added in the sequence 1, 2, 3.
        ''' </summary>
        Private Async Function CloneDashboardWorkspaceAsync() As Task(Of IWorkspace)
            Dim newGuid As Guid = Guid.NewGuid()

            Await ExecuteNonQueryAsync(
                $"INSERT INTO `workspaces` (`GUID`, `Name`, `IconId`) " &
                $"VALUES ('{newGuid}', 'My Dashboard', {CType(Icons.SimpleIcons_BlueTiles, Integer)});")

            Await ExecuteNonQueryAsync(
                $"INSERT INTO `workspacepermissions` (`WorkspaceGUID`, `UserId`, `ClassId`, `IsDefault`, `IsGlobal`) " &
                $"VALUES ('{newGuid}', {g_Permissions.User.UserID}, 0, 1, 0);")

            Dim defaultWorkspaceLayout As New Dictionary(Of Guid, Integer)
            Dim dsResults As DataSet = Await GetDataSetAsync(
                $"SELECT " &
                $"`DatatileGUID` AS `DataTileGuid`, " &
                $"`Order` " &
                $"FROM `workspacedatatilerelations` " &
                $"WHERE `WorkspaceGUID` = '{_defaultCustomWorkspaceGuid}';")
            Using dsResults
                ' A default workspace with no tile relations ends the clone with an exception. By
                ' then the workspace and permission rows above have already been inserted.
                If Not SqlHelper.IsDataSetPopulated(dsResults) Then
                    Throw New InvalidConstraintException("Default workspace doesn't exist")
                End If

                For Each r As DataRow In dsResults.Tables(0).Rows
                    ' Dictionary.Add throws on a repeated GUID, so each tile can appear only once
                    ' in the default layout.
                    defaultWorkspaceLayout.Add(New Guid(r.Field(Of String)("DataTileGuid")), r.Field(Of Integer)("Order"))
                Next
            End Using

            Dim customWorkspace As New Workspace("My Dashboard", newGuid, Icons.SimpleIcons_BlueTiles, ChangeWorkspaceCommand, DataTileCategory.None, True)
            For Each g In (From kvp In defaultWorkspaceLayout Order By kvp.Value Select kvp.Key)
                customWorkspace.TileGuids.Add(g)
            Next

            Await ExecuteNonQueryAsync(
                $"INSERT INTO `workspacedatatilerelations` (`WorkspaceGUID`, `DatatileGUID`, `Order`) " &
                $"VALUES {String.Join(", ", From kvp In defaultWorkspaceLayout Select $"('{newGuid.ToString()}', '{kvp.Key.ToString()}', {kvp.Value})")};")

            Return customWorkspace
        End Function

        ''' <summary>
        ''' Returns True once the tiles are rebuilt. It returns False when pending changes are not
        ''' passed through, when the selection is Nothing, on a no-op reselect, or on any exception.
        ''' Passing force reruns a switch to the current workspace; subtle skips the per-tile
        ''' context change.
        ''' </summary>
        Private Async Function ChangeWorkspaceAsync(selectedWorkspace As IWorkspace, Optional force As Boolean = False, Optional subtle As Boolean = False) As Task(Of Boolean)
            Await _infoLock.WaitAsync()
            Try
                If Not PassThroughPendingChanges() Then Return False

                If selectedWorkspace Is Nothing Then Return False
                ' Reselecting the current workspace still goes ahead while a tile is maximized,
                ' which returns the screen to the normal tile grid.
                If (selectedWorkspace Is CurrentWorkspace AndAlso MaximizedTile Is Nothing AndAlso MaximizedLegacyPluginTile Is Nothing) AndAlso force = False Then Return False

                IsOverlayVisible = True

                Await RenderAsync()

                CurrentDataTileViewModels.Clear(False)
                MaximizedTile = Nothing
                MaximizedLegacyPluginTile = Nothing

                ' Picking a custom workspace makes it the current custom one and marks it active.
                ' Any other pick only deactivates the current custom workspace, which stays
                ' remembered.
                If CustomWorkspaces.Contains(selectedWorkspace) Then
                    If CurrentCustomWorkspace IsNot selectedWorkspace Then CurrentCustomWorkspace = selectedWorkspace
                    CurrentCustomWorkspace.IsActive = True
                Else
                    CurrentCustomWorkspace.IsActive = False
                End If

                SetupCustomWorkspaceMenu()

                ' Each built-in workspace is active only when it is the selection.
                For Each w As IWorkspace In {AutomationWorkspace, DeviceWorkspace, PluginWorkspace}
                    w.IsActive = w Is selectedWorkspace
                Next

                If selectedWorkspace Is PluginWorkspace Then
                    For Each pluginTile In NewPluginTiles
                        CurrentDataTileViewModels.Add(pluginTile, False)
                    Next

                    For Each legacyPluginTile In LegacyPluginTiles
                        CurrentDataTileViewModels.Add(legacyPluginTile, False)
                    Next
                Else
                    For Each kvp In selectedWorkspace.TileGuids
                        CurrentDataTileViewModels.Add(_dataTileLookup(kvp), False)
                    Next
                End If

                For Each tileVm In CurrentDataTileViewModels
                    ' Every tile is reset to Idle even on a subtle switch; only the context change
                    ' is skipped.
                    tileVm.State = DataTileState.Idle
                    If subtle Then Continue For

                    ' A tile of the first interface gets the full GeneralComputerInfo. Otherwise a
                    ' plugin tile gets only the ComputerId, and other tiles get nothing.
                    Dim syncPluginViewModel As IComputerScreenDataTileViewModel = TryCast(tileVm, IComputerScreenDataTileViewModel)
                    Dim asyncPluginViewModel As IComputerScreenPluginDataTileViewModel = TryCast(tileVm, IComputerScreenPluginDataTileViewModel)
                    If syncPluginViewModel IsNot Nothing Then
                        Await syncPluginViewModel.ChangeContext(GeneralComputerInfo).Safe()
                    ElseIf asyncPluginViewModel IsNot Nothing Then
                        Await asyncPluginViewModel.ChangeContext(GeneralComputerInfo.ComputerId).Safe()
                    End If
                Next

                Return True
            Catch ex As Exception
                Log("ChangeWorkspaceAsync: {0}", ex.Message)
                Return False
            Finally
                ' The overlay is hidden and the lock released on every path, including early
                ' returns and caught exceptions.
                IsOverlayVisible = False

                _infoLock.Release()
            End Try
        End Function

    End Class

End Namespace
