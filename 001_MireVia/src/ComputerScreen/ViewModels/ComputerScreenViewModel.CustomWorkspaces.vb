' Builds the signed-in user's list of custom workspaces from the database and picks the one to
' activate. InitializeCustomWorkspacesAsync drives the flow. It clears any earlier custom entries
' from CustomWorkspaces, Workspaces and _workspaceLookup, and loads the stored workspaces. If the
' loaded data breaks the one-default rule, it wipes the user's stored rows, and if nothing usable
' is stored, it falls back to a clone of the dashboard workspace. The three collections are kept
' in step, so each add or remove touches all of them, and _defaultCustomWorkspaceGuid serves as
' the marker for "no stored default".
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.Interfaces
Imports EvvaLinCommon

Namespace ComputerScreen.ViewModels
    Partial Public NotInheritable Class ComputerScreenViewModel
        Inherits IxbeDor.ViewModelBase

        Private Async Function InitializeCustomWorkspacesAsync() As Task
            'Load the custom workspaces
            'Custom workspaces will not be loaded again if they were already loaded since they way initialization works. Make sure to remove them before loading again
            For Each w As IWorkspace In CustomWorkspaces.ToList()
                Workspaces.Remove(w)
                UtilityMethods.TryRemove(_workspaceLookup, w.GUID)
            Next
            CustomWorkspaces.Clear()

            Dim constraintException As InvalidConstraintException = Nothing
            Dim loadedCustomWorkspaces As IEnumerable(Of IWorkspace) = Nothing

            Try
                loadedCustomWorkspaces = Await GetCustomWorkspacesAsync()
            Catch e As InvalidConstraintException
                ' Only InvalidConstraintException is caught, so in that case
                ' loadedCustomWorkspaces stays Nothing and the cloned dashboard branch below runs.
                constraintException = e
                DialogService.ShowDialog(String.Format("Invalid custom workspace state: {0}. Workspaces will be reset.", e.Message), "Error")
            End Try

            'Reset the workspaces if there was a constraint exception
            If constraintException IsNot Nothing Then
                ' The reset deletes the user's permission rows, so the default lookup that follows
                ' finds no row and returns _defaultCustomWorkspaceGuid.
                Await ResetCustomWorkspacesAsync()
            End If

            'Get the Guid of the default custom workspace for the user
            Dim defaultWorkspaceGuid As Guid = Await GetDefaultCustomWorkspaceGuidAsync()

            ' Three cases lead to the clone: the load failed, it returned no workspaces with
            ' tiles, or the user has no stored default, which GetDefaultCustomWorkspaceGuidAsync
            ' reports as _defaultCustomWorkspaceGuid.
            If loadedCustomWorkspaces Is Nothing OrElse Not loadedCustomWorkspaces.Any OrElse defaultWorkspaceGuid = _defaultCustomWorkspaceGuid Then
                'Default custom workspace
                Dim defaultCustomWorkspace As IWorkspace = Await CloneDashboardWorkspaceAsync()
                ' The clone's own Guid replaces the marker so that the FirstOrDefault lookup below
                ' selects the clone.
                defaultWorkspaceGuid = defaultCustomWorkspace.Guid

                CustomWorkspaces.Add(defaultCustomWorkspace)
                Workspaces.Add(defaultCustomWorkspace)
                _workspaceLookup.Add(defaultCustomWorkspace.Guid, defaultCustomWorkspace)
            Else
                For Each workspace As IWorkspace In loadedCustomWorkspaces
                    CustomWorkspaces.Add(workspace)
                    Workspaces.Add(workspace)
                    _workspaceLookup.Add(workspace.Guid, workspace)
                Next
            End If

            'Set the current workspace
            CurrentCustomWorkspace = CustomWorkspaces.FirstOrDefault(Function(w) w.Guid = defaultWorkspaceGuid)
            CurrentCustomWorkspace.IsActive = True
        End Function

        Private Async Function GetCustomWorkspacesAsync() As Task(Of IEnumerable(Of IWorkspace))

#Region "SQL"
            ' Each row is one tile of one workspace. The WHERE condition on workspacepermissions
            ' means a row is kept only when this user has a permission row, and the IS NOT NULL
            ' check drops workspaces with no tiles. Rows are sorted by tile Order across all
            ' workspaces together.
            Dim SQL As String = String.Format("SELECT `workspacedatatilerelations`.`WorkspaceGUID` AS `Guid`, `workspacedatatilerelations`.`DataTileGUID` AS `DataTileGuid`, `workspacedatatilerelations`.`Order` AS `Order`, `workspaces`.`Name` AS `Name`, `workspaces`.`IconID` AS `IconId`, `workspacepermissions`.`IsDefault` AS `IsDefault` FROM `workspaces` LEFT JOIN `workspacepermissions` ON (`workspaces`.`GUID` = `workspacepermissions`.`WorkspaceGUID`) LEFT JOIN `workspacedatatilerelations` ON (`workspaces`.`GUID` = `workspacedatatilerelations`.`WorkspaceGUID`) WHERE `workspacepermissions`.`UserID` = {0} AND `workspacedatatilerelations`.`WorkspaceGUID` IS NOT NULL ORDER BY `workspacedatatilerelations`.`Order`;", _
                                              g_Permissions.User.UserID)
#End Region

            'Get the workspaces
            Dim workspaces As New Dictionary(Of Guid, IWorkspace)

            'Get the custom workspace details
            Using DS As DataSet = Await AsyncHelpers.GetDataSetAsync(SQL)

                'If the custom workspaces exist
                If SqlHelper.IsDataSetPopulated(DS) = False Then Return New List(Of IWorkspace)

                ' Rows are grouped by workspace GUID. The first row seen for a GUID supplies the
                ' name, icon and default flag, and every row appends its tile. Example: rows (A,
                ' t1, 1), (B, t2, 1), (A, t3, 2) give A with tiles t1, t3 and B with t2.
                For Each row As DataRow In DS.Tables(0).Rows
                    Dim workspaceGuid As Guid = New Guid(row.Field(Of String)("Guid"))
                    Dim tileGuid As Guid = New Guid(row.Field(Of String)("DataTileGuid"))
                    Dim order As Integer = row.Field(Of Integer)("Order")

                    Dim name As String = row.Field(Of String)("Name")
                    Dim iconId As Integer = row.Field(Of Integer)("IconId")
                    ' Only a stored value of 1 counts as default; any other number is treated as
                    ' not default.
                    Dim isDefault As Boolean = Convert.ToInt32(row("IsDefault")) = 1

                    'Create the workspace if it does not exist
                    If Not workspaces.ContainsKey(workspaceGuid) Then
                        workspaces.Add(workspaceGuid, _
                            New Classes.Workspace(name, _
                                                  workspaceGuid, _
                                                  CType(iconId, IxbeDor.Classes.Constants.Icons), _
                                                  ChangeWorkspaceCommand,
                                                  Nothing,
                                                  isDefault))
                    End If

                    'Add the data tile
                    workspaces(workspaceGuid).TileGuids.Add(tileGuid)
                Next
            End Using

            'Make sure there is not more than one default workspace per user per company
            Dim defaultCount As Integer = workspaces.Values.Where(Function(w As IWorkspace) w.IsDefault).Count()
            ' This check runs only when rows were found, since an empty result returns early
            ' above. A default workspace without tiles never enters the dictionary, so it counts
            ' as missing.
            If defaultCount = 0 Then
                Throw New InvalidConstraintException("There are no non-empty default workspaces for the current user")
            ElseIf defaultCount > 1 Then
                Throw New InvalidConstraintException("There is more than one default workspace for the current user")
            End If

            Return workspaces.Values
        End Function

        Private Async Function ResetCustomWorkspacesAsync() As Task
            ' GUIDs are gathered from the permission rows first because those rows are this user's
            ' link to the workspaces and are deleted last.
            Dim workspaceGUIDs As New List(Of Guid)()

#Region "SQL"
            Dim SQL As String = "SELECT `WorkspaceGUID` AS `Guid` FROM `workspacepermissions` WHERE `UserId` = {0};"
#End Region

            Using DS As DataSet = Await AsyncHelpers.GetDataSetAsync(SQL, g_Permissions.User.UserID)
                If SqlHelper.IsDataSetPopulated(DS) Then
                    For Each row As DataRow In DS.Tables(0).Rows
                        workspaceGUIDs.Add(New Guid(row.Field(Of String)("Guid")))
                    Next
                End If
            End Using

            If workspaceGUIDs.Count > 0 Then
                ' Each GUID is wrapped in single quotes and joined with commas, so two GUIDs give
                ' '<g1>', '<g2>' for the IN list.
                Dim workspaceGUIDsList As String = String.Join(", ", workspaceGUIDs.Select(Function(g As Guid) String.Format("'{0}'", g)))

                'Delete the custom workspaces
#Region "SQL"
                SQL = "DELETE FROM `workspaces` WHERE `GUID` IN ({0});"
#End Region

                Await AsyncHelpers.ExecuteNonQueryAsync(SQL, workspaceGUIDsList)

                'Delete the data tile relations
#Region "SQL"
                SQL = "DELETE FROM `workspacedatatilerelations` WHERE `WorkspaceGUID` IN ({0});"
#End Region

                Await AsyncHelpers.ExecuteNonQueryAsync(SQL, workspaceGUIDsList)
            End If

            'Delete the permissions
#Region "SQL"
            ' This delete runs even when no GUIDs were found, clearing the user's permission rows
            ' in every case.
            SQL = "DELETE FROM `workspacepermissions` WHERE `UserId` = {0};"
#End Region

            Await AsyncHelpers.ExecuteNonQueryAsync(SQL, g_Permissions.User.UserID)
        End Function

        Private Async Function GetDefaultCustomWorkspaceGuidAsync() As Task(Of Guid)
#Region "SQL"
            Dim SQL As String = String.Format("SELECT `WorkspaceGUID` AS `WorkspaceGuid` FROM `workspacepermissions` WHERE `IsDefault` = 1 AND `UserId` = {0};", _
                                              g_Permissions.User.UserID)
#End Region

            Using DS As DataSet = Await AsyncHelpers.GetDataSetAsync(SQL)
                If SqlHelper.IsDataSetPopulated(DS) Then
                    ' If several default rows exist, only the first one returned is used.
                    Return New Guid(DS.Tables(0).Rows(0).Field(Of String)("WorkspaceGuid"))
                End If

                ' Returning _defaultCustomWorkspaceGuid signals that no default is stored;
                ' InitializeCustomWorkspacesAsync then builds the cloned dashboard workspace.
                Return _defaultCustomWorkspaceGuid
            End Using
        End Function
    End Class
End Namespace
