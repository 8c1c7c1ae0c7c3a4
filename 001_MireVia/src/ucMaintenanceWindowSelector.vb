' Lets the user pick a maintenance window from a combo box, shows that window's comment, and
' raises MaintenanceWindowChanged with the chosen ID whenever the selection changes. Setting
' WindowID stores the ID and calls loadData, which rebuilds the list and selects the matching
' entry. That selection change runs the SelectedIndexChanged handler, which rereads m_WindowID
' from the combo. Two buttons open modal dialogs to create a window or edit the selected window's
' time frames, both gated by the EditSystemAdvancedSettings permission.
Imports EvvaLinCommon

Public Class ucMaintenanceWindowSelector
    Private Sub ucMaintenanceWindowSelector_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        m_WindowID = 0
    End Sub

    Public Event MaintenanceWindowChanged(ByVal value As Object, ByVal e As EventArgs)

    Private m_WindowID As Integer

    Public Sub loadData()

        ' Without objdbfrm nothing is loaded, so the list and button states stay as they were.
        If objdbfrm Is Nothing Then Return

        Try
            cbxMaintenanceWindow.Items.Clear()
            ' Index 0 is a placeholder carrying ID 0 after a Chr(0) separator; later code treats
            ' index 0 or ID 0 as no window selected.
            cbxMaintenanceWindow.Items.Add("Not Selected " & Chr(0) & "0")
            cbxMaintenanceWindow.Items.AddRange(getMaintenanceWindowsList.ToArray)
            ' Assigning SelectedIndex fires SelectedIndexChanged, which overwrites m_WindowID from
            ' the chosen item and raises the change event.
            cbxMaintenanceWindow.SelectedIndex = FindInCombo(cbxMaintenanceWindow, m_WindowID, 0)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Maintenance Windows", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        btnNewWindow.Enabled = g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditSystemAdvancedSettings)
        btnEditTimeFrames.Enabled = (cbxMaintenanceWindow.SelectedIndex > 0 AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditSystemAdvancedSettings))

    End Sub
    Private Sub cbxMaintenanceWindow_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxMaintenanceWindow.SelectedIndexChanged
        m_WindowID = GetIDFromCombo(cbxMaintenanceWindow)
        ' The placeholder yields ID 0 and takes the Else branch, which disables time-frame
        ' editing.
        If m_WindowID > 0 Then
            btnEditTimeFrames.Enabled = g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditSystemAdvancedSettings)
            lblMaintenanceWindow_Comment.Text = getMaintenanceComment(m_WindowID)
            If lblMaintenanceWindow_Comment.Text.Length = 0 Then
                lblMaintenanceWindow_Comment.Text = "No Comment Defined for " & cbxMaintenanceWindow.Text
            End If
        Else
            btnEditTimeFrames.Enabled = False
            lblMaintenanceWindow_Comment.Text = "No Maintenance Window Selected"
        End If
        RaiseEvent MaintenanceWindowChanged(m_WindowID, Nothing)
    End Sub

    Private Sub btnNewWindow_Click(sender As System.Object, e As System.EventArgs) Handles btnNewWindow.Click
        Dim frm As Form = getMaintenanceWindowForm(0)
        If frm IsNot Nothing Then
            ' GetHicon creates an unmanaged icon handle that Icon.FromHandle does not own, so it
            ' is freed with DestroyIcon only after the dialog is closed and disposed.
            Dim hIcon As IntPtr = DirectCast(btnNewWindow.Image, Bitmap).GetHicon
            frm.Icon = Icon.FromHandle(hIcon)
            frm.ShowDialog()
            frm.Dispose()
            LibWrap.DestroyIcon(hIcon)
            ' Reloading afterwards lists the new window, while m_WindowID keeps the previous
            ' selection.
            FullTreeRefresh()
            loadData()
        End If
        frm = Nothing
    End Sub
    Private Sub btnEditTimeFrames_Click(sender As System.Object, e As System.EventArgs) Handles btnEditTimeFrames.Click
        If cbxMaintenanceWindow.SelectedIndex > 0 Then
            Dim frm As Form = getMaintenanceTimeFramesForm(GetIDFromCombo(cbxMaintenanceWindow), cbxMaintenanceWindow.Text)
            If frm IsNot Nothing Then
                Dim hIcon As IntPtr = DirectCast(btnEditTimeFrames.Image, Bitmap).GetHicon
                frm.Icon = Icon.FromHandle(hIcon)
                frm.ShowDialog()
                frm.Dispose()
                LibWrap.DestroyIcon(hIcon)
            End If
            frm = Nothing
        End If
    End Sub
    Public Property WindowID() As Integer
        Get
            Return m_WindowID
        End Get
        Set(value As Integer)
            m_WindowID = value
            loadData()
        End Set
    End Property

    Public Property AlignComments As ContentAlignment
        Get
            Return lblMaintenanceWindow_Comment.TextAlign
        End Get
        Set(value As ContentAlignment)
            lblMaintenanceWindow_Comment.TextAlign = value
        End Set
    End Property
End Class
