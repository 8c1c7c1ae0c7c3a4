' Implements two UI commands. The folder-deletion command accepts an integer id or a folder object
' and asks the user to confirm. It then queries, at the same time, the scripts in the folder and
' its direct child folders. If any exist, it asks again, gets a replacement folder id from
' CreateScriptFolder and validates that folder. It then moves every child folder and script to the
' replacement through parallel PATCH requests, deletes the folder and publishes a deletion
' message. The search command reduces its parameter to an optional folder name, then either reuses
' the one search window registered under a fixed key in g_OpenWindows or creates, registers and
' audits a new one.
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.Models
Imports EvvaLin.Repositories
Imports EvvaLin.Repositories.REST

Imports MireVia.Localization
Imports MireVia.MessagingService

Imports IxbeDor.Classes
Imports IxbeDor.Services.WindowService.Interfaces

Namespace Commands.ScriptFolder
    Partial Public Class DeleteScriptFolderCommand
        Inherits CommandBase

        ''' <summary>
        ''' Localization comes from the shared process-wide instance, so only the data layer and the
        ''' window service are injected.
        ''' </summary>
        Public Sub New(dal As IControlCenterDAL, windowService As IWindowService)
            _localizationService = Global.MireVia.Localization.LocalizationService.Instance
            _dal = dal
            _windowService = windowService
        End Sub

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return Constants.DeleteScriptFolderCommandGuid
            End Get
        End Property

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Delete Script"
            End Get
        End Property

        Private ReadOnly Property LocalizationService As ILocalizationService
            Get
                Return _localizationService
            End Get
        End Property

        ''' <summary>
        ''' Both repository getters cast the injected data layer to ControlCenterREST, so any other
        ''' IControlCenterDAL implementation raises InvalidCastException when Execute reaches its
        ''' queries; that exception lands in Execute's Catch block.
        ''' </summary>
        Private ReadOnly Property ScriptFolderRepository As ScriptFolderRepository
            Get
                Return CType(_dal, ControlCenterREST).ScriptFolderRepo
            End Get
        End Property

        Private ReadOnly Property ScriptRepository As ScriptRepository
            Get
                Return CType(_dal, ControlCenterREST).ScriptRepo
            End Get
        End Property

        ''' <summary>
        ''' Checks only the user's script-folder permission and ignores the parameter; CanExecute
        ''' validates the parameter separately.
        ''' </summary>
        Public Overrides Function MayExecute(parameter As Object) As Boolean
            Return g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.ScriptFoldersAccess)
        End Function

        ''' <summary>
        ''' Accepts a positive Integer or a ScriptFolder whose string Id parses to a positive
        ''' integer: Id "12" passes, while "0", "abc" or any other parameter type fail.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            If parameter Is Nothing Then Return False
            If TypeOf parameter Is Integer Then
                Return CInt(parameter) > 0
            ElseIf TypeOf parameter Is EvvaLin.Models.ScriptFolder Then
                Dim folderId As Integer
                If Integer.TryParse(DirectCast(parameter, EvvaLin.Models.ScriptFolder).Id, folderId) AndAlso
                   folderId > 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Only the work after the first confirmation runs inside Try, so the parameter handling,
        ''' the cache lookup and the first prompt are not covered by the error dialog.
        ''' </summary>
        Public Overrides Async Sub Execute(parameter As Object)
            ' -1 survives when the parameter is neither an Integer nor a ScriptFolder, and the
            ' negative check below then logs and returns.
            Dim folderId As Integer = -1
            Dim folder As EvvaLin.Models.ScriptFolder = Nothing
            If parameter Is Nothing Then
                Return
            Else
                If TypeOf parameter Is Integer Then
                    folderId = CInt(parameter)
                    ' An Integer parameter is looked up in the cached list; when it is not found,
                    ' folder stays Nothing and the numeric id is used.
                    folder = _dal.GetAllScriptFoldersCache().Where(
                        Function(selector) selector.Id = folderId.ToString()).FirstOrDefault()
                ElseIf TypeOf parameter Is EvvaLin.Models.ScriptFolder Then
                    folder = DirectCast(parameter, EvvaLin.Models.ScriptFolder)
                    ' A folder whose Id does not parse returns silently, without the log entry
                    ' written for the negative-id case.
                    If Not Integer.TryParse(folder.Id, folderId) Then
                        Return
                    End If
                End If
                ' Only negative ids are rejected here, so an Integer 0 passed directly to Execute
                ' still proceeds to the prompt.
                If folderId < 0 Then
                    g_Logger.LogEvent("Unable to perform Delete Script Folder Command Execute. Invalid folder Id given.", EventLogEntryType.Error, 1, False)
                    Return
                End If
            End If

            Dim msg As String = String.Empty
            ' The prompt's format item receives the folder name when one is known, otherwise the
            ' numeric id.
            If Not folder Is Nothing AndAlso
               Not String.IsNullOrWhiteSpace(folder.Name) Then
                msg = String.Format(LocalizationService.GetString("Global", "DeleteScriptFolderPromptFormatted", True), folder.Name)
            Else
                msg = String.Format(LocalizationService.GetString("Global", "DeleteScriptFolderPromptFormatted", True), folderId)
            End If

            ' Any answer other than Yes, including closing the dialog, stops before any server
            ' request is made.
            If Not _windowService.ShowDialog(msg, LocalizationService.GetString("Global", "DeleteScriptFolderPromptTitle", True), IxbeDor.Services.WindowService.Enums.DialogButtons.YesNo) = IxbeDor.Services.WindowService.Enums.DialogResult.Yes Then Return
            Try
                ' Both queries fetch only the "id" field and set BypassCache, so the scripts and
                ' folders to be moved come from the server rather than the cached list used for
                ' the name lookup above.
                Dim scriptOptions As New RepositoryQueryOptions() With {
                    .IncludedFields = New List(Of String) From {
                        "id"},
                    .PageSize = -1,
                    .BypassCache = True,
                    .Condition = Expression.Create(String.Format("folder.id = {0}", folderId))}
                ' The script query is started here and the folder query right after, and both are
                ' awaited only afterwards, so the two requests overlap.
                Dim scriptsTask As Task(Of IEnumerable(Of EvvaLin.Models.Script)) = ScriptRepository.GetAllAsync(scriptOptions)
                ' Only direct children are found: folders whose ParentId equals the folder being
                ' deleted.
                Dim folderOptions As New RepositoryQueryOptions() With {
                    .IncludedFields = New List(Of String) From {
                        "id"},
                    .PageSize = -1,
                    .BypassCache = True,
                    .Condition = Expression.Create(String.Format("ParentId = {0}", folderId))}
                Dim foldersTask = ScriptFolderRepository.GetAllAsync(folderOptions)
                Dim scripts As IEnumerable(Of EvvaLin.Models.Script) = Await scriptsTask
                Dim folders As IEnumerable(Of EvvaLin.Models.ScriptFolder) = Await foldersTask
                ' A Nothing result counts as empty; when both results are empty the second prompt
                ' and the moves are skipped and the folder is deleted directly.
                If (Not scripts Is Nothing AndAlso scripts.Count() > 0) OrElse
                   (Not folders Is Nothing AndAlso folders.Count() > 0) Then
                    msg = String.Empty
                    If Not folder Is Nothing AndAlso
                       Not String.IsNullOrWhiteSpace(folder.Name) Then
                        msg = String.Format(LocalizationService.GetString("Global", "DeleteScriptFolderChildrenPromptFormatted", True), folder.Name)
                    Else
                        msg = String.Format(LocalizationService.GetString("Global", "DeleteScriptFolderChildrenPromptFormatted", True), folderId)
                    End If

                    ' Declining the second prompt cancels the whole deletion, not just the move of
                    ' the contents.
                    If Not _windowService.ShowDialog(msg, LocalizationService.GetString("Global", "DeleteScriptFolderChildrenPromptTitle", True), IxbeDor.Services.WindowService.Enums.DialogButtons.YesNo) = IxbeDor.Services.WindowService.Enums.DialogResult.Yes Then Return
                    ' The returned id becomes the target for all moved items; a value below 1 ends
                    ' the command without deleting anything.
                    Dim replacementFolderId As Integer = CreateScriptFolder(0, False, False)
                    If replacementFolderId < 1 Then Return
                    ' The replacement is read back from the server so its existence and ParentId
                    ' can be checked before anything is moved.
                    Dim replacementFolder As EvvaLin.Models.ScriptFolder = Await ScriptFolderRepository.GetByIdAsync(replacementFolderId.ToString(), New RepositoryQueryOptions())
                    ' The checks run in order: the replacement must exist, must not be the folder
                    ' being deleted, must not be one of its direct children, and, when child
                    ' folders are being moved, must itself have ParentId "0". Each failure shows
                    ' its own localized error and stops.
                    If replacementFolder Is Nothing Then
                        _windowService.ShowDialog(LocalizationService.GetString("Global", "DeleteScriptFolderErrorReplacementNotFound", True), LocalizationService.GetString("Global", "Error", True), IxbeDor.Services.WindowService.Enums.DialogButtons.Ok)
                        Return
                    ElseIf replacementFolderId = folderId Then
                        _windowService.ShowDialog(LocalizationService.GetString("Global", "DeleteScriptFolderErrorSelfReplacement", True), LocalizationService.GetString("Global", "Error", True), IxbeDor.Services.WindowService.Enums.DialogButtons.Ok)
                        Return
                    ElseIf folders.Any(Function(x) x.Id = replacementFolder.Id) Then
                        _windowService.ShowDialog(LocalizationService.GetString("Global", "DeleteScriptFolderErrorChildReplacement", True), LocalizationService.GetString("Global", "Error", True), IxbeDor.Services.WindowService.Enums.DialogButtons.Ok)
                        Return
                    ElseIf Not folders Is Nothing AndAlso
                           folders.Count > 0 AndAlso
                           Not replacementFolder.ParentId = "0" Then
                        _windowService.ShowDialog(LocalizationService.GetString("Global", "DeleteScriptFolderErrorDepthReached", True), LocalizationService.GetString("Global", "Error", True), IxbeDor.Services.WindowService.Enums.DialogButtons.Ok)
                        Return
                    Else
                        ' One options object per item kind is shared by all its PATCH calls,
                        ' because every call writes the same replacement id.
                        Dim patchTasks As New List(Of Task)
                        If Not folders Is Nothing Then
                            Dim folderPatchOptions As New RepositoryPatchOptions()
                            ' Each child folder's /ParentId is updated to the replacement id, e.g.
                            ' children of folder 7 become children of replacement 15.
                            folderPatchOptions.Operations.Add(
                                New RepositoryPatchOperation() With {
                                    .PatchType = RepositoryPatchOperationType.Update,
                                    .Path = "/ParentId",
                                    .Value = replacementFolderId})
                            For Each item In folders
                                patchTasks.Add(item:=ScriptFolderRepository.PatchAsync(item.Id, folderPatchOptions))
                            Next
                        End If
                        If Not scripts Is Nothing Then
                            Dim innerPatchOptions As New RepositoryPatchOptions()
                            ' Each script is moved by updating its /Folder/Id path to the
                            ' replacement id.
                            innerPatchOptions.Operations.Add(
                                New RepositoryPatchOperation() With {
                                    .PatchType = RepositoryPatchOperationType.Update,
                                    .Path = "/Folder/Id",
                                    .Value = replacementFolderId})
                            For Each item In scripts
                                patchTasks.Add(item:=ScriptRepository.PatchAsync(item.Id, innerPatchOptions))
                            Next
                        End If
                        ' Deletion waits for every move. If any PATCH fails, WhenAll throws and
                        ' the folder is not deleted, but moves that already succeeded remain
                        ' applied on the server.
                        Await Task.WhenAll(patchTasks)
                    End If
                End If

                ' The delete always uses the numeric id, so it runs even when folder is Nothing;
                ' the published message then carries Nothing as the deleted object.
                Await _dal.DeleteScriptFolderAsync(folderId)
                MessagingService.MessagingService.Instance.Publish(Of MessagingService.Interfaces.IObjectDeletedEventMessage(Of EvvaLin.Models.ScriptFolder))(
                    New MessagingService.Events.DataEvents.ObjectDeletedEventMessage(Of EvvaLin.Models.ScriptFolder)(
                        folder, Nothing))
            Catch ex As Exception
                ' Failures in the queries, the moves or the delete all end here: the user sees a
                ' generic localized error and the exception message is written to the log.
                _windowService.ShowDialog(LocalizationService.GetString("Global", "DeleteScriptFolderErrorGenericMessage", True), LocalizationService.GetString("Global", "Error", True), IxbeDor.Services.WindowService.Enums.DialogButtons.Ok)
                modUtil.LogEvent(String.Format("An error occurred while deleting a script folder: {0}", ex.Message))
            End Try
        End Sub
    End Class
End Namespace

Namespace Commands.Searches
    Partial Public Class CreateSearchCommand
        Inherits CommandBase

        Public Sub New(dal As IControlCenterDAL, windowService As IWindowService)
            _dal = dal
            _windowService = windowService
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Create Search"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return Global.IxbeDor.Classes.Constants.CreateSearchCommandGuid
            End Get
        End Property

        Public Overrides Function MayExecute(parameter As Object) As Boolean
            Return g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Searches)
        End Function

        ''' <summary>
        ''' Every branch ends in OpenNewSearchWindow, and the parameter only decides which folder
        ''' name pre-fills the new search. For collections only the first element is used, and an
        ''' empty collection, a missing folder, an empty name or any other parameter type (including
        ''' Nothing) opens without a folder.
        ''' </summary>
        Public Overrides Sub Execute(parameter As Object)
            If TypeOf parameter Is EvvaLin.Models.SearchFolder Then
                OpenNewSearchWindow(CType(parameter, EvvaLin.Models.SearchFolder).Name)
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.SearchFolder) Then
                Dim firstFolder As EvvaLin.Models.SearchFolder = CType(parameter, IEnumerable(Of EvvaLin.Models.SearchFolder)).FirstOrDefault()
                If firstFolder Is Nothing Then
                    OpenNewSearchWindow()
                Else
                    OpenNewSearchWindow(firstFolder.Name)
                End If
            ElseIf TypeOf parameter Is EvvaLin.Models.Search Then
                Dim search As EvvaLin.Models.Search = CType(parameter, EvvaLin.Models.Search)
                If search.SearchFolder Is Nothing OrElse
                   String.IsNullOrEmpty(search.SearchFolder.Name) Then
                    OpenNewSearchWindow()
                Else
                    OpenNewSearchWindow(search.SearchFolder.Name)
                End If
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Search) Then
                Dim searches As IEnumerable(Of EvvaLin.Models.Search) = CType(parameter, IEnumerable(Of EvvaLin.Models.Search))
                If searches.Count() < 1 OrElse
                   searches.First().SearchFolder Is Nothing OrElse
                   String.IsNullOrEmpty(searches.First().SearchFolder.Name) Then
                    OpenNewSearchWindow()
                Else
                    OpenNewSearchWindow(searches.First().SearchFolder.Name)
                End If
            Else
                OpenNewSearchWindow()
            End If
        End Sub

        ''' <summary>
        ''' A single search window is kept under the fixed key below, so a second request reuses it
        ''' instead of opening another form.
        ''' </summary>
        Private Sub OpenNewSearchWindow(Optional folderName As String = "")
            Dim window As Form = Nothing
            Dim key As String = "TicketSearch\Search"

            ' When the window is already open, declining the clear prompt keeps the current
            ' search, but the window is still switched to the advanced tab and brought to the
            ' front.
            If g_OpenWindows.List.ContainsKey(key) Then
                window = CType(g_OpenWindows.List(key), frmDataMine)
                If _windowService.ActionableResult("The search window is already open. Would you like to clear the current search and create a new one?", "Clear Search Window?", "CLEAR") Then
                    ' Clicking btnClear in code runs the form's own clearing logic before the new
                    ' search name is written, so the name is not wiped by the clear.
                    CType(window, frmDataMine).btnClear.PerformClick()
                    If Not String.IsNullOrWhiteSpace(folderName) Then
                        ' With a folder name the saved-search text becomes "<folder>\NewSearch",
                        ' e.g. folder "Servers" gives "Servers\NewSearch"; without one it is just
                        ' "NewSearch".
                        CType(window, frmDataMine).SavedSearchesComboBox.Text = folderName + "\NewSearch"
                    Else
                        CType(window, frmDataMine).SavedSearchesComboBox.Text = "NewSearch"
                    End If
                End If
                CType(window, frmDataMine).TabControl1.SelectTab(CType(window, frmDataMine).TabAdvancedSearch)
                BringFormToFront(window)
            Else
                window = New frmDataMine(Nothing, modEnums.SearchCategory.Computers_Fast)
                ' The new form is added to g_OpenWindows under the key before setup, so later
                ' calls find it through the branch above.
                g_OpenWindows.List.Add(key, window)
                SetupWindow(window, key, CBool(objConfig.Windows("Search")), True, False)
                If Not String.IsNullOrWhiteSpace(folderName) Then
                    CType(window, frmDataMine).SavedSearchesComboBox.Text = folderName + "\NewSearch"
                Else
                    CType(window, frmDataMine).SavedSearchesComboBox.Text = "NewSearch"
                End If
                CType(window, frmDataMine).TabControl1.SelectTab(CType(window, frmDataMine).TabAdvancedSearch)
                ' Only newly created windows are audited, using the key and the window caption
                ' joined by "-", with 0 and an empty string for the remaining arguments.
                _dal.AuditAction(key + "-" + window.Text, AuditActions.OpenWindow, 0, "")
            End If
        End Sub
    End Class
End Namespace
