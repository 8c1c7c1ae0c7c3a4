''' <summary>
''' Shows the roles detected for one computer id in a grid and lets the user delete them one at a
''' time. The grid is reloaded from the repository when the control loads, after the overrides
''' dialog closes, and after each confirmed delete. Refresh failures are only logged, while delete
''' failures are shown to the user.
''' </summary>
Public Class ViewDetectedRolesControl

    Private _compId As Integer
    Private _roles As List(Of DetectedRole)
    Private _repo As RoleDefinitionControlViewModel.RoleDefRepo

    Public Sub New(argCompId As Integer)
        InitializeComponent()
        _compId = argCompId
        _repo = New RoleDefinitionControlViewModel.RoleDefRepo(objdbfrm)
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        RefreshDetectionRoles()
    End Sub

    Private Sub OverridesButton_Click(sender As Object, e As EventArgs) Handles OverridesButton.Click
        Dim rdOverridesForm = New frmRoleDetectionOverrides(_compId)
        rdOverridesForm.ShowDialog()

        ' ShowDialog blocks until the dialog closes, so this reload picks up any overrides changed
        ' there.
        RefreshDetectionRoles()
    End Sub


    Private Sub RefreshDetectionRoles()
        Try
            ' If the repository call throws, neither the field nor the grid's data source changes,
            ' so the grid keeps showing the previous list.
            _roles = _repo.GetDetectedRoles(_compId)

            RoleDefGridControl.DataSource = _roles
        Catch ex As Exception
            modUtil.LogEvent("Error refreshing detection rolls: " & ex.Message)
        End Try
    End Sub

    Private Sub DeleteRoleButton_Click(sender As Object, e As EventArgs) Handles DeleteRoleButton.Click
        Try
            Dim selectedRows As Integer() = RoleDefGridView.GetSelectedRows()
            If (selectedRows IsNot Nothing AndAlso selectedRows.Length > 0) Then
                ' Only the first selected row is used, so a multi-row selection still deletes just
                ' one role.
                Dim selectedRow As DetectedRole = CType(RoleDefGridView.GetRow(selectedRows(0)), DetectedRole)
                If Windows.Forms.MessageBox.Show(String.Format("Are you sure you want to delete role {0} for this computer?", selectedRow.RoleName), "Delete Role", Windows.Forms.MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                    _repo.DeleteDetectedRole(selectedRow, _compId)
                    RefreshDetectionRoles()
                End If
            End If
        Catch ex As Exception
            Windows.Forms.MessageBox.Show("Error Deleting role - " & ex.Message)
        End Try
    End Sub

End Class
