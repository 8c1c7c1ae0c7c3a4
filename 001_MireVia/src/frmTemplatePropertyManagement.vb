' Lets the user list, add, edit and delete rows of the TemplateAvailableProperties table. On load
' the form takes the shared database object, fills the list view and disables buttons and the
' delete menu according to the user's permissions. Selecting a row copies its name and description
' into the text boxes, locks the name, and shows Edit and Delete in place of Add. ClearEntries
' returns the form to add mode. Add and Edit run the same input checks, and every successful write
' refills the list and clears the entries.
Imports System.Text.RegularExpressions
Imports EvvaLin.Data
Imports EvvaLinCommon

Public Class frmTemplatePropertyManagement

    ''' <summary>
    ''' Holds the name from the last successful add or edit, so code holding the form can read it
    ''' after it closes.
    ''' </summary>
    Public LastAddedProperty As String = ""
    ''' <summary>
    ''' Set to True only after a confirmed delete.
    ''' </summary>
    Public ChangeMade As Boolean = False
    Private objDB As db
    ''' <summary>
    ''' btnAdd inserts only while this is True, and ClearEntries sets it back to True.
    ''' </summary>
    Private mDoingAdd As Boolean = True

    ''' <summary>
    ''' Serves as a template: Load adds a clone of it to the list's context menu after the
    ''' permission check, so a disabled state carries over to the clone.
    ''' </summary>
    Private DeleteMenu As New MenuItem("Delete Property", AddressOf DeleteListView)

    ''' <summary>
    ''' Deletes the row for the first selected item, using the PropertyId that FillProperties stored
    ''' in the item's Tag, after a Yes/No confirmation. Both the context menu and btnDelete call it,
    ''' and neither argument is read.
    ''' </summary>
    Friend Sub DeleteListView(sender As Object, e As EventArgs)
        Try
            Dim tmpListView As ListView.SelectedListViewItemCollection = lstProperties.SelectedItems
            Dim li As ListViewItem
            Dim strSQL As String
            If tmpListView IsNot Nothing AndAlso tmpListView.Count > 0 Then
                li = tmpListView(0)

                Dim ans As String = String.Format("Delete '{0}' (This will only remove the Property from the database lookup, not remove existing properties assigned to templates)?", li.Text)

                If MsgBox(ans, MsgBoxStyle.YesNo, "Delete Property?") = vbYes Then
                    strSQL =
                        String.Format("Delete from TemplateAvailableProperties where PropertyId = {0}",
                                      li.Tag)
                    objDB.Execute(strSQL)
                    ' Refills the list so the deleted row disappears, then flags the change and
                    ' resets the form to add mode.
                    FillProperties()
                    ChangeMade = True
                    ClearEntries()
                End If
            Else
                MessageBox.Show("No entry selected for deletion")
            End If
        Catch e_err As Exception
            LogEvent("Error in delete function:" & e_err.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the list from every row of the table: the name becomes the item text, the
    ''' description becomes the first subitem, and the id goes into Tag. When the query returns
    ''' nothing, the list stays empty but FinishListView still runs.
    ''' </summary>
    Private Sub FillProperties()
        Try
            lstProperties.Items.Clear()

            Dim objDS As DataSet = objDB.ExecuteDataTable("SELECT PropertyId,PropertyName,PropertyDescription From TemplateAvailableProperties")

            Dim listState As ListViewState = PrepareListView(lstProperties)

            Dim tmpColor As Color = Color.White
            Dim li As ListViewItem
            If objDS IsNot Nothing AndAlso objDS.Tables.Count > 0 AndAlso objDS.Tables(0).Rows.Count > 0 Then
                For Each tmpRow As DataRow In objDS.Tables(0).Rows
                    ' Column indexes follow the SELECT order: 0 is PropertyId, 1 is PropertyName
                    ' and 2 is PropertyDescription.
                    li = lstProperties.Items.Add(tmpRow(1).ToString())
                    li.Tag = tmpRow(0).ToString()
                    li.BackColor = tmpColor
                    li.SubItems.Add(tmpRow(2).ToString())
                    li = Nothing
                    ' Each following row gets the colour returned by swapColor for the previous
                    ' one, starting from white.
                    tmpColor = swapColor(tmpColor)
                Next
            End If
            FinishListView(listState, True)
        Catch e_err As Exception
            LogEvent("Error filling in properties:" & e_err.Message)

        End Try
    End Sub

    Private Sub frmTemplatePropertyManagement_Load(ByVal sender As Object, ByVal e As EventArgs) _
        Handles MyBase.Load
        Try
            ' Must be assigned before FillProperties, because every query in the form goes through
            ' objDB.
            objDB = objdbfrm
            FillProperties()
            ' Without AddEditSystemSettings the Add and Edit buttons are disabled; without
            ' DeleteSystemSettings the Delete button and menu are disabled.
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AddEditSystemSettings) = False Then
                btnAdd.Enabled = False
                btnEdit.Enabled = False
            End If
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.DeleteSystemSettings) = False Then
                btnDelete.Enabled = False
                DeleteMenu.Enabled = False
            End If

            lstProperties.ContextMenu = New ContextMenu()
            lstProperties.ContextMenu.MenuItems.Add(DeleteMenu.CloneMenu)
            ListView_AddCommonMenu(lstProperties)
        Catch e_err As Exception
            LogEvent("Error loading:" & e_err.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the text boxes, unlocks the name, drops the selection and shows only Add, so the next
    ''' click of btnAdd inserts a new row.
    ''' </summary>
    Private Sub ClearEntries()
        TextBoxName.Text = ""
        TextBoxName.ReadOnly = False
        TextBoxDescription.Text = ""
        lstProperties.SelectedItems.Clear()
        btnEdit.Visible = False
        btnDelete.Visible = False
        btnAdd.Visible = True
        TextBoxName.Text = ""
        TextBoxName.ReadOnly = False
        TextBoxDescription.Text = ""
        mDoingAdd = True
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        Try

            ' Name length must be 3 to 50 characters.
            If TextBoxName.Text.Length < 3 OrElse TextBoxName.Text.Length > 50 Then
                MessageBox.Show("Name must be between 3 and 50 characters")
                Exit Sub
            End If

            ' The pattern has no anchors, so Match returns only the first run of allowed
            ' characters. Comparing that run with the whole text forces every character to be
            ' allowed. For example, "ab-cd" matches "ab", which differs from the text and is
            ' rejected, while "my_prop1" passes.
            Dim myRegex As Regex = New Regex("[A-Za-z0-9_]+")
            If myRegex.Match(TextBoxName.Text).Value <> TextBoxName.Text Then
                MessageBox.Show("Name may only have Alphanumeric characters and an underscore (_).")
                Exit Sub
            End If

            ' Description length must be 1 to 255 characters.
            If TextBoxDescription.Text.Length < 1 OrElse TextBoxDescription.Text.Length > 255 Then
                MessageBox.Show("Description must be between 1 and 255 characters")
                Exit Sub
            End If


            If mDoingAdd Then
                'Verify Not already defined
                Dim tmpstr As String = objDB.GetSQL(
                    "SELECT PropertyId from TemplateAvailableProperties where PropertyName='" &
                    modDBaseHelper.CheckString(TextBoxName.Text, "", True) & "'", "-9999")

                If tmpstr <> "-9999" Then
                    MessageBox.Show("Property name '" & TextBoxName.Text & "' already appears to exist")
                    Exit Sub
                End If

                ' PropertyGuid is generated by the database through UUID(); the two text values
                ' are passed through CheckString first.
                Dim strSQL As String = String.Format("INSERT INTO " &
                                                     "TemplateAvailableProperties(PropertyName,PropertyDescription,PropertyGuid) " &
                                                     "VALUES('{0}','{1}',UUID())",
                                                     modDBaseHelper.CheckString(TextBoxName.Text, "", True),
                                                     modDBaseHelper.CheckString(TextBoxDescription.Text, "", True))
                Dim lng As Integer = objDB.ExecuteSQLL(strSQL)
                ' ExecuteSQLL signals failure with -9999. In that case the form keeps its entries
                ' and the list is not refilled.
                If lng = (-9999) Then
                    MessageBox.Show("Error adding value to database")
                    Exit Sub
                End If
                LastAddedProperty = TextBoxName.Text

                FillProperties()
                ClearEntries()
            End If
        Catch e_err As Exception
            LogEvent("Error ButtonAddProperty_Click_1:" & e_err.Message)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.Click
        ClearEntries()
    End Sub

    ''' <summary>
    ''' Applies the same checks as Add, then updates the description of the row whose name matches
    ''' the read-only name box, which holds the selected row's name.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEdit.Click
        Try

            If TextBoxName.Text.Length < 3 OrElse TextBoxName.Text.Length > 50 Then
                MessageBox.Show("Name must be between 3 and 50 characters")
                Exit Sub
            End If

            Dim myRegex As Regex = New Regex("[A-Za-z0-9_]+")
            If myRegex.Match(TextBoxName.Text).Value <> TextBoxName.Text Then
                MessageBox.Show("Name may only have Alphanumeric characters and an underscore (_).")
                Exit Sub
            End If

            If TextBoxDescription.Text.Length < 1 OrElse TextBoxDescription.Text.Length > 255 Then
                MessageBox.Show("Description must be between 1 and 255 characters")
                Exit Sub
            End If

            Dim strSQL As String = String.Format("Update TemplateAvailableProperties Set " &
                                                 "PropertyDescription='{1}' " &
                                                 "Where PropertyName='{0}'",
                                                 modDBaseHelper.CheckString(TextBoxName.Text, "", True),
                                                 modDBaseHelper.CheckString(TextBoxDescription.Text, "", True))

            Dim lng As Integer = objDB.ExecuteSQLL(strSQL)
            If lng = (-9999) Then
                MessageBox.Show("Error Updating value to database")
                Exit Sub
            End If
            ' Set on edit as well, so after an edit it holds the edited name.
            LastAddedProperty = TextBoxName.Text

            FillProperties()
            ClearEntries()

        Catch e_err As Exception
            LogEvent("Error ButtonAddProperty_Click_1:" & e_err.Message)
        End Try


    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click
        ' Sends the button through the same confirmation and delete path as the context menu.
        DeleteListView(lstProperties, Nothing)
    End Sub

    Private Sub lstProperties_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles lstProperties.SelectedIndexChanged
        Try
            ' Only the first selected item is used to fill the boxes; SubItems(0) is the item
            ' text, meaning the name.
            Dim tmpListView As ListView.SelectedListViewItemCollection = lstProperties.SelectedItems

            If tmpListView IsNot Nothing AndAlso tmpListView.Count > 0 Then
                btnEdit.Visible = True
                btnDelete.Visible = True
                btnAdd.Visible = False
                TextBoxName.Text = tmpListView.Item(0).SubItems(0).Text
                TextBoxName.ReadOnly = True
                TextBoxDescription.Text = tmpListView.Item(0).SubItems(1).Text
            Else
                ' No selection restores the add-mode layout like ClearEntries, but leaves
                ' mDoingAdd unchanged.
                btnEdit.Visible = False
                btnDelete.Visible = False
                btnAdd.Visible = True
                TextBoxName.Text = ""
                TextBoxName.ReadOnly = False
                TextBoxDescription.Text = ""
            End If

        Catch e_err As Exception
            LogEvent("Error in delete function:" & e_err.Message)
        End Try
    End Sub

End Class
