' Backs a modal dialog for choosing a group from a tree of master groups. The constructor first
' collects the GroupIDs that already have patch group policies, then builds the tree and marks
' those groups unselectable. The close and save commands only set DialogResult and call
' CloseAction. The opening window reads DialogResult and SelectedGroup afterwards, and it must
' assign CloseAction before either command runs.
Imports System.Windows.Input
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports IxbeDor

Namespace ViewModels
    Public Class SelectGroupModalViewModel
        Inherits ViewModelBase

        Private _unitOfWorkFactory As IUnitOfWorkFactory
        ''' <summary>
        ''' Filled once in the constructor and read by BuildGroupTree to disable groups that already
        ''' have a policy.
        ''' </summary>
        Private _currentGroupsIds As List(Of Integer)

        Private _dialogResult As Boolean
        ''' <summary>
        ''' DialogResult and GroupID are plain fields with no change notification; they are read
        ''' once the dialog has closed.
        ''' </summary>
        Public Property DialogResult As Boolean
            Get
                Return _dialogResult
            End Get
            Set(value As Boolean)
                _dialogResult = value
            End Set
        End Property

        Private _groupID As Integer
        Public Property GroupID As Integer
            Get
                Return _groupID
            End Get
            Set(value As Integer)
                _groupID = value
            End Set
        End Property

        Private _groupTreeItems As List(Of LTTreeViewItem)
        Public Property GroupTreeItems As List(Of LTTreeViewItem)
            Get
                Return _groupTreeItems
            End Get
            Set(value As List(Of LTTreeViewItem))
                SetProperty(Of List(Of LTTreeViewItem))(_groupTreeItems, value, "GroupTreeItems")
            End Set
        End Property

        Private _selectedGroup As LTTreeViewItem
        Public Property SelectedGroup As LTTreeViewItem
            Get
                Return _selectedGroup
            End Get
            Set(value As LTTreeViewItem)
                SetProperty(Of LTTreeViewItem)(_selectedGroup, value, "SelectedGroup")
            End Set
        End Property

        Private _closeAction As Action
        Public Property CloseAction As Action
            Get
                Return _closeAction
            End Get
            Set(value As Action)
                _closeAction = value
            End Set
        End Property

        Public Sub New(ByRef UnitOfWorkFactory As IUnitOfWorkFactory)
            _unitOfWorkFactory = UnitOfWorkFactory
            ' This must run before BuildGroupTree, which checks each group against this list.
            _currentGroupsIds = GetUnitOfWork.PatchGroupPolicies.GetAll.Select(Function(x) x.GroupID).ToList

            'Build List of Groups / Sub-groups
            BuildGroupTree()

        End Sub

        Private _closeWindow As RelayCommand = New RelayCommand(AddressOf CloseWindowAction)
        Public ReadOnly Property CloseWindowCommand As ICommand
            Get
                Return _closeWindow
            End Get
        End Property
        Private Sub CloseWindowAction(prop As Object)
            DialogResult = False
            _closeAction.Invoke()
        End Sub

        Private _saveWindow As RelayCommand = New RelayCommand(AddressOf SaveWindowAction)
        Public ReadOnly Property SaveWindowCommand As ICommand
            Get
                Return _saveWindow
            End Get
        End Property
        Private Sub SaveWindowAction(prop As Object)
            DialogResult = True
            _closeAction.Invoke()
        End Sub

        ''' <summary>
        ''' Each call creates a new unit of work from the factory, so the constructor and
        ''' BuildGroupTree each use their own.
        ''' </summary>
        Private Function GetUnitOfWork() As IUnitOfWork
            Return _unitOfWorkFactory.CreateUnitOfWork()
        End Function

        Public Async Sub BuildGroupTree()
            ' This local dictionary shadows the GroupTreeItems property; only the final assignment
            ' through Me reaches the bound property.
            Dim GroupTreeItems = New Dictionary(Of Integer, LTTreeViewItem)
            ' Ordering by Name fixes the order in which items are created and added.
            Dim x As IList(Of MasterGroup) = GetUnitOfWork.MasterGroups.GetAll.OrderBy(Function(mg) mg.Name).ToList

            For Each grp In x
                Dim itm = New LTTreeViewItem With {
                    .Id = grp.GroupID,
                    .Type = LTTreeViewItem.SearchResultType.Group,
                    .GroupType = grp.GroupType,
                    .ParentId = grp.ParentID,
                    .Name = grp.Name,
                    .FullName = grp.FullName,
                    .Depth = grp.Depth
                }

                'Disable current groups selections to prevent adding existing groups
                If _currentGroupsIds.Contains(grp.GroupID) Then
                    itm.IsSelectable = False
                End If

                ' Dictionary.Add throws if two master groups share a GroupID.
                GroupTreeItems.Add(grp.GroupID, itm)
            Next

            ' The second pass links children to parents, so a parent can appear anywhere in the
            ' list relative to its children.
            For Each grp In GroupTreeItems.Values
                If GroupTreeItems.ContainsKey(grp.ParentId) Then
                    GroupTreeItems(grp.ParentId).Children.Add(grp)
                End If
            Next

            ' Only items with ParentId 0 become roots. An item whose parent is not among the
            ' loaded groups is attached nowhere and is not shown.
            Me.GroupTreeItems = GroupTreeItems.Values.Where(Function(gTI) gTI.ParentId = 0).ToList
        End Sub

    End Class
End Namespace
