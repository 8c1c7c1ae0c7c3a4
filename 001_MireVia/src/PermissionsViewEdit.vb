Public Class PermissionsViewEdit
    ''' <summary>
    ''' Happens when list of edit permissions changes 
    ''' </summary>
    ''' <param name="sender">control</param>
    ''' <param name="e">event args</param>
    <System.ComponentModel.Browsable(True),
    System.ComponentModel.Description("Happens when list of edit permissions changes")>
    Public Shadows Event EditPermissionsChanged As EventHandler

    ''' <summary>
    ''' Happens when list of view permissions changes 
    ''' </summary>
    ''' <param name="sender">control</param>
    ''' <param name="e">event args</param>
    <System.ComponentModel.Browsable(True),
    System.ComponentModel.Description("Happens when list of view permissions changes")>
    Public Shadows Event ViewPermissionsChanged As EventHandler

    ''' <summary>
    ''' Happens when available permissions list changes 
    ''' </summary>
    ''' <param name="sender">control</param>
    ''' <param name="e">event args</param>
    <System.ComponentModel.Browsable(True),
    System.ComponentModel.Description("Happens when the list of available permissions changes")>
    Public Shadows Event AvailablePermissionsChanged As EventHandler

    ''' <summary>
    ''' All available permissions
    ''' </summary>
    ''' <value>IEnumerable of String</value>
    Private _availablePermissions As New List(Of String)
    Public Property AvailablePermissions As IEnumerable(Of String)
        Get
            ' This returns the internal list itself, not a copy.
            Return _availablePermissions
        End Get
        Set(value As IEnumerable(Of String))
            ' convert values to an array
            value = (From pr As String In value
                     Select pr.Trim).ToArray

            ' If arrays are not equal set them to be equal
            If Not value.OrderBy(Function(pr) pr).SequenceEqual(_availablePermissions) Then
                _availablePermissions = value.ToList

                ' sort the available permissions
                _availablePermissions.Sort()

                ' call the internal update function
                UpdateListsInternal()

                ' raise availablePermissionsChanged event
                RaiseEvent AvailablePermissionsChanged(Me, Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Current View Permissions
    ''' </summary>
    ''' <value>IEnumerable of String</value>
    Public Property ViewPermissions As IEnumerable(Of String)
        Get
            ' This is read lazily, so enumerating it later shows the items in the box at that
            ' time.
            Return ViewPermissionsListBox.Items.Cast(Of String).AsEnumerable
        End Get
        Set(value As IEnumerable(Of String))
            ' convert values to an array
            value = (From pu As String In value
                     Select pu.Trim).ToArray

            ' if current view permissions are different from the passed in permissions reset them
            If Not value.Equals(ViewPermissionsListBox.Items.Cast(Of String).AsEnumerable) Then
                ' Entries not in the available list are dropped straight away, so set
                ' AvailablePermissions before this property. No change event is raised here unless
                ' entries get dropped.
                ViewPermissionsListBox.Items.Clear()
                ViewPermissionsListBox.Items.AddRange(value.ToArray)
                UpdateListsInternal()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Edit permissions 
    ''' </summary>
    ''' <value>IEnumerable of String</value>
    Public Property EditPermissions As IEnumerable(Of String)
        Get
            Return EditPermissionsListBox.Items.Cast(Of String).AsEnumerable
        End Get
        Set(value As IEnumerable(Of String))
            ' convert values to an array
            value = (From pv As String In value
                     Select pv.Trim).ToArray

            ' if current edit permissions are different from the passed in permissions reset them
            If Not value.Equals(EditPermissionsListBox.Items.Cast(Of String).AsEnumerable) Then
                ' Entries not in the available list are dropped straight away, so set
                ' AvailablePermissions before this property.
                EditPermissionsListBox.Items.Clear()
                EditPermissionsListBox.Items.AddRange(value.ToArray)
                UpdateListsInternal()
            End If

        End Set
    End Property

    ''' <summary>
    ''' Create a PermissionsViewEdit
    ''' </summary>
    Public Sub New()
        ' Used by the designer, so the control starts with no permissions.
        MyClass.New(Nothing, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Create a PermissionsViewEdit with particular settings
    ''' </summary>
    ''' <param name="availPerms">available permissions list</param>
    ''' <param name="viewPerms">view permissions list</param>
    ''' <param name="editPerms">edit permissions list</param>
    Public Sub New(Byval availPerms As IEnumerable(Of String), Byval viewPerms As IEnumerable(Of String),
                   Byval editPerms As IEnumerable(Of String))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        If Not availPerms Is Nothing Then
            ' Unlike the property setters, the constructor does not trim values. View and edit
            ' lists are loaded only when an available list is given.
            _availablePermissions = availPerms.ToList
            _availablePermissions.Sort()
            If Not viewPerms Is Nothing Then
                ViewPermissionsListBox.Items.AddRange(viewPerms.ToArray)
            End If
            If Not editPerms Is Nothing Then
                EditPermissionsListBox.Items.AddRange(editPerms.ToArray)
            End If
        End If

        ' Entries passed in that are not available are removed here.
        UpdateListsInternal()
    End Sub

    ''' <summary>
    ''' Clears the permissions
    ''' </summary>
    Public Sub Clear(Optional  alsoClearAvailablePerms As Boolean = False)
        ViewPermissionsListBox.Items.Clear()
        EditPermissionsListBox.Items.Clear()

        ' No change events are raised by Clear.
        If alsoClearAvailablePerms Then _availablePermissions.Clear()

        BuildMenu(viewContextMenu, ViewPermissionsListBox)
        BuildMenu(editContextMenu, EditPermissionsListBox)
    End Sub

    ''' <summary>
    ''' Handles removing permissions
    ''' </summary>
    ''' <param name="sender">control</param>
    ''' <param name="e">event args</param>
    Private Sub RemovePerm(ByVal sender As Object, ByVal e As EventArgs) Handles RemoveViewPermissionButton.Click, RemoveEditPermissionButton.Click

        Dim permsBox As ListBox
        Dim menu As ContextMenu

        If sender Is RemoveViewPermissionButton Then
            permsBox = ViewPermissionsListBox
            menu = viewContextMenu
        ElseIf sender Is RemoveEditPermissionButton Then
            permsBox = EditPermissionsListBox
            menu = editContextMenu
        Else
            Return
        End If

        Dim selection As ListBox.SelectedIndexCollection = permsBox.SelectedIndices()
        ' Take the count before removing anything, because removing items also shrinks the
        ' selection.
        Dim removedAny As Boolean = selection.Count > 0

        ' Walk the indices from last to first so earlier indices stay valid. With indices 1 and 3
        ' selected, removing 3 first leaves item 1 where it was.
        For q As Integer = selection.Count - 1 To 0 Step -1
            permsBox.Items.RemoveAt(selection.Item(q))
        Next

        BuildMenu(menu, permsBox)

        If removedAny Then
            If permsBox Is ViewPermissionsListBox Then
                RaiseEvent ViewPermissionsChanged(Me, Nothing)
            Else
                RaiseEvent EditPermissionsChanged(Me, Nothing)
            End If
        End If
      
    End Sub

    ''' <summary>
    ''' Drop any view or edit entry that is not in the available list, rebuild both menus, and raise
    ''' a change event only for a list that lost entries.
    ''' </summary>
    Private Sub UpdateListsInternal()

        Dim viewChanged As Boolean = False, editChanged As Boolean = False

        ' Loop over a copied list so that removing items from the list box doesn't disturb the
        ' loop.
        For Each perm As String In ViewPermissionsListBox.Items.Cast(Of String).AsEnumerable.ToList
            If Not _availablePermissions.Contains(perm) Then
                ViewPermissionsListBox.Items.Remove(perm)
                viewChanged = True
            End If
        Next

        For Each perm As String In EditPermissionsListBox.Items.Cast(Of String).AsEnumerable.ToList
            If Not _availablePermissions.Contains(perm) Then
                EditPermissionsListBox.Items.Remove(perm)
                editChanged = True
            End If
        Next

        BuildMenu(viewContextMenu, ViewPermissionsListBox)
        BuildMenu(editContextMenu, EditPermissionsListBox)

        If viewChanged Then
            RaiseEvent ViewPermissionsChanged(Me, Nothing)
        End If

        If editChanged Then
            RaiseEvent EditPermissionsChanged(Me, Nothing)
        End If

    End Sub

    Private viewContextMenu As New ContextMenu
    Private editContextMenu As New ContextMenu

    ''' <summary>
    ''' Each menu offers only the available permissions that are not already in its box, so adding
    ''' from it never makes a duplicate. It has to be rebuilt after every change to the box.
    ''' </summary>
    Private Sub BuildMenu(ByRef menu As ContextMenu, ByRef box As ListBox)

        menu.MenuItems.Clear()

        For Each perm As String In _availablePermissions
            If Not box.Items.Contains(perm) Then
                menu.MenuItems.Add(perm, New EventHandler(AddressOf MenuHandler))
            End If
        Next

        box.ContextMenu = menu

    End Sub

    Private Sub PermissionsListBox_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles _
        ViewPermissionsListBox.MouseDoubleClick,
        EditPermissionsListBox.MouseDoubleClick

        ' Both handled list boxes are ListBox, so this conversion holds.
        Dim permBox As ListBox = sender

        If sender Is ViewPermissionsListBox Then
            If permBox.SelectedItems.Count > 0 Then
                ' Only the first selected item is removed, even when several are selected.
                permBox.Items.RemoveAt(permBox.SelectedIndex)

                BuildMenu(viewContextMenu, ViewPermissionsListBox)

                RaiseEvent ViewPermissionsChanged(Me, Nothing)
            End If
        ElseIf sender Is EditPermissionsListBox Then
            If permBox.SelectedItems.Count > 0 Then
                permBox.Items.RemoveAt(permBox.SelectedIndex)

                BuildMenu(editContextMenu, EditPermissionsListBox)

                RaiseEvent EditPermissionsChanged(Me, Nothing)
            End If
        End If

    End Sub

    Private Sub MenuHandler(sender As Object, e As EventArgs)

        ' SourceControl is the list box the menu was shown for, whether it came from a right-click
        ' or from an Add button.
        Dim clickedItem As MenuItem = sender, permBox As ListBox = clickedItem.GetContextMenu.SourceControl

        ' The box is sorted, so the new item takes its alphabetical place.
        permBox.Items.Add(clickedItem.Text)

        If permBox Is ViewPermissionsListBox Then

            BuildMenu(viewContextMenu, ViewPermissionsListBox)

            RaiseEvent ViewPermissionsChanged(Me, Nothing)

        ElseIf permBox Is EditPermissionsListBox Then

            BuildMenu(editContextMenu, EditPermissionsListBox)

            RaiseEvent EditPermissionsChanged(Me, Nothing)

        End If

    End Sub

    Private Sub AddButtonAction(sender As Object, e As EventArgs) Handles AddViewPermissionButton.Click, AddEditPermissionButton.Click

        If sender Is AddViewPermissionButton Then
            ' Show the menu at the centre of the list box. The division gives a Double, which is
            ' rounded to an Integer for the point.
            viewContextMenu.Show(ViewPermissionsListBox, New Point(ViewPermissionsListBox.Width / 2, ViewPermissionsListBox.Height / 2))
        ElseIf sender Is AddEditPermissionButton Then
            editContextMenu.Show(EditPermissionsListBox, New Point(EditPermissionsListBox.Width / 2, EditPermissionsListBox.Height / 2))
        End If

    End Sub

    ''' <summary>
    ''' Handles when the delete button is pressed while focus is in the list box
    ''' </summary>
    Private Sub HandleDeleteButton(sender As Object, e As KeyEventArgs) Handles ViewPermissionsListBox.KeyUp, EditPermissionsListBox.KeyUp
        If e.KeyCode = Keys.Delete Then
            If sender Is ViewPermissionsListBox Then
                ' internally perform the delete function by emulating a button click
                RemoveViewPermissionButton.PerformClick()
            ElseIf sender Is EditPermissionsListBox Then
                RemoveEditPermissionButton.PerformClick()
            End If
        End If
    End Sub

End Class
