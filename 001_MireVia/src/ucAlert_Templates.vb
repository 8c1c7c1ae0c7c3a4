' Shows a list of alert templates and lets permitted users create, edit and delete them through a
' dialog form, while a child control shows the items of the selected template. LoadList fills the
' list from getAlertTemplates and selects the first row. That selection raises
' SelectedIndexChanged, which enables the buttons by permission and loads the child control. New
' and Edit open the form from getAlertTemplateForm and, on OK, refresh the tree and reload the
' list; Delete reloads both lists after removing each selected template.
Option Explicit On

Imports EvvaLinCommon

Public Class ucAlert_Templates
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub ucAlert_Templates_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed

    End Sub

    Private Sub ucAlert_Templates_Load(sender As Object, e As EventArgs) Handles Me.Load


    End Sub

    ''' <summary>
    ''' Each row of the first table becomes one item whose text is AlertActionID, followed by Name,
    ''' Comment, Last_User, Last_Date and AlertCount columns. Edit and selection later pass that
    ''' text on as the template key.
    ''' </summary>
    Public Sub LoadList()
        Try
            lstTemplates.Items.Clear()
            ' The state returned here is handed back to FinishListView once the rows are added, so
            ' the two calls bracket the filling of the list.
            Dim ListState As ListViewState = PrepareListView(lstTemplates)
            Dim DataSet As System.Data.DataSet = getAlertTemplates()
            If DataSet IsNot Nothing Then
                If DataSet.Tables(0).Rows.Count > 0 Then
                    lstTemplates.SelectedItems.Clear()
                    For Each Row As DataRow In DataSet.Tables(0).Rows
                        Dim itmX As ListViewItem = lstTemplates.Items.Add(Row("AlertActionID").ToString)
                        itmX.SubItems.Add(Row("Name").ToString)
                        ' A DBNull or empty comment gives a zero-length string, so the column
                        ' shows "No Comment" instead of a blank.
                        If Row("Comment").ToString.Length > 0 Then
                            itmX.SubItems.Add(Row("Comment").ToString)
                        Else
                            itmX.SubItems.Add("No Comment")
                        End If
                        itmX.SubItems.Add(Row("Last_User").ToString)
                        itmX.SubItems.Add(Row("Last_Date").ToString)
                        itmX.SubItems.Add(Row("AlertCount").ToString)
                        itmX = Nothing
                    Next
                End If
                DataSet.Dispose()
            End If
            DataSet = Nothing
            FinishListView(ListState, True)
            ' Edit, Delete and the item panel stay disabled until a row is selected; selecting the
            ' first row below raises SelectedIndexChanged, which enables them again and loads its
            ' items.
            toggleControls(False)
            If lstTemplates.Items.Count > 0 Then lstTemplates.Items(0).Selected = True
        Catch ex As Exception
            ' Any failure is only logged, so the list may be left partly filled.
            LogEvent("AlertTemplates: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The splitter is highlighted while the mouse is over it and reset on leave.
    ''' </summary>
    Private Sub Splitter1_MouseEnter(sender As Object, e As EventArgs) Handles Splitter1.MouseEnter
        DirectCast(sender, Splitter).BackColor = SystemColors.Highlight
    End Sub
    Private Sub Splitter1_MouseLeave(sender As Object, e As EventArgs) Handles Splitter1.MouseLeave
        DirectCast(sender, Splitter).BackColor = SystemColors.Control
    End Sub


    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        Try
            ' The form gets 0 here, where btnEdit passes the selected row's AlertActionID.
            Dim AlertTemplateFrm As Form = getAlertTemplateForm(0)
            Dim hIcon As IntPtr = IntPtr.Zero
            If AlertTemplateFrm IsNot Nothing Then
                ' Icon.FromHandle does not take ownership of the handle from GetHicon, so it is
                ' released with DestroyIcon only after the form is disposed.
                hIcon = CType(btnNew.Image, Bitmap).GetHicon
                AlertTemplateFrm.Icon = Icon.FromHandle(hIcon)
                AlertTemplateFrm.ShowDialog()
            End If
            ' The tree and list are reloaded only when the dialog closes with OK, so a cancelled
            ' dialog leaves the list as it was.
            If AlertTemplateFrm.DialogResult = Windows.Forms.DialogResult.OK Then
                FullTreeRefresh()
                LoadList()
            End If
            If AlertTemplateFrm IsNot Nothing Then AlertTemplateFrm.Dispose()
            If hIcon <> IntPtr.Zero Then LibWrap.DestroyIcon(hIcon)
            AlertTemplateFrm = Nothing
        Catch ex As Exception
            LogEvent("AlertTemplates: " & ex.Message)
        End Try
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        Try
            If lstTemplates.SelectedItems.Count > 0 Then
                ' The item text is the AlertActionID put there by LoadList.
                Dim AlertTemplateFrm As Form = getAlertTemplateForm(lstTemplates.SelectedItems(0).Text)
                Dim hIcon As IntPtr = IntPtr.Zero
                If AlertTemplateFrm IsNot Nothing Then
                    hIcon = CType(btnEdit.Image, Bitmap).GetHicon
                    AlertTemplateFrm.Icon = Icon.FromHandle(hIcon)
                    AlertTemplateFrm.ShowDialog()
                End If
                If AlertTemplateFrm.DialogResult = Windows.Forms.DialogResult.OK Then
                    FullTreeRefresh()
                    LoadList()
                End If
                If AlertTemplateFrm IsNot Nothing Then AlertTemplateFrm.Dispose()
                If hIcon <> IntPtr.Zero Then LibWrap.DestroyIcon(hIcon)
                AlertTemplateFrm = Nothing
            End If
        Catch ex As Exception
            LogEvent("AlertTemplates: " & ex.Message)
        End Try
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Try
            If lstTemplates.SelectedItems.Count > 0 Then
                ' Every selected row is deleted by its first column, the AlertActionID. Afterwards
                ' the tree is refreshed, the item panel is given 0, and the list is reloaded.
                For Each item As ListViewItem In lstTemplates.SelectedItems
                    deleteAlertTemplate(item.SubItems(0).Text)
                Next

                FullTreeRefresh()
                UcAlert_TemplateItems1.LoadList(0)
                Me.LoadList()

            End If
        Catch ex As Exception
            LogEvent("AlertTemplates: " & ex.Message)
        End Try
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        LoadList()
    End Sub

    Private Sub lstTemplates_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lstTemplates.ColumnClick
        colSort(sender, e)
    End Sub

    Private Sub lstTemplates_DoubleClick(sender As Object, e As EventArgs) Handles lstTemplates.DoubleClick
        If lstTemplates.SelectedItems.Count > 0 Then
            btnEdit.PerformClick()
        End If
    End Sub

    Private Sub lstTemplates_KeyUp(sender As Object, e As KeyEventArgs) Handles lstTemplates.KeyUp
        Select Case e.KeyCode
            Case Keys.Delete
                ' Delete pressed with both Ctrl and Alt held is ignored; any other Delete press
                ' acts like the Delete button.
                If e.Control = True And e.Alt = True Then Exit Select
                btnDelete.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' With no selection, the item panel is loaded with 0 and the controls are disabled.
    ''' </summary>
    Private Sub lstTemplates_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstTemplates.SelectedIndexChanged
        toggleControls(lstTemplates.SelectedItems.Count > 0)
        If lstTemplates.SelectedItems.Count > 0 Then
            UcAlert_TemplateItems1.LoadList(lstTemplates.SelectedItems(0).Text)
        Else
            UcAlert_TemplateItems1.LoadList(0)
        End If
    End Sub

    ''' <summary>
    ''' New depends only on AlertAdmin. Edit and the item panel also need a selected row. Delete
    ''' needs a selected row plus SystemFullAdmin. For example, an AlertAdmin user without
    ''' SystemFullAdmin can edit but never delete.
    ''' </summary>
    Private Sub toggleControls(value As Boolean)
        btnNew.Enabled = g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.AlertAdmin)
        btnEdit.Enabled = (value AndAlso g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.AlertAdmin))
        btnDelete.Enabled = (value AndAlso g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.SystemFullAdmin))
        UcAlert_TemplateItems1.Enabled = (value AndAlso g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.AlertAdmin))
    End Sub

    Private Sub tspCloseButton_Click(sender As Object, e As EventArgs) Handles tspCloseButton.Click
        ' Closes the whole form hosting this control, not just the control.
        Me.FindForm().Close()
    End Sub

    Private Sub UcAlert_TemplateItems1_Load(sender As Object, e As EventArgs) Handles UcAlert_TemplateItems1.Load

    End Sub
End Class
