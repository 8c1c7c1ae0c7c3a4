''' <summary>
''' Lists maintenance windows in a list view and lets the user add, edit, delete or reload them.
''' Selecting a row passes its ID, read from the first column, to Maintenance_TimeFrames.LoadList,
''' and an empty selection passes 0. Add and edit open a dialog built by modMaintenanceWindows, run
''' a full tree refresh unless it was cancelled, and always reload the list afterwards. Button and
''' time-frame enablement depends on both the current selection and the user's permissions.
''' </summary>
Public Class ucMaintenance_Windows
    Private Sub ucMaintenanceWindows_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Rebuilds the list from scratch with columns in this order: ID, name, comment, last date,
    ''' last user, frames, locations, groups. A blank comment is shown as "No Comment". Clearing the
    ''' items drops any selection, so the controls are reset to their no-selection state at the end.
    ''' </summary>
    Public Sub LoadList()
        lstMaintenanceWindows.Items.Clear()
        ' The returned state must be handed back to FinishListView once filling is done, so keep
        ' the two calls paired.
        Dim lState As modListView.ListViewState = modListView.PrepareListView(lstMaintenanceWindows)
        Dim ds As DataSet = modMaintenanceWindows.getMaintenanceWindows
        If ds IsNot Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                For Each dr As DataRow In ds.Tables(0).Rows
                    ' The item text is the MaintenanceID. The edit, delete and selection handlers
                    ' convert it back with CInt, so it must stay in the first column.
                    With lstMaintenanceWindows.Items.Add(dr("MaintenanceID").ToString)
                        .SubItems.Add(dr("Name").ToString)
                        If dr("Comment").ToString.Length > 0 Then
                            .SubItems.Add(dr("Comment").ToString)
                        Else
                            .SubItems.Add("No Comment")
                        End If
                        .SubItems.Add(dr("Last_Date").ToString)
                        .SubItems.Add(dr("Last_User").ToString)
                        .SubItems.Add(dr("Frames").ToString)
                        .SubItems.Add(dr("Locations").ToString)
                        .SubItems.Add(dr("Groups").ToString)
                    End With
                Next
            End If
            ds.Dispose()
        End If
        ds = Nothing
        modListView.FinishListView(lState, True)
        toggleControls(False)
    End Sub

    Private Sub Splitter1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Splitter1.MouseEnter
        DirectCast(sender, Splitter).BackColor = System.Drawing.SystemColors.Highlight
    End Sub

    Private Sub Splitter1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Splitter1.MouseLeave
        DirectCast(sender, Splitter).BackColor = System.Drawing.SystemColors.Control
    End Sub

    Private Sub btnNewWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewWindow.Click
        ' Passes 0 here, while the edit handler passes the selected ID.
        Dim dForm As Form = modMaintenanceWindows.getMaintenanceWindowForm(0)
        If dForm IsNot Nothing Then
            ' GetHicon creates an unmanaged icon handle that Icon.FromHandle does not take
            ' ownership of. It is therefore released with DestroyIcon only after the modal dialog
            ' has closed.
            Dim hNewIcon As IntPtr = DirectCast(btnNewWindow.Image, Bitmap).GetHicon
            dForm.Icon = System.Drawing.Icon.FromHandle(hNewIcon)
            dForm.ShowDialog()
            LibWrap.DestroyIcon(hNewIcon)
        End If
        ' Only a non-cancelled dialog triggers the tree refresh. The list is reloaded in either
        ' case.
        If dForm IsNot Nothing AndAlso dForm.DialogResult <> Windows.Forms.DialogResult.Cancel Then
            modUtil.FullTreeRefresh()
        End If
        If dForm IsNot Nothing Then dForm.Dispose()
        dForm = Nothing
        LoadList()
    End Sub

    Private Sub btnEditWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditWindow.Click
        If lstMaintenanceWindows.SelectedItems.Count <= 0 Then Exit Sub
        Dim eForm As Form = modMaintenanceWindows.getMaintenanceWindowForm(CInt(lstMaintenanceWindows.SelectedItems(0).Text))
        If eForm IsNot Nothing Then
            Dim hEditIcon As IntPtr = DirectCast(btnEditWindow.Image, Bitmap).GetHicon
            eForm.Icon = System.Drawing.Icon.FromHandle(hEditIcon)
            eForm.ShowDialog()
            LibWrap.DestroyIcon(hEditIcon)
        End If
        If eForm IsNot Nothing AndAlso eForm.DialogResult <> Windows.Forms.DialogResult.Cancel Then
            modUtil.FullTreeRefresh()
        End If
        If eForm IsNot Nothing Then eForm.Dispose()
        eForm = Nothing
        LoadList()
    End Sub

    Private Sub btnDeleteWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteWindow.Click
        If lstMaintenanceWindows.SelectedItems.Count <= 0 Then Exit Sub
        ' Every selected row is deleted, not just the first one.
        For Each lvi As ListViewItem In lstMaintenanceWindows.SelectedItems
            modMaintenanceWindows.deleteMaintenanceWindow(CInt(lvi.SubItems(0).Text))
        Next
        ' Time frames are reloaded with 0, the same value the selection handler uses when nothing
        ' is selected.
        Maintenance_TimeFrames.LoadList(0)
        modUtil.FullTreeRefresh()
        LoadList()
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        LoadList()
    End Sub

    Private Sub lstMaintenanceWindows_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstMaintenanceWindows.ColumnClick
        modListView.colSort(sender, e)
    End Sub

    Private Sub lstMaintenanceWindows_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstMaintenanceWindows.DoubleClick
        If lstMaintenanceWindows.SelectedItems.Count <= 0 Then Exit Sub
        btnEditWindow.PerformClick()
    End Sub

    Private Sub lstMaintenanceWindows_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstMaintenanceWindows.KeyUp
        Select Case e.KeyCode
            Case Keys.Delete
                ' Delete is ignored only when Ctrl and Alt are both held.
                If e.Control And e.Alt Then Exit Sub
                btnDeleteWindow.PerformClick()
        End Select
    End Sub

    Private Sub lstMaintenanceWindows_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstMaintenanceWindows.SelectedIndexChanged
        toggleControls(lstMaintenanceWindows.SelectedItems.Count > 0)
        ' Only the first selected item's ID is used when several rows are selected.
        If lstMaintenanceWindows.SelectedItems.Count > 0 Then Maintenance_TimeFrames.LoadList(CInt(lstMaintenanceWindows.SelectedItems(0).Text)) Else Maintenance_TimeFrames.LoadList(0)
    End Sub

    ''' <summary>
    ''' New depends on the add/modify permission alone. Edit and the time-frame control need a
    ''' selection plus add/modify. Delete needs a selection plus the remove/delete permission.
    ''' </summary>
    Private Sub toggleControls(ByVal value As Boolean)
        btnNewWindow.Enabled = (g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.AddModify_MyView_Condition))
        btnEditWindow.Enabled = (value) AndAlso (g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.AddModify_MyView_Condition))
        Maintenance_TimeFrames.Enabled = (value) AndAlso (g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.AddModify_MyView_Condition))
        btnDeleteWindow.Enabled = (value) AndAlso (g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.RemoveDelete_MyView_Condition))
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' Closes whichever form hosts this control.
        Me.FindForm.Close() 'close the Maintenance window
    End Sub
End Class
