' Sets up the location form's contacts list and managed services view, and checks backup size
' input and value ranges. LoadContactsMemberList needs objDB to be set. Its first successful call
' configures ContactsListView with columns, SQL and a filter on m_LocationID. Later calls only
' re-query the list with the settings already stored. LoadManagedServices sets the option bar's
' visibility before passing the location id and ManagedServiceRepository to the view's Init.
Imports EvvaLin.Data
Imports EvvaLin.Security
Imports EvvaLin.Library
Imports EvvaLin.Settings
Imports EvvaLin.InstallationKeySupport

Imports MireVia.ContactApiClient
Imports EvvaLin.ClientCenter.Controls.Locations.ManagedServices

Imports EvvaLin.Interfaces

Partial Public Class frmLocation
    Inherits System.Windows.Forms.Form

    Public Delegate Sub LoadData_Delgate(ByVal locationid As Integer)

    Private Sub LoadContactsMemberList()
        ' Without a database object nothing is configured or refreshed.
        If objDB Is Nothing Then
            Exit Sub
        End If

        ' A non-null m_objdb means an earlier call already configured the list, so the SQL filter
        ' below is built only on that first pass.
        If ContactsListView.m_objdb Is Nothing = False Then
            ContactsListView.RefreshList()
            Exit Sub
        End If
        With ContactsListView
            .SuspendLayout()
            .m_objdb = objDB
            ' These captions match the backticked aliases in FieldList. The id fields have no
            ' caption here.
            .ColumnList = New ArrayList(New String() {
                                        "Contact Name",
                                        "Client Name",
                                        "Contact Email",
                                        "Contact Phone",
                                        "Contact Cell",
                                        "Location"
        })
            .FieldList = New ArrayList(New String() {
                                                     "contacts.contactid", 'this field is hidden but is needed for setting the popup menu
                                                     "contacts.clientid",
                                                     "locations.locationid",
                                                     "CONCAT(contacts.LastName, ', ', contacts.FirstName) as `Contact Name`",
                                                     "contacts.email as `Contact Email`",
                                                     "contacts.phone as `Contact Phone`",
                                                     "contacts.cell as `Contact Cell`",
                                                     "clients.name as `Client Name`",
                                                     "locations.name as `Location`"})
            ' Contacts with no client still appear because of the LEFT JOINs. Rows with no
            ' location are removed by the filter on locations.locationid.
            .SQLBody = "FROM contacts  LEFT JOIN clients USING (clientid) LEFT JOIN locations USING (locationid)"
            .IDColumn = "contacts.contactid"
            ' The integer id is joined straight into the clause, so 42 gives "locations.locationid
            ' = 42".
            .SQLWhere = "locations.locationid = " & m_LocationID
            .SettingsName = "frmLocation Contacts"
            .SortField = "Contact Name"
            .ImageList = frmMain.imgListNav
            .IconControl = "28|"
            .SortOrder = SortOrder.None
            .HiddenList = New ArrayList
            .PrepareListItemHandler = AddressOf PrepareSubItem
            ' The list is cleared before the menus are linked and the rows are fetched again.
            .ClearList()
            ' The menus are linked to the clientid and locationid columns of each row.
            LabListview_LinkMenus(ContactsListView, "", "contacts.clientid", "locations.locationid", 0, 0, "", "")
            .RefreshList()
            .ResumeLayout()
        End With
    End Sub

    Private Sub LoadManagedServices(ByVal locationID As Integer)
        Me.LocationManagedServicesView.OptionBar.ExportButton.Visible = True
        Me.LocationManagedServicesView.OptionBar.ViewFlowLayoutPanel.Visible = True
        Me.LocationManagedServicesView.OptionBar.LocationEdit.Visible = False
        ' Init runs last, after the option bar's export, view and location-edit controls have
        ' their visibility set.
        Me.LocationManagedServicesView.Init(locationID, ManagedServiceRepository)
    End Sub

#Region " Properties "

    ''' <summary>
    ''' This shared handler for many fields and selectors has an empty body, so these events have no
    ''' effect here.
    ''' </summary>
    Private Sub txtCompany_TextChanged(sender As Control, e As EventArgs) Handles txtAddress.TextChanged, txtCity.TextChanged, txtState.TextChanged, txtZip.TextChanged, txtCountry.TextChanged, txtPhone.TextChanged, txtFax.TextChanged, txtComment.TextChanged, cbxContact.SelectedIndexChanged, cbxGroup.SelectedIndexChanged, cbxTemplate.SelectedIndexChanged, cbxPasswords.SelectedIndexChanged, cbxRouters.SelectedIndexChanged, txtRouterPort.TextChanged, txtSCDrive.TextChanged, txtSCUser.TextChanged, txtSCPass.TextChanged, txtSCRouterIP.TextChanged, txtSCExtra1.TextChanged, txtSCExtra2.TextChanged, AlertTemplateSelector.AlertTemplateChanged, TicketCategoryComboBox.SelectedIndexChanged

    End Sub

#End Region


    Private Sub Address2TextBox_TextChanged(sender As Object, e As System.EventArgs) Handles Address2TextBox.TextChanged
        ' Any change to the second address line enables btnAddNew.
        btnAddNew.Enabled = True
    End Sub

    Private Sub txtBackupSize_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtBackupSize.KeyPress
        Try
            ' For a digit, the key is appended to the whole current text and rejected if the
            ' result passes 100. For example, "10" plus "5" gives 105 and is blocked, while "10"
            ' plus "0" gives 100 and is allowed.
            If (e.KeyChar >= "0" And e.KeyChar <= "9") Then
                Dim NewVal = $"{txtBackupSize.Text}{e.KeyChar}"

                If (CInt(NewVal) > 100) Then
                    e.Handled = True
                End If

                e.KeyChar = e.KeyChar
            ElseIf (Convert.ToInt32(e.KeyChar) = 8) Then
                e.KeyChar = e.KeyChar
            Else
                e.Handled = True
            End If
        Catch ex As Exception
            modUtil.LogEvent($"Application fail validating maximum file size. Ex: {ex.Message}")
        End Try

    End Sub

    ''' <summary>
    ''' Checks whether value lies within the inclusive bounds min to max, compared as the named
    ''' type. The type name is matched case-insensitively. An unknown type, or a value that fails to
    ''' convert, is logged and gives False. For example, INTEGER 10 against 1 and 10 gives True, and
    ''' 11 gives False.
    ''' </summary>
    Private Function isValidRange(value As Object, valueType As String, min As Object, max As Object) As Boolean
        Try
            Select Case valueType.ToUpperInvariant()

                Case "INTEGER"
                    If (Convert.ToInt32(value) < Convert.ToInt32(min) OrElse Convert.ToInt32(value) > Convert.ToInt32(max)) Then
                        Return False
                    Else
                        Return True
                    End If

                Case "DOUBLE"
                    ' Because the checks are negated, a NaN value fails both comparisons and
                    ' returns False.
                    If (Not (Convert.ToDouble(value) >= Convert.ToDouble(min)) OrElse Not (Convert.ToDouble(value) <= Convert.ToDouble(max))) Then
                        Return False
                    Else
                        Return True
                    End If

                Case "DECIMAL"
                    If (Convert.ToDecimal(value) < Convert.ToDecimal(min) OrElse Convert.ToDecimal(value) > Convert.ToDecimal(max)) Then
                        Return False
                    Else
                        Return True
                    End If

                Case "DATE"
                    If (Convert.ToDateTime(value) < Convert.ToDateTime(min) OrElse Convert.ToDateTime(value) > Convert.ToDateTime(max)) Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    modUtil.LogEvent("Unsupported type comparison")

            End Select

        Catch ex As Exception
            modUtil.LogEvent($"Invalid Type comparison. Ex: {ex.Message}")
        End Try

        ' This is reached only for an unsupported type or after a caught conversion error.
        Return False
    End Function

    ''' <summary>
    ''' The group box's Enter event has an empty handler.
    ''' </summary>
    Private Sub gbxBackup_Enter(sender As System.Object, e As System.EventArgs) Handles gbxBackup.Enter

    End Sub
End Class
