' Fills the client editing form from the database for one client, and loads its related lists.
' LoadData records the client ID, fills the ticket-category combo box and the global category
' label, sets menu and button states from permissions, and copies one clients row into the text
' boxes, checkboxes and support-contract controls. LoadData also stores m_ClientID and m_permid,
' which LoadLicense and LoadPermissions read, so it has to run before them. LoadProducts,
' LoadLicense and LoadProjects fill per-client list views, while LoadManagedServices hands the ID
' to a separate view. Small handlers flag an empty name box, close the form and move a
' double-clicked user group back into a context menu.
Imports EvvaLinCommon
Imports EvvaLin.Interfaces

Partial Public Class frmClients
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the combo list from the cached category strings, then selects the client's own
    ''' category or the "&lt;Use Global&gt;" entry, and shows the global category's name in the
    ''' label.
    ''' </summary>
    Private Sub LoadTicketCategories()
        Dim replyParts As String()
        Dim categoryList As ArrayList

        ' ID 0 means "use the global category"; it is added first so it sits at index 0, which the
        ' fallback branch relies on when it sets SelectedIndex to 0.
        Dim statusOption As New SimpleDataHolder(0, "<Use Global>")
        TicketCategoryComboBox.Items.Clear()
        TicketCategoryComboBox.Items.Add(statusOption)

        categoryList = objCache.TicketCategorylist
        Dim sqlStr As String
        Dim ticketCategoryResults As DataSet
        Dim initialCatName As String

        If categoryList IsNot Nothing AndAlso categoryList.Count > 0 Then
            For Each statusStr As String In categoryList
                Try
                    ' Each cached entry is a name and an ID joined by a null character, so
                    ' "Hardware", NUL, "5" becomes SimpleDataHolder(5, "Hardware"); an entry with
                    ' no separator or a non-numeric ID throws, and it is logged and skipped
                    ' without stopping the rest of the list.
                    replyParts = Split(statusStr, ControlChars.NullChar)
                    statusOption = New SimpleDataHolder(CInt(replyParts(1)), replyParts(0))
                    TicketCategoryComboBox.Items.Add(statusOption)
                Catch ex As Exception
                    LogEvent(String.Format("Error adding category {0} to list", statusStr))
                End Try
            Next
        End If

        ' The RIGHT JOIN keeps the client row even when its TrayTicketCategory matches no
        ' category, which leaves clientCatName null; the comma join with the TrayTicketCategory
        ' property row adds the global category name to that same row, so if that property is
        ' missing no row comes back and the else branch runs.
        sqlStr = String.Format("SELECT i1.CategoryName AS clientCatName, " &
                               "c.TrayTicketCategory AS clientCatID, " &
                               "i2.CategoryName AS GlobalCatName " &
                               "FROM infocategory i1 " &
                               "RIGHT JOIN clients c " &
                               "ON i1.ID = c.TrayTicketCategory, " &
                               "infocategory i2 " &
                               "JOIN properties p " &
                               "ON i2.ID = p.Value " &
                               "WHERE c.clientID = {0} " &
                               "AND p.Name = 'TrayTicketCategory';", ClientID)
        ticketCategoryResults = objDB.ExecuteDataTable(sqlStr)
        If ticketCategoryResults IsNot Nothing AndAlso _
            ticketCategoryResults.Tables(0).Rows.Count > 0 Then

            Dim row As DataRow = ticketCategoryResults.Tables(0).Rows(0)

            'Set the current ticket category based off the results of our query.
            If row("clientCatName").GetType IsNot GetType(DBNull) Then
                ' A non-null name means the stored ID still points at an existing category, so
                ' that ID is selected.
                SimpleComboBoxEnsureIdSelected(TicketCategoryComboBox, CInt(row("clientCatID")))
            Else
                SimpleComboBoxEnsureIdSelected(TicketCategoryComboBox, 0)
                'Reset a client category that no longer exists.
                If CInt(row("clientCatID")) <> 0 Then
                    objDB.Execute("UPDATE clients SET TrayTicketCategory = 0 WHERE ClientID = " & ClientID)
                End If
            End If

            If row("globalCatName").GetType IsNot GetType(DBNull) Then
                GlobalTicketCategoryLabel.Text = CStr(row("globalCatName"))
            Else
                GlobalTicketCategoryLabel.Text = "(Failed to retrieve information.)"
            End If
        Else 'Query failed, most likely client ID = 0 in the db.
            ' The fallback looks up only the global category and passes "-9999" as the default
            ' value, which the next line treats as failure.
            initialCatName = objDB.GetValue("SELECT i.CategoryName FROM infocategory i JOIN properties p ON p.value = i.id WHERE p.name = 'TrayTicketCategory'", "-9999")
            If initialCatName = "-9999" Then
                GlobalTicketCategoryLabel.Text = "(Failed to retrieve information.)"
            Else
                GlobalTicketCategoryLabel.Text = initialCatName
            End If
            TicketCategoryComboBox.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' A positive clientID replaces the stored one, and zero or a negative value reuses m_ClientID,
    ''' so LoadData(0) after LoadData(42) reloads client 42; if neither is positive it returns
    ''' before touching the form.
    ''' </summary>
    Public Sub LoadData(clientID As Integer)
        Try
            If clientID > 0 Then
                m_ClientID = clientID
            Else
                clientID = m_ClientID
            End If
            If clientID < 1 Then Return

            LoadTicketCategories()

            ' Checks the edit permission against the m_ClientID settled just above.
            If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.Edit_Services, m_ClientID) Then
                MenuItem12.Enabled = True
                MenuItem22.Enabled = True
            Else
                MenuItem12.Enabled = False
                MenuItem22.Enabled = False
            End If

            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Create_New_Client) Then
                btnAddNew.Visible = True
            Else
                btnAddNew.Visible = False
            End If

            gbxPerm.Enabled = False

            ' Columns are read by position below, so the select list order must stay fixed: 1
            ' Name, 13 Last_Date, 14 Last_User, 16 SupportMins, 18 Flags, 19 GUID, 20 Permissions.
            Dim objData As DataSet = objDB.ExecuteDataTable("select `ClientID`, `Name`, `Firstname`, `LastName`, `Company`, `Address1`, `Address2`, " &
                                                "`City`, `State`, `Zip`, `Phone`, `Fax`, `Comment`, `Last_Date`, `Last_User`, `Country`, `SupportMins`, " &
                                                "`ExternalID`, `Flags`, `GUID`, `Permissions`  From clients where ClientID= " & clientID & " Limit 1")
            If objData IsNot Nothing AndAlso objData.Tables(0).Rows.Count > 0 Then

                For Each dr As DataRow In objData.Tables(0).Rows
                    If dr.IsNull(1) = False Then txtName.Text = dr(1).ToString
                    ' The title bar shows the name and client ID unless the QAMode property is
                    ' true.
                    If Not CBool(objConfig.Prop("QAMode", "False")) Then
                        Me.Text = dr(1).ToString & "   (ClientID: " & clientID & ")"
                    End If
                    If dr.IsNull(2) = False Then txtFirstName.Text = dr(2).ToString
                    If dr.IsNull(3) = False Then txtLastName.Text = dr(3).ToString
                    If dr.IsNull(4) = False Then txtCompany.Text = dr(4).ToString
                    If dr.IsNull(5) = False Then txtAddress1.Text = dr(5).ToString
                    If dr.IsNull(6) = False Then txtAddress2.Text = dr(6).ToString
                    If dr.IsNull(7) = False Then txtCity.Text = dr(7).ToString
                    If dr.IsNull(8) = False Then txtState.Text = dr(8).ToString
                    If dr.IsNull(9) = False Then txtZip.Text = dr(9).ToString
                    If dr.IsNull(10) = False Then txtPhone.Text = dr(10).ToString
                    If dr.IsNull(11) = False Then txtFax.Text = dr(11).ToString
                    If dr.IsNull(12) = False Then txtComment.Text = dr(12).ToString
                    If dr.IsNull(15) = False Then txtCountry.Text = dr(15).ToString
                    If dr.IsNull(17) = False Then txtExternalID.Text = dr(17).ToString
                    ' Flags is a bitmask where 1 is support, 2 is disabled and 4 is hidden, so
                    ' Flags = 5 checks support and hide; these lines only ever set checkboxes to
                    ' True.
                    If (CInt(dr(18)) And 1) = 1 Then chkSupport.Checked = True
                    If (CInt(dr(18)) And 2) = 2 Then chkDisabled.Checked = True
                    If (CInt(dr(18)) And 4) = 4 Then chkHideClient.Checked = True

                    ' SupportMins 0 selects index 0 and -1 selects index 2, both with 0 hours; any
                    ' other value selects index 1 and shows minutes divided by 60, so 90 becomes
                    ' "1.5".
                    Select Case CInt(dr(16))
                        Case Is = 0
                            cbxSupportContract.SelectedIndex = 0
                            txtSupportHours.Text = "0"
                        Case Is = -1
                            cbxSupportContract.SelectedIndex = 2
                            txtSupportHours.Text = "0"
                        Case Else
                            cbxSupportContract.SelectedIndex = 1
                            txtSupportHours.Text = CStr(CInt(dr(16)) / 60)
                    End Select
                    Try
                        ' The user shown is the part of Last_User before the first "@". With no
                        ' "@", IndexOf gives -1 and Substring throws, and a Last_Date that CDate
                        ' rejects also throws; either way the catch overwrites the label with the
                        ' UNKNOWN text and RecordDate is left unchanged.
                        lblLastedit.Text = "Changed by " & dr(14).ToString.Substring(0, dr(14).ToString.IndexOf("@"c)) & " on " & dr(13).ToString
                        RecordDate = CDate(dr(13))
                    Catch
                        lblLastedit.Text = "Change by UNKNOWN on UNKNOWN DATE"
                    End Try
                    If dr.IsNull(19) = False Then m_GUID = dr(19).ToString
                    ' A null Permissions value becomes an empty string through DBNull.ToString,
                    ' and LoadPermissions later puts m_permid into its query.
                    m_permid = dr(20).ToString()
                Next
            End If

            If objData IsNot Nothing Then objData.Dispose()
            objData = Nothing

            ' The CRM button is shown only when the client has a GUID and that Outlook setting is
            ' non-empty.
            If m_GUID.Length > 0 And CStr(objConfig.Outlook(10)).Length > 0 Then
                btnCRM.Visible = True
            End If

            If CBool(objConfig.Windows("DisableClients")) Then chkDisabled.Visible = True

            ' Removing the handler before adding it keeps a single subscription however many times
            ' LoadData runs, and the catch block repeats this so the handler is still attached
            ' after a failed load.
            RemoveHandler chkSupport.CheckedChanged, AddressOf chkSupport_CheckedChanged
            AddHandler chkSupport.CheckedChanged, AddressOf chkSupport_CheckedChanged
            ' The notification text is stored per client under a key with the ID appended, for
            ' example "NewTicketNotification42".
            txtNewTicketNotification.Text = objConfig.Prop("NewTicketNotification" & m_ClientID, "").ToString
            ' Add New stays disabled until a change to the name box enables it again in
            ' All_TextChanged.
            btnAddNew.Enabled = False
            m_beenWarned = False
        Catch ex As Exception
            LogEvent(String.Format("Error loading client {0}: {1}", clientID, ex.Message))
            RemoveHandler chkSupport.CheckedChanged, AddressOf chkSupport_CheckedChanged
            AddHandler chkSupport.CheckedChanged, AddressOf chkSupport_CheckedChanged
            btnAddNew.Enabled = False
        End Try
    End Sub

    Private Sub LoadMessages()
    End Sub

    ''' <summary>
    ''' Rebuilds Perms and the group list from the permission rows for m_permid, so it depends on
    ''' LoadData having set that value first. The first column is the class name and class ID joined
    ''' by a null character, which becomes the list text, and Perms maps each class ID to its
    ''' permission value.
    ''' </summary>
    Public Sub LoadPermissions()
        BuildGroupMenu()
        Perms.Clear()
        lstUserGroups.Items.Clear()
        objDB.SQLString = "Select DISTINCT convert(CONCAT(UserClasses.Name ,CHAR(0),UserClasses.ClassID) using latin1),UserClasses.CLASSID,Permissions.Permission From Permissions left join UserClasses on permissions.CLASSID=UserClasses.CLASSID where PermID =" & m_permid & " order by UserClasses.name;"
        Dim dsetGroups As DataSet = objDB.ExecuteDataTable(objDB.SQLString)
        Dim myrow As DataRow
        If dsetGroups IsNot Nothing AndAlso dsetGroups.Tables(0).Rows.Count > 0 Then
            For Each myrow In dsetGroups.Tables(0).Rows
                Perms.Add(CInt(myrow(1)), CLng(myrow(2)))
                lstUserGroups.Items.Add(myrow(0).ToString)
            Next
        End If
        ' If the query returned Nothing, Dispose throws here and the empty catch swallows it.
        Try
            dsetGroups.Dispose()
        Catch
        End Try
        dsetGroups = Nothing
        m_beenWarned = False
        lstUserGroups.Tag = "1"
    End Sub

    ''' <summary>
    ''' On the first call this configures the list view and wires its menus and handlers. On later
    ''' calls m_objdb is already set, so it only refreshes, which keeps the double-click handler
    ''' from being added a second time.
    ''' </summary>
    Public Sub LoadProducts(clientID As Integer)
        If objDB Is Nothing Then Exit Sub
        If objProductKeys.m_objdb IsNot Nothing Then
            objProductKeys.RefreshList()
            Exit Sub
        End If

        Dim objLVP As New ILabListView.LabListViewProperties
        objLVP.fieldlist = "productkeys.ProductName as `Product Name`, productkeys.Serial as `Product Serial Number`, productkeys.License as `Product License Key`, productkeys.ExpireDate as `Product Expire Date`, IF(productkeys.UseExpire=1;;'Yes';;'No') as `Product Expires`, productkeys.Notes as `Product Notes`,computers.Name as `Agent Name`"
        objLVP.columnlist = "Product Name,Product Serial Number,Product License Key,Product Expires,Product Expire Date,Product Notes,Agent Name"
        objLVP.hiddenlist = ""
        objLVP.body = "From (productkeys Join Clients on Clients.ClientID=productkeys.ClientID) left join computers on productkeys.ComputerID=computers.ComputerID"
        ' The rows are filtered by the clientID argument, not by m_ClientID.
        objLVP.where = "clients.ClientID=" & clientID
        objLVP.idColumn = "productkeys.ID"
        objLVP.groupField = ""
        objLVP.sortField = "Product Name"
        objLVP.sortOrder = 0
        objLVP.filterControl = ""
        objLVP.formatControl = ""
        objLVP.iconControl = "107|"
        objLVP.imageList = objFrmMain.imgListNav
        objLVP.settingsName = Me.Name & " Product Keys"

        With objProductKeys
            .m_objdb = objDB
            .SearchVisibleColumnsToolStripMenuItem.Checked = True
            .WildCardSearchToolStripMenuItem.Checked = True
            .Properties = objLVP
        End With
        objLVP = Nothing

        LabListview_LinkMenus(objProductKeys, "", "productkeys.ClientID", "", 0, 0, "", "")
        AddHandler objProductKeys.DoubleClickListItem, AddressOf objProductKeys_DoubleClick
        addProductKeyMenus(objProductKeys)
        objProductKeys.RefreshList()
    End Sub


    ''' <summary>
    ''' Each row carries a subquery count of software on the client's computers whose name matches
    ''' SearchString through LIKE, leaving out names that end in "*".
    ''' </summary>
    Public Sub LoadLicense(clientID As Integer)
        Dim altColor As Color = Color.WhiteSmoke
        Dim lvState As ListViewState = PrepareListView(lstLicense)
        lstLicense.Tag = m_ClientID
        Dim myrow As DataRow
        altColor = Color.WhiteSmoke
        Dim ds As DataSet = objDB.ExecuteDataTable("select ID,Name,SearchString,LicenseCount,(Select Count(*) from `software` s  join computers c on c.computerid=s.computerid  WHERE licensemanagement.clientid=c.clientid and  s.name not like '%*' and  s.name like licensemanagement.SearchString)  from licensemanagement  where ClientID=" & m_ClientID)
        If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
            For Each myrow In ds.Tables(0).Rows
                ' altColor flips once per row and BackColor takes the flipped value again, so rows
                ' alternate between the two colours.
                altColor = swapColor(altColor)
                Dim tmpItem As ListViewItem = lstLicense.Items.Add(myrow(1).ToString)
                tmpItem.ImageIndex = 7
                tmpItem.Tag = myrow(0).ToString
                tmpItem.UseItemStyleForSubItems = True
                tmpItem.BackColor = swapColor(altColor)
                If myrow.IsNull(2) = False Then
                    tmpItem.SubItems.Add(myrow(2).ToString)
                Else
                    tmpItem.SubItems.Add("")
                End If
                If myrow.IsNull(3) = False Then
                    tmpItem.SubItems.Add(myrow(3).ToString)
                Else
                    tmpItem.SubItems.Add("")
                End If
                If myrow.IsNull(4) = False Then
                    tmpItem.SubItems.Add(myrow(4).ToString)
                Else
                    tmpItem.SubItems.Add("")
                End If
                ' A row turns red when its installs exceed its licenses, for example LicenseCount
                ' 5 with 7 matching installs.
                If myrow.IsNull(3) = False AndAlso myrow.IsNull(4) = False Then
                    If CInt(myrow(3)) < CInt(myrow(4)) Then tmpItem.BackColor = Color.Red
                End If
                tmpItem = Nothing
            Next
        End If
        Try
            ds.Dispose()
        Catch
        End Try
        ' Hands back the state that PrepareListView returned at the start of this method.
        FinishListView(lvState, True)
        ds = Nothing
    End Sub

    Public Sub LoadProjects(clientID As Integer)
        Dim altColor As Color = Color.WhiteSmoke
        Dim lvState As ListViewState = PrepareListView(lstProjects)
        lstProjects.Tag = m_ClientID

        Dim myrow As DataRow
        altColor = Color.WhiteSmoke
        ' Finished projects are left out unless m_ShowFinishedProjects is set, because otherwise
        ' "and isnull(Finished)" is appended to the filter.
        Dim ds As DataSet = objDB.ExecuteDataTable("select ProjectID,Projects.Name as proname," &
                                                   "Left(Description,30),users.name as usersname," &
                                                   "Started,DateDue,Finished from projects LEFT JOIN " &
                                                   "Users ON Users.UserID=Projects.Leader Where " &
                                                   "projects.ClientID=" & clientID & CStr(IIf(m_ShowFinishedProjects, "", " and isnull(Finished)")))
        If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
            For Each myrow In ds.Tables(0).Rows
                altColor = swapColor(altColor)
                Dim tmpItem As ListViewItem = lstProjects.Items.Add(myrow(1).ToString)
                tmpItem.ImageIndex = 2
                ' A project with an empty name is listed as "Misc".
                If tmpItem.Text = "" Then tmpItem.Text = "Misc"
                tmpItem.Tag = myrow(0).ToString
                tmpItem.UseItemStyleForSubItems = True
                If myrow.IsNull(2) = False Then
                    tmpItem.SubItems.Add(myrow(2).ToString)
                Else
                    tmpItem.SubItems.Add("")
                End If
                If myrow.IsNull(3) = False Then
                    tmpItem.SubItems.Add(myrow(3).ToString)
                Else
                    tmpItem.SubItems.Add("")
                End If
                If myrow.IsNull(4) = False Then
                    tmpItem.SubItems.Add(myrow(4).ToString)
                Else
                    tmpItem.SubItems.Add("")
                End If
                ' The due date is blanked when it equals the start date; otherwise its text is
                ' shown, which is empty for a null value.
                If Not myrow.IsNull(5) AndAlso Not myrow.IsNull(4) AndAlso CDate(myrow(5)) = CDate(myrow(4)) Then
                    tmpItem.SubItems.Add("")
                Else
                    tmpItem.SubItems.Add(myrow(5).ToString)
                End If
                ' The finished date is added only when it is present, so unfinished rows have one
                ' fewer subitem.
                If myrow.IsNull(6) = False Then
                    tmpItem.SubItems.Add(myrow(6).ToString)
                End If
                tmpItem.BackColor = swapColor(altColor)
                tmpItem = Nothing
            Next
        End If
        Try
            ds.Dispose()
        Catch
        End Try
        FinishListView(lvState, True)
        ds = Nothing
    End Sub

    Public Sub LoadManagedServices(clientID As Integer)
        ClientManagedServicesView.OptionBar.ExportButton.Visible = True
        ClientManagedServicesView.OptionBar.ViewFlowLayoutPanel.Visible = True
        ' The export button and the view panel are made visible before the view is initialised
        ' with this client and the form's repository.
        ClientManagedServicesView.Init(clientID, Me.ManagedServiceRepository)
    End Sub

    ''' <summary>
    ''' Handles only txtName. An empty name turns the box light red and leaves Add New as it was; a
    ''' non-empty name restores the window colour, relabels Cancel and enables Add New.
    ''' </summary>
    Private Sub All_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged
        Try
            Dim tmpBox As TextBox = DirectCast(sender, TextBox)
            If tmpBox.Text.Length > 0 Then
                tmpBox.BackColor = SystemColors.Window
                btnCancel.Text = "Cancel"
                btnAddNew.Enabled = True
                Exit Sub
            End If
            tmpBox.BackColor = Color.MistyRose
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub lstUserGroups_DoubleClick(sender As Object, e As EventArgs) Handles lstUserGroups.DoubleClick
        Try
            If lstUserGroups.SelectedItems.Count < 1 Then Exit Sub
            ' The group's text goes into the cmUserGroups menu before it is removed from the list,
            ' because both steps read SelectedIndex and removing first would change it.
            cmUserGroups.MenuItems.Add(lstUserGroups.Items.Item(lstUserGroups.SelectedIndex).ToString, AddressOf GroupMenuClick)
            lstUserGroups.Items.RemoveAt(lstUserGroups.SelectedIndex)
        Catch
        End Try
    End Sub
End Class
