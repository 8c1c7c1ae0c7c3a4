' An advanced-options dialog that hides itself when finished instead of closing.
' SetBackupTypeSpecificFields switches the incremental-only checkboxes and shows or hides the
' retention tab, using a page reference saved in the constructor. OK, Cancel and an intercepted
' close each set DialogResult, mark the form finished, raise AddJobDialogClosed and hide the form.
' The browse buttons fill the command path boxes from a file dialog, and the retention checkbox
' and throttling trackbar keep their dependent controls in step.
Imports System.Windows.Forms
Imports EvvaLinCommon
Imports Constants = EvvaLinCommon.FrequentlyUsedDefinitions

Public Class frmSPAdvancedOptions
#Region "Private Variables"
    ''' <summary>
    ''' FormClosing only intercepts a close while this is False, and nothing shown sets it back to
    ''' False.
    ''' </summary>
    Private _isFormFinished As Boolean = False
    ' RetentionPolicy Tab Page is being removed for now, will be kept however
    ' for future use.  Keep track of the page separately in case someone wants
    ' to go back and forth...we don't re-instantiate pages when adding them.
    Private _retentionPolicyTabPage As TabPage = Nothing
#End Region

#Region "Custom Events"
    ''' <summary>
    ''' Raised just before the form hides, on OK, on Cancel and on an intercepted close.
    ''' </summary>
    Friend Event AddJobDialogClosed()
#End Region

#Region "Constructor(s)"
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        MyBase.New()
        InitializeComponent()

        ' Stash off the retention-policy tab
        Me._retentionPolicyTabPage = tpRetention

    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Disabling the checkboxes does not clear their Checked state, so values set while incremental
    ''' was on remain readable.
    ''' </summary>
    Public Sub SetBackupTypeSpecificFields(argIncrementalBackup As Boolean)
        If (argIncrementalBackup) Then
            ' Must not turn on any other fields the lower level code does
            ' not expect.
            chkBackupDifferentials.Enabled = True
            chkImageSelfHealing.Enabled = True
            chkImageUnexecutedTask.Enabled = True

            ' The Contains guards make repeated calls with the same argument do nothing, and a
            ' re-added page goes to the end of the tab strip.
            If (Not tcMainTabs.TabPages.Contains(_retentionPolicyTabPage)) Then
                tcMainTabs.TabPages.Add(_retentionPolicyTabPage)
            End If
        Else
            ' Must not turn off any other fields the lower level code expects
            ' to be the lowest common denominator.
            chkBackupDifferentials.Enabled = False
            chkImageSelfHealing.Enabled = False
            chkImageUnexecutedTask.Enabled = False

            If (tcMainTabs.TabPages.Contains(_retentionPolicyTabPage)) Then
                tcMainTabs.TabPages.Remove(_retentionPolicyTabPage)
            End If
        End If
    End Sub
#End Region

#Region "Private Methods (event handlers)"

    'Only one instance of this dialog can be running at once... Kind of a hack
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Acceptance is reported as Yes, not OK, so callers must compare against Yes.
        DialogResult = DialogResult.Yes
        _isFormFinished = True
        ' Raised before hiding, so handlers can still read the form's fields.
        RaiseEvent AddJobDialogClosed()
        Me.Visible = False
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
        _isFormFinished = True
        RaiseEvent AddJobDialogClosed()
        Me.Visible = False
    End Sub

    Private Sub btnCommandsBrowsePreSnapshot_Click(sender As Object, e As EventArgs) _
        Handles btnCommandsBrowsePreSnapshot.Click
        ' The dialog is prefilled only when the box names an existing file, so a missing path is
        ' not passed in. Cancelling leaves the box unchanged, and Using disposes the dialog.
        Using dlgOpenFile As New OpenFileDialog
            dlgOpenFile.Multiselect = False
            If (txtCommandsPreSnapshot.Text.Length > 0) Then
                If (IO.File.Exists(txtCommandsPreSnapshot.Text)) Then
                    dlgOpenFile.FileName = txtCommandsPreSnapshot.Text
                End If
            End If
            Dim browseOKCancel As DialogResult = dlgOpenFile.ShowDialog()
            If (browseOKCancel = DialogResult.OK) Then
                txtCommandsPreSnapshot.Text = dlgOpenFile.FileName
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Same flow as the pre-snapshot browse, for the post-snapshot command box.
    ''' </summary>
    Private Sub btnCommandsBrowsePostSnapshot_Click(sender As Object, e As EventArgs) _
        Handles btnCommandsBrowsePostSnapshot.Click
        Using dlgOpenFile As New OpenFileDialog
            dlgOpenFile.Multiselect = False
            If (txtCommandsPostSnapshot.Text.Length > 0) Then
                If (IO.File.Exists(txtCommandsPostSnapshot.Text)) Then
                    dlgOpenFile.FileName = txtCommandsPostSnapshot.Text
                End If
            End If
            Dim browseOKCancel As DialogResult = dlgOpenFile.ShowDialog()
            If (browseOKCancel = DialogResult.OK) Then
                txtCommandsPostSnapshot.Text = dlgOpenFile.FileName
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Same flow again, for the post-backup command box.
    ''' </summary>
    Private Sub btnCommandsBrowsePostBackup_Click(sender As Object, e As EventArgs) _
        Handles btnCommandsBrowsePostBackup.Click
        Using dlgOpenFile As New OpenFileDialog
            dlgOpenFile.Multiselect = False
            If (txtCommandsPostBackup.Text.Length > 0) Then
                If (IO.File.Exists(txtCommandsPostBackup.Text)) Then
                    dlgOpenFile.FileName = txtCommandsPostBackup.Text
                End If
            End If
            Dim browseOKCancel As DialogResult = dlgOpenFile.ShowDialog()
            If (browseOKCancel = DialogResult.OK) Then
                txtCommandsPostBackup.Text = dlgOpenFile.FileName
            End If
        End Using
    End Sub

    Private Sub chkRetentionEnabled_CheckedChanged(sender As Object, e As EventArgs) _
        Handles chkRetentionEnabled.CheckedChanged
        lblImagesToRetain.Enabled = chkRetentionEnabled.Checked
        nudImagesToRetain.Enabled = chkRetentionEnabled.Checked
        rbRetentionDeleteBoth.Enabled = chkRetentionEnabled.Checked
        rbRetentionDeleteIncremental.Enabled = chkRetentionEnabled.Checked
        chkRetentionEnforceBeforeNextFull.Enabled = chkRetentionEnabled.Checked
    End Sub

    Private Sub tbarBackupThrottling_Scroll(sender As Object, e As EventArgs) Handles tbarBackupThrottling.Scroll
        ' Scroll is raised only by user movement, so setting Value in code does not update the
        ' text. Dragging to 40 shows "40".
        txtPerformanceThrottling.Text = tbarBackupThrottling.Value.ToString()
    End Sub

    Private Sub frmAdvancedOptions_FormClosing(sender As Object, e As FormClosingEventArgs) _
        Handles Me.FormClosing
        ' The first close, such as from the title-bar button, becomes a Cancel. e.Cancel keeps the
        ' instance alive but hidden so it can be shown again. After that, closes go through.
        If (Not _isFormFinished) Then
            DialogResult = DialogResult.Cancel : _isFormFinished = True : RaiseEvent AddJobDialogClosed()
            Me.Visible = False : e.Cancel = True
        End If
    End Sub

#End Region

End Class
