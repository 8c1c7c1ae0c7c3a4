' Sets up the location editing form when it loads, in one of two modes chosen by m_LocationID:
' adding a new location for m_ClientID, or editing an existing one. The load handler first builds
' two Visio viewer controls at runtime, with an error label as a fallback, and sets up tooltips.
' It then fills the combo boxes and removes tabs and disables menu items according to the user's
' permissions. In edit mode the location's own data is loaded afterwards through a queued LoadData
' call, and plugin tabs are appended in both modes. LoadTrayTicketCategories fills the tray ticket
' category picker and shows which category the location inherits from its client or from the
' global setting.
Imports System.Drawing.Text
Imports System.Globalization
Imports System.Web.Services.Protocols
Imports EvvaLinCommon.Common
Imports MireVia.db
Imports MireVia.ModuleControl
Imports EvvaLinCommon
Imports EvvaLinCommon.PermissionsManager
Imports EvvaLin.Interfaces
Imports EvvaLin.ManagedServices.Interfaces
Imports System.ComponentModel

Partial Public Class frmLocation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Created on first access and then reused, so every caller in the form shares one repository
    ''' built from objConfig and objCache.
    ''' </summary>
    Private ReadOnly Property ManagedServiceRepository As IManagedServiceRepository
        Get
            If m_ManagedServiceRepository Is Nothing Then m_ManagedServiceRepository = New ManagedServiceRepository(objConfig, objCache)
            Return m_ManagedServiceRepository
        End Get
    End Property

    Private Sub refreshToolTips()
        ' A new ToolTip is created on every call, but tips are only configured when the
        ' ShowToolTips window setting is on; any exception while setting tips is swallowed so form
        ' loading carries on.
        tTip = New ToolTip()
        If objConfig.Windows("ShowToolTips") Then
            tTip.RemoveAll()
            With tTip
                Try
                    .InitialDelay = 100
                    .ShowAlways = True
                    .ReshowDelay = 500
                    SetupToolTip(tTip, Me.Text, modToolTips.ToolTipType.Default)

                    .SetToolTip(cbxContact, Justify("Default Contact for this location.", 30))
                    .SetToolTip(cbxRouters, Justify("Select the router model installed at this location, this is only used when you double click on the router address in the computer screen, This is NOT a configuration setting.", 30))
                    .SetToolTip(cbxGroup, Justify("The group to add new computers to, this only applies when the computer signs up with this location, not when you move a pc to this location.", 30))
                    .SetToolTip(txtPhone, Justify("The phone number that will display at the top of a computer information screen.", 30))
                    .SetToolTip(txtRouterPort, Justify("Select the external management port for the router at this location. The 'Configure Router' menu item opens http://LocationsExternalIP:port/.", 30))
                    .SetToolTip(cbxPasswords, Justify("The administror password to use when performing functions requiring Administrator Access. If left blank, you will be prompted for username and password when running those commands.", 30))
                    .SetToolTip(lblAddress, "The Address of This Location.")
                    .SetToolTip(lblCity, "The City in Which This Location Resides.")
                    .SetToolTip(lblContact, "The Person to Contact When an Alert is Generated, If the Alert has a Contact Associated With it.")
                    .SetToolTip(lblFax, "Fax Number for the Location.")
                    .SetToolTip(lblLastedit, "The Last Time This Location was Modified.")
                    .SetToolTip(lblName, "Name for the Location. ex 'West Office'")
                    .SetToolTip(lblNotes, "A Place to Store Notes About the Location.")
                    .SetToolTip(lblPhone, "Phone Number for the Location.")
                    .SetToolTip(lblSchedule, "This Denotes Which Schedule the Computers at This Location Should use to Update Their Information.")
                    .SetToolTip(lblState, "The State the in Which the Location Resides.")
                    .SetToolTip(lblZip, "Postal Code for the Location.")
                Catch ex As Exception
                End Try
            End With
        End If
    End Sub

    Private Sub CloseMe()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Restores the window to normal size whenever it is activated while minimized.
    ''' </summary>
    Private Sub mActivated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Both viewers are built in the Load handler rather than by the designer, so a missing viewer
    ''' component is caught there and does not stop the form from loading.
    ''' </summary>
    Private WithEvents AxViewer2 As AxVisioViewer.AxViewer
    Private WithEvents AxViewer1 As AxVisioViewer.AxViewer

    ''' <summary>
    ''' A fresh label is returned on each call, because a control can sit in only one tab page; it
    ''' fills the page in place of a viewer that failed to load.
    ''' </summary>
    Private Function MakeVisioErrorLabel() As Label
        Dim VisioErrorLabel As Label
        VisioErrorLabel = New Label()
        VisioErrorLabel.Text = "Error loading Visio viewer - please make sure viewer is installed"
        VisioErrorLabel.Dock = DockStyle.Fill
        VisioErrorLabel.TextAlign = ContentAlignment.MiddleCenter
        Return VisioErrorLabel
    End Function

    Private Sub frmLocations_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.AppStarting
        objDB = objdbfrm

        ' Supplies the saved OcxState blobs that the two viewers are restored from.
        Dim resources As ComponentResourceManager = New ComponentResourceManager(GetType(frmLocation))

        Try
            AxViewer1 = New AxVisioViewer.AxViewer()
            ' OcxState is assigned between BeginInit and EndInit, the usual AxHost pattern, so the
            ' control starts up with its saved state.
            CType(AxViewer1, System.ComponentModel.ISupportInitialize).BeginInit()
            AxViewer1.Dock = DockStyle.Fill
            AxViewer1.Enabled = True
            AxViewer1.Location = New System.Drawing.Point(2, 2)
            AxViewer1.Name = "AxViewer1"
            AxViewer1.OcxState = CType(resources.GetObject("AxViewer1.OcxState"), System.Windows.Forms.AxHost.State)
            AxViewer1.Size = New System.Drawing.Size(875, 456)
            AxViewer1.TabIndex = 0
            CType(AxViewer1, System.ComponentModel.ISupportInitialize).EndInit()
            tpgVisio.Controls.Add(AxViewer1)
        Catch ex As Exception
            LogEvent("Unable to create Visio Viewer 1:" & ex.Message)
            Try
                ' Clears the page before adding the error label, so the label is the only thing
                ' the user sees on that page.
                tpgVisio.Controls.Clear()
                tpgVisio.Controls.Add(MakeVisioErrorLabel())
            Catch ex2 As Exception
                LogEvent("Unable to create Visio Viewer 1 Error Panel:" & ex2.Message)
            End Try
        End Try
        Try
            AxViewer2 = New AxVisioViewer.AxViewer()
            CType(AxViewer2, System.ComponentModel.ISupportInitialize).BeginInit()
            AxViewer2.Dock = DockStyle.Fill
            AxViewer2.Enabled = True
            AxViewer2.Location = New System.Drawing.Point(2, 2)
            AxViewer2.Name = "AxViewer2"
            AxViewer2.OcxState = CType(resources.GetObject("AxViewer2.OcxState"), System.Windows.Forms.AxHost.State)
            ' Dock is Fill, so this size is overridden once the tab page lays out its controls.
            AxViewer2.Size = New System.Drawing.Size(188, 0)
            AxViewer2.TabIndex = 0
            CType(AxViewer2, System.ComponentModel.ISupportInitialize).EndInit()
            tpgVisio2.Controls.Add(AxViewer2)
        Catch ex3 As Exception
            LogEvent("Unable to create Visio Viewer 2:" & ex3.Message)
            Try
                tpgVisio2.Controls.Clear()
                tpgVisio2.Controls.Add(MakeVisioErrorLabel())
            Catch ex4 As Exception
                LogEvent("Unable to create Visio Viewer 2 Eror Panel:" & ex4.Message)
            End Try
        End Try

        Settings.getObjectBounds(Me)
        refreshToolTips()

        cbxGroup.Items.Clear()
        ' Each combo item holds display text and an ID joined by a null character, the same layout
        ' that LoadTrayTicketCategories splits; "Not Selected" carries ID 0.
        cbxGroup.Items.Add("Not Selected" & vbNullChar & "0")
        cbxGroup.Items.AddRange(objCache.GroupList.ToArray)

        ' A short time pattern ending in "t" uses an AM/PM designator (for example "h:mm tt"); any
        ' other pattern, such as "HH:mm", switches the date picker to a 24-hour format.
        If Not CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("t") Then dtpNextRun.CustomFormat = "MM/dd/yyyy HH:mm"

        cbxTemplate.Items.Clear()
        cbxTemplate.Items.Add("Not Selected" & vbNullChar & "0")
        cbxTemplate.Items.AddRange(objCache.Templatelist.ToArray)
        cbxTemplate.SelectedIndex = 0

        cbxPasswords.Items.Clear()
        cbxPasswords.Items.Add("Not Selected " & vbNullChar & "0")
        cbxPasswords.SelectedIndex = 0

        cbSelfProbeSnmpVersion.SelectedIndex = 0

        Try
            ' Index 1 is the first real group; when GroupList is empty, only "Not Selected"
            ' exists, so the assignment throws and the handler falls back to index 0.
            cbxGroup.SelectedIndex = 1
        Catch
            cbxGroup.SelectedIndex = 0
        End Try


        If m_LocationID = 0 Then  ' We do not have a selected location
            ' Check if we can Insert
            If Not g_Permissions.ClientAccess(ClientPermissions.Insert, m_ClientID) Then
                MsgBox("You do not have permission to insert new items.", MsgBoxStyle.Critical, Nothing)
                ' Close is queued to run after the Load handler has returned, instead of closing
                ' the form in the middle of loading it.
                Me.BeginInvoke(New MethodInvoker(AddressOf CloseMe))
                Exit Sub
            End If
            txtName.ReadOnly = False
            btnAddNew.Text = "Add New"
            btnAddNew.Tag = "NEW"
            Me.Text = "Add a New Location"
            ' The router list is only filled in add mode here; entries use the same text and
            ' null-character-separated ID layout.
            cbxRouters.Items.AddRange(objCache.GetList(objCache.RSRouter.Tables(0).Select, "Name", "RouterID", "", vbNullChar))
            cbxRouters.SelectedIndex = 0
            txtRouterPort.Text = "80"

            Try
                ' Copies the client's address and phone details into the new location as defaults;
                ' any failure is ignored and leaves the fields blank.
                objDB.SQLString = String.Format("SELECT `Name`, `Address1`, `Address2`, `City`, `State`, `Zip`, `Phone`, `Fax`, `Country` FROM `clients` WHERE `ClientID` = {0};", m_ClientID)
                Using RSClient As DataSet = objDB.ExecuteDataTable(objDB.SQLString)
                    If RSClient IsNot Nothing AndAlso RSClient.Tables(0).Rows.Count > 0 Then
                        For Each Crow As DataRow In RSClient.Tables(0).Rows
                            ' In QA mode the title stays generic and leaves out the client's name.
                            If Not CBool(objConfig.Prop("QAMode", "False")) AndAlso Not Crow.IsNull("Name") Then Me.Text = "Add a New Location to " & Crow.Item("Name").ToString
                            If Not Crow.IsNull("Address1") Then txtAddress.Text = Crow.Item("Address1").ToString
                            If Not Crow.IsNull("Address2") Then Address2TextBox.Text = Crow.Item("Address2").ToString
                            If Not Crow.IsNull("City") Then txtCity.Text = Crow.Item("City").ToString
                            If Not Crow.IsNull("State") Then txtState.Text = Crow.Item("State").ToString
                            If Not Crow.IsNull("Zip") Then txtZip.Text = Crow.Item("Zip").ToString
                            If Not Crow.IsNull("Phone") Then txtPhone.Text = Crow.Item("Phone").ToString
                            If Not Crow.IsNull("Fax") Then txtFax.Text = Crow.Item("Fax").ToString
                            If Not Crow.IsNull("Country") Then txtCountry.Text = Crow.Item("Country").ToString
                        Next
                    End If
                End Using
            Catch ex As Exception
            End Try

            ' Only a positive configured DefaultGroup replaces the group picked above.
            If CInt(objConfig.Prop("DefaultGroup", "0")) > 0 Then
                cbxGroup.SelectedIndex = FindInCombo(cbxGroup, CInt(objConfig.Prop("DefaultGroup", "0")), -1)
            End If

            cbxContact.Items.Clear()
            cbxContact.Items.Add("Not Selected " & vbNullChar & "0")
            cbxContact.Items.AddRange(objCache.GetContactListing(m_ClientID, objDB))
            cbxContact.SelectedIndex = FindInCombo(cbxContact, CInt(objConfig.Prop("DefaultContact", "0")), -1)

            cbxPasswords.Items.Clear()
            cbxPasswords.Items.Add("Not Selected " & vbNullChar & "0")
            ' The query joins Title and PasswordID with CHAR(0) and converts the result to latin1,
            ' producing the same text-and-ID item layout as the other combos, sorted by title.
            cbxPasswords.Items.AddRange(objDB.GetValues("select convert(Concat(Title,CHAR(0),PasswordID) using latin1) From Passwords where clientid=" & m_ClientID & " ORDER BY Title").ToArray)


            ' A location that has not been saved has no backups, computers, contacts, diagrams or
            ' status yet, so those tabs are removed.
            TabControlLocationSettings.TabPages.Remove(tpgBackup)
            TabControlLocationSettings.TabPages.Remove(tpgInfo)
            TabControlLocationSettings.TabPages.Remove(tpgPasswords)
            TabControlLocationSettings.TabPages.Remove(tpgVisio)
            TabControlLocationSettings.TabPages.Remove(tpgVisio2)
            TabControlLocationSettings.TabPages.Remove(tpgStatus)
            TabControlLocationSettings.TabPages.Remove(ManagedServicesTabPage)
            TabControlLocationSettings.TabPages.Remove(tpgComputers)
            TabControlLocationSettings.TabPages.Remove(tpgContacts)
            TabControlLocationSettings.TabPages.Remove(tpgNetworkDevices)

            TabControlLocationSettings.SelectedTab = tpgGeneral
            txtName.Focus()
            btnAddNew.Enabled = False
            ' Loaded here only in add mode; in edit mode this happens elsewhere in the form.
            LoadTrayTicketCategories()
        Else

            ' Title is shown as "Client\Location".
            Me.Text = objCache.Clients(m_ClientID).ToString & "\" & objCache.Locations(m_LocationID).ToString
            btnAddNew.Text = "Save"
            btnAddNew.Tag = "SAVE"
            ' Without Insert rights the Save button is disabled; the deployment tab is removed
            ' only when the user also lacks group-create rights.
            If Not g_Permissions.ClientAccess(ClientPermissions.Insert, m_ClientID) Then

                btnAddNew.Enabled = False

                If Not g_Permissions.ClientAccess(ClientPermissions.clntGroupCreate, m_ClientID) Then
                    TabControlLocationSettings.TabPages.Remove(tpgDeployment)
                End If
            End If

            ' Check Permissions
            If Not g_Permissions.ClientAccess(ClientPermissions.View, m_ClientID) Then
                TabControlLocationSettings.TabPages.Remove(tpgBackup)
                TabControlLocationSettings.TabPages.Remove(tpgInfo)
                TabControlLocationSettings.TabPages.Remove(tpgPasswords)
                TabControlLocationSettings.TabPages.Remove(tpgVisio)
                TabControlLocationSettings.TabPages.Remove(tpgVisio2)
                TabControlLocationSettings.TabPages.Remove(tpgInfo)
                TabControlLocationSettings.TabPages.Remove(tpgGeneral)

                TabControlLocationSettings.TabPages.Remove(tpgSnmpSettings)
                TabControlLocationSettings.TabPages.Remove(tpgDeployment)
                TabControlLocationSettings.TabPages.Remove(ManagedServicesTabPage)
                TabControlLocationSettings.TabPages.Remove(tpgComputers)
                TabControlLocationSettings.TabPages.Remove(tpgContacts)


                btnAddNew.Visible = False
                tab_Click(TabControlLocationSettings, Nothing)
                Exit Sub
            End If
            If Not g_Permissions.SystemAccess(UserPermissions.deploySettingView) AndAlso Not g_Permissions.ClientAccess(ClientPermissions.View, m_ClientID) Then TabControlLocationSettings.TabPages.Remove(tpgNetworkDevices)

            btnAddNew.Enabled = False

            ' LoadData is posted with the location ID as its single argument, so it runs after
            ' Load finishes and the form can appear first.
            Dim d1 As New LoadData_Delgate(AddressOf LoadData)
            Dim args As Object() = New Object(0) {}
            args(0) = m_LocationID
            Me.BeginInvoke(d1, args)

            ' Menu items are addressed by position: Visio item 0 is view and 1 is edit; password
            ' items 0 and 1 need edit rights and item 2 needs managed-services rights, so
            ' reordering the menus changes which permission guards which item.
            If Not g_Permissions.ClientAccess(ClientPermissions.locationSettingsVisioEdit, m_ClientID) Then
                MenuVisio.MenuItems(1).Enabled = False
            End If
            If Not g_Permissions.ClientAccess(ClientPermissions.locationSettingsVisioView, m_ClientID) Then
                MenuVisio.MenuItems(0).Enabled = False
            End If
            If Not g_Permissions.ClientAccess(ClientPermissions.locationManServd, m_ClientID) Then
                MenuPasswords.MenuItems(2).Enabled = False
            End If
            If Not g_Permissions.ClientAccess(ClientPermissions.locationSettingsPasswordEdit, m_ClientID) Then
                MenuPasswords.MenuItems(1).Enabled = False
                MenuPasswords.MenuItems(0).Enabled = False
            End If
            If Not g_Permissions.ClientAccess(ClientPermissions.locationSettingsVisio, m_ClientID) Then
                TabControlLocationSettings.TabPages.Remove(tpgVisio2)
                TabControlLocationSettings.TabPages.Remove(tpgVisio)
            End If
            If Not g_Permissions.ClientAccess(ClientPermissions.clntGroupCreate, m_ClientID) Then
                TabControlLocationSettings.TabPages.Remove(tpgPasswords)
            End If
            If Not g_Permissions.ClientAccess(ClientPermissions.locationSettingsBackup, m_ClientID) Then
                TabControlLocationSettings.TabPages.Remove(tpgBackup)
            End If

            ' Starts on the first remaining tab; when configured to open on the status tab,
            ' tab_Click is called directly so that tab's content loads as if it had been clicked.
            TabControlLocationSettings.SelectedIndex = 0
            If CBool(objConfig.Prop("StatusTabIsShownFirst", "False")) Then
                TabControlLocationSettings.SelectedTab = tpgStatus
                tab_Click(TabControlLocationSettings, Nothing)
            End If
        End If

        btnCancel.Text = "Close"
        ' Each plugin gets the location ID, which is 0 in add mode, and may return a tab to
        ' append; a plugin that throws is logged and skipped without stopping the others.
        For Each tPlugin As ITabs In objPlugin.TabPlugin
            Try
                Dim pTab As TabPage = tPlugin.LocationInit(m_LocationID)
                If pTab IsNot Nothing Then
                    TabControlLocationSettings.TabPages.Add(pTab)
                End If
            Catch ex As Exception
                LogEvent($"Error loading location tab for {tPlugin.Name}: {ex.Message}")
            End Try
        Next

        Me.Cursor = Cursors.Default
        ' The Add/Save button ends up disabled in both modes when loading finishes.
        btnAddNew.Enabled = False
    End Sub

    Private Sub LoadTrayTicketCategories()
        ' ID 0 stands for "inherit from the client" and is always the first item.
        Dim NoCategory As New SimpleDataHolder(0, "<Use Client>")
        TicketCategoryComboBox.Items.Clear()
        TicketCategoryComboBox.Items.Add(NoCategory)
        Dim ticketlist As ArrayList = objCache.TicketCategorylist

        If ticketlist IsNot Nothing AndAlso ticketlist.Count > 0 Then
            For Each i As String In ticketlist
                Try
                    ' Each cached entry is "name" + Chr(0) + "id"; an entry without a separator or
                    ' with a non-numeric ID throws, is logged and is left out of the list.
                    Dim itms() As String = Split(i, Chr(0), -1, CompareMethod.Binary)
                    Dim pProfile As New SimpleDataHolder(CInt(itms(1)), itms(0))
                    TicketCategoryComboBox.Items.Add(pProfile)
                Catch ex As Exception
                    LogEvent($"Error adding category {i} to list")
                End Try
            Next
        End If

        ' Gets the location's, the client's and the global category in one row: the RIGHT JOINs
        ' keep the location and client rows even when their category ID matches no infocategory
        ' row, which gives NULL names, while the inner join on properties requires a global
        ' TrayTicketCategory property to exist.
        Dim sqlString As String = $"SELECT i1.CategoryName AS locationCatName, l.TrayTicketCategory AS locationCatID, i2.CategoryName AS clientCatName, c.TrayTicketCategory AS clientCatID, i3.CategoryName AS globalCatName FROM infocategory i1 RIGHT JOIN locations l ON i1.ID = l.TrayTicketCategory, infocategory i2 RIGHT JOIN clients c ON i2.ID = c.TrayTicketCategory, infocategory i3 JOIN properties p ON i3.ID = p.Value WHERE l.locationID = {m_LocationID} AND c.clientID = {m_ClientID} AND p.Name = 'TrayTicketCategory';"
        Dim dataSet As DataSet = objDB.ExecuteDataTable(sqlString)
        If dataSet IsNot Nothing AndAlso dataSet.Tables(0).Rows.Count > 0 Then
            Dim dataRecord As DataRow = dataSet.Tables(0).Rows(0)
            ' A resolved location category is selected; otherwise the picker shows "<Use Client>",
            ' and a nonzero stored ID that names no category is reset to 0 in the database. For
            ' example, TrayTicketCategory 7 with no infocategory row 7 becomes 0.
            If dataRecord("locationCatName").GetType IsNot GetType(DBNull) Then
                Call SimpleComboBoxEnsureIdSelected(TicketCategoryComboBox, CInt(dataRecord("locationCatID")))
            Else
                TicketCategoryComboBox.SelectedIndex = 0
                If CInt(dataRecord("locationCatID")) <> 0 Then
                    objDB.Execute("UPDATE locations SET TrayTicketCategory = 0 WHERE LocationID = " & m_LocationID)
                End If
            End If

            ' A client category of 0 means the client inherits the global category; a nonzero ID
            ' with no matching category name is reported as a retrieval failure.
            If CInt(dataRecord("clientCatID")) = 0 Then
                ClientTicketCategoryLabel.Text = CStr(dataRecord("globalCatName")) + " (Using Global Settings)"
            Else
                If dataRecord("clientCatName").GetType IsNot GetType(DBNull) Then
                    ClientTicketCategoryLabel.Text = CStr(dataRecord("clientCatName")) + " (Client Assigned)"
                Else
                    ClientTicketCategoryLabel.Text = "(Failed to retrieve information.)"
                End If
            End If
        Else
            ' Fallback when the combined query returns no row, for example when no location row
            ' has the current ID; it resolves only the client and global categories.
            sqlString = $"SELECT i1.CategoryName AS clientCatName, c.TrayTicketCategory AS clientCatID, i2.CategoryName AS globalCatName FROM infocategory i1 RIGHT JOIN clients c ON c.TrayTicketCategory = i1.id, infocategory i2 JOIN properties p ON i2.ID = p.Value WHERE c.clientID = {m_ClientID} AND p.name = 'TrayTicketCategory'"
            Dim dataSet2 As DataSet = objDB.ExecuteDataTable(sqlString)
            If dataSet2 IsNot Nothing AndAlso dataSet2.Tables(0).Rows.Count > 0 Then
                Dim dataRecord2 As DataRow = dataSet2.Tables(0).Rows(0)
                If CInt(dataRecord2("clientCatID")) = 0 Then
                    ClientTicketCategoryLabel.Text = CStr(dataRecord2("globalCatName")) + " (Using Global Settings)"
                Else
                    If dataRecord2("clientCatName").GetType IsNot GetType(DBNull) Then
                        ClientTicketCategoryLabel.Text = CStr(dataRecord2("clientCatName")) + " (Client Assigned)"
                    Else
                        ClientTicketCategoryLabel.Text = "(Failed to retrieve information.)"
                    End If
                End If
            Else
                ClientTicketCategoryLabel.Text = "(Failed to retrieve information.)"
            End If
            ' With no location data available, the picker always falls back to "<Use Client>".
            TicketCategoryComboBox.SelectedIndex = 0
        End If
    End Sub
End Class
