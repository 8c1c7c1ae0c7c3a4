' Drives the client window: its Load handler picks an add-new or edit mode and strips tabs and
' menu items according to system-wide and per-client permission checks. In edit mode it then
' queues the data load with BeginInvoke and adds any tab pages supplied by plugins. The other
' methods fill the documents and time-slip list views from SQL through objDB, hand ticket and
' password loading to other objects, and keep the user-group permission list. m_ClientID is shared
' by all of them: it selects the client being shown and feeds every per-client permission check.
' objDB is only assigned inside Load, so the query methods rely on Load having run first.
Imports EvvaLin.Core
Imports EvvaLin.ManagedServices.Data.Repositories
Imports EvvaLinCommon
Imports MySql.Data.MySqlClient
Imports System.EnterpriseServices.CompensatingResourceManager
Imports System.ComponentModel
Imports EvvaLin.Interfaces.ManagedServices
Imports VB = Microsoft.VisualBasic
Imports EvvaLin.Extensions

Partial Public Class frmClients
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the repository from objConfig and objCache on first read and keeps it in
    ''' m_ManagedServiceRepository, so every later read reuses that one instance.
    ''' </summary>
    Private ReadOnly Property ManagedServiceRepository As IManagedServiceRepository
        Get
            If m_ManagedServiceRepository Is Nothing Then
                m_ManagedServiceRepository = New ManagedServiceRepository(objConfig, objCache)
            End If

            Return m_ManagedServiceRepository
        End Get
    End Property

    '
    ' Function:     refreshToolTips
    ' Description:  sets all the tooltips for the new client windows and clears them if disabled
    '
    Private Sub refreshToolTips()
        Dim f = Me

        ' A new ToolTip replaces tTip on every call. When ShowToolTips is off, the new object
        ' never gets any texts, which is how tips are cleared.
        tTip = New System.Windows.Forms.ToolTip

        With f
            If objConfig.Windows("ShowToolTips") Then
                tTip.RemoveAll()
                SetupToolTip(tTip, Me.Text, ToolTipType.Default)
                tTip.SetToolTip(.txtName, Justify("Display Name for the Client", 30))
                tTip.SetToolTip(.txtCompany, Justify("The Full Company Name", 30))
                ' The two address lines are given empty tip texts on purpose, so they show
                ' nothing.
                tTip.SetToolTip(.txtAddress1, "")
                tTip.SetToolTip(.txtAddress2, "")
                tTip.SetToolTip(.txtCity, "The City for this client")
                tTip.SetToolTip(.txtState, "The State or Provence of this client")
                tTip.SetToolTip(.txtZip, "The Postal Code for this client")
                tTip.SetToolTip(.txtComment, Justify("Notes", 30))
                tTip.SetToolTip(.btnPhone, "The phone number will be dialed as-is with telephony rules handling dialing configuration.")
                tTip.SetToolTip(.chkSupport, "All new tickets for this client will be assigned level of 0 instead of 1. This way when they are elevated they will appear in the normal level 1 queue.")
                tTip.SetToolTip(.txtExternalID, "This is used to link this client with your Accounting Package or Relationship management Suite.")
                tTip.SetToolTip(.cbxSupportContract, "Set the type of contract this client has. Limited will deduct the time from Hours Left when invoices are run. Unlimited will just mark the timeslips billed when invoices are run.")
                tTip.SetToolTip(.txtSupportHours, "Number of hours left in this contract")

                ' The permission checkboxes each get a tip that describes the right they grant.
                ' The read/edit/delete groups further down have their tips on the surrounding
                ' panels.
                tTip.SetToolTip(.permChk1, Justify("Edit Computers template configuration, if disabled the button and menus will be removed.", 30))
                tTip.SetToolTip(.permChk2, Justify("Edit computers information like comment, contact and asset information.", 30))
                tTip.SetToolTip(.permChk3, Justify("Allow the tech to send commands, this privledge must be granted to do any interactive function with the computer, if disabled the button and menus will be removed.", 30))
                tTip.SetToolTip(.permChk4, Justify("Allow the tech to run redirector programs, if disabled the button and menus will be removed.", 30))
                tTip.SetToolTip(.permChk5, Justify("Allow the tech to create a tunnel to the computer, if disabled the redirectors will use a TCP channel and advanced redirectors will be unavailable.", 30))
                tTip.SetToolTip(.permChk6, Justify("Allow the tech to run the EvvaLin file explorer, if disabled the button and menus will be removed.", 30))
                tTip.SetToolTip(.CheckBox9, Justify("Allow the tech to run the EvvaLin registry editor, if disabled the button and menus will be removed.", 30))
                tTip.SetToolTip(.permChk28, Justify("Allow the tech to create monitors on this computer.", 30))
                tTip.SetToolTip(.permChk29, Justify("Allow the tech to edit monitors on this computer.", 30))
                tTip.SetToolTip(.permChk30, Justify("Allow the tech to delete monitors on this computer.", 30))
                tTip.SetToolTip(.CheckBox1, Justify("Allow the tech to schedule and run scripts for this client.", 30))
                tTip.SetToolTip(.CheckBox2, Justify("Allow the tech to clear the alerts for this computer.", 30))
                tTip.SetToolTip(.CheckBox3, Justify("Allow the tech to view other tech's commands.", 30))
                tTip.SetToolTip(.CheckBox4, Justify("Allow the tech to view the history for this computer.", 30))
                tTip.SetToolTip(.CheckBox5, Justify("Allow the tech to install tools and tweaks, if disabled the button and menus will be removed.", 30))
                tTip.SetToolTip(.CheckBox6, Justify("Allow the tech to sniff network traffic from this computer, if disabled the button and menus will be removed.", 30))
                tTip.SetToolTip(.CheckBox7, Justify("Allow the tech to access the command prompt, if disabled the tab in the computer screen will be removed.", 30))
                tTip.SetToolTip(.CheckBox8, Justify("Allow the tech to delete scheduled scripts for this computer.", 30))
                tTip.SetToolTip(.Panel24, Justify("Allow the tech to view, edit and delete location information.", 30))
                tTip.SetToolTip(.Panel22, Justify("Allow the tech to view, edit and delete password information, if read access is not granted then the tab will be missing from clients and locations.", 30))
                tTip.SetToolTip(.Panel19, Justify("Allow the tech to view, edit and delete document information, if read access is not granted then the tab will be missing from clients.", 30))
                tTip.SetToolTip(.Panel21, Justify("Allow the tech to view, edit and delete product key and licensing information, if read access is not granted then the tab will be missing from clients.", 30))
                tTip.SetToolTip(.Panel20, Justify("Allow the tech to view, edit and delete project information, if read access is not granted then the tab will be missing from clients and locations.", 30))

            End If
        End With
    End Sub
    '
    ' Function:     CloseMe
    Private Sub CloseMe()
        ' The Load handler queues this through BeginInvoke, so the form closes after Load has
        ' finished rather than from inside it.
        Close()
    End Sub
    '
    ' Function:     mActivated
    ' Description:  sets window back from minimized on app activation
    '
    Private Sub mActivated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Restores a minimized window to Normal whenever the form is activated.
        If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
    End Sub
    '
    ' Function:     frmClients_Load
    ' Description:  is the standard startup function, this is what initializes the window on load
    '
    Private Sub frmClients_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The startup cursor is set back to Default at the end of Load and in the early exit for
        ' users without modify rights.
        Cursor = Cursors.AppStarting
        refreshToolTips()

        ' The query methods (LoadDocs, LoadTime, BuildGroupMenu, DoesUserClassNameExist) all use
        ' objDB, so this assignment must happen before any of them runs.
        objDB = objdbfrm

        ' Restores the stored window bounds for this form.
        Settings.getObjectBounds(Me)

        lvDocuments.SmallImageList = objFrmMain.imgListExtensions
        lvDocuments.LargeImageList = objFrmMain.imgListExtensions
        'set up the help system
        setHelp()
        ' The password and numbered menu items start disabled. Nothing in this handler enables
        ' them again.
        MenuItemPassword.Enabled = False
        MenuItemPassDel.Enabled = False

        MenuItem16.Enabled = False
        MenuItem17.Enabled = False
        MenuItem18.Enabled = False
        MenuItem19.Enabled = False

        ' A client ID of 0 means a new client is being created; any other value opens an existing
        ' record for editing.
        If m_ClientID = 0 Then
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AddNewClients) = False Then
                MsgBox("You do not have permission to insert new items.", MsgBoxStyle.Critical)
                ' Closing is deferred with BeginInvoke, and Exit Sub skips the rest of the setup.
                ' The form therefore closes only after Load returns.
                Me.BeginInvoke(New MethodInvoker(AddressOf CloseMe))
                Exit Sub
            End If

            btnAddNew.Text = "Add New"
            ' The button's Tag records the mode: "NEW" here and "SAVE" for an existing client.
            btnAddNew.Tag = "NEW"
            Me.Text = "Add a New Client"
            cbxSupportContract.SelectedIndex = 0
            txtSupportHours.Text = "0"
            ' A new client keeps tpgGeneral plus any page not listed here. All pages for related
            ' records are dropped.
            tbMain.TabPages.Remove(tpgPerm)
            tbMain.TabPages.Remove(tpgTimeSlips)
            tbMain.TabPages.Remove(tpgTickets)
            tbMain.TabPages.Remove(tpgDocuments)
            tbMain.TabPages.Remove(tpgPasswords)
            tbMain.TabPages.Remove(tpgProjects)
            tbMain.TabPages.Remove(tpgContacts)
            tbMain.TabPages.Remove(tpgProductKeys)
            tbMain.TabPages.Remove(tpgLicenses)
            tbMain.TabPages.Remove(tpgExtra)
            tbMain.TabPages.Remove(tpgStatus)
            tbMain.TabPages.Remove(tpgManagedServices)
            tbMain.TabPages.Remove(tpgComputers)
            tbMain.TabPages.Remove(tpgNetworkDevices)
            ' Save starts disabled. The Closing handler treats an enabled btnAddNew as a reason to
            ' prompt before closing.
            btnAddNew.Enabled = False
            txtName.Focus()
            LoadTicketCategories()
        Else

            ' The disabled checkbox appears only when the DisableClients window setting is on.
            If objConfig.Windows("DisableClients") Then chkDisabled.Visible = True
            Me.Text = objCache.Clients(m_ClientID).ToString
            btnAddNew.Text = "Save"
            btnAddNew.Tag = "SAVE"
            ' Without ModifyExistingClient the window becomes read-only. Almost every tab is
            ' removed, including General, and Save is hidden. tab_Click then fills whichever tab
            ' remains selected, such as Status or Network Devices. Exit Sub skips the data load,
            ' the menu gating, the remaining tab checks and the plugin tabs.
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ModifyExistingClient) = False Then
                tbMain.TabPages.Remove(tpgPerm)
                tbMain.TabPages.Remove(tpgTimeSlips)
                tbMain.TabPages.Remove(tpgTickets)
                tbMain.TabPages.Remove(tpgDocuments)
                tbMain.TabPages.Remove(tpgPasswords)
                tbMain.TabPages.Remove(tpgProjects)
                tbMain.TabPages.Remove(tpgContacts)
                tbMain.TabPages.Remove(tpgProductKeys)
                tbMain.TabPages.Remove(tpgLicenses)
                tbMain.TabPages.Remove(tpgGeneral)
                tbMain.TabPages.Remove(tpgExtra)
                tbMain.TabPages.Remove(tpgManagedServices)
                tbMain.TabPages.Remove(tpgComputers)

                btnAddNew.Visible = False
                tab_Click(tbMain, Nothing)
                Cursor = Cursors.Default
                Exit Sub
            End If

            Try
                ' LoadData is queued with the client ID as its single argument, so it runs on the
                ' UI thread after Load completes. The Catch only covers queuing the call; it does
                ' not cover errors raised inside LoadData.
                Dim objDelegate = New LoadData_Delgate(AddressOf LoadData)
                Dim params(0) As Object
                params(0) = m_ClientID
                Me.BeginInvoke(objDelegate, params)
            Catch ex As Exception
                g_Logger.LogEventHandler("frmClients_Load", ex)
            End Try

            tbMain.SelectedIndex = 0
            ' Menu items are disabled by position. These indices depend on the order of items in
            ' each menu, so reordering a menu changes which action each check controls.
            If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.AddDocumentsToClient, m_ClientID) = False Then MenuDocs.MenuItems(1).Enabled = False
            If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.EditDocumentsOfClient, m_ClientID) = False Then
                MenuDocs.MenuItems(0).Enabled = False
                MenuDocs.MenuItems(6).Enabled = False
            End If
            ' In the passwords and projects menus, item 2 is gated by the Add right, and items 0
            ' and 1 by the Edit right.
            If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.AddPasswordsToClient, m_ClientID) = False Then MenuPasswords.MenuItems(2).Enabled = False
            If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.EditPasswordsOfClient, m_ClientID) = False Then
                MenuPasswords.MenuItems(1).Enabled = False
                MenuPasswords.MenuItems(0).Enabled = False
            End If

            If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.AddProjectsToClient, m_ClientID) = False Then ProjectMenu.MenuItems(2).Enabled = False
            If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.EditProjectsOfClient, m_ClientID) = False Then
                ProjectMenu.MenuItems(1).Enabled = False
                ProjectMenu.MenuItems(0).Enabled = False
            End If
            ' The product key and license menus are both controlled by the key rights.
            If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.AddKeysToClient, m_ClientID) = False Then
                KeyMenu.MenuItems(2).Enabled = False
                LicenseMenu.MenuItems(2).Enabled = False
            End If
            If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.EditKeysOfClient, m_ClientID) = False Then
                KeyMenu.MenuItems(1).Enabled = False
                KeyMenu.MenuItems(0).Enabled = False
                LicenseMenu.MenuItems(1).Enabled = False
                LicenseMenu.MenuItems(0).Enabled = False
            End If
            ' The setting, which defaults to "False", is used as a Boolean. When it is true, the
            ' Status tab is selected and its content is loaded straight away through tab_Click.
            If objConfig.Prop("StatusTabIsShownFirst", "False") Then
                tbMain.SelectedTab = Me.tpgStatus
                tab_Click(tbMain, Nothing)
            End If
        End If
        ' Everything from here runs for new clients and for editable existing ones. Removing a
        ' page that an earlier branch already removed has no effect.
        btnCancel.Text = "Cancel"
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManagingUserPermissions) = False Then
            tbMain.TabPages.Remove(tpgPerm)
        End If
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AddEditDeleteRunTimeSheets) = False Then
            tbMain.TabPages.Remove(tpgTimeSlips)
            tbMain.TabPages.Remove(tpgTickets)
        End If

        ' Network Devices is removed only when the user has neither AddNewComputers nor
        ' ModifyExistingClient.
        If (Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AddNewComputers)) AndAlso
               (Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ModifyExistingClient)) Then
            tbMain.TabPages.Remove(tpgNetworkDevices)
        End If

        ' For a new client m_ClientID is 0, so these per-client checks are made against ID 0.
        If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.ViewClientDocuments, m_ClientID) = False Then
            tbMain.TabPages.Remove(tpgDocuments)
        End If
        If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.ViewClientPasswords, m_ClientID) = False Then
            tbMain.TabPages.Remove(tpgPasswords)
        End If
        If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.ViewClientProjects, m_ClientID) = False Then
            tbMain.TabPages.Remove(tpgProjects)
        End If
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ViewAllContacts) = False Then
            tbMain.TabPages.Remove(tpgContacts)
        End If
        If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.ViewClientProductKeys, m_ClientID) = False Then
            tbMain.TabPages.Remove(tpgProductKeys)
        End If
        ' Licenses uses the same ViewClientProductKeys check as Product Keys, so the two tabs are
        ' shown or hidden together.
        If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.ViewClientProductKeys, m_ClientID) = False Then
            tbMain.TabPages.Remove(tpgLicenses)
        End If

        Cursor = Cursors.Default

        ' With ticket rights, a separator is added, followed by copies of the main form's first
        ' context submenu. CloneMenu makes copies, so the main form's own items stay in place.
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AddEditDeleteTickets) Then
            mnuTickets.MenuItems.Add(New MenuItem("-"))
            Dim m As System.Windows.Forms.MenuItem
            For Each m In objFrmMain.mnuCMenus.MenuItems(0).MenuItems
                mnuTickets.MenuItems.Add(m.CloneMenu)
            Next
        End If

        ' Add tab pages from plugins
        For Each p As EvvaLin.Interfaces.ITabs In objPlugin.TabPlugin
            Try
                ' Each plugin receives the client ID, which is 0 for a new client, and may return
                ' Nothing to add no tab. Errors are logged per plugin, so one failing plugin does
                ' not stop the others.
                Dim mpage As TabPage = p.ClientInit(Me.m_ClientID)
                If mpage IsNot Nothing Then
                    tbMain.TabPages.Add(mpage)
                End If
            Catch ex As Exception
                LogEvent(String.Format("Error loading client tab for {0}: {1}", p.Name, ex.Message))
            End Try
        Next
    End Sub
    '
    ' Function:     txtPhone_KeyPress
    ' Description:  checks any time the user types a character into the provided text fields
    '
    Private Sub txtPhone_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPhone.KeyPress, txtFax.KeyPress
        Try
            ' Accepts digits, control keys such as backspace, separators, punctuation and
            ' whitespace. Any other key is swallowed through Handled. For example, "(" and "-" are
            ' punctuation and get through, while letters and "+" (a math symbol) are blocked.
            If Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Or Char.IsSeparator(e.KeyChar) Or Char.IsPunctuation(e.KeyChar) Or Char.IsWhiteSpace(e.KeyChar) Then
            Else
                e.Handled = True
            End If
        Catch
        End Try
    End Sub
    '
    ' Function:     frmClients_Closing
    ' Description:  called when the window is closing so it can check the product key setting information and prompt the user to save
    '
    Private Sub frmClients_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' An enabled Save button counts as unsaved work. When SaveMessage returns True, the close
        ' is cancelled and the product key settings below are not saved.
        If btnAddNew.Enabled Then
            If SaveMessage() Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' The product key list settings are saved on close only while that menu option is checked.
        If objProductKeys.SaveSettingsOnExitToolStripMenuItem.Checked Then
            objProductKeys.SaveListInfo()
        End If
    End Sub
    '
    ' Function:     lstUserGroups_SelectedIndexChanged
    ' Description:  called when the user group is changed checks perms and saves them
    '
    Private Sub lstUserGroups_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstUserGroups.SelectedIndexChanged
        Try
            ' The event also fires when the selection is cleared. That case returns early, so the
            ' stored permissions are not overwritten.
            If lstUserGroups.SelectedItems.Count < 1 Then Exit Sub
            ' Before switching groups, the checkbox state is stored in Perms under the group ID
            ' still held in gbxPerm.Tag. Tag then takes the new group's ID, and that group's
            ' stored value is applied to the checkboxes. Any error is swallowed.
            Perms(CInt(gbxPerm.Tag)) = GetPermissions(gbxPerm)
            gbxPerm.Tag = GetIDFromLBox(lstUserGroups, -1)
            gbxPerm.Enabled = True
            SetPermissions(CType(Perms(CInt(gbxPerm.Tag)), Long), gbxPerm)
            ' Only users who manage permissions can enable Save, which also makes closing prompt
            ' them.
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManagingUserPermissions) Then btnAddNew.Enabled = True
        Catch ex As Exception
        End Try
    End Sub
    '
    ' Function:     addProductKeyMenus
    ' Description:  loads the product key in the menu
    '
    Private Sub addProductKeyMenus(ByRef llv As LabListView)
        ' Adds Delete, Edit and Add to the list's menu in that order, all routed to KeyMenu_Click.
        ' Delete and Edit need EditKeysOfClient, and Add needs AddKeysToClient.
        Dim objMenuItem As System.Windows.Forms.MenuItem = Nothing
        objMenuItem = New System.Windows.Forms.MenuItem("Delete Product Key", AddressOf KeyMenu_Click)
        If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.EditKeysOfClient, m_ClientID) = False Then objMenuItem.Enabled = False
        llv.AddMenus(objMenuItem)
        objMenuItem = New System.Windows.Forms.MenuItem("Edit Product Key", AddressOf KeyMenu_Click)
        If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.EditKeysOfClient, m_ClientID) = False Then objMenuItem.Enabled = False
        llv.AddMenus(objMenuItem)
        objMenuItem = New System.Windows.Forms.MenuItem("Add Product Key", AddressOf KeyMenu_Click)
        If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.AddKeysToClient, m_ClientID) = False Then objMenuItem.Enabled = False
        llv.AddMenus(objMenuItem)

    End Sub


    '
    ' Function:     BuildGroupMenu
    ' Description:  builds the Menu Groups for the user group things
    '
    Private Sub BuildGroupMenu()
        Dim mySQLString As String
        Try
            ' Lists the user classes that do not yet have a Permissions row for m_permid, ordered
            ' by name. Each menu text is Name, a NUL character and CLASSID, converted to latin1,
            ' so the class ID travels inside the text that GroupMenuClick copies into
            ' lstUserGroups.
            mySQLString = "Select DISTINCT convert(CONCAT(Name,CHAR(0),CLASSID) using latin1) From UserClasses where " & "CLASSID not in (Select CLASSID from Permissions where permID=" & m_permid & ") ORDER by Name"
            ' The menu is cleared before the query, so rebuilding it never duplicates entries. If
            ' the query fails, the outer Catch leaves the menu empty.
            cmUserGroups.MenuItems.Clear()
            Dim mydata = objDB.ExecuteDataTable(mySQLString)
            If mydata IsNot Nothing Then
                If mydata.Tables(0).Rows.Count > 0 Then
                    For Each dtr As DataRow In mydata.Tables(0).Rows
                        ' MySQL's CONCAT returns NULL when Name or CLASSID is NULL, and such rows
                        ' are skipped.
                        If Not dtr.IsNull(0) Then
                            cmUserGroups.MenuItems.Add(dtr(0).ToString, AddressOf GroupMenuClick)
                        End If
                    Next
                End If
            End If
            Try
                ' Dispose sits in its own Try because mydata may be Nothing. The resulting error
                ' is swallowed here.
                mydata.Dispose()
            Catch
            End Try

            mydata = Nothing

        Catch ex As Exception

        End Try
    End Sub

    '
    ' Function:     DoesUserClassNameExist
    ' Description:  checks whether a user class with the given name exists
    '
    Private Function DoesUserClassNameExist(testName As String) As Boolean
        ' The query text is stored in objDB.SQLString and then passed back in. The method returns
        ' True on the first row whose whole name equals testName. It returns False when there are
        ' no rows or the query returns Nothing.
        objDB.SQLString = "SELECT DISTINCT userclasses.name FROM userclasses"
        Dim mydata = objDB.ExecuteDataTable(objDB.SQLString)
        If mydata IsNot Nothing Then
            If mydata.Tables(0).Rows.Count > 0 Then
                For Each dtr As DataRow In mydata.Tables(0).Rows
                    If testName = dtr(0).ToString Then
                        Return True
                    End If
                Next
            End If
        End If

        Return False
    End Function
    '
    ' Function:     GroupMenuClick
    ' Description:  add groups to the user in the menu
    '
    Private Sub GroupMenuClick(ByVal sender As Object, ByVal e As System.EventArgs)

        Try


            ' The clicked item's text goes into the group list, and the item is removed from its
            ' menu. The same group therefore cannot be added twice until BuildGroupMenu runs
            ' again.
            Dim mi As MenuItem = CType(sender, MenuItem)
            lstUserGroups.Items.Add(mi.Text)
            mi.Parent.MenuItems.Remove(mi)
        Catch
        End Try
    End Sub
    '
    ' Function:     LoadTickets
    ' Description:  loads the ticket data for the client
    '
    Public Sub LoadTickets(clientID As Integer)
        ' Shows only the client's tickets that belong to no project (ProjectID 0) and whose
        ' subject does not start with "Combined". The second argument is the list's caption.
        objTickets.LoadTickets("Tickets.ClientID=" & clientID & " and not Tickets.Subject Like 'Combined%' and Tickets.ProjectID=0", "Client Tickets")
    End Sub
    '
    ' Function:     LoadDocs
    ' Description:  loads all the doc information
    '
    Public Sub LoadDocs(clientID As Integer)
        Dim mybackcolor As Drawing.Color = Drawing.Color.WhiteSmoke
        ' PrepareListView and FinishListView bracket the filling. The Catch sits inside them, so
        ' FinishListView runs even when the query or a row fails.
        Dim ls As ListViewState = PrepareListView(lvDocuments)
        Try
            ' Columns are read by position: 0 ID, 1 file name, 2 byte length of the data, 3 last
            ' edit, 4 last user.
            Dim myDat As DataSet = objDB.ExecuteDataTable("select DocumentID,Filename,Length(Data),LastEdit,Last_User From Documents where ClientID= " & clientID)
            Try
                If myDat IsNot Nothing Then
                    If myDat.Tables(0).Rows.Count > 0 Then
                        For Each dtr As DataRow In myDat.Tables(0).Rows
                            With lvDocuments.Items.Add(dtr(1).ToString)
                                .Tag = dtr(0).ToString
                                .ImageIndex = GetExtensionImage(dtr(1).ToString)
                                ' Size uses integer division by 1024. For example, 1500 bytes
                                ' shows as "1kb" and 900 bytes as "0kb".
                                .SubItems.Add(CInt(dtr(2)) \ 1024 & "kb")
                                ' The last user is shown only up to the "@"; for example,
                                ' "abc@xyz" becomes "abc". A null value, or one without "@", gives
                                ' an empty column.
                                If Not dtr.IsNull(4) AndAlso CStr(dtr(4)).Contains("@") Then
                                    .SubItems.Add(dtr(4).ToString.Substring(0, dtr(4).ToString.IndexOf("@"c)))
                                Else
                                    .SubItems.Add("")
                                End If
                                'this just adds the last edit sub item which we were lacking totally


                                'If row is null then just add a blank subitem
                                If Not dtr.IsNull(3) Then
                                    .SubItems.Add(dtr(3).ToString)
                                Else
                                    .SubItems.Add("")
                                End If
                            End With
                        Next
                    End If
                End If
            Finally
                ' The DataSet is disposed in Finally, so it is released even when building a row
                ' throws.
                If myDat IsNot Nothing Then
                    myDat.Dispose()
                End If
            End Try
        Catch ex As Exception
            LogEvent("Error loading client documents (frmClients.LoadDocs(" & clientID & ") " & ex.Message)
        End Try
        FinishListView(ls, True)
    End Sub
    '
    ' Function:     LoadTime
    ' Description:  loads all the time for the client
    '
    Public Sub LoadTime(ByVal clientID As Integer)
        Dim mybackcolor As Drawing.Color = Drawing.Color.WhiteSmoke
        Dim ls As ListViewState = PrepareListView(lstTimeSheet)
        ' LEFT JOINs keep time slips whose client, project or ticket row is missing; those names
        ' come back null. Columns are read by position below.
        Dim mydata As DataSet = objDB.ExecuteDataTable("select timeslips.TimeSlipID,clients.name as clientname,Projects.name as proname ,tickets.subject,timeslips.Hours,timeslips.Mins,timeslips.Date,timeslips.Description from ((timeslips LEFT JOIN clients ON Clients.ClientID=Timeslips.clientid) LEFT JOIN Projects ON Projects.ProjectID=Timeslips.ProjectID) LEFT JOIN Tickets ON Tickets.TicketID=Timeslips.TicketID Where timeslips.ClientID=" & clientID)
        If mydata IsNot Nothing Then
            If mydata.Tables(0).Rows.Count > 0 Then

                For Each dtr As DataRow In mydata.Tables(0).Rows
                    mybackcolor = swapColor(mybackcolor)
                    With lstTimeSheet.Items.Add(dtr(1).ToString)
                        ' Slips with no client name are labelled "Misc".
                        If .Text = "" Then .Text = "Misc"
                        .ImageIndex = 5

                        ' A null slip ID is stored as the tag "0".
                        If dtr.IsNull(0) Then
                            .Tag = "0"
                        Else
                            .Tag = dtr(0).ToString
                        End If

                        .UseItemStyleForSubItems = True
                        If Not dtr.IsNull(3) Then

                            .SubItems.Add(dtr(3).ToString)
                        Else
                            .SubItems.Add("")
                        End If
                        'if the hours are null then put nothing in the spot
                        If dtr.IsNull(4) Then
                            .SubItems.Add("")
                        Else
                            .SubItems.Add(dtr(4).ToString)
                        End If
                        'if the min are null then put nothing in the spot
                        If dtr.IsNull(5) Then
                            .SubItems.Add("")
                        Else
                            .SubItems.Add(dtr(5).ToString)
                        End If
                        'if the date is null put nothing in the spot
                        If dtr.IsNull(6) Then
                            .SubItems.Add("")
                        Else
                            .SubItems.Add(dtr(6).ToString)
                        End If
                        'if the description is null then put nothing in the spot
                        If dtr.IsNull(7) Then
                            .SubItems.Add("")
                        Else
                            ' The description is cut to Max(position of first CR, Min(50, length))
                            ' characters, then CRs become spaces and LFs are removed. "abc" (no
                            ' CR, so -1) stays "abc". A 100-character text with its first CR at 20
                            ' is cut to 50. With the CR at 80 it is cut to 80.
                            .SubItems.Add(dtr(7).ToString.Substring(0, Math.Max(dtr(7).ToString.IndexOf(ControlChars.Cr), Math.Min(50, dtr(7).ToString.Length))).Replace("" & ControlChars.Cr, " ").Replace("" & ControlChars.Lf, ""))
                        End If
                        .BackColor = swapColor(mybackcolor)
                    End With
                Next
            End If
        End If
        Try
            ' Disposing a Nothing DataSet throws, and that error is swallowed here. FinishListView
            ' runs afterwards either way.
            mydata.Dispose()
        Catch
        End Try
        FinishListView(ls, True)
        mydata = Nothing
    End Sub
    '
    ' Function:     loadPasswords
    ' Description:  loads passwords
    '
    Public Sub loadPasswords(clientID As Integer)
        ' Uses the m_ClientID field, not the clientID parameter, both for the call and for the
        ' filter.
        objPasswords.LoadPasswords(m_ClientID, 0, "passwords.ClientID=" & m_ClientID)
    End Sub


End Class
