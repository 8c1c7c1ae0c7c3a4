' A user control that lists the maintenance time frames for one window ID in a grouped ListView
' and adds, edits, deletes and duplicates them from toolstrip buttons. m_WindowID holds the window
' ID: it is set by the constructor, loaded on Load and reused by every button handler when it
' reloads the list. Each change goes through modMaintenanceWindows, then FullTreeRefresh, then
' LoadList. LoadList ends by calling ToggleButtons, so the selection-dependent buttons stay off
' until a row is selected.
Imports EvvaLinCommon

Public Class ucMaintenance_TimeFrames
#Region "TimeFrames Tab"
    ''' <summary>
    ''' Window ID whose time frames are shown. The parameterless constructor leaves it at 0, and
    ''' LoadList treats any value of 0 or less as "show nothing".
    ''' </summary>
    Dim m_WindowID As Integer

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_WindowID = 0
    End Sub

    Public Sub New(ByVal windowID As Integer)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_WindowID = windowID
    End Sub

    Private Sub ucMaintenance_Windows_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        m_WindowID = 0
    End Sub 'ucMaintenance_Windows_Disposed

    Private Sub ucMaintenance_Windows_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With the parameterless constructor this passes 0, so the list stays empty until LoadList
        ' is called with a positive ID.
        Call LoadList(m_WindowID)
    End Sub 'ucMaintenance_Windows_Load


    'LoadList
    Public Sub LoadList(ByVal windowID As Integer)


        ' Items are cleared before the ID check, so a non-positive ID leaves an empty list and
        ' returns before PrepareListView, FinishListView or ToggleButtons run.
        lstMaintenanceWindow.Items.Clear()

        If windowID <= 0 Then
            Exit Sub
        End If

        Dim liststate As modListView.ListViewState = modListView.PrepareListView(lstMaintenanceWindow)
        ' Only a positive ID replaces the stored one, and the button handlers reload with that ID.
        m_WindowID = windowID


        Dim datasetA As DataSet = modMaintenanceWindows.getMaintenanceTimeFrames(windowID)

        If Not datasetA Is Nothing Then
            If datasetA.Tables(0).Rows.Count > 0 Then
                Dim mwGroup As ListViewGroup = Nothing
                For Each MWRow As DataRow In datasetA.Tables(0).Rows
                    ' The first row creates the group, with header "Name - Comment". It is then
                    ' recreated from the same row because it is not yet in the ListView, and
                    ' added. From the second row on, Contains is true, so the group is kept. With
                    ' rows named A and B, both items go into group "A".
                    If mwGroup Is Nothing Then
                        mwGroup = New ListViewGroup(MWRow("Name").ToString, (MWRow("Name").ToString & " - " & MWRow("Comment").ToString))
                    End If

                    If (Not mwGroup Is Nothing) Then
                        If (lstMaintenanceWindow.Groups.Contains(mwGroup) = False) Then
                            mwGroup = New ListViewGroup(MWRow("Name").ToString, (MWRow("Name").ToString & " - " & MWRow("Comment").ToString))
                        End If
                    End If

                    If Not lstMaintenanceWindow.Groups.Contains(mwGroup) Then lstMaintenanceWindow.Groups.Add(mwGroup)

                    With lstMaintenanceWindow.Items
                        ' The first column shows the row's WindowID field and Tag holds
                        ' MaintenanceID. Edit, delete and duplicate parse these back as Integers.
                        With .Add(MWRow("WindowID").ToString)
                            .Name = "WindowID"
                            .Tag = MWRow("MaintenanceID")
                            ' DayOfWeek and Mode are stored as integer flags and turned into
                            ' display text by the module helpers.
                            .SubItems.Add(modMaintenanceWindows.getDaysFromFlag(CType(MWRow("DayOfWeek"), Integer))).Name = "DayOfWeek"
                            ' TimeStart goes through its string form into a Date, and only the
                            ' short time part is shown.
                            .SubItems.Add(CType(MWRow("TimeStart").ToString, Date).ToShortTimeString).Name = "TimeStart"
                            .SubItems.Add(MWRow("Duration").ToString).Name = "Duration"
                            .SubItems.Add(modMaintenanceWindows.getMaintenanceModeFromFlag(CType(MWRow("Mode"), Integer))).Name = "Mode"
                            .Group = mwGroup
                        End With
                    End With
                Next MWRow
                mwGroup = Nothing
            End If
            datasetA = Nothing
        End If

        ' Closes the PrepareListView call using the state it returned.
        modListView.FinishListView(liststate, True)

        'Setup toolstrip buttons
        ToggleButtons(False)
        Exit Sub
    End Sub 'LoadList

    Private Sub lstMaintenanceWindow_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstMaintenanceWindow.ColumnClick
        modListView.colSort(sender, e)
    End Sub 'lstMaintenanceWindow_ColumnClick

    Private Sub lstMaintenanceWindow_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstMaintenanceWindow.DoubleClick
        If lstMaintenanceWindow.SelectedItems.Count <= 0 Then Exit Sub
        btnEdit.PerformClick()
    End Sub 'lstMaintenanceWindow_DoubleClick

    Private Sub lstMaintenanceWindow_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstMaintenanceWindow.KeyUp
        'Handle Keyboard commands.
        Select Case e.KeyCode
            Case Keys.Delete
                ' Ctrl+Alt+Delete is ignored. A plain Delete clicks btnDelete, whose handler
                ' returns when nothing is selected.
                If e.Control And e.Alt Then
                    Exit Sub
                End If
                btnDelete.PerformClick()
            ' Ctrl+D duplicates the selected time frames.
            Case Keys.D
                If (e.Control) Then
                    If lstMaintenanceWindow.SelectedItems.Count <= 0 Then
                        Exit Sub
                    Else
                        btnDuplicate.PerformClick()
                    End If
                End If
        End Select
    End Sub 'lstMaintenanceWindow_KeyUp

    Private Sub lstMaintenanceWindow_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstMaintenanceWindow.SelectedIndexChanged
        ToggleButtons(CType(sender, ListView).SelectedItems.Count > 0)
    End Sub 'lstMaintenanceWindow_SelectedIndexChanged

    ''' <summary>
    ''' Toggles the buttons.
    ''' </summary>
    ''' <param name="value">if set to <c>true</c> [value].</param>
    Private Sub ToggleButtons(ByVal value As Boolean)
        ' Without ConfigureSystem permission, every button is disabled whatever the selection.
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ConfigureSystem) = False Then
            'Not allowed
            value = False
            btnNew.Enabled = False
        Else
            btnNew.Enabled = True
        End If

        btnEdit.Enabled = value
        btnDelete.Enabled = value
        btnDuplicate.Enabled = value
    End Sub 'ToggleButtons

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        ' A new time frame uses the current window ID with 0 as the second argument.
        Dim myForm As Form = modMaintenanceWindows.getMaintenanceTimeFrameForm(m_WindowID, 0)

        If Not myForm Is Nothing Then
            myForm.ShowDialog()
        End If

        ' Cancel skips the tree refresh, but the list below is reloaded in every case.
        If Not myForm Is Nothing AndAlso Not myForm.DialogResult = DialogResult.Cancel Then
            'refresh the treeview.
            Call FullTreeRefresh()
        End If

        If Not myForm Is Nothing Then myForm.Dispose()
        myForm = Nothing

        'Refresh listview
        LoadList(m_WindowID)
    End Sub 'btnNew_Click

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        If lstMaintenanceWindow.SelectedItems.Count <= 0 Then Exit Sub

        ' Only the first selected item is edited, using its Tag and first column value.
        Dim myForm As Form = modMaintenanceWindows.getMaintenanceTimeFrameForm(CType(lstMaintenanceWindow.SelectedItems(0).Tag, Integer), CType(lstMaintenanceWindow.SelectedItems(0).SubItems(0).Text, Integer))

        If Not myForm Is Nothing Then
            myForm.ShowDialog()
        End If

        If Not myForm Is Nothing AndAlso Not myForm.DialogResult = DialogResult.Cancel Then
            'refresh the treeview.
            Call FullTreeRefresh()
        End If

        If Not myForm Is Nothing Then myForm.Dispose()
        myForm = Nothing
        'Refresh listview
        LoadList(m_WindowID)
    End Sub 'btnEdit_Click

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If lstMaintenanceWindow.SelectedItems.Count <= 0 Then Exit Sub
        ' Each selected item is deleted by its first column value. The tree refresh and list
        ' reload run once, after the loop.
        For Each myItem As ListViewItem In lstMaintenanceWindow.SelectedItems
            modMaintenanceWindows.deleteMaintenanceTimeFrame(CType(myItem.SubItems(0).Text, Integer))
        Next
        'refresh the treeview.
        Call FullTreeRefresh()
        'Refresh listview
        LoadList(m_WindowID)
    End Sub 'btnDelete_Click

    Private Sub btnDuplicate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDuplicate.Click
        If lstMaintenanceWindow.SelectedItems.Count <= 0 Then Exit Sub
        For Each myItem As ListViewItem In lstMaintenanceWindow.SelectedItems
            ' Each selected item is duplicated in turn by its first column value.
            modMaintenanceWindows.duplicateMaintenanceTimeFrame(CType(myItem.SubItems(0).Text, Integer))
        Next
        'refresh the treeview.
        Call FullTreeRefresh()
        'Refresh listview
        LoadList(m_WindowID)
    End Sub

    Private Sub tsbCloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCloseButton.Click
        ' Closes the form that hosts this control, not just the control.
        Me.FindForm().Close()
    End Sub
#End Region
End Class
