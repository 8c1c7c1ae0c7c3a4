' Moves one or more scripts into a folder the user picks from a tree. MayExecute decides from the
' user's permissions whether the scripts may be moved, and CanExecute checks that each script has
' an Id above zero. Execute builds the folder tree from REST data and shows it in a modal
' selector. It then patches each script's folder to the chosen node's key and publishes an update
' message per script. Localization and messaging come from shared singleton instances, while the
' window service and data access are injected.
Imports EvvaLin.Models
Imports EvvaLin.Repositories
Imports IxbeDor.Controls.SearchableTree.Classes
Imports IxbeDor.Controls.SearchableTree.Interfaces
Imports MireVia.ControlCenter.ViewModels.TreeSelectors
Imports MireVia.MessagingService.Events.DataEvents
Imports IxbeDor.Interfaces
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces

Namespace Commands.SendTo
Public Class SendToScriptFolder
    Inherits CommandBase
    Private ReadOnly _windowService As IWindowService
    Private ReadOnly _restDal As IControlCenterDAL
    Private ReadOnly _db As IDb
    Public Sub New(windowService As IWindowService, restDal As IControlCenterDAL, db As IDb)
        _windowService = windowService
        _restDal = restDal
        _db = db
    End Sub

    Private ReadOnly Property LocalizationService As MireVia.Localization.LocalizationService
        Get
            Return MireVia.Localization.LocalizationService.Instance
        End Get
    End Property

    Private ReadOnly Property MessagingService As MireVia.MessagingService.Interfaces.IMessagingService
        Get
            Return MireVia.MessagingService.MessagingService.Instance
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return IxbeDor.Classes.Constants.SendToScriptFolder
        End Get
    End Property

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Send To Script Folder"
        End Get
    End Property

    ''' <summary>
    ''' A super admin may always move scripts. Anyone else needs both View_Scripts and Edit_Scripts,
    ''' and each script with a non-empty EditPermission list must share at least one class with the
    ''' user. For example, with user classes {3,7}, a script with {5,7} passes but one with {5}
    ''' fails the whole set. Scripts whose list is null or empty pass.
    ''' </summary>
    Public Overrides Function MayExecute(parameter As Object) As Boolean
        If parameter Is Nothing Then
            Return False
        End If

        Dim scripts As IEnumerable(Of EvvaLin.Models.Script)
        If TypeOf parameter Is EvvaLin.Models.Script Then
            ' A single script is wrapped in a one-element array so both parameter shapes share the
            ' same loop.
            scripts = New EvvaLin.Models.Script() {DirectCast(parameter, EvvaLin.Models.Script)}
        ElseIf (TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Script)) Then
            scripts = DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Script))
        Else
            Return False
        End If

        If g_Permissions.SuperAdmin Then
            Return True
        Else
            Dim canViewAndEditScripts As Boolean = g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.View_Scripts) AndAlso g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Edit_Scripts)
            ' The HashSet makes each EditPermission lookup constant time.
            Dim userClasses As New HashSet(Of Integer)(g_Permissions.User.UserClasses)

            For Each item In scripts
                If canViewAndEditScripts Then
                    If item.EditPermission IsNot Nothing AndAlso item.EditPermission.Count > 0 Then
                        If Not item.EditPermission.Any(Function(x) userClasses.Contains(x)) Then
                            Return False
                        End If
                    Else

                        'Ignore this one, if there is no edit permission just allow it
                    End If
                Else
                    Return False
                End If
            Next

            Return True
        End If
    End Function

    Public Overrides ReadOnly Property MayExecuteChanges As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Returns False for null, for an empty sequence, or when any Id converts to 0 or less.
    ''' Parameters of any other type reach the final True.
    ''' </summary>
    Public Overrides Function CanExecute(parameter As Object) As Boolean
        If parameter Is Nothing Then
            Return False
        ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Script) Then
            Dim scripts = DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Script))
            If scripts.Count = 0 Then
                Return False
            End If

            For Each s In scripts
                If Convert.ToInt32(s.Id) <= 0 Then
                    Return False
                End If
            Next
        ElseIf TypeOf parameter Is EvvaLin.Models.Script Then
            Dim s = DirectCast(parameter, EvvaLin.Models.Script)
            If Convert.ToInt32(s.Id) <= 0 Then
                Return False
            End If
        End If

        Return True
    End Function

    Public Overrides Async Sub Execute(parameter As Object)
        If parameter Is Nothing Then
            Return
        End If

        Dim scripts As IEnumerable(Of EvvaLin.Models.Script)
        If TypeOf parameter Is EvvaLin.Models.Script Then
            scripts = New EvvaLin.Models.Script() {DirectCast(parameter, EvvaLin.Models.Script)}
        ElseIf (TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Script)) Then
            scripts = DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Script))
        Else
            Return
        End If

        ' An empty sequence returns before any REST call or dialog.
        If scripts.Count = 0 Then
            Return
        End If

        Try
            ' The root node has key 0, the same value top-level folders carry as ParentKey, so
            ' choosing the root sends 0 as the folder key.
            Dim root As New SearchableTreeItem(LocalizationService.GetString("Global", "Scripts", True), 0, True, False, Nothing, Nothing, False, False) With {.IsExpanded = True}

            Dim allScriptFolders = Await _restDal.GetAllScriptFoldersAsync()
            Dim folders As New Dictionary(Of Integer, ISearchableTreeItem)
            For Each item In allScriptFolders
                ' Integer.Parse throws on a non-numeric Id or ParentId, and the outer Catch logs
                ' that exception.
                Dim key As Integer = Integer.Parse(item.Id)
                Dim parentKey As Integer = Integer.Parse(item.ParentId)
                Dim folder As New SearchableTreeItem(item.Name, key, True, False, Nothing, Nothing, False, True) With {.ParentKey = parentKey}
                ' Assigning through the indexer means a duplicate Id replaces the earlier folder
                ' rather than throwing as Add would.
                folders(key) = folder
            Next

            ' Nodes are linked only after every folder exists, so the order the REST call returns
            ' them in does not matter. Sorting by header first adds each parent's children
            ' alphabetically. A folder whose parent key is absent stays out of the tree.
            For Each item In folders.Values.OrderBy(Function(x) CType(x, INamedItem).Header)
                If item.ParentKey = 0 Then
                    root.Children.Add(item, False)
                    item.Parent = root
                ElseIf folders.ContainsKey(item.ParentKey) Then
                    CType(folders(item.ParentKey), IParent(Of ISearchableTreeItem)).Children.Add(item, False)
                    item.Parent = folders(item.ParentKey)
                Else
                    'safe to ignore?  This would be odd
                End If
            Next

            Dim treeVM = New ScriptTreeSelectorViewModel(New ScriptSearchableTreeViewModel(New ISearchableTreeItem() {root}, _restDal), LocalizationService.GetString("Global", "MoveScriptsCaption", True), LocalizationService.GetString("frmMain", "Send", True))
            ' Any result other than Yes cancels without patching anything.
            If Not _windowService.ShowModal(treeVM, LocalizationService.GetString("Global", "MoveScriptsTitle", True), True) = DialogResult.Yes Then
                Return
            End If

            ' Each script is moved by a patch through the REST data access.
            Dim tasks As New List(Of Task(Of EvvaLin.Models.Script))
            ' One Replace operation on "/Folder/Id" is built once and the same list is passed to
            ' every patch call.
            Dim ops = New List(Of RepositoryPatchOperation)
            Dim op = New RepositoryPatchOperation
            op.PatchType = EvvaLin.Repositories.RepositoryPatchOperationType.Replace
            op.Path = "/Folder/Id"
            op.Value = CType(treeVM.SearchableTreeViewModel.SelectedItem, IKeyedItem).Key
            ops.Add(op)
            ' All patch calls start before any is awaited, so they run concurrently.
            For Each s In scripts
                tasks.Add(_restDal.PatchScriptAsync(s.Id, ops))
            Next

            ' If any patch faults, the Await throws into the Catch and no messages are published
            ' for any script.
            Await Task.WhenAll(tasks)

            For Each s In scripts
                ' An Update message is published for each script only after every patch has
                ' completed.
                MessagingService.Publish(New ModifyScriptEventMessage(Convert.ToInt32(s.Id), ModifyScriptEventMessage.ActionType.Update, True, Nothing, 0))
            Next
        Catch ex As Exception
            ' Only the exception message is logged. Because Execute is an Async Sub, nothing
            ' propagates back to the caller.
            g_Logger.LogEvent($"Error in SendToScriptFolder Execute: {ex.Message}", EventLogEntryType.Error, 1, False)
        End Try
    End Sub
End Class
End Namespace
