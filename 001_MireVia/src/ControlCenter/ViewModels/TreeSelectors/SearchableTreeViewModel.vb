' Tree view models for picking and managing items. Both selector dialogs enable their default
' button only when the selected item's key is nonzero, and their short constructor defaults the
' button text to "NEXT". The script tree view model persists new folders and renames through the
' DAL. Each created item keeps its ScriptFolder in Tag, which is how RenameCallback later finds
' what to save.
Imports IxbeDor.Controls.SearchableTree.Interfaces
Imports IxbeDor.Controls.SearchableTree.Enums
Imports IxbeDor.Controls.TreeSelector.Classes
Imports IxbeDor.Controls.SearchableTree.Classes
Imports IxbeDor.Interfaces
Imports EvvaLin.Models

Namespace ControlCenter.ViewModels.TreeSelectors
    Public Class SearchTreeSelectorViewModel
        Inherits TreeSelectorViewModel

        Public Sub New(searchableTreeViewModel As ISearchableTreeViewModel, caption As String)
            MyBase.New(searchableTreeViewModel, caption, "NEXT")
        End Sub

        Public Sub New(searchableTreeViewModel As ISearchableTreeViewModel, caption As String, okButtonText As String)
            MyBase.New(searchableTreeViewModel, caption, okButtonText)
        End Sub
        Public Overrides Function CanDefaultButtonExecute() As Boolean
            ' Adds a key check on top of the base rule, so an item keyed 0 cannot be confirmed
            ' even when the base would allow it.
            Return MyBase.CanDefaultButtonExecute AndAlso SearchableTreeViewModel.SelectedItem.Key <> 0
        End Function
    End Class

    Public Class ScriptSearchableTreeViewModel
        Inherits SearchableTreeViewModel

        Private _dal As IControlCenterDAL

        Public Sub New(items As IEnumerable(Of ISearchableTreeItem), dal As IControlCenterDAL)
            MyBase.New(items, True, 3, TreeSelectionMode.Single, True)
            ' The DAL is checked only after the base constructor has run, but failing here still
            ' aborts construction.
            If dal Is Nothing Then Throw New ArgumentNullException(NameOf(dal))
            _dal = dal
        End Sub

        Public Overrides ReadOnly Property NewItemPlaceholderName As String
            Get
                Return "New Folder"
            End Get
        End Property

        ''' <summary>
        ''' The param is the placeholder item being named. A blank or whitespace header returns
        ''' Nothing and creates no folder. Otherwise the folder is created under the placeholder's
        ''' ParentKey.
        ''' </summary>
        Public Overrides Async Function CreateKeyedItem(param As Object) As Task(Of ISearchableTreeItem)
            Dim [me] = TryCast(param, ISearchableTreeItem)
            If [me] Is Nothing Then Throw New ArgumentException("ScriptSearchableTreeViewModel.CreateKeyedItem: param is not ISearchableTreeItem")
            If String.IsNullOrWhiteSpace([me].Header) Then Return Nothing

            Dim newItem = Await _dal.CreateAndReturnScriptFolderAsync([me].Header, [me].ParentKey)
            ' The new item's key is the folder Id converted to Int32, and Convert throws
            ' OverflowException if the Id does not fit. The ScriptFolder is stored in Tag for
            ' RenameCallback.
            Return New SearchableTreeItem([me].Header, Convert.ToInt32(newItem.Id), True, True, Nothing, Nothing, False, True) With {.Tag = newItem}
        End Function

        Public Overrides Async Function RenameCallback(item As IxbeDor.Controls.SearchableTree.Interfaces.ISearchableTreeItem) As System.Threading.Tasks.Task
            ' Only items tagged with a ScriptFolder are saved; other items are renamed in the tree
            ' but not persisted.
            If TypeOf item.Tag Is ScriptFolder Then
                Dim scriptFolder = DirectCast(item.Tag, ScriptFolder)
                scriptFolder.Name = item.Header
                Await _dal.UpdateScriptFolderAsync(scriptFolder)
            End If
        End Function
    End Class

    ''' <summary>
    ''' Same confirmation rule as SearchTreeSelectorViewModel: the default button needs a selected
    ''' item with a nonzero key.
    ''' </summary>
    Public Class ScriptTreeSelectorViewModel
        Inherits TreeSelectorViewModel

        Public Sub New(searchableTreeViewModel As ISearchableTreeViewModel, caption As String)
            MyBase.New(searchableTreeViewModel, caption, "NEXT")
        End Sub

        Public Sub New(searchableTreeViewModel As ISearchableTreeViewModel, caption As String, okButtonText As String)
            MyBase.New(searchableTreeViewModel, caption, okButtonText)
        End Sub
        Public Overrides Function CanDefaultButtonExecute() As Boolean
            Return MyBase.CanDefaultButtonExecute AndAlso SearchableTreeViewModel.SelectedItem.Key <> 0
        End Function
    End Class
End Namespace
