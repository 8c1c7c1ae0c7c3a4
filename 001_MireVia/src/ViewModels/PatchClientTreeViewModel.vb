' Builds and switches between three WPF tree views: clients with their locations, groups, and
' patching groups. Only one tree is visible at a time, and the three visibility properties record
' which one. The Show commands load a tree on first use, tell listeners when the effective
' selection changes, swap the visibility flags and set the title. Each selected-item setter raises
' TreeSelectedItemChanged only while its own tree is visible, so selections made on hidden trees
' during loading stay silent until the tree is shown. Sorting toggles the top level of the visible
' tree by name, and search filters items by case-insensitive name match.
Imports System.Windows
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models

Namespace ViewModels
Public Class PatchClientTreeViewModel
    Inherits IxbeDor.ViewModelBase

    Private _unitOfWorkFactory As IUnitOfWorkFactory

    ''' <summary>
    ''' One sort direction per tree. Each starts Ascending because the load methods build
    ''' name-ascending lists. SortByNameAction flips the value, and a reload resets it.
    ''' </summary>
    Private _currentClientNameSortOrder As SortOrder = Forms.SortOrder.Ascending
    Private _currentGroupNameSortOrder As SortOrder = Forms.SortOrder.Ascending
    Private _currentPatchingGroupNameSortOrder As SortOrder = Forms.SortOrder.Ascending

    ''' <summary>
    ''' Listeners receive the newly selected item of whichever tree is visible.
    ''' </summary>
    Public Delegate Sub TreeSelectedItemChangedEventHandler(treeItem As LTTreeViewItem)
    Public Event TreeSelectedItemChanged As TreeSelectedItemChangedEventHandler

    ''' <summary>
    ''' Always the first item of the client tree. LoadGroupTrees builds a separate item from it for
    ''' the group trees, stored under key -1.
    ''' </summary>
    Public GlobalTreeItem As New LTTreeViewItem

    ''' <summary>
    ''' Set at the end of the matching load method. The Show commands check them so each tree is
    ''' built lazily. The client tree is loaded in the constructor, and the group trees wait for the
    ''' first Groups or Patch Groups command.
    ''' </summary>
    Private _groupTreeLoaded As Boolean = False
    Private _clientTreeLoaded As Boolean = False

    ''' <summary>
    ''' Unlike the group lists this starts as Nothing. The constructor's LoadClientTree call fills
    ''' it before any command can run.
    ''' </summary>
    Private _clientTreeItems As List(Of LTTreeViewItem)
    Public Property ClientTreeItems As List(Of LTTreeViewItem)
        Get
            Return _clientTreeItems
        End Get
        Set(value As List(Of LTTreeViewItem))
            Me.SetProperty(Of List(Of LTTreeViewItem))(_clientTreeItems, value, "ClientTreeItems")
        End Set
    End Property

    Private _groupTreeItems As New List(Of LTTreeViewItem)
    Public Property GroupTreeItems As List(Of LTTreeViewItem)
        Get
            Return _groupTreeItems
        End Get
        Set(value As List(Of LTTreeViewItem))
            Me.SetProperty(Of List(Of LTTreeViewItem))(_groupTreeItems, value, "GroupTreeItems")
        End Set
    End Property

    Private _patchingGroupTreeItems As New List(Of LTTreeViewItem)
    Public Property PatchingGroupTreeItems As List(Of LTTreeViewItem)
        Get
            Return _patchingGroupTreeItems
        End Get
        Set(value As List(Of LTTreeViewItem))
            Me.SetProperty(Of List(Of LTTreeViewItem))(_patchingGroupTreeItems, value, "PatchingGroupTreeItems")
        End Set
    End Property

    ''' <summary>
    ''' No initialiser, so it holds Visibility.Visible, the enum's default value. This makes the
    ''' client tree the one shown at start while the other two start Collapsed.
    ''' </summary>
    Private _clientTreeViewVisibility As Visibility
    Public Property ClientTreeViewVisibility As Visibility
        Get
            Return _clientTreeViewVisibility
        End Get
        Set(value As Visibility)
            Me.SetProperty(Of Visibility)(_clientTreeViewVisibility, value, "ClientTreeViewVisibility")
        End Set
    End Property

    Private _groupTreeViewVisibility As Visibility = Visibility.Collapsed
    Public Property GroupTreeViewVisibility As Visibility
        Get
            Return _groupTreeViewVisibility
        End Get
        Set(value As Visibility)
            Me.SetProperty(Of Visibility)(_groupTreeViewVisibility, value, "GroupTreeViewVisibility")
        End Set
    End Property

    Private _patchingGroupTreeViewVisibility As Visibility = Visibility.Collapsed
    Public Property PatchingGroupTreeViewVisibility As Visibility
        Get
            Return _patchingGroupTreeViewVisibility
        End Get
        Set(value As Visibility)
            Me.SetProperty(Of Visibility)(_patchingGroupTreeViewVisibility, value, "PatchingGroupTreeViewVisibility")
        End Set
    End Property

    Private _groupTreeSelectedItem As LTTreeViewItem
    Public Property GroupTreeSelectedItem As LTTreeViewItem
        Get
            Return _groupTreeSelectedItem
        End Get
        Set(value As LTTreeViewItem)
            ' A Nothing value is ignored, so a binding that clears the selection leaves the last
            ' selected item in place. The load and Show methods rely on this to read the previous
            ' selection.
            If value Is Nothing Then
                Exit Property
            End If
            Me.SetProperty(Of LTTreeViewItem)(_groupTreeSelectedItem, value, "GroupTreeSelectedItem")
            ' The event is tied to visibility so that LoadGroupTrees can set this while the group
            ' tree is hidden without notifying anyone. ShowGroupsAction raises it later if needed.
            If Me.GroupTreeViewVisibility = Visibility.Visible Then
                RaiseEvent TreeSelectedItemChanged(value)
            End If
        End Set
    End Property

    Private _patchingGroupTreeSelectedItem As LTTreeViewItem
    Public Property PatchingGroupTreeSelectedItem As LTTreeViewItem
        Get
            Return _patchingGroupTreeSelectedItem
        End Get
        Set(value As LTTreeViewItem)
            If value Is Nothing Then
                Exit Property
            End If
            Me.SetProperty(Of LTTreeViewItem)(_patchingGroupTreeSelectedItem, value, "PatchingGroupTreeSelectedItem")
            If Me.PatchingGroupTreeViewVisibility = Visibility.Visible Then
                RaiseEvent TreeSelectedItemChanged(value)
            End If
        End Set
    End Property

    Private _clientTreeSelectedItem As LTTreeViewItem
    Public Property ClientTreeSelectedItem As LTTreeViewItem
        Get
            Return _clientTreeSelectedItem
        End Get
        Set(value As LTTreeViewItem)
            If value Is Nothing Then
                Exit Property
            End If
            Me.SetProperty(Of LTTreeViewItem)(_clientTreeSelectedItem, value, "ClientTreeSelectedItem")
            If Me.ClientTreeViewVisibility = Visibility.Visible Then
                RaiseEvent TreeSelectedItemChanged(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Defaults to Visible, the enum's default, which matches the empty search text at start.
    ''' </summary>
    Private _searchLabelVisibility As Visibility
    Public Property SearchLabelVisibility As Visibility
        Get
            Return _searchLabelVisibility
        End Get
        Set(value As Visibility)
            Me.SetProperty(Of Visibility)(_searchLabelVisibility, value, "SearchLabelVisibility")
        End Set
    End Property

    Private _showSearchButtonVisibility As Visibility = Visibility.Visible
    Public Property ShowSearchButtonVisibility As Visibility
        Get
            Return _showSearchButtonVisibility
        End Get
        Set(value As Visibility)
            Me.SetProperty(Of Visibility)(_showSearchButtonVisibility, value, "ShowSearchButtonVisibility")
        End Set
    End Property

    Private _hideSearchButtonVisibility As Visibility = Visibility.Collapsed
    Public Property HideSearchButtonVisibility As Visibility
        Get
            Return _hideSearchButtonVisibility
        End Get
        Set(value As Visibility)
            Me.SetProperty(Of Visibility)(_hideSearchButtonVisibility, value, "HideSearchButtonVisibility")
        End Set
    End Property


    Private _searchText As String
    Public Property SearchText As String
        Get
            Return _searchText
        End Get
        Set(value As String)
            ' Every change re-runs the filter, including a change to empty. An empty value shows
            ' the label and resets the tree instead of filtering it.
            Me.SetProperty(Of String)(_searchText, value, "SearchText")
            If String.IsNullOrEmpty(value) Then
                Me.SearchLabelVisibility = Visibility.Visible
            Else
                Me.SearchLabelVisibility = Visibility.Collapsed
            End If
            PerformSearch()
        End Set
    End Property

    ''' <summary>
    ''' Starts as "Clients" to match the tree that is visible at construction.
    ''' </summary>
    Private _treeTitleText As String = "Clients"

    Public Property TreeTitleText As String
        Get
            Return _treeTitleText
        End Get
        Set(value As String)
            Me.SetProperty(Of String)(_treeTitleText, value, "TreeTitleText")
        End Set
    End Property


    Public Sub New(ByRef UnitOfWorkFactory As IUnitOfWorkFactory)
        Me._unitOfWorkFactory = UnitOfWorkFactory

        ' Id -1 is the same value the load methods use to recognise and restore the Global
        ' selection. GroupType is Patching, the value the patching-group tree is filtered on.
        GlobalTreeItem.Type = LTTreeViewItem.TreeViewItemType.Global
        GlobalTreeItem.Id = -1
        GlobalTreeItem.Name = "Global"
        GlobalTreeItem.FullName = "Global"
        GlobalTreeItem.IsSelected = True
        GlobalTreeItem.GroupType = LTTreeViewItem.TreeViewItemGroupType.Patching

        ' The client tree is visible at this point, so assigning its selection raises
        ' TreeSelectedItemChanged, but no handler can be attached yet.
        LoadClientTree()
    End Sub

#Region "Commands"

    Public ReadOnly Property ShowGroupsCommand As System.Windows.Input.ICommand
        Get
            Return Me._showGroupsCommand
        End Get
    End Property

    Private _showGroupsCommand As New IxbeDor.RelayCommand(AddressOf ShowGroupsAction)

    Private Sub ShowGroupsAction(prop As Object)
        ' On the first call LoadGroupTrees sets GroupTreeSelectedItem while the group tree is
        ' still collapsed, so no event fires. The check below raises it instead.
        If Not _groupTreeLoaded Then
            LoadGroupTrees()
        End If
        ' Runs only when switching from another tree and a group selection exists. It notifies
        ' listeners only if the remembered group item differs by Type or Id from the selection of
        ' the tree being left. For example, Client 7 against Group 7 differs by Type, so the event
        ' fires. The event is raised before the visibility flags change below.
        If Not (Me.GroupTreeSelectedItem Is Nothing) AndAlso Me.GroupTreeViewVisibility <> Windows.Visibility.Visible Then
            Me.GroupTreeSelectedItem.IsSelected = True
            If (Me.ClientTreeViewVisibility = Windows.Visibility.Visible) AndAlso ((Not Me.ClientTreeSelectedItem.Type = Me.GroupTreeSelectedItem.Type) OrElse (Not Me.ClientTreeSelectedItem.Id = Me.GroupTreeSelectedItem.Id)) Then
                RaiseEvent TreeSelectedItemChanged(Me.GroupTreeSelectedItem)
            ElseIf (Me.PatchingGroupTreeViewVisibility = Windows.Visibility.Visible) AndAlso ((Not Me.PatchingGroupTreeSelectedItem.Type = Me.GroupTreeSelectedItem.Type) OrElse (Not Me.PatchingGroupTreeSelectedItem.Id = Me.GroupTreeSelectedItem.Id)) Then
                RaiseEvent TreeSelectedItemChanged(Me.GroupTreeSelectedItem)
            End If
        End If
        ' All three flags are set explicitly so exactly one tree is visible afterwards.
        Me.ClientTreeViewVisibility = Windows.Visibility.Collapsed
        Me.GroupTreeViewVisibility = Windows.Visibility.Visible
        Me.PatchingGroupTreeViewVisibility = Windows.Visibility.Collapsed
        Me.TreeTitleText = "Groups"
    End Sub

    Public ReadOnly Property ShowPatchingGroupsCommand As System.Windows.Input.ICommand
        Get
            Return Me._showPatchingGroupsCommand
        End Get
    End Property

    Private _showPatchingGroupsCommand As New IxbeDor.RelayCommand(AddressOf ShowPatchingGroupsAction)

    Private Sub ShowPatchingGroupsAction(prop As Object)
        If Not _groupTreeLoaded Then
            LoadGroupTrees()
        End If
        ' Mirrors ShowGroupsAction with the patching tree as the target. It compares against the
        ' client or group selection, whichever tree is visible now.
        If Not (Me.PatchingGroupTreeSelectedItem Is Nothing) AndAlso Me.PatchingGroupTreeViewVisibility <> Windows.Visibility.Visible Then
            Me.PatchingGroupTreeSelectedItem.IsSelected = True
            If (Me.ClientTreeViewVisibility = Windows.Visibility.Visible) AndAlso ((Not Me.ClientTreeSelectedItem.Type = Me.PatchingGroupTreeSelectedItem.Type) OrElse (Not Me.ClientTreeSelectedItem.Id = Me.PatchingGroupTreeSelectedItem.Id)) Then
                RaiseEvent TreeSelectedItemChanged(Me.PatchingGroupTreeSelectedItem)
            ElseIf (Me.GroupTreeViewVisibility = Windows.Visibility.Visible) AndAlso ((Not Me.GroupTreeSelectedItem.Type = Me.PatchingGroupTreeSelectedItem.Type) OrElse (Not Me.GroupTreeSelectedItem.Id = Me.PatchingGroupTreeSelectedItem.Id)) Then
                RaiseEvent TreeSelectedItemChanged(Me.PatchingGroupTreeSelectedItem)
            End If
        End If
        Me.ClientTreeViewVisibility = Windows.Visibility.Collapsed
        Me.GroupTreeViewVisibility = Windows.Visibility.Collapsed
        Me.PatchingGroupTreeViewVisibility = Windows.Visibility.Visible
        Me.TreeTitleText = "Patch Groups"
    End Sub

    Public ReadOnly Property ShowClientsCommand As System.Windows.Input.ICommand
        Get
            Return Me._showClientsCommand
        End Get
    End Property

    Private _showClientsCommand As New IxbeDor.RelayCommand(AddressOf ShowClientsAction)

    Private Sub ShowClientsAction(prop As Object)
        If Not _clientTreeLoaded Then
            LoadClientTree()
        End If
        If Not (Me.ClientTreeSelectedItem Is Nothing) AndAlso Me.ClientTreeViewVisibility <> Windows.Visibility.Visible Then
            ' Same comparison as the other Show commands. This path does not set IsSelected on the
            ' client item.
            If (Me.PatchingGroupTreeViewVisibility = Windows.Visibility.Visible) AndAlso ((Not Me.PatchingGroupTreeSelectedItem.Type = Me.ClientTreeSelectedItem.Type) OrElse (Not Me.PatchingGroupTreeSelectedItem.Id = Me.ClientTreeSelectedItem.Id)) Then
                RaiseEvent TreeSelectedItemChanged(Me.ClientTreeSelectedItem)
            ElseIf (Me.GroupTreeViewVisibility = Windows.Visibility.Visible) AndAlso ((Not Me.GroupTreeSelectedItem.Type = Me.ClientTreeSelectedItem.Type) OrElse (Not Me.GroupTreeSelectedItem.Id = Me.ClientTreeSelectedItem.Id)) Then
                RaiseEvent TreeSelectedItemChanged(Me.ClientTreeSelectedItem)
            End If
        End If
        Me.GroupTreeViewVisibility = Windows.Visibility.Collapsed
        Me.ClientTreeViewVisibility = Windows.Visibility.Visible
        Me.PatchingGroupTreeViewVisibility = Windows.Visibility.Collapsed
        Me.TreeTitleText = "Clients"
    End Sub

    Public ReadOnly Property SortByNameCommand As System.Windows.Input.ICommand
        Get
            Return Me._sortByNameCommand
        End Get
    End Property
    Private _sortByNameCommand As New IxbeDor.RelayCommand(AddressOf SortByNameAction)

    Private Sub SortByNameAction(prop As Object)
        ' Only the visible tree is sorted. The final Else covers the group tree. Items are
        ' collapsed first and only top-level items are reordered, so children keep their load
        ' order.
        If Me.ClientTreeViewVisibility = Windows.Visibility.Visible Then
            For Each ti As LTTreeViewItem In Me.ClientTreeItems
                ti.IsExpanded = False
            Next
            If _currentClientNameSortOrder = Forms.SortOrder.Ascending Then
                ' Item 0 (Global) stays pinned at the top while the rest is sorted. For example,
                ' with the state Ascending, [Global, Alpha, Beta, Gamma] becomes [Global, Gamma,
                ' Beta, Alpha]. GetRange needs at least one item, which the load methods provide
                ' through the Global entry. A new list is assigned through the property rather
                ' than sorting in place.
                Dim clientTreeItemsReversed = ClientTreeItems.GetRange(1, ClientTreeItems.Count - 1).OrderByDescending(Function(cti) cti.Name).ToList()
                clientTreeItemsReversed.Insert(0, ClientTreeItems.Item(0))
                Me.ClientTreeItems = clientTreeItemsReversed
                _currentClientNameSortOrder = Forms.SortOrder.Descending
            Else
                Dim clientTreeItemsReversed = ClientTreeItems.GetRange(1, ClientTreeItems.Count - 1).OrderBy(Function(cti) cti.Name).ToList()
                clientTreeItemsReversed.Insert(0, ClientTreeItems.Item(0))
                Me.ClientTreeItems = clientTreeItemsReversed
                _currentClientNameSortOrder = Forms.SortOrder.Ascending
            End If
        ElseIf Me.PatchingGroupTreeViewVisibility = Windows.Visibility.Visible Then
            For Each ti As LTTreeViewItem In Me.PatchingGroupTreeItems
                ti.IsExpanded = False
            Next
            If _currentPatchingGroupNameSortOrder = Forms.SortOrder.Ascending Then
                ' Same pinned-first sort as the client branch, applied to the patching tree.
                Dim patchingGroupTreeItemsReversed = PatchingGroupTreeItems.GetRange(1, PatchingGroupTreeItems.Count - 1).OrderByDescending(Function(cti) cti.Name).ToList()
                patchingGroupTreeItemsReversed.Insert(0, PatchingGroupTreeItems.Item(0))
                Me.PatchingGroupTreeItems = patchingGroupTreeItemsReversed
                _currentPatchingGroupNameSortOrder = Forms.SortOrder.Descending
            Else
                Dim patchingGroupTreeItemsReversed = PatchingGroupTreeItems.GetRange(1, PatchingGroupTreeItems.Count - 1).OrderBy(Function(cti) cti.Name).ToList()
                patchingGroupTreeItemsReversed.Insert(0, PatchingGroupTreeItems.Item(0))
                Me.PatchingGroupTreeItems = patchingGroupTreeItemsReversed
                _currentPatchingGroupNameSortOrder = Forms.SortOrder.Ascending
            End If
        Else
            For Each ti As LTTreeViewItem In Me.GroupTreeItems
                ti.IsExpanded = False
            Next
            If _currentGroupNameSortOrder = Forms.SortOrder.Ascending Then
                ' Same pinned-first sort, applied to the group tree.
                Dim groupTreeItemsReversed = GroupTreeItems.GetRange(1, GroupTreeItems.Count - 1).OrderByDescending(Function(cti) cti.Name).ToList()
                groupTreeItemsReversed.Insert(0, GroupTreeItems.Item(0))
                Me.GroupTreeItems = groupTreeItemsReversed
                _currentGroupNameSortOrder = Forms.SortOrder.Descending
            Else
                Dim groupTreeItemsReversed = GroupTreeItems.GetRange(1, GroupTreeItems.Count - 1).OrderBy(Function(cti) cti.Name).ToList()
                groupTreeItemsReversed.Insert(0, GroupTreeItems.Item(0))
                Me.GroupTreeItems = groupTreeItemsReversed
                _currentGroupNameSortOrder = Forms.SortOrder.Ascending
            End If
        End If
    End Sub

    Public ReadOnly Property SearchButtonCommand As System.Windows.Input.ICommand
        Get
            Return Me._searchButtonCommand
        End Get
    End Property
    Private _searchButtonCommand As New IxbeDor.RelayCommand(AddressOf SearchButtonAction)

    Private Sub SearchButtonAction(prop As Object)
        ' Toggles which of the two search buttons is shown. The search text itself is untouched.
        If Me.ShowSearchButtonVisibility = Visibility.Visible Then
            Me.HideSearchButtonVisibility = Visibility.Visible
            Me.ShowSearchButtonVisibility = Visibility.Collapsed
        Else
            Me.ShowSearchButtonVisibility = Visibility.Visible
            Me.HideSearchButtonVisibility = Visibility.Collapsed
        End If
    End Sub

    Public ReadOnly Property ClearSearchCommand As System.Windows.Input.ICommand
        Get
            Return Me._clearSearchCommand
        End Get
    End Property
    Private _clearSearchCommand As New IxbeDor.RelayCommand(AddressOf ClearSearchAction)

    Private Sub ClearSearchAction(prop As Object)
        ' Going through the SearchText setter shows the placeholder label and resets every item to
        ' visible and collapsed.
        Me.SearchText = ""
    End Sub

    Public ReadOnly Property SearchCommand As System.Windows.Input.ICommand
        Get
            Return Me._searchCommand
        End Get
    End Property
    Private _searchCommand As New IxbeDor.RelayCommand(AddressOf SearchAction)

    Private Sub SearchAction(prop As Object)
        ' Requires a non-Nothing command parameter. Its text becomes the filter through the
        ' SearchText setter.
        Me.SearchText = prop.ToString()
    End Sub

#End Region

    Public Sub LoadClientTree()
        ' Also runs from Refresh, so the selection made before the rebuild must be captured by
        ' Type and Id. The new tree is made of new item objects.
        Dim startTime As DateTime = Date.Now

        Dim trees As New List(Of LTTreeViewItem)

        trees.Add(GlobalTreeItem)
        Dim locations As List(Of Location)
        Dim clients As List(Of Client)

        ' Check if any TreeView item was selected on the previous view, 
        ' so tree can be expanded and selected item can remain selected.
        Dim selectedClientId As Integer = -1
        Dim selectedLocationId As Integer = -1
        Dim selectedTreeItem As LTTreeViewItem = Nothing


        ' Only one of the three remembered values is set. A Global selection is restored directly,
        ' while clients and locations are matched by Id as the new items are built.
        If Not (Me.ClientTreeSelectedItem Is Nothing) Then
            If Me.ClientTreeSelectedItem.Type = LTTreeViewItem.TreeViewItemType.Client Then
                selectedClientId = Me.ClientTreeSelectedItem.Id

            ElseIf Me.ClientTreeSelectedItem.Type = LTTreeViewItem.TreeViewItemType.Location Then
                selectedLocationId = Me.ClientTreeSelectedItem.Id

            ElseIf (Me.ClientTreeSelectedItem.Type = Me.GlobalTreeItem.Type AndAlso Me.ClientTreeSelectedItem.Id = Me.GlobalTreeItem.Id) Then
                selectedTreeItem = Me.GlobalTreeItem
            End If
        End If


        ' When FeatureBranch is off, both lists come from new units of work, ordered by name. When
        ' it is on, they are read from the cache DataSets, and any exception falls back to the
        ' unit-of-work query. The fallback replaces any rows already copied.
        If Not My.Settings.FeatureBranch Then
            locations = GetUnitOfWork.Locations.GetAll().OrderBy(Function(l) l.Name).ToList()
            clients = GetUnitOfWork.Clients.GetAll().OrderBy(Function(c) c.Name).ToList()
        Else
            modUtil.LogBackgroundEvent("PatchClientTreeViewModel getting clients and locations from cache")
            locations = New List(Of Location)
            Try
                Using rs As DataSet = objCache.RSLocations
                    ' An empty cache DataSet leaves an empty list without falling back to the
                    ' server. A DBNull name becomes an empty string through ToString.
                    If Not IsDataSetEmpty(rs) Then
                        For Each row As DataRow In rs.Tables(0).Rows
                            Dim l As New Location
                            l.LocationID = Convert.ToInt32(row("locationID"))
                            l.Name = row("Name").ToString
                            l.ClientID = Convert.ToInt32(row("ClientID"))
                            locations.Add(l)
                        Next
                    End If
                End Using

                ' Sorted here so clients and locations match the name order of the non-cache path.
                locations.Sort(Function(x, y) x.Name.CompareTo(y.Name))
            Catch ex As Exception
                modUtil.LogBackgroundEvent("Patch Manager Error getting locations from cache - making server call: " + ex.Message)
                locations = GetUnitOfWork.Locations.GetAll().OrderBy(Function(l) l.Name).ToList()
            End Try
            clients = New List(Of Client)
            Try
                Using rs As DataSet = objCache.RSClients
                    If Not IsDataSetEmpty(rs) Then
                        For Each row As DataRow In rs.Tables(0).Rows
                            Dim cli As New Client
                            cli.ClientID = Convert.ToInt32(row("ClientId"))
                            cli.Name = row("Name").ToString
                            clients.Add(cli)
                        Next
                    End If
                End Using

                clients.Sort(Function(x, y) x.Name.CompareTo(y.Name))
            Catch ex As Exception
                modUtil.LogBackgroundEvent("Patch Manager Error getting clients from cache - making server call: " + ex.Message)
                clients = GetUnitOfWork.Clients.GetAll().OrderBy(Function(c) c.Name).ToList()
            End Try
        End If

        ' Clients become top-level items after Global. Each client gathers its locations by
        ' ClientID as depth-1 children whose FullName is "Client \ Location". A location whose
        ' ClientID matches no client is never added to the tree.
        For Each c As Client In clients
            Dim clientTreeItem As New LTTreeViewItem
            clientTreeItem.Type = LTTreeViewItem.TreeViewItemType.Client
            clientTreeItem.Id = c.ClientID
            clientTreeItem.Name = c.Name
            clientTreeItem.FullName = c.Name
            ' Checked on every item, so the previously selected client or location is found in the
            ' rebuilt tree if it still exists.
            If selectedClientId = c.ClientID Then
                selectedTreeItem = clientTreeItem
            End If

            For Each loc As Location In locations.Where(Function(l) l.ClientID = c.ClientID)
                Dim locationTreeItem As New LTTreeViewItem
                locationTreeItem.Type = LTTreeViewItem.TreeViewItemType.Location
                locationTreeItem.Id = loc.LocationID
                locationTreeItem.Name = loc.Name
                locationTreeItem.FullName = c.Name + " \ " + loc.Name
                locationTreeItem.Depth = 1
                clientTreeItem.Children.Add(locationTreeItem)
                If selectedLocationId = loc.LocationID Then
                    selectedTreeItem = locationTreeItem
                End If
            Next

            trees.Add(clientTreeItem)

            ' Clear locations for this client, 
            ' so RemoveAll call will be executed faster during next iterations
            locations.RemoveAll(Function(l) l.ClientID = c.ClientID)

        Next

        ' The new list is name-ascending, so the toggle state is reset to match.
        ClientTreeItems = trees
        _currentClientNameSortOrder = Forms.SortOrder.Ascending
        ' The previous selection is kept when it was found. Otherwise the first client after
        ' Global is chosen, or Global itself when there are no clients. For example, if a selected
        ' location was deleted, the first client alphabetically becomes selected.
        If Not selectedTreeItem Is Nothing Then
            ClientTreeSelectedItem = selectedTreeItem
        Else
            If ClientTreeItems.Count > 1 Then
                ClientTreeSelectedItem = ClientTreeItems.Item(1)
            Else
                ClientTreeSelectedItem = ClientTreeItems.Item(0)

            End If
        End If
        ClientTreeSelectedItem.IsSelected = True

        ' Set only after a full build, so an exception above leaves the flag false and
        ' ShowClientsAction will try again.
        _clientTreeLoaded = True
        Dim ts As TimeSpan = Date.Now - startTime
        modUtil.LogBackgroundEvent($"PatchClientTreeView LoadClients Finished: {ts}")
    End Sub

    Private Sub LoadGroupTrees()
        ' -100 means no selection. It differs from Global's -1, so an empty selection cannot match
        ' the Global entry.
        Dim selectedGroupType As Integer = -100
        Dim selectedGroupID As Integer = -100
        Dim groupDictionary As New Dictionary(Of Integer, LTTreeViewItem)

        If Not (Me.GroupTreeSelectedItem Is Nothing) Then
            selectedGroupType = Me.GroupTreeSelectedItem.Type
            selectedGroupID = Me.GroupTreeSelectedItem.Id
        End If
        Dim selectedPatchingGroupType As Integer = -100
        Dim selectedPatchingGroupID As Integer = -100
        If Not (Me.PatchingGroupTreeSelectedItem Is Nothing) Then
            selectedPatchingGroupType = Me.PatchingGroupTreeSelectedItem.Type
            selectedPatchingGroupID = Me.PatchingGroupTreeSelectedItem.Id
        End If

        ' The dictionary maps Id to item so each group can find its parent. Dictionary.Add throws
        ' on a duplicate key, including a group whose GroupID is -1.
        groupDictionary.Add(GlobalTreeItem.Id, New LTTreeViewItem(GlobalTreeItem))

        Dim startTime As DateTime = Date.Now
        ' Ordering by Depth puts parents before their children, so a child's parent is already in
        ' the dictionary when the child arrives. A group with ParentID -1 is attached under the
        ' Global entry.
        For Each g In GetUnitOfWork.MasterGroups.GetAll().OrderBy(Function(x) x.Depth).ThenBy(Function(x) x.Name).ToList()
            Dim Item As New LTTreeViewItem
            Item.Id = g.GroupID
            Item.Type = LTTreeViewItem.TreeViewItemType.Group
            Item.GroupType = g.GroupType
            Item.ParentId = g.ParentID
            Item.Name = g.Name
            Item.FullName = g.FullName
            Item.Depth = g.Depth

            ' A group whose parent is missing becomes a root by forcing its Depth to 0, so the
            ' root filter below keeps it.
            If (groupDictionary.ContainsKey(Item.ParentId)) Then
                groupDictionary.Item(Item.ParentId).Children.Add(Item)
            Else
                Item.Depth = 0
            End If
            groupDictionary.Add(Item.Id, Item)
        Next

        ' Both remembered selections are looked up across every depth before the list is cut down
        ' to roots.
        Dim groupTreeTrees As List(Of LTTreeViewItem) = groupDictionary.Values.ToList
        Dim selectedTreeViewItem As LTTreeViewItem = groupTreeTrees.Find(Function(s) s.Type = selectedGroupType AndAlso s.Id = selectedGroupID)
        Dim selectedPatchingTreeViewItem As LTTreeViewItem = groupTreeTrees.Find(Function(s) s.Type = selectedPatchingGroupType AndAlso s.Id = selectedPatchingGroupID)
        'first group treeview
        groupTreeTrees.RemoveAll(Function(s) s.Depth <> 0)

        ' GroupTreeItems gets its own copy because groupTreeTrees is filtered again below and then
        ' becomes PatchingGroupTreeItems. Sharing one list would let the patching filter remove
        ' items from the group tree.
        Dim groupTreeTreesCopy(groupTreeTrees.Count - 1) As LTTreeViewItem
        groupTreeTrees.CopyTo(groupTreeTreesCopy)
        GroupTreeItems = groupTreeTreesCopy.ToList()
        _currentGroupNameSortOrder = Forms.SortOrder.Ascending

        ' The Contains check means only a previously selected root is restored. A nested selection
        ' falls back to item 1, or to item 0 when only one root exists. Item 0 requires a
        ' non-empty list.
        If selectedTreeViewItem IsNot Nothing AndAlso groupTreeTrees.Contains(selectedTreeViewItem) Then
            Me.GroupTreeSelectedItem = selectedTreeViewItem
        Else
            If GroupTreeItems.Count > 1 Then
                Me.GroupTreeSelectedItem = GroupTreeItems(1)
            Else
                Me.GroupTreeSelectedItem = GroupTreeItems(0)
            End If
        End If

        'Second group treeview: patching groups
        groupTreeTrees.RemoveAll(Function(s) Not s.GroupType = LTTreeViewItem.TreeViewItemGroupType.Patching)

        ' Only roots were filtered by GroupType. A patching root keeps all its children whatever
        ' their type, and a patching child under a non-patching root is dropped along with that
        ' root.
        PatchingGroupTreeItems = groupTreeTrees
        _currentPatchingGroupNameSortOrder = Forms.SortOrder.Ascending
        ' Same restore-or-fallback rule as the group tree. The tree is usually hidden here, so the
        ' setter raises no event.
        If selectedPatchingTreeViewItem IsNot Nothing AndAlso groupTreeTrees.Contains(selectedPatchingTreeViewItem) Then
            Me.PatchingGroupTreeSelectedItem = selectedPatchingTreeViewItem
        Else
            If PatchingGroupTreeItems.Count > 1 Then
                Me.PatchingGroupTreeSelectedItem = PatchingGroupTreeItems(1)
            Else
                Me.PatchingGroupTreeSelectedItem = PatchingGroupTreeItems(0)
            End If

        End If
        _groupTreeLoaded = True
        ' The timing starts after the dictionary is prepared, so it covers the query and the tree
        ' building.
        Dim ts As TimeSpan = Date.Now - startTime
        modUtil.LogBackgroundEvent($"PatchClientTreeView LoadGroupTrees: {ts}")
    End Sub

    Private Function GetUnitOfWork() As IUnitOfWork
        ' Each call creates a new unit of work. LoadClientTree may create up to two and
        ' LoadGroupTrees one, and none are disposed here.
        Return _unitOfWorkFactory.CreateUnitOfWork()
    End Function

    Private Sub PerformSearch()
        ' The client tree is filtered only when visible. Any other view, including the
        ' patching-group view, filters GroupTreeItems.
        If Me.ClientTreeViewVisibility = Visibility.Visible Then
            For Each treeItem As LTTreeViewItem In Me.ClientTreeItems()
                If String.IsNullOrEmpty(Me.SearchText) Then
                    ResetTreeItem(treeItem)
                Else
                    SearchTreeItem(treeItem)
                End If
            Next
        Else
            For Each treeItem As LTTreeViewItem In Me.GroupTreeItems
                If String.IsNullOrEmpty(Me.SearchText) Then
                    ResetTreeItem(treeItem)
                Else
                    SearchTreeItem(treeItem)
                End If
            Next
        End If
    End Sub

    Private Function SearchTreeItem(treeItem As LTTreeViewItem) As Boolean
        ' The match is a case-insensitive substring test on Name only, with both sides lower-cased
        ' using the current culture.
        If String.IsNullOrEmpty(SearchText) OrElse treeItem.Name.ToLower.Contains(SearchText.ToLower) Then
            treeItem.Visibility = Visibility.Visible
        Else
            treeItem.Visibility = Visibility.Collapsed
        End If

        Dim hasSearchedItem As Boolean
        ' Every child is visited, with no early exit, so each descendant's visibility is updated
        ' even after a match is found.
        If treeItem.Children.Count > 0 Then
            For Each childTreeItem In treeItem.Children
                If SearchTreeItem(childTreeItem) Then
                    hasSearchedItem = True
                End If
            Next
        End If

        ' A matching descendant forces the parent visible and expanded even when the parent's own
        ' name failed. For example, searching "main" shows and expands client "Acme" because its
        ' location "Main Office" matches. A parent that matches only by its own name stays
        ' collapsed.
        If hasSearchedItem Then
            treeItem.Visibility = Visibility.Visible
            treeItem.IsExpanded = True
        Else
            treeItem.IsExpanded = False
        End If

        ' The returned value is the final visibility, which lets the caller's loop promote
        ' ancestors.
        Return treeItem.Visibility = Visibility.Visible
    End Function

    Private Sub ResetTreeItem(treeItem As LTTreeViewItem)
        ' Undoes every search effect recursively: each item becomes visible and collapsed.
        treeItem.Visibility = Visibility.Visible
        treeItem.IsExpanded = False
        If treeItem.Children.Count > 0 Then
            For Each childTreeItem In treeItem.Children
                ResetTreeItem(childTreeItem)
            Next
        End If
        Return
    End Sub

    Public Sub Refresh()
        ' Rebuilds both trees even if the group trees were never shown, which also marks them as
        ' loaded. Previous selections are restored by Type and Id.
        LoadClientTree()
        LoadGroupTrees()
    End Sub
End Class
End Namespace
