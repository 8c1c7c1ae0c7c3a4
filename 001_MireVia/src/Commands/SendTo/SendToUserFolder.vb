' Moves one or more users into a folder the operator picks, after checking permission and that
' every user has a positive Id. The flow loads the SSO config and prompts for a folder tree. Under
' SSO it asks for confirmation in one case: the target folder is disabled and some user sits in an
' enabled folder. It then patches every user over REST in parallel, runs SSO folder maintenance
' and writes audit entries. Only users whose patch succeeded reach these later steps, and a
' modified event is published for each of them.
Imports EvvaLin.Data.Access
Imports EvvaLin.Models
Imports EvvaLin.Repositories
Imports EvvaLinCommon
Imports IxbeDor
Imports MireVia.SSO.Helpers
Imports MireVia.ControlCenter
Imports MireVia.Localization
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.MessagingService.Interfaces
Imports EvvaLinCommon.PermissionsManager
Imports IxbeDor.Services

Namespace Commands.SendTo
    Public Class SendToUserFolder
        Inherits CommandBase
        ''' <summary>
        ''' Window service supplying the folder-tree prompt used by MoveUsersToFolder.
        ''' </summary>
        Private ReadOnly _openWindow As IOpenWindow
        ''' <summary>
        ''' REST data layer used for the patches, audit rows and the reload of updated users.
        ''' </summary>
        Private ReadOnly _dal As IControlCenterDAL

        Public Sub New(openWindow As IOpenWindow, restDal As IControlCenterDAL)
            _openWindow = openWindow
            _dal = restDal
        End Sub

        Private ReadOnly Property LocalizationService As MireVia.Localization.LocalizationService
            Get
                Return MireVia.Localization.LocalizationService.Instance
            End Get
        End Property

        Private ReadOnly Property MessagingService As IMessagingService
            Get
                Return MireVia.MessagingService.MessagingService.Instance
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.SendToUserFolder
            End Get
        End Property

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Send To User Folder"
            End Get
        End Property

        Public Overrides Function MayExecute(parameter As Object) As Boolean
            Return g_Permissions.SystemAccess(UserPermissions.Groups_Assign_Users_)
        End Function

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            If parameter Is Nothing Then
                Return False
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.User) Then
                For Each u As EvvaLin.Models.User In CType(parameter, IEnumerable(Of EvvaLin.Models.User))
                    ' A single user with an Id of zero or less rejects the whole selection; an
                    ' empty collection falls through to True.
                    If Convert.ToInt32(u.Id) <= 0 Then Return False
                Next
                Return True
            ElseIf TypeOf parameter Is EvvaLin.Models.User Then
                Return Convert.ToInt32(CType(parameter, EvvaLin.Models.User).Id) > 0
            ElseIf TypeOf parameter Is Integer Then
                Return DirectCast(parameter, Integer) > 0
            End If

            Return False
        End Function

        Public Overrides Async Sub Execute(parameter As Object)
            If parameter Is Nothing Then Exit Sub
            Dim u As IEnumerable(Of EvvaLin.Models.User) = If(TypeOf parameter Is EvvaLin.Models.User, New EvvaLin.Models.User() {CType(parameter, EvvaLin.Models.User)}, If(TypeOf parameter Is IEnumerable(Of EvvaLin.Models.User), CType(parameter, IEnumerable(Of EvvaLin.Models.User)), Nothing))
            ' An Integer parameter passes CanExecute but maps to Nothing here, so it ends without
            ' any action.
            If u Is Nothing Then Exit Sub

            Await MoveUsersToFolder(u)
        End Sub

        Private Async Function MoveUsersToFolder(usersToMove As IEnumerable(Of EvvaLin.Models.User)) As Task(Of Boolean)
            Dim databaseAccess As New DatabaseAccess()

            Dim users As IEnumerable(Of SSO.DomainModels.User) = usersToMove.Select(Function(u) New SSO.DomainModels.User(u))
            ' The config is loaded before the prompt because it supplies the folder tree and the
            ' UseSso and ServiceId values used later.
            Dim userSsoConfig = (Await databaseAccess.GetSsoConfigAsync())

            Dim selectedFolder = _openWindow.PromptSingleUserFoldersTreeSelector(LocalizationService.GetString("Global", "MoveUsersTitle", True), LocalizationService.GetString("Global", "MoveUsersCaption", True), userSsoConfig.UserFolders)
            ' Nothing means the operator cancelled the selector, so nothing is patched.
            If selectedFolder Is Nothing Then Return False

            ' Selects users whose current FolderId is one of the enabled folders, i.e. users who
            ' would leave an enabled folder for the chosen one.
            Dim unableTo = users.Where(Function(u) userSsoConfig.UserFolders.Where(Function(f) f.IsEnabled).Select(Function(f) f.Id).Contains(u.FolderId))

            If userSsoConfig.UseSso AndAlso Not selectedFolder.IsEnabled AndAlso unableTo.Any() Then
                Dim confirmationViewModel = New SSO.Controls.WPF.ConfirmationViewModel()
                ' Only an explicit Yes continues; any other dialog result aborts the move.
                Dim result = g_WindowService.ShowModal(confirmationViewModel, New SSO.Controls.WPF.Confirmation(), "Warning", confirmationViewModel, False)

                If Not result = IxbeDor.Services.WindowService.Enums.DialogResult.Yes Then
                    Return False
                End If
            End If

            ' A folder Id of 0 becomes Nothing, which switches the patch path below from
            ' "Folder/UserFolderId" to "Folder", e.g. Id 0 gives Path "Folder" with Value Nothing.
            Dim folderId? As Integer = If(selectedFolder.Id = 0, CType(Nothing, Integer?), selectedFolder.Id)

            'Update DB using rest call
            Dim patchOperations = New List(Of RepositoryPatchOperation)() From {
                New RepositoryPatchOperation() With {
                    .PatchType = RepositoryPatchOperationType.Add,
                    .Path = If(folderId Is Nothing, "Folder", "Folder/UserFolderId"),
                    .Value = folderId
                }
            }

            ' One patch task per user, added in the same order as usersToMove, so index i in this
            ' list belongs to the i-th user.
            Dim resultList = New List(Of Task(Of EvvaLin.Models.User))

            For Each userToMove In usersToMove
                resultList.Add(_dal.PatchUserAsync(userToMove.Id, patchOperations))
            Next

            ' If any patch fails, only the accounts whose patch succeeded go on to SSO
            ' maintenance, audits and notifications; the method returns False when none succeeded.
            Try
                ' WhenAll waits for every patch to finish before throwing, so each task's Status
                ' is final inside the catch.
                Await Task.WhenAll(resultList)
            Catch ex As Exception
                g_Logger.LogEvent($"Error in {CommandName} command processing REST patch of User to new User Folder. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
                ' Relies on the index alignment of resultList with usersToMove to keep only users
                ' whose patch ran to completion.
                usersToMove = usersToMove.Where(Function(x, i) resultList(i).Status = TaskStatus.RanToCompletion).ToList()
                users = usersToMove.Select(Function(x) New SSO.DomainModels.User(x))
                If Not usersToMove.Any() Then Return False
            End Try

            ' SSO maintenance runs on the surviving user Ids with the target folder's enabled flag
            ' and the configured service.
            If userSsoConfig.UseSso Then
                'Update DB using sso stored procedures
                Await databaseAccess.DoFolderMaintenanceAsync(users.Select(Function(u) u.Id), selectedFolder.IsEnabled, userSsoConfig.ServiceId)
            End If

            'Add to audit log
            Dim updateUserCommand As String = "UPDATE `Users` SET `FolderId` = {0} WHERE `UserId` = {1}"
            Dim updatedAuditLogMessage As String = "Updated user {0} ({1}) folder to folder id: {2}."

            For Each u In usersToMove
                Dim newSqlUserFolder As String = ""
                ' The SQL text comes from the Folder on the passed-in user model; a missing, empty
                ' or non-numeric folder Id is written as 0.
                If (u.Folder IsNot Nothing) AndAlso (Not String.IsNullOrEmpty(u.Folder.Id)) AndAlso (IsNumeric(u.Folder.Id)) Then
                    newSqlUserFolder = String.Format(updateUserCommand, Convert.ToInt32(u.Folder.Id), u.Id)
                Else
                    newSqlUserFolder = String.Format(updateUserCommand, 0, u.Id)
                End If

                ' The readable message names the selected folder's Id, while the SQL text carries
                ' the value built above.
                _dal.AuditAction(String.Format(updatedAuditLogMessage, u.Name, u.Id, selectedFolder.Id), 75, Convert.ToInt32(u.Id), newSqlUserFolder)
            Next

            Dim auditHelper = New AuditHelper()
            ' Gets the SSO-wrapped users, which the catch rebuilds to the patched users only.
            auditHelper.AuditUserMove(users, selectedFolder)

            'Publish ObjectModifiedMessage
            For Each updatedUser In Await _dal.GetAllUsersByIdsAsync(usersToMove.Select(Function(getIds) getIds.Id))
                ' Each publish has its own Try, so one listener's failure is logged without
                ' stopping events for the remaining users.
                Try
                    MessagingService.Publish(Of ObjectModifiedEventMessage(Of EvvaLin.Models.User))(New ObjectModifiedEventMessage(Of EvvaLin.Models.User)(updatedUser, Nothing))
                Catch ex As Exception
                    g_Logger.LogEvent($"{CommandName} command intercepted error message from listener of User Modified Event Message. Error message: {ex.Message}", EventLogEntryType.Error, 1, False)
                End Try
            Next

            ' True means at least one user's patch succeeded and the follow-up steps ran.
            Return True
        End Function

    End Class
End Namespace
