Imports MireVia.ComputerScreen.Interfaces
Imports MireVia.ComputerScreen.Classes
Imports IxbeDor.Services
Imports IxbeDor.Controls.SearchMenu.Interfaces
Imports IxbeDor.Classes

Namespace ComputerScreen.ViewModels
Partial Public NotInheritable Class ComputerScreenViewModel
    Inherits IxbeDor.ViewModelBase
    Implements IDisposable

#Region "Workspaces"

    ''' <summary>
    ''' param must be a KeyValuePair whose Key is the workspace Guid and whose Value is the tile
    ''' Guid; anything else is logged and ignored.
    ''' </summary>
    Private Async Sub MaximizeWorkspaceTileAction(ByVal param As Object)
        'Check to make sure we have the proper type of data
        If param Is Nothing OrElse Not TypeOf param Is KeyValuePair(Of Guid, Guid) Then
            Log("MaximizeWorkspaceTileAction: param is incorrect type")
            Return
        End If
        Dim data = CType(param, KeyValuePair(Of Guid, Guid))

        ' Order matters: the first workspace whose Guid equals data.Key wins, so the current
        ' custom workspace is checked before Automation, Device and Plugin.
        Dim destinationWorkspace As IWorkspace = {CurrentCustomWorkspace,
                                                  AutomationWorkspace,
                                                  DeviceWorkspace,
                                                  PluginWorkspace}.FirstOrDefault(Function(iw As IWorkspace)
                                                                                      Return iw.Guid = data.Key
                                                                                  End Function)
        'Update the workspace, if necessary
        If destinationWorkspace Is Nothing Then
            Log("MaximizeWorkspaceTileAction: Couldn't find a matching workspace for {0}", data.Key)
            Return
        Else
            ' Skipping this when the destination is already current keeps it from being switched
            ' off and then straight back on.
            If destinationWorkspace IsNot CurrentWorkspace Then CurrentWorkspace.IsActive = False
            destinationWorkspace.IsActive = True
        End If

        Await MaximizeTileByGuidAsync(data.Value)
    End Sub

    Private Async Sub MaximizeMinimizedTileAction(ByVal param As Object)
        ' Unlike the workspace action, param is not checked here, so it must hold a boxed Guid.
        Await MaximizeTileByGuidAsync(CType(param, Guid))
    End Sub

    Private Async Sub PopoutViceroyAction(ByVal param As Object)
        Dim info As GeneralComputerInfo = CType(param, GeneralComputerInfo)
        ' The computer's context is removed from this screen before the pop-out window for it is
        ' opened.
        Await DeleteContextAsync(info.ComputerId)
        ' The next ComputerScreenLoad activity is recorded as a pop-out for this computer, so the
        ' new window's load is not reported as a normal screen load.
        IndicatorService.OverrideNextActivity(IndicatorService.Activities.ComputerScreenLoad, IndicatorService.Activities.ComputerScreenPopOut, info.ComputerId.ToString())
        modMain.objFrmMain.OpenWindow_NewComputerScreen(New Integer() {info.ComputerId}, True, Nothing, Nothing, Nothing)
    End Sub

    Private Async Sub DeleteViceroyAction(ByVal param As Object)
        Dim info As GeneralComputerInfo = CType(param, GeneralComputerInfo)
        Await DeleteContextAsync(info.ComputerId)
    End Sub

    Private Async Sub WorkspaceEditorCallback(ByVal sender As Object, ByVal e As EventArgs)
        'In case an error throws, reset the IsOverlayVisible value to false.
        Try
            'We need to see if the user really wanted to commit their changes.
            If _editor IsNot Nothing AndAlso _editor.ChangesCommitted Then
                'This re-initializes the custom workspaces.
                Await InitializeCustomWorkspacesAsync()

                'Load the custom workspace menu.
                SetupCustomWorkspaceMenu()

                'Set the CurrentWorkspace property.
                If CustomWorkspaces.Where(Function(w) w.IsDefault).Count() <> 1 Then Throw New InvalidOperationException("There is not exactly one default workspace for the current user")
                If CustomWorkspaces.Count = 0 Then Throw New InvalidOperationException("There are no custom workspaces for the current user")
                ' The Guid is captured before CurrentCustomWorkspace can be replaced below.
                Dim selectedGuid = CurrentCustomWorkspace.Guid
                If Not CustomWorkspaces.Any(Function(w) w.Guid = selectedGuid) Then
                    'The workspace the user was just using has been deleted.
                    If CurrentCustomWorkspace.IsActive Then
                        'If the deleted workspace is still active, change to the default workspace.
                        Await ChangeWorkspaceByReferenceAsync(CustomWorkspaces.First(Function(w) w.IsDefault), False)
                    Else
                        'If the deleted workspace is inactive, set the workspace that will be activated when it becomes active to the default workspace.
                        CurrentCustomWorkspace = CustomWorkspaces.First(Function(w) w.IsDefault)
                    End If
                ElseIf CurrentCustomWorkspace.IsActive Then
                    'If the custom workspace is still active, make it active again to refresh its tile map
                    Await ChangeWorkspaceByReferenceAsync(CurrentCustomWorkspace, True)
                End If
            Else
                'The user did not want to commit their changes
                IsOverlayVisible = False
            End If
        Catch ex As InvalidOperationException
            ' Workspace rule violations are shown to the user, while any other error is only
            ' logged; the overlay is hidden either way by the Finally block.
            DialogService.ShowDialog(String.Format("There was a problem updating workspaces: {0}", ex.Message), "Error", IDialogService.DialogButtons.OK, Nothing)
        Catch ex As Exception
            Log("WorkspaceEditorCallback: {0}", ex.Message)
        Finally
            IsOverlayVisible = False
        End Try
    End Sub

    Private Async Sub SearchMenuDataTileAction(ByVal param As Object)
        Try
            Dim searchableResult As ISearchableResult = CType(param, ISearchableResult)
            ' Tag must be a boxed Guid; a failed cast is caught and logged below.
            Dim tileGuid As Guid = CType(searchableResult.Tag, Guid)
            'Find the correct workspace for the tile
            Dim destinationWorkspace = {AutomationWorkspace, DeviceWorkspace}.FirstOrDefault(Function(iw As IWorkspace) iw.TileGuids.Contains(tileGuid))

            If destinationWorkspace Is Nothing Then
                Log("SearchMenuDataTileAction: Neither Automation nor Device workspaces contained {0}", tileGuid)
                Return
            End If

            'Activate the destination workspace if it is not already active
            If Not destinationWorkspace.IsActive Then
                ' The current workspace is deactivated before the destination is activated.
                CurrentWorkspace.IsActive = False
                destinationWorkspace.IsActive = True
            End If

            Await MaximizeTileByGuidAsync(tileGuid)

        Catch ex As Exception
            Log("SearchMenuDataTileAction: {0}", ex.Message)
        End Try
    End Sub

#End Region

End Class
End Namespace
