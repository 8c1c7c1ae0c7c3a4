' Backs a workspace editor in which the user picks a workspace, edits its name, icon, pinned data
' tiles and global/default flags, then saves, creates or deletes workspaces. Selecting a workspace
' copies its values into the CurrentWorkspace* properties, and edits are made only on those
' copies. ChangesMade compares the copies with the workspace, and SaveCurrentWorkspace writes them
' back and publishes a ModifyWorkspaceMessage. Deletion also goes out as a message, while creation
' writes straight to the database through parameterized inserts. Switching workspaces, closing the
' control and closing the window all offer to save unsaved edits first.
Imports System.Collections.ObjectModel
Imports System.Windows.Input
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Interfaces
Imports MireVia.ComputerScreen.ViewModels
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Interfaces
Imports MireVia.MessagingService.InternalCommands.Workspace
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Services

Namespace ComputerScreen.Controls
	Public Class WorkspaceEditorViewModel
		Inherits ViewModelBase
		Implements IxbeDor.Services.Interfaces.IWindowClosingValidator

#Region "Properties"

#Region "Services"
    Private _unitOfWorkFactory As IUnitOfWorkFactory
    Public ReadOnly Property UnitOfWorkFactory As IUnitOfWorkFactory
        Get
            Return _unitOfWorkFactory
        End Get
    End Property

    Private _unitOfWork As IUnitOfWork
    ''' <summary>
    ''' Returns a cached unit of work, creating one from the factory only when none is cached.
    ''' Passing True drops the cached instance, so a fresh one is built and then kept for later
    ''' calls.
    ''' </summary>
    Public Function UnitOfWork(Optional [new] As Boolean = False) As IUnitOfWork
        If [new] Then _unitOfWork = Nothing

        If _unitOfWork Is Nothing Then _unitOfWork = UnitOfWorkFactory.CreateUnitOfWork()
        Return _unitOfWork
    End Function
    Public ReadOnly Property UserId As Integer
        Get
            Return 0
        End Get
    End Property

	''' <summary>
	''' These defaults are set before the constructor runs; the constructor then replaces the dialog
	''' service with the one it is given.
	''' </summary>
	Private _messagingService As IMessagingService = MessagingService.MessagingService.Instance
	Private _dialogService As IDialogService = New DialogService()
#End Region

#Region "Close Control"
	Private _closeSignal As Boolean
	''' <summary>
	''' Signal the parent control to close this control
	''' </summary>
	Public Property CloseSignal As Boolean
		Get
			Return _closeSignal
		End Get
		Set
			SetProperty(_closeSignal, value)
		End Set
	End Property

	Private _selectionSignal As Boolean
	''' <summary>
	''' Setting True raises the change notification and then puts the backing field back to False.
	''' Each later assignment of True therefore differs from the stored value and can signal again.
	''' </summary>
	Public Property SelectionSignal As Boolean
		Get
			Return _selectionSignal
		End Get
		Set
			SetProperty(_selectionSignal, value, NameOf(SelectionSignal))
			If value Then _selectionSignal = False
		End Set
	End Property
	Private _CloseDialogResult As Boolean

	Public Property CloseDialogResult As Boolean
		Get
			Return _CloseDialogResult
		End Get
		Set
			_CloseDialogResult = Value
		End Set
	End Property
#End Region

#Region "Workspace Selector"
	Private _workspaceSettings As ObservableCollection(Of WorkspaceSettingsViewModel)
	Public ReadOnly Property WorkspaceSettings As ObservableCollection(Of WorkspaceSettingsViewModel)
		Get
			Return _workspaceSettings
		End Get
	End Property
#End Region

#Region "Data Tiles"
	Private _automationDataTiles As IList(Of DataTileSettingsViewModel)
	Private _deviceDataTiles As IList(Of DataTileSettingsViewModel)
	Private _pluginDataTiles As IList(Of DataTileSettingsViewModel)

	Public ReadOnly Property AutomationDataTiles As IList(Of DataTileSettingsViewModel)
		Get
			Return _automationDataTiles
		End Get
	End Property

	Public ReadOnly Property DeviceDataTiles As IList(Of DataTileSettingsViewModel)
		Get
			Return _deviceDataTiles
		End Get
	End Property

	Public ReadOnly Property PluginDataTiles As IList(Of DataTileSettingsViewModel)
		Get
			Return _pluginDataTiles
		End Get
	End Property

#End Region

#Region "Icons"
	Private _iconsEnum As IList(Of Object)
	''' <summary>
	''' The list is built lazily on first read and then reused. It holds ten named Icons values in
	''' the order returned by Enum.GetValues, not in the order of the Case branches. Any other enum
	''' value is left out.
	''' </summary>
	Public ReadOnly Property IconsEnum As IList(Of Object)
		Get
			If _iconsEnum Is Nothing Then
				_iconsEnum = New List(Of Object)
				Dim iconList As Array = [Enum].GetValues(GetType(Constants.Icons))

				For Each icon In iconList
					Select Case icon
						Case Constants.Icons.Automation
							_iconsEnum.Add(icon)
						Case Constants.Icons.Computer
							_iconsEnum.Add(icon)
						Case Constants.Icons.Plugins
							_iconsEnum.Add(icon)
						Case Constants.Icons.Monitoring
							_iconsEnum.Add(icon)
						Case Constants.Icons.Tag
							_iconsEnum.Add(icon)
						Case Constants.Icons.Shopping
							_iconsEnum.Add(icon)
						Case Constants.Icons.Photos
							_iconsEnum.Add(icon)
						Case Constants.Icons.Puzzle
							_iconsEnum.Add(icon)
						Case Constants.Icons.Games
							_iconsEnum.Add(icon)
						Case Constants.Icons.Info
							_iconsEnum.Add(icon)
					End Select
				Next
			End If

			Return _iconsEnum
		End Get
	End Property
#End Region

#Region "Workspace Editor Panel"

	Private _selectedWorkspace As WorkspaceSettingsViewModel
	''' <summary>
	''' ChangeWorkspace runs before the new value is stored. Any save prompt is therefore raised
	''' while CurrentWorkspace still points at the workspace being left.
	''' </summary>
	Public Property SelectedWorkspace As WorkspaceSettingsViewModel
		Get
			Return _selectedWorkspace
		End Get
		Set
			ChangeWorkspace(value)
			SetProperty(_selectedWorkspace, value)
		End Set
	End Property


	''' <summary>
	''' The current workspace which the user is modifying
	''' </summary>
	Private _currentWorkspace As WorkspaceSettingsViewModel
	Public Property CurrentWorkspace As WorkspaceSettingsViewModel
		Get
			Return _currentWorkspace
		End Get
		Set(value As WorkspaceSettingsViewModel)
			SetProperty(_currentWorkspace, value)
		End Set
	End Property

	''' <summary>
	''' The new name of the workspace the user will be modifying. This is also used when creating a new workspace.
	''' </summary>
	Private _currentWorkspaceName As String
	''' <summary>
	''' This setter and the other edit setters below enable Save on every assignment, including
	''' those made while a workspace is being loaded.
	''' </summary>
	Public Property CurrentWorkspaceName As String
		Get
			Return _currentWorkspaceName
		End Get
		Set
			SetProperty(_currentWorkspaceName, value)
			SaveEnabled = True
		End Set
	End Property

	Private _currentWorkspaceIsGlobal As Boolean
	Public Property CurrentWorkspaceIsGlobal As Boolean
		Get
			Return _currentWorkspaceIsGlobal
		End Get
		Set
			SetProperty(_currentWorkspaceIsGlobal, value)
			SaveEnabled = True
		End Set
	End Property

	Private _currentWorkspaceIsDefault As Boolean
	Public Property CurrentWorkspaceIsDefault As Boolean
		Get
			Return _currentWorkspaceIsDefault
		End Get
		Set
			SetProperty(_currentWorkspaceIsDefault, value)
			SaveEnabled = True
		End Set
	End Property

	''' <summary>
	''' The Data Tiles that the specified user would like pinned to the specified workspace
	''' </summary>
	Private _currentWorkspaceDataTiles As IList(Of Guid)
	Public Property CurrentWorkspaceDataTiles As IList(Of Guid)
		Get
			Return _currentWorkspaceDataTiles
		End Get
		Set
			' Replacing the list resyncs the Pinned flag on every tile view model in all three
			' groups. For example, if the list holds only tile A, then A is pinned and every other
			' tile is unpinned.
			_currentWorkspaceDataTiles = Value

			For Each dataTileViewModelList As List(Of DataTileSettingsViewModel) In {_automationDataTiles, _deviceDataTiles, _pluginDataTiles}
				For Each dataTileVM As DataTileSettingsViewModel In dataTileViewModelList
					dataTileVM.Pinned = _currentWorkspaceDataTiles.Contains(dataTileVM.GUID)
				Next
			Next

		End Set
	End Property

	Private _currentWorkspaceIcon As Constants.Icons
	Public Property CurrentWorkspaceIcon As Constants.Icons
		Get
			Return _currentWorkspaceIcon
		End Get
		Set
			SetProperty(_currentWorkspaceIcon, value)
			SaveEnabled = True
		End Set
	End Property

	''' <summary>
	''' Property which is used to store whether or not any workspace changes have been submitted
	''' </summary>
	Private _changesCommitted As Boolean
	Public Property ChangesCommitted As Boolean
		Get
			Return _changesCommitted
		End Get
		Set
			SetProperty(_changesCommitted, value)
		End Set
	End Property

	''' <summary>
	''' Property to track whether or not the current workspace was edited
	''' </summary>
	Private _saveEnabled As Boolean
	Public Property SaveEnabled As Boolean
		Get
			Return _saveEnabled
		End Get
		Set
			SetProperty(_saveEnabled, Value)
		End Set
	End Property
#End Region

#Region "Commands"
	''' <summary>
	''' The save command can run only when ChangesMade is true and at least one tile GUID is in
	''' CurrentWorkspaceDataTiles.
	''' </summary>
	Private ReadOnly _saveCurrentWorkspaceCommand As ICommand = New RelayCommand(AddressOf SaveCurrentWorkspaceAction, AddressOf CanSaveCurrentWorkspace)
	Public ReadOnly Property SaveCurrentWorkspaceCommand As ICommand
		Get
			Return _saveCurrentWorkspaceCommand
		End Get
	End Property

	Private ReadOnly _closeControlCommand As ICommand = New RelayCommand(AddressOf CloseControlAction)
	Public ReadOnly Property CloseControlCommand As ICommand
		Get
			Return _closeControlCommand
		End Get
	End Property

	Private ReadOnly _createWorkspaceCommand As ICommand = New RelayCommand(AddressOf CreateWorkspaceAction)
	Public ReadOnly Property CreateWorkspaceCommand As ICommand
		Get
			Return _createWorkspaceCommand
		End Get
	End Property

	Private ReadOnly _deleteWorkspaceCommand As ICommand = New RelayCommand(AddressOf DeleteWorkspaceAction)
	Public ReadOnly Property DeleteWorkspaceCommand As ICommand
		Get
			Return _deleteWorkspaceCommand
		End Get
	End Property

	Private ReadOnly _selectedWorkspaceChangeCommand As ICommand = New RelayCommand(AddressOf ChangeWorkspace)
	Public ReadOnly Property SelectedWorkspaceChangeCommand As ICommand
		Get
			Return _selectedWorkspaceChangeCommand
		End Get
	End Property

	Private ReadOnly _pinDataTileCommand As ICommand = New RelayCommand(AddressOf PinDataTileAction)
	Public ReadOnly Property PinDataTileCommand As ICommand
		Get
			Return _pinDataTileCommand
		End Get
	End Property


	Private ReadOnly _unpinDataTileCommand As ICommand = New RelayCommand(AddressOf UnpinDataTileAction)
	Public ReadOnly Property UnpinDataTileCommand As ICommand
		Get
			Return _unpinDataTileCommand
		End Get
	End Property
#End Region

#End Region

#Region "Methods"

#Region "PrivateMethods"

	''' <summary>
	''' A Nothing parameter is ignored. Otherwise, pending edits may be saved first, and then the
	''' new workspace's values are loaded into the edit copies.
	''' </summary>
	Private Sub ChangeWorkspace(Param As Object)
		If Not Param Is Nothing Then

			''If the user has made any changes to the workspace, ask them if they want to save before closing.
			If ChangesMade() Then
				If (ShouldSaveChanges()) Then
					SaveCurrentWorkspace()
				End If
			End If

			CurrentWorkspace = CType(Param, WorkspaceSettingsViewModel)
			CurrentWorkspaceName = CurrentWorkspace.WorkspaceName
			CurrentWorkspaceIcon = CurrentWorkspace.Icon
			' A copy is taken so that pinning and unpinning change only this list, not the
			' workspace's own DataTileGUIDS. ChangesMade relies on that difference.
			CurrentWorkspaceDataTiles = New List(Of Guid)(CurrentWorkspace.DataTileGUIDS)
			CurrentWorkspaceIsGlobal = CurrentWorkspace.IsGlobal
			CurrentWorkspaceIsDefault = CurrentWorkspace.IsDefault

			' The loads above each set SaveEnabled to True through their setters. Resetting it
			' here leaves a freshly loaded workspace marked as unedited.
			SaveEnabled = False
		End If
	End Sub

	Private Sub CloseControlAction(Param As Object)

		''If the user has made any changes to the workspace, ask them if they want to save before closing.
		If ChangesMade() Then
			If (ShouldSaveChanges()) Then
				SaveCurrentWorkspace()
			End If
		End If

		CloseSignal = True
	End Sub


	''' <summary>
	''' Refuses to delete the last remaining workspace, then asks the user to confirm before
	''' publishing the delete and updating the local list.
	''' </summary>
	Private Sub DeleteWorkspaceAction(Param As Object)

		''User must have at least one workspace
		If (WorkspaceSettings.Count = 1) Then
			_dialogService.ShowDialog("You must have at least one workspace.", "Error")
			Exit Sub
		End If

		If _dialogService.ShowDialog("Are you sure you want to delete this workspace? This action can not be undone.", "Workspace Editor", IxbeDor.Services.IDialogService.DialogButtons.YesNo, False) = IDialogService.DialogResult.Yes Then
			Dim workspaceToDelete As WorkspaceSettingsViewModel = DirectCast(Param, WorkspaceSettingsViewModel)
			Dim deleteCommand As New DeleteWorkspaceMessage(workspaceToDelete.WorkspaceGUID)
			_messagingService.Publish(deleteCommand)

			ChangesCommitted = True

			' The flag is read before removal because the removed object is no longer in
			' WorkspaceSettings afterwards.
			Dim wasDefault = workspaceToDelete.IsDefault

			WorkspaceSettings.Remove(workspaceToDelete)

			' The first remaining workspace becomes the default, and its full settings are
			' republished with IsDefault True. For example, deleting the default at position 0 of
			' three workspaces makes the former second workspace the default.
			If wasDefault Then
				'Designate the next workspace as the default
				WorkspaceSettings.First().IsDefault = True

				'Publish the change
				Dim modifyMsg As New ModifyWorkspaceMessage(WorkspaceSettings.First().WorkspaceGUID, WorkspaceSettings.First().WorkspaceName, WorkspaceSettings.First().Icon, WorkspaceSettings.First().DataTileGUIDS, True, WorkspaceSettings.First().IsGlobal)
				_messagingService.Publish(modifyMsg)
			End If

			' This goes through the SelectedWorkspace setter, so ChangeWorkspace loads the new
			' first workspace into the edit copies.
			SelectedWorkspace = WorkspaceSettings.First
		End If

	End Sub


	Private Sub PinDataTileAction(Param As Object)
		Dim dataTileGUID As Guid = CType(Param, Guid)

		' Adding is skipped when the GUID is already present, so the list never holds the same
		' tile twice from this action.
		If Not CurrentWorkspaceDataTiles.Contains(dataTileGUID) Then
			CurrentWorkspaceDataTiles.Add(dataTileGUID)
		End If

		SaveEnabled = True
	End Sub

	Private Sub UnpinDataTileAction(Param As Object)
		Dim dataTileGUID As Guid = CType(Param, Guid)


		If CurrentWorkspaceDataTiles.Contains(dataTileGUID) Then
			CurrentWorkspaceDataTiles.Remove(dataTileGUID)
		End If

		' Save stays enabled only while at least one tile remains. For example, unpinning the last
		' tile leaves a count of 0 and disables Save.
		SaveEnabled = CurrentWorkspaceDataTiles.Count > 0
	End Sub

	Private Sub SaveCurrentWorkspaceAction(Param As Object)
		SaveCurrentWorkspace()
	End Sub

	Private Function CanSaveCurrentWorkspace(param As Object) As Boolean
		Return ChangesMade() AndAlso CurrentWorkspaceDataTiles.Count > 0
	End Function

	Private Function ShouldSaveChanges() As Boolean
		If (_dialogService.ShowDialog("Would you like to save changes?", "Workspace Editor", IDialogService.DialogButtons.YesNo) = IDialogService.DialogResult.Yes) Then
			Return True
		Else
			Return False
		End If
	End Function

	''' <summary>
	''' Returns False when no workspace is loaded. Otherwise it compares each edit copy with the
	''' workspace.
	''' </summary>
	Private Function ChangesMade() As Boolean
		' The tile check uses both the count and membership. For example, stored {A, B} against
		' edited {A, C} has equal counts of 2, but B is missing from the edited list, so this
		' reports a change.
		If Not CurrentWorkspace Is Nothing AndAlso
		   (CurrentWorkspaceName <> CurrentWorkspace.WorkspaceName OrElse
		    CurrentWorkspaceIcon <> CurrentWorkspace.Icon OrElse
			CurrentWorkspace.DataTileGUIDS.Count <> CurrentWorkspaceDataTiles.Count OrElse
		   CurrentWorkspace.DataTileGUIDS.Any(Function(wS) Not CurrentWorkspaceDataTiles.Contains(wS)) OrElse
		    CurrentWorkspaceIsGlobal <> CurrentWorkspace.IsGlobal OrElse
		    CurrentWorkspaceIsDefault <> CurrentWorkspace.IsDefault) Then

			Return True
		End If
		Return False
	End Function


	''' <summary>
	''' Writes the edit copies back onto CurrentWorkspace and publishes them. A workspace must
	''' already be loaded, because CurrentWorkspace is dereferenced without a check.
	''' </summary>
	Private Sub SaveCurrentWorkspace()
		CurrentWorkspace.WorkspaceName = CurrentWorkspaceName
		CurrentWorkspace.Icon = CurrentWorkspaceIcon
		CurrentWorkspace.IsDefault = CurrentWorkspaceIsDefault
		CurrentWorkspace.IsGlobal = CurrentWorkspaceIsGlobal

		' Only one workspace in WorkspaceSettings stays marked default. Saving a workspace as
		' default clears the flag on every other entry.
		If CurrentWorkspace.IsDefault Then

			For Each w In WorkspaceSettings
				If w IsNot CurrentWorkspace Then w.IsDefault = False
			Next
		End If

		' The saved tile list is rebuilt from the Pinned flags of the automation, device and
		' plugin tile view models, in that group order. It is not copied from
		' CurrentWorkspaceDataTiles.
		CurrentWorkspace.DataTileGUIDS.Clear()
		For Each item In _automationDataTiles.Union(_deviceDataTiles).Union(_pluginDataTiles)
			If item.Pinned Then
				CurrentWorkspace.DataTileGUIDS.Add(item.GUID)
			End If
		Next
		Dim modifyCmd As New ModifyWorkspaceMessage(CurrentWorkspace.WorkspaceGUID, CurrentWorkspace.WorkspaceName, CurrentWorkspace.Icon, CurrentWorkspace.DataTileGUIDS, CurrentWorkspace.IsDefault, CurrentWorkspace.IsGlobal)
		_messagingService.Publish(modifyCmd)
		ChangesCommitted = True

		' After publishing, the workspace and its edit copies match again, so Save is disabled.
		SaveEnabled = False
	End Sub
#End Region

#End Region

#Region "ctor"
	''' <summary>
	''' The workspace list is copied into a new ObservableCollection, so adds and removals change
	''' only this editor's collection. The three tile lists are kept as given.
	''' </summary>
	Public Sub New(UnitOfWorkFactory As IUnitOfWorkFactory, DialogService As IDialogService, WorkspaceSettings As IList(Of WorkspaceSettingsViewModel), AutomationDataTiles As IList(Of DataTileSettingsViewModel), DeviceDataTiles As IList(Of DataTileSettingsViewModel), PluginDataTiles As IList(Of DataTileSettingsViewModel))
        _unitOfWorkFactory = UnitOfWorkFactory
        _dialogService = DialogService

        _workspaceSettings = New ObservableCollection(Of WorkspaceSettingsViewModel)(WorkspaceSettings)
		_automationDataTiles = AutomationDataTiles
		_deviceDataTiles = DeviceDataTiles
		_pluginDataTiles = PluginDataTiles

		' Selecting through the property runs ChangeWorkspace. CurrentWorkspace is still Nothing
		' at this point, so ChangesMade is False and no save prompt appears.
		If WorkspaceSettings.Count > 0 Then
			SelectedWorkspace = WorkspaceSettings(0)
		End If

	End Sub
#End Region

	''' <summary>
	''' Lets the window close at once when nothing is pending. Otherwise Yes saves and closes, No
	''' closes without saving, and Cancel keeps the window open.
	''' </summary>
	Public Function CanClose() As Boolean Implements IxbeDor.Services.Interfaces.IWindowClosingValidator.CanClose
		If Not ChangesMade() Then
			Return True
		End If

		Select Case _dialogService.ShowDialog("Would you like to save the pending changes before exiting?", String.Empty, IDialogService.DialogButtons.YesNoCancel)
			Case IDialogService.DialogResult.Cancel
				Return False
			Case IDialogService.DialogResult.Yes
				SaveCurrentWorkspace()
				Return True
			Case IDialogService.DialogResult.No
				Return True
		End Select
	End Function

	''' <summary>
	''' Runs three inserts in sequence: the workspace row, a permission row for the current user,
	''' and one relation row per default tile. The view is updated only after all three have been
	''' awaited.
	''' </summary>
	Private Async Sub CreateWorkspaceAction(Param As Object)

		'Create your new workspace
		Dim newWorkspace = New WorkspaceSettingsViewModel(Guid.NewGuid, "New Workspace", New List(Of Guid)(ComputerScreen.Classes.Constants.DefaultWorkspaceGuids), Constants.Icons.Automation, False, False)

		'Create QU object and insert your workspace
		Dim iQuery = New ParameterizedQuery() With {.Query = "INSERT INTO `workspaces` (`GUID`, `Name`, `IconId`) VALUES (@guid, @name, @icon);"}
		' The icon is stored as its underlying integer value, written as a string.
		iQuery.Parameters.Add(New QueryParameter("@guid", newWorkspace.WorkspaceGUID.ToString))
		iQuery.Parameters.Add(New QueryParameter("@name", newWorkspace.WorkspaceName))
		iQuery.Parameters.Add(New QueryParameter("@icon", CInt(newWorkspace.Icon).ToString))
		Await AsyncHelpers.ExecuteNonQueryAsync(iQuery)

		'Add the workspace to the clients DB
		Dim pQuery = New ParameterizedQuery() With {.Query = "INSERT INTO `workspacepermissions` (`WorkspaceGUID`, `UserId`, `ClassId`, `IsDefault`, `IsGlobal`) VALUES (@guid, @userId, 0, 0, 0);"}
		' The permission row fixes ClassId, IsDefault and IsGlobal at 0. This matches the False
		' flags given to the new view model.
		pQuery.Parameters.Add(New QueryParameter("@guid", newWorkspace.WorkspaceGUID.ToString))
		pQuery.Parameters.Add(New QueryParameter("@userId", g_Permissions.User.UserID.ToString))
		Await AsyncHelpers.ExecuteNonQueryAsync(pQuery)

		'Insert default datatiles
		Dim sb = New System.Text.StringBuilder("INSERT INTO `workspacedatatilerelations` (`WorkspaceGUID`, `DatatileGUID`, `Order`) VALUES ")
		' All relation rows share the single @guid parameter, and each tile gets its own numbered
		' parameter.
		Dim tQuery = New ParameterizedQuery()
		tQuery.Parameters.Add(New QueryParameter("@guid", newWorkspace.WorkspaceGUID.ToString))

		Dim i = 0
		For Each DataGuid In ComputerScreen.Classes.Constants.DefaultWorkspaceGuids
			' The loop index serves as both the parameter suffix and the Order value. With two
			' default GUIDs the text becomes "(@guid, @tile0, 0), (@guid, @tile1, 1), " before
			' trimming.
			sb.AppendFormat("(@guid, @tile{0}, {0}), ", i)
			tQuery.Parameters.Add(New QueryParameter("@tile" & i, DataGuid.ToString))
			i += 1
		Next

		' Cuts the trailing ", " left by the last row, so the statement ends with the final
		' closing parenthesis.
		sb.Remove(sb.Length - 2, 2) 'remove the last comma and space

		tQuery.Query = sb.ToString
		Await AsyncHelpers.ExecuteNonQueryAsync(tQuery)

		'Update the view since everything has succeeded
		WorkspaceSettings.Add(newWorkspace)
		' Selecting the new workspace loads it through ChangeWorkspace. The flags that follow mark
		' the change as committed, disable Save and raise the selection signal.
		SelectedWorkspace = newWorkspace
		ChangesCommitted = True
		SaveEnabled = False
		SelectionSignal = True

	End Sub
End Class
End Namespace
