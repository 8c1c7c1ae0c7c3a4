' Provides two user-management commands: one deletes user folders after checks and a confirmation,
' and one opens a user window. Each command accepts an integer id, a single model or a sequence of
' models. CanExecute lets positive integers through and sends every other parameter to
' CommandHelpers with the command's own acceptable-model map. Before any delete, the data layer is
' asked how many users belong to the folder, and a folder that has users is refused. Opened user
' windows are tracked in g_OpenWindows under a text key built from the id, so a second request
' reuses the existing window.
Imports EvvaLin.Models
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces

Namespace Commands.User
Partial Public Class UserFolderDeleteCommand
    Inherits CommandBase

    Public Sub New(dal As IControlCenterDAL, windowService As IWindowService)
        MyBase.New()
        ' UserFolder is the only model type registered, so CommandHelpers accepts only folders
        ' besides integer ids.
        _acceptableModels = New Dictionary(Of CommandHelpers.ModelType, Boolean) From {{CommandHelpers.ModelType.UserFolder, True}}
        _dal = dal
        _windowService = windowService
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Delete User Folder"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return IxbeDor.Classes.Constants.UserFolderDeleteCommandGuid
        End Get
    End Property

    Public Overrides Function CanExecute(parameter As Object) As Boolean
        ' Integer ids skip the model check, and only positive values enable the command. For
        ' example, 5 gives True and 0 gives False.
        If TypeOf parameter Is Integer Then _
            Return DirectCast(parameter, Integer) > 0

        Return CommandHelpers.IsParameterAnAcceptableModel(parameter, CommandName, _acceptableModels)
    End Function

    Public Overrides Function MayExecute(parameter As Object) As Boolean
        ' Both the view permission and the delete permission must be granted.
        Return g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.MANAGEUSERS_VIEW) AndAlso g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.MANAGEUSERS_DELETE)
    End Function

    ''' <summary>
    ''' This is Async Sub, so callers cannot await its completion. Each branch confirms before
    ''' deleting. In the sequence branch, a refused or cancelled folder is skipped and the loop
    ''' moves on, so every folder gets its own prompt. The Boolean returned by the delete is
    ''' discarded.
    ''' </summary>
    Public Overrides Async Sub Execute(parameter As Object)
        If TypeOf parameter Is Integer Then
            If Not Await QueryUserFolderDeleteAsync(CType(parameter, Integer)) Then Return
            ' The data layer deletes by string id, so an integer such as 42 is passed as "42".
            Await DeleteUserFolderAsync(DirectCast(parameter, Integer).ToString())
        ElseIf TypeOf parameter Is UserFolder Then
            If Not Await QueryUserFolderDeleteAsync(CType(parameter, UserFolder)) Then Return
            Await DeleteUserFolderAsync(DirectCast(parameter, UserFolder).Id)
        ElseIf TypeOf parameter Is IEnumerable(Of UserFolder) Then
            For Each folder In DirectCast(parameter, IEnumerable(Of UserFolder))
                If Not Await QueryUserFolderDeleteAsync(folder) Then
                    Continue For
                End If

                Await DeleteUserFolderAsync(folder.Id)
            Next
        End If
    End Sub

    Private Async Function DeleteUserFolderAsync(folderId As String) As Task(Of Boolean)
        Return Await _dal.DeleteUserFolderAsync(folderId)
    End Function

    Private Async Function QueryUserFolderDeleteAsync(folderId As Integer) As Task(Of Boolean)
        ' A count above zero blocks the delete outright: an OK-only dialog is shown and no
        ' confirmation is asked.
        If CInt(Await _dal.GetUserCountForFolderAsync(folderId)) > 0 Then
            _windowService.ShowDialog("This folder cannot be deleted because it is associated with a user.", "Unable to Delete", DialogButtons.OK)
            Return False
        End If

        Return _windowService.ActionableResult("Are you sure you want to delete this folder?", "Delete Folder?", "DELETE")
    End Function

    Private Async Function QueryUserFolderDeleteAsync(folder As UserFolder) As Task(Of Boolean)
        ' The folder's string Id is converted with Convert.ToInt32 for the count lookup, so a
        ' non-numeric Id raises an exception here.
        If CInt(Await _dal.GetUserCountForFolderAsync(Convert.ToInt32(folder.Id))) > 0 Then
            _windowService.ShowDialog($"The user folder ""{folder.Name}"" cannot be deleted because it is associated with a user.", "Unable to Delete", DialogButtons.OK)
            Return False
        End If

        ' The prompt names the folder and its id only when the name is not blank; otherwise a
        ' generic message is shown.
        If Not String.IsNullOrWhiteSpace(folder.Name) Then
            Return _windowService.ActionableResult($"Are you sure you want to delete {folder.Name} (ID {folder.Id})? This cannot be undone.", "Delete User Folder?", "DELETE")
        Else
            Return _windowService.ActionableResult("Are you sure you want to delete this user folder?", "Delete Folder?", "DELETE")
        End If
    End Function
End Class

Partial Public Class UserOpenCommand
    Inherits CommandBase

    Public Sub New(dal As IControlCenterDAL)
        MyBase.New()
        ' User is the only model type registered with CommandHelpers.
        _acceptableModels = New Dictionary(Of CommandHelpers.ModelType, Boolean) From {{CommandHelpers.ModelType.User, False}}
        _dal = dal
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Open User Window"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return IxbeDor.Classes.Constants.UserOpenCommandGuid
        End Get
    End Property

    Public Overrides Function CanExecute(parameter As Object) As Boolean
        If TypeOf parameter Is Integer Then _
            Return DirectCast(parameter, Integer) > 0

        Return CommandHelpers.IsParameterAnAcceptableModel(parameter, CommandName, _acceptableModels)
    End Function

    Public Overrides Function MayExecute(parameter As Object) As Boolean
        Return g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.MANAGEUSERS_VIEW)
    End Function

    ''' <summary>
    ''' Each parameter form is reduced to an integer user id. For a sequence, Single() requires
    ''' exactly one user and throws when the sequence is empty or has several.
    ''' </summary>
    Public Overrides Sub Execute(parameter As Object)
        If TypeOf parameter Is Integer Then
            OpenUserWindowAction(CType(parameter, Integer))
        ElseIf TypeOf parameter Is EvvaLin.Models.User Then
            OpenUserWindowAction(Convert.ToInt32(DirectCast(parameter, EvvaLin.Models.User).Id))
        ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.User) Then
            OpenUserWindowAction(Convert.ToInt32(DirectCast(parameter, IEnumerable(Of EvvaLin.Models.User)).Single().Id))
        End If
    End Sub

    Private Sub OpenUserWindowAction(userId As Integer)
        ' The key doubles as the window identity. For example, userId 7 gives "Users\User Id(7)",
        ' and a later request for 7 finds that entry.
        Dim winText As String = $"Users\User Id({userId})"
        If g_OpenWindows.List.ContainsKey(winText) Then
            Dim openWindow As frmUsers = DirectCast(g_OpenWindows.List(winText), frmUsers)
            BringFormToFront(openWindow)
        Else
            ' The new form is registered under its key before SetupWindow runs. An audit entry
            ' then records the key together with the form's text.
            Dim newForm As New frmUsers(userId, 0, _dal)
            g_OpenWindows.List.Add(winText, newForm)
            SetupWindow(newForm, winText, CBool(objConfig.Windows("Users")), True, False)
            _dal.AuditAction($"{winText}-{newForm.Text}", AuditActions.OpenWindow, userId, "")
        End If
    End Sub
End Class

End Namespace
