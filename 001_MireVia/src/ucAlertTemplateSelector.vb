' A user control lets the user pick an alert template from a combo box, shows that template's
' comment, and opens dialogs to create a template or edit its items. Setting AlertTemplateID
' stores the ID and calls LoadData, which rebuilds the list and tries to select the matching
' entry. Selection changes update the stored ID, the edit button and the comment label, then raise
' AlertTemplateChanged. After either dialog closes, LoadData runs again so the list reflects any
' edits while keeping the current ID.
Imports System.ComponentModel
Imports EvvaLinCommon

Public Class ucAlertTemplateSelector
    Public Event AlertTemplateChanged(sender As Control, e As EventArgs)

    Private m_TemplateID As Integer
    Public Sub New()
        InitializeComponent()
    End Sub
    Private Sub ucAlertTemplateSelector_Disposed(sender As Object, e As EventArgs) _
        Handles Me.Disposed
        m_TemplateID = 0
    End Sub

    Public Sub LoadData()
        If objdbfrm Is Nothing Then
            ' For design-time
            Exit Sub
        End If

        Try
            ' Populate the alert templates in the combobox and some initial data.
            cbxAlertTemplate.Items.Clear()
            ' Index 0 is a placeholder entry, and the rest of the control treats index 0 or an ID
            ' of 0 as no template selected.
            cbxAlertTemplate.Items.Add("Not Selected " & Chr(0) & "0")
            cbxAlertTemplate.Items.AddRange(getAlertTemplatesList().ToArray)
            ' Try to match the parameter'd ID
            cbxAlertTemplate.SelectedIndex =
                FindInCombo(cbxAlertTemplate, m_TemplateID, 0)
        Catch
        End Try

        btnNewAlertTemplate.Enabled =
             g_Permissions.SystemAccess(
             PermissionsManager.UserPermissions.EDITOR)

        ' Editing needs both EDITOR access and a real template, meaning any index above the
        ' placeholder.
        btnEditAlerts.Enabled =
             cbxAlertTemplate.SelectedIndex > 0 AndAlso g_Permissions.SystemAccess(
             PermissionsManager.UserPermissions.EDITOR)

    End Sub
    Private Sub btnNewAlertTemplate_Click(sender As Object, e As EventArgs) _
        Handles btnNewAlertTemplate.Click
        Dim frm = getAlertTemplateForm(0)
        If frm IsNot Nothing Then
            ' GetHicon creates an unmanaged icon handle that Icon.FromHandle does not own, so it
            ' is released with DestroyIcon only after the dialog is disposed.
            Dim hIcon As IntPtr = CType(btnNewAlertTemplate.Image, Bitmap).GetHicon
            frm.Icon = Icon.FromHandle(hIcon)
            frm.ShowDialog()
            frm.Dispose()
            LibWrap.DestroyIcon(hIcon)
            FullTreeRefresh()
            ' Reloading keeps m_TemplateID, so the previous choice is reselected if it still
            ' matches an entry.
            LoadData()
        End If
        frm = Nothing
    End Sub
    Private Sub btnEditAlertTemplate_Click(sender As Object, e As EventArgs) _
        Handles btnEditAlerts.Click
        If cbxAlertTemplate.SelectedIndex <= 0 Then Exit Sub

        Dim frm = getAlertTemplateItemsForm(GetIDFromCombo(cbxAlertTemplate), _
                                            cbxAlertTemplate.Text)
        If frm IsNot Nothing Then
            Dim hIcon As IntPtr = CType(btnEditAlerts.Image, Bitmap).GetHicon
            frm.Icon = Icon.FromHandle(hIcon)
            frm.ShowDialog()
            frm.Dispose()
            LibWrap.DestroyIcon(hIcon)
            LoadData()
        End If
        frm = Nothing
    End Sub

    Private Sub cbxAlertTemplate_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles cbxAlertTemplate.SelectedIndexChanged
        ' This handler can also run when LoadData sets SelectedIndex, so the event may fire
        ' without user action.
        m_TemplateID = GetIDFromCombo(cbxAlertTemplate)
        If m_TemplateID > 0 Then
            btnEditAlerts.Enabled = g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EDITOR)
            lblAlertTemplate_Comment.Text = getAlertTemplateComment(m_TemplateID)
            If lblAlertTemplate_Comment.Text.Length = 0 Then
                lblAlertTemplate_Comment.Text = "No Comment Defined for " & cbxAlertTemplate.Text
            End If
        Else
            btnEditAlerts.Enabled = False
            lblAlertTemplate_Comment.Text = "No Alert Template Selected."
        End If
        ' The event passes Nothing as its EventArgs, so handlers must not rely on e.
        RaiseEvent AlertTemplateChanged(Me, Nothing)

    End Sub

    Public Property AlertTemplateID As Integer
        Get
            Return m_TemplateID
        End Get
        Set(value As Integer)
            ' Setting the ID reloads the whole list rather than only changing the selection.
            m_TemplateID = value
            LoadData()
        End Set
    End Property

    Public Property AlignComment As ContentAlignment
        Get
            Return lblAlertTemplate_Comment.TextAlign
        End Get
        Set(value As ContentAlignment)
            lblAlertTemplate_Comment.TextAlign = value
        End Set
    End Property
End Class
