Imports EvvaLin.Interfaces
Imports EvvaLinCommon

Public Class frmContacts

#Region "Constructors"
    ''' <summary>
    ''' Holds -1 while the form is adding a contact. After a successful insert it takes the new
    ''' row's ID. The ID is handed to the tab controls, the extra-field loader, the plugins, the
    ''' audit calls and the tree lookups.
    ''' </summary>
    Private m_ContactID As Integer
    ''' <summary>
    ''' Filled from the GUID column in LoadContact. A non-empty value, together with a non-empty
    ''' Outlook(10) setting, makes btnCRM visible, and btnCRM_Click URL-encodes it into the link.
    ''' </summary>
    Private m_GUID As String = ""

    ''' <summary>
    ''' Opens an existing contact when given an ID. With the default -1 it opens a blank new
    ''' contact: m_Mode stays 0, so Load runs no prefill query.
    ''' </summary>
    Public Sub New(Optional ByVal ContactID As Integer = -1)
        m_ContactID = ContactID

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The extra-field loader and both child tab controls are bound to the ID known at
        ' construction. For a new contact that ID is -1.
        ModCombos(Me)
        ContactsEDFs.InstanceId = ContactID
        ContactsEDFs.FormId = 13

        ' Each tab page is cleared before its control is added, so the docked control is the
        ' page's only child.
        Me._tpComputersControl = New tpComputersControl(m_ContactID)
        Me._tpComputersControl.Dock = DockStyle.Fill
        tpComputers.Controls.Clear()
        tpComputers.Controls.Add(Me._tpComputersControl)

        Me._tpTicketsControl = New tpTicketsControl(m_ContactID)
        Me._tpTicketsControl.Dock = DockStyle.Fill
        tpTickets.Controls.Clear()
        tpTickets.Controls.Add(Me._tpTicketsControl)

    End Sub

    ''' <summary>
    ''' Always starts a new contact (m_ContactID -1). ID is read according to Mode in Load: modes 1
    ''' and 2 treat it as a ClientID and mode 3 as a ComputerID, and both are used only to prefill
    ''' the address fields.
    ''' </summary>
    Public Sub New(ByVal ID As Integer, ByVal Mode As Integer)
        m_ContactID = -1
        m_ID = ID
        m_Mode = Mode
        InitializeComponent()

        ModCombos(Me)
        ' m_ContactID was just set to -1, so the extra fields and the tabs below are bound to -1.
        ContactsEDFs.InstanceId = m_ContactID
        ContactsEDFs.FormId = 13

        Me._tpComputersControl = New tpComputersControl(m_ContactID)
        Me._tpComputersControl.Dock = DockStyle.Fill
        tpComputers.Controls.Clear()
        tpComputers.Controls.Add(Me._tpComputersControl)

        Me._tpTicketsControl = New tpTicketsControl(m_ContactID)
        Me._tpTicketsControl.Dock = DockStyle.Fill
        tpTickets.Controls.Clear()
        tpTickets.Controls.Add(Me._tpTicketsControl)

    End Sub

#End Region

#Region " Private Internal variables "

    ''' <summary>
    ''' m_ID and m_Mode are read only by the add-new prefill branch of frmContacts_Load.
    ''' </summary>
    Private m_ID As Integer
    Private m_Mode As Integer
    ''' <summary>
    ''' Assigned from objdbfrm at the start of Load. LoadContact and every save path use it, so none
    ''' of them can run before Load.
    ''' </summary>
    Private objDB As db
    Private tTip As ToolTip
    Private _tpComputersControl As tpComputersControl
    Private _tpTicketsControl As tpTicketsControl

#End Region

#Region " Private Internal Functions "

    ''' <summary>
    ''' A new ToolTip is created on each call. Tips are set only when the ShowToolTips window
    ''' setting is on, so with it off the form shows none.
    ''' </summary>
    Private Sub refreshToolTips()
        tTip = New ToolTip()
        If objConfig.Windows("ShowToolTips") Then
            tTip.RemoveAll()
            SetupToolTip(Me.tTip, Me.Text, modToolTips.ToolTipType.Default)
            tTip.SetToolTip(txtEmail, Justify("Semicolon(;) seperated Email address list.", 30))
            tTip.SetToolTip(txtFax, Justify("The exact Fax number to dial including prefixes.", 30))
            tTip.SetToolTip(txtICQ, Justify("ICQ Number .", 30))
            tTip.SetToolTip(txtAIM, Justify("The netbios name to send an alert to when this is the contact.", 30))
            tTip.SetToolTip(txtPager, Justify("The exact Pager number to dial including prefixes.", 30))
            tTip.SetToolTip(txtPhone, Justify("The exact Phone number to dial including prefixes when alert is set to voice.", 30))
            tTip.SetToolTip(txtMSN, Justify("The MSN Passport account.", 30))
            tTip.SetToolTip(txtPassword, Justify("The Password used to login to the Customer Side of the Web CC. If the password is less than 4 characters or the client is not set then this contact can NOT login to the Web CC.", 30))
            tTip.SetToolTip(btnPhone, "The phone number will be dialed as-is with telephony rules handling dialing configuration.")
            tTip.SetToolTip(txtNBName, Justify("The netbios name to send an alert to when this is the contact.", 30))
            tTip.SetToolTip(cbxLocations, Justify("Location at clients to associate this contact with.", 30))
            tTip.SetToolTip(cbxClients, Justify("Client to associate this contact with, Make sure you have atleast one contact that is unassigned.", 30))
            tTip.SetToolTip(txtExternalID, "This is used to link this Contact with your Accounting Package or Relationship Management Suite, Used for Exporting, Importing.")
        End If
    End Sub

    ''' <summary>
    ''' Load uses BeginInvoke to queue this close, so the form closes after the Load handler returns
    ''' rather than in the middle of it.
    ''' </summary>
    Private Sub CloseMe()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Tells each tab plugin that this contact's window is closing. One try wraps the whole loop,
    ''' so an exception from any plugin ends the loop early and is discarded.
    ''' </summary>
    Private Sub frmContacts_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            For Each tabPluginInstance As ITabs2 In objPlugin.Tab2Plugin
                tabPluginInstance.ContactClose(m_ContactID)
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sets up the shared combos first, then branches on m_ContactID: -1 goes to add-new with an
    ''' optional prefill, and any other value goes to LoadContact. After that it adds plugin tabs
    ''' and loads extra fields. Any failure is logged and the form stays open.
    ''' </summary>
    Private Sub frmContacts_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Icon = modMainHelper.GetListIcon(objFrmMain.imgListNav, 28)
            If Me.Tag Is Nothing Then Me.Tag = ""
            Me.objDB = objdbfrm
            Settings.getObjectBounds(Me)
            refreshToolTips()

            ' Every combo item is a display name, a NUL character and the ID, for example "Acme" &
            ' Chr(0) & "17". Index 0 is always "Not Specified" with ID 0, so selecting index 0
            ' means no client or location.
            cbxClients.Items.Add("Not Specified" & Chr(0) & "0")
            cbxClients.Items.AddRange(objCache.ClientList.ToArray())
            cbxLocations.Items.Add("Not Specified" & Chr(0) & "0")

            Dim clientID As Integer = 0
            Dim locationID As Integer = 0
            ' Adding requires CanWrite. Without it the user is told, the close is queued and setup
            ' stops, so no plugin tabs or extra fields are loaded.
            If m_ContactID = -1 Then 'This is an add New request
                If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanWrite) Then
                    MsgBox("You do not have permission to insert new items.", MsgBoxStyle.Critical)
                    Me.BeginInvoke(New MethodInvoker(AddressOf Me.CloseMe))
                    Exit Sub
                End If

                btnAddNew.Text = "Add New"
                btnAddNew.Tag = "NEW"
                Me.Text = "Add a New Contact"
                ' The permissions tab is removed when adding, so WebSecurity on insert comes from
                ' the checkboxes' initial states.
                tcContactInfo.TabPages.Remove(tpPermissions)

                ' Both queries return 11 columns in the same order: column 0 is a LocationID and
                ' column 1 a ClientID. Modes 1–2 select a constant 0 as column 0, so the location
                ' stays "Not Specified". Mode 0 skips the query through the m_Mode > 0 check.
                Select Case m_Mode
                    Case 1 To 2
                        Me.objDB.SQLString = "select 0,ClientID,FirstName,LastName,Address1,Address2,City,State,Zip,Phone,Fax From clients where clientID= " & m_ID
                    Case 3
                        Me.objDB.SQLString = "select Computers.LocationID,Computers.ClientID,Clients.FirstName,Clients.LastName,Clients.Address1,Clients.Address2,Clients.City,Clients.State,Clients.Zip,Clients.Phone,Clients.Fax From Computers Join Clients on Computers.ClientID=Clients.ClientID where Computers.ComputerID= " & m_ID
                End Select

                If m_Mode > 0 Then
                    Dim ds_frmcontacts As DataSet = Me.objDB.ExecuteDataTable(Me.objDB.SQLString)
                    If ds_frmcontacts IsNot Nothing AndAlso ds_frmcontacts.Tables(0).Rows.Count > 0 Then
                        ' Only the address, phone and fax fields are copied. Columns 2 and 3 (the
                        ' names) are fetched but not used. If several rows come back, the last one
                        ' wins.
                        For Each drInfoRow As DataRow In ds_frmcontacts.Tables(0).Rows
                            locationID = CType(drInfoRow(0), Integer)
                            clientID = CType(drInfoRow(1), Integer)
                            Me.txtAddress1.Text = drInfoRow(4).ToString
                            Me.txtAddress2.Text = drInfoRow(5).ToString
                            Me.txtCity.Text = drInfoRow(6).ToString
                            Me.txtState.Text = drInfoRow(7).ToString
                            Me.txtZip.Text = drInfoRow(8).ToString
                            Me.txtPhone.Text = drInfoRow(9).ToString
                            Me.txtFax.Text = drInfoRow(10).ToString
                        Next
                    End If
                End If
                ' The client must be selected before the location. Setting
                ' cbxClients.SelectedIndex fires cbxClients_SelectedIndexChanged, which rebuilds
                ' cbxLocations for that client. The match string is rebuilt in the "name NUL ID"
                ' form; if the looked-up name differs from the cached item, IndexOf returns -1 and
                ' nothing is selected.
                If clientID = 0 Then
                    Me.cbxClients.SelectedIndex = 0
                Else
                    Me.cbxClients.SelectedIndex = Me.cbxClients.Items.IndexOf(getClientName(clientID, "Not Selected") & Chr(0) & clientID.ToString)
                End If
                If locationID = 0 Then
                    Me.cbxLocations.SelectedIndex = 0
                Else
                    Me.cbxLocations.SelectedIndex = Me.cbxLocations.Items.IndexOf(getLocationName(locationID, "Not Selected") & Chr(0) & locationID.ToString)
                End If
            Else 'This is not a new contact
                ' The Tag, not the caption, is what btnAddNew_Click switches on to choose UPDATE
                ' or INSERT.
                btnAddNew.Text = "Save"
                btnAddNew.Tag = "SAVE"
                Me.Text = "Modify an Existing Contact"

                'Load details.
                Me.LoadContact()
            End If

            ' Allow plugins to create their own tabs.
            For Each tabPluginInstance As ITabs2 In objPlugin.Tab2Plugin
                ' Each plugin gets its own try, so a plugin that throws is logged by name and the
                ' rest still add their tabs. A plugin that returns Nothing adds no tab.
                Try
                    Dim newTab As TabPage = tabPluginInstance.ContactInit(m_ContactID)

                    If newTab IsNot Nothing Then
                        ' Add new tab to display.
                        tcContactInfo.TabPages.Add(newTab)
                    End If
                Catch ex As Exception
                    LogEvent(String.Format("Error loading contact tab for {0}: {1}", tabPluginInstance.Name, ex.Message))
                End Try
            Next

            ' Load extra data fields
            ContactsEDFs.LoadData()
        Catch ex As Exception
            ' An exception here skips any remaining setup steps, including plugin tabs and extra
            ' fields.
            LogEvent("Error at 'frmContacts.vb -> frmContacts_Load'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the contact row into the controls. btnAddNew.Enabled serves as the unsaved-changes
    ''' flag. If it is set and SaveMessage returns True, the reload is abandoned. The method ends by
    ''' clearing the flag, because filling the controls fires the change handlers that set it.
    ''' </summary>
    Public Sub LoadContact()
        Dim clientID As Integer = 0
        Dim locationID As Integer = 0
        If btnAddNew.Enabled Then
            If SaveMessage() Then
                Exit Sub
            End If
        End If

        ' Fields are read back by position, so this column order is a contract. Index 1 is
        ' LocationID, 2 ClientID, 3–18 the text fields, 19 Last_Date, 20 Last_User, 21 ExternalID,
        ' 22 GUID, 24 WebSecurity. Inserting a column shifts every later index.
        Me.objDB.SQLString = "select " & _
                             " `ContactID`, `LocationID`, `ClientID`, `Firstname`, `LastName`, `Address1`, `Address2`, `City`, `State`, " & _
                             "`Zip`, `Phone`, `Cell`, `Fax`, `Pager`, `Email`, `MSN`, `AIM`, `ICQ`, `NetBiosName`, `Last_Date`, " & _
                             "`Last_User`, `ExternalID`, `GUID`, `password`, `WebSecurity`, `emailpassword`, `ContactFlags` " & _
                             "From contacts where ContactID= " & m_ContactID

        Dim ds As DataSet = Me.objDB.ExecuteDataTable(Me.objDB.SQLString)
        If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
            ' Only one row is expected for the ID. If the query returns none, the fields keep
            ' their current text and both combos fall back to "Not Specified".
            For Each drInfoRow As DataRow In ds.Tables(0).Rows
                locationID = CType(drInfoRow(1), Integer)
                clientID = CType(drInfoRow(2), Integer)
                Me.txtFirstName.Text = drInfoRow(3).ToString
                Me.txtLastName.Text = drInfoRow(4).ToString
                Me.txtAddress1.Text = drInfoRow(5).ToString
                Me.txtAddress2.Text = drInfoRow(6).ToString
                Me.txtCity.Text = drInfoRow(7).ToString
                Me.txtState.Text = drInfoRow(8).ToString
                Me.txtZip.Text = drInfoRow(9).ToString
                Me.txtPhone.Text = drInfoRow(10).ToString
                Me.txtCell.Text = drInfoRow(11).ToString
                Me.txtFax.Text = drInfoRow(12).ToString
                Me.txtPager.Text = drInfoRow(13).ToString
                Me.txtEmail.Text = drInfoRow(14).ToString
                Me.txtMSN.Text = drInfoRow(15).ToString
                Me.txtAIM.Text = drInfoRow(16).ToString
                Me.txtICQ.Text = drInfoRow(17).ToString
                Me.txtNBName.Text = drInfoRow(18).ToString
                Me.txtExternalID.Text = drInfoRow(21).ToString


                ' Decrypted only when the column is non-null and non-empty. Otherwise the textbox
                ' keeps whatever it already held, which matters on an F5 reload.
                If Not drInfoRow.IsNull("emailpassword") AndAlso drInfoRow.Item("emailpassword").ToString() <> String.Empty Then
                    Me.txtMDMExchangePassword.Text = EvvaLinHash.Decrypt(drInfoRow.Item("emailpassword").ToString(), "", "ENCRYPTION_PASSPHRASE_PLACEHOLDER")
                End If
                ' The web password box is disabled when the contact has no client (ID 0 or less).
                ' This matches the tooltip rule that such contacts cannot log in.
                If clientID <= 0 Then
                    Me.txtPassword.Enabled = False
                End If
                If Not drInfoRow.IsNull(22) Then
                    m_GUID = drInfoRow(22).ToString
                End If
                Try
                    ' Keeps only the part of Last_User before the first '@', so "abc@xyz" shows as
                    ' "abc". If there is no '@', IndexOf gives -1, Math.Max turns it into 0, and
                    ' the name is empty. Any exception falls back to the UNKNOWN text.
                    Me.lblLastedit.Text = "Changed by " & drInfoRow(20).ToString.Substring(0, Math.Max(drInfoRow(20).ToString.IndexOf("@"c), 0)) & " on " & drInfoRow(19).ToString
                Catch
                    lblLastedit.Text = "Change by UNKNOWN on UNKNOWN DATE"
                End Try
                Me.txtPassword.Text = drInfoRow("Password").ToString
                Me.Text = Me.txtFirstName.Text & " " & Me.txtLastName.Text & "    (ContactID: " & m_ContactID & ")"
                ' In QA mode the title is replaced by a fixed word, so the name and ContactID are
                ' not shown.
                If CBool(objConfig.Prop("QAMode", "False")) Then
                    Me.Text = "Contact"
                End If

                ' The string is converted to Integer implicitly. Bit 1 drives ManagedCheckBox and
                ' bit 2 ActivatedCheckBox, so a value of 3 checks both. A null column gives "",
                ' which fails the conversion and propagates to the caller's handler.
                Dim ContactFlags As Integer = drInfoRow("ContactFlags").ToString()
                Me.ManagedCheckBox.Checked = (ContactFlags And &H1) = &H1
                Me.ActivatedCheckBox.Checked = (ContactFlags And &H2) = &H2

                ' WebSecurity is a bitmask, and each checkbox's Tag holds its bit. A box is
                ' checked only if all its Tag bits are set, so with perms 6 a box tagged 4 is
                ' checked (4 And 6 = 4) and one tagged 1 is not. Boxes tagged 255 are left alone.
                ' Only direct children of gbAccessPermissions are scanned.
                Dim i_Perms As Integer = drInfoRow(24)
                For Each cCheckBox As Control In Me.gbAccessPermissions.Controls
                    If cCheckBox.GetType Is GetType(CheckBox) AndAlso CInt(CType(cCheckBox, CheckBox).Tag) <> 255 Then
                        If (CInt(CType(cCheckBox, CheckBox).Tag) And i_Perms) = CInt(CType(cCheckBox, CheckBox).Tag) Then
                            CType(cCheckBox, CheckBox).Checked = True
                        Else
                            CType(cCheckBox, CheckBox).Checked = False
                        End If
                    End If
                Next
            Next
        End If
        ' Same ordering as in Load: selecting the client rebuilds the location list before the
        ' location is matched.
        If clientID = 0 Then
            Me.cbxClients.SelectedIndex = 0
        Else
            Me.cbxClients.SelectedIndex = Me.cbxClients.Items.IndexOf(getClientName(clientID, "Not Selected") & vbNullChar & clientID.ToString())
        End If

        If locationID = 0 Then
            Me.cbxLocations.SelectedIndex = 0
        Else
            Me.cbxLocations.SelectedIndex = Me.cbxLocations.Items.IndexOf(getLocationName(locationID, "Not Selected") & Chr(0) & locationID.ToString)
        End If

        ' Uses a non-short-circuit And, so Outlook(10) is read even when the GUID is empty. The
        ' button is only ever shown here, never hidden.
        If (Me.m_GUID.Length > 0) And (CStr(objConfig.Outlook(10)).Length > 0) Then
            Me.btnCRM.Visible = True
        End If
        ' Clears the unsaved flag that the TextChanged and SelectedIndexChanged handlers set while
        ' the row was loaded.
        btnAddNew.Enabled = False
    End Sub

    ''' <summary>
    ''' Blocks the calling thread for 100 ms, then clears the text highlight in both combos and
    ''' brings the form to the front. Any exception is ignored.
    ''' </summary>
    Private Sub DeselectText()
        Try
            System.Threading.Thread.Sleep(100)

            cbxClients.Select(0, 0)
            cbxLocations.Select(0, 0)
            Me.BringToFront()
            Me.Focus()
            Me.Activate()
        Catch
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Uses the shared unsaved flag: if SaveMessage returns True, closing is cancelled. Otherwise
    ''' it saves the window bounds and reports the close to g_OpenWindows. btnAddNew_Click clears
    ''' the flag before calling Close, so a successful save never prompts here.
    ''' </summary>
    Private Sub frmContacts_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If btnAddNew.Enabled Then
            If SaveMessage() Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        Settings.setObjectBounds(Me)
        g_OpenWindows.Close(sender, e)
    End Sub

    Private Sub All_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        txtLastName.TextChanged, txtFirstName.TextChanged
        ' An empty first or last name is tinted MistyRose, mirroring the save rule that needs both
        ' names.
        Dim textbox As TextBox = CType(sender, TextBox)
        If textbox.Text.Length <= 0 Then
            textbox.BackColor = Color.MistyRose
        Else
            textbox.BackColor = SystemColors.Window
        End If
        ' Only users with CanWrite can mark the form dirty. For others btnAddNew stays disabled,
        ' so Save is never offered.
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanWrite) Then
            Me.btnAddNew.Enabled = True
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Validates, builds a WebSecurity mask from the checkboxes, and then runs either an UPDATE
    ''' (Tag "SAVE") or an INSERT (Tag "NEW"). It then notifies the contact plugins, refreshes the
    ''' tree, and closes. Failures are logged and shown, and the form stays open.
    ''' </summary>
    Private Sub btnAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNew.Click
        ' Add or save this contact
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Requires both names and a password that is empty or at least 4 characters. "" passes
            ' and "abc" fails. The non-short-circuit And/Or evaluate every term.
            If (Me.txtFirstName.Text <> "") And (Me.txtLastName.Text <> "") And ((Me.txtPassword.Text.Length = 0) Or (Me.txtPassword.Text.Length >= 4)) Then
                ' ORs together the Tag bits of every checked box except Tag 255. With boxes tagged
                ' 1 and 4 checked, the mask is 5. This is the inverse of the bit test in
                ' LoadContact.
                Dim lngSecurity As Integer = 0
                For Each cCheckBox As Control In Me.gbAccessPermissions.Controls
                    If cCheckBox.GetType Is GetType(CheckBox) Then
                        If CInt(CType(cCheckBox, CheckBox).Tag) <> 255 AndAlso CType(cCheckBox, CheckBox).Checked Then
                            lngSecurity = CInt(CType(cCheckBox, CheckBox).Tag) Or lngSecurity
                        End If
                    End If
                Next

                Select Case btnAddNew.Tag.ToString()
                    Case "SAVE"
                        ' Contacts whose ID is below the configured lock value are refused. With a
                        ' lock of 100, contact 57 is blocked and contact 150 is saved; the default
                        ' of 0 blocks every positive ID from nothing. The cursor is reset here
                        ' because Exit Sub skips the reset at the end of the method.
                        Dim HostedContactLock As Integer = CType(objConfig.Prop("HostedContactLock", "0"), Integer)
                        If HostedContactLock > m_ContactID Then
                            MsgBox("This item is controlled by a Master system and cannot be changed here.", MsgBoxStyle.Critical, "Edit Access Denied")
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If

                        Dim strSQL As String
                        strSQL = "Update Contacts SET "
                        ' Each CheckString call gets "," as the trailing separator so the next
                        ' assignment can follow. The literal pieces below carry their own commas.
                        ' The ContactFlags term ends with a space instead, ahead of WHERE.
                        strSQL = strSQL & "ClientID=" & GetIDFromCombo(cbxClients) & ","
                        strSQL = strSQL & "LocationID=" & GetIDFromCombo(cbxLocations) & ","
                        strSQL = strSQL & "firstname=" & CheckString(Me.txtFirstName.Text, ",", True)
                        strSQL = strSQL & "lastname=" & CheckString(Me.txtLastName.Text, ",", True)
                        strSQL = strSQL & "address1=" & CheckString(Me.txtAddress1.Text, ",", True)
                        strSQL = strSQL & "address2=" & CheckString(Me.txtAddress2.Text, ",", True)
                        strSQL = strSQL & "city=" & CheckString(Me.txtCity.Text, ",", True)
                        strSQL = strSQL & "state=" & CheckString(Me.txtState.Text, ",", True)
                        strSQL = strSQL & "zip=" & CheckString(Me.txtZip.Text, ",", True)
                        strSQL = strSQL & "phone=" & CheckString(Me.txtPhone.Text, ",", True)
                        strSQL = strSQL & "cell=" & CheckString(Me.txtCell.Text, ",", True)
                        strSQL = strSQL & "fax=" & CheckString(Me.txtFax.Text, ",", True)
                        strSQL = strSQL & "password=" & CheckString(Me.txtPassword.Text, ",", True)
                        strSQL = strSQL & "pager=" & CheckString(Me.txtPager.Text, ",", True)
                        ' Colons and commas are turned into semicolons to fit the
                        ' semicolon-separated list format, so "a,b:c" is stored as "a;b;c".
                        strSQL = strSQL & "email=" & CheckString(Me.txtEmail.Text.Replace(":", ";").Replace(",", ";"), ",", True)
                        strSQL = strSQL & "msn=" & CheckString(Me.txtMSN.Text, ",", True)

                        ' A numeric ExternalID is written with the invariant culture, so the
                        ' decimal separator is always '.'. Empty or non-numeric text stores 0.
                        If IsNumeric(Me.txtExternalID.Text) Then
                            strSQL = strSQL & "ExternalID=" & CDec(Me.txtExternalID.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                        Else
                            strSQL = strSQL & "ExternalID=0,"
                        End If

                        strSQL = strSQL & "aim=" & CheckString(Me.txtAIM.Text, ",", True)
                        strSQL = strSQL & "icq=" & CheckString(Me.txtICQ.Text, ",", True)
                        strSQL = strSQL & "netbiosname=" & CheckString(Me.txtNBName.Text, ",", True)

                        ' An empty box stores an empty string, which clears any saved encrypted
                        ' password.
                        If (Me.txtMDMExchangePassword.Text.Length > 0) Then
                            strSQL = strSQL & "emailpassword=" & CheckString(EvvaLinHash.Encrypt(Me.txtMDMExchangePassword.Text, "", "", "ENCRYPTION_PASSPHRASE_PLACEHOLDER"), ",", True)
                        Else
                            strSQL = strSQL & "emailpassword='',"
                        End If

                        strSQL = strSQL & "WebSecurity=" & CheckString(lngSecurity.ToString(), ",", True)
                        ' Managed gives 1 and Activated gives 2, ORed together, so both checked
                        ' stores 3. These are the same bits LoadContact tests.
                        strSQL = strSQL & "ContactFlags=" & (If(Me.ManagedCheckBox.Checked, 1, 0) _
                                Or If(Me.ActivatedCheckBox.Checked, 2, 0)).ToString() & " "
                        strSQL = strSQL & "WHERE ContactID=" & m_ContactID

                        ' The audit entry, including the backup argument, is built before the
                        ' UPDATE runs, so it reflects the row as it was before this save.
                        g_Audit.AuditAction(Me.Tag.ToString & "-" & Me.Text, 34, m_ContactID, Me.objDB, GenerateUpdateBackup("Contacts", m_ContactID, "ContactID", objDB))
                        Me.objDB.Execute(strSQL)

                        Try
                            ' One try wraps the loop, so the first plugin exception stops the
                            ' remaining plugins and is discarded. The UPDATE has already been
                            ' committed by then.
                            For Each contactPluginInstance As IContact In objPlugin.ContactPlugin
                                contactPluginInstance.UpdateContact(objPlugin.GetContactInfo(m_ContactID))
                            Next
                        Catch ex As Exception
                        End Try

                        Try
                            ' Renames just this contact's tree node. With bShowIDs on, the ID is
                            ' appended, as in "(57)".
                            Dim contactNode As TreeNode = objCache.GetNode(m_ContactID, clsCache.NodeType.Contacts)
                            If objFrmMain.bShowIDs Then
                                ChangeTreeNodeText(contactNode, Me.txtFirstName.Text & " " & Me.txtLastName.Text & " (" & m_ContactID & ")")
                            Else
                                ChangeTreeNodeText(contactNode, Me.txtFirstName.Text & " " & Me.txtLastName.Text)
                            End If
                        Catch handledEx As Exception
                        End Try
                    Case "NEW"
                        'This is the INSERT statement:
                        Dim strSQL As String
                        ' Values are appended in this column order, which differs from the UPDATE.
                        ' Password is third, emailpassword comes before icq, and ExternalID comes
                        ' after icq. Any new column must be added to the list and to the value
                        ' sequence at the same position.
                        strSQL = "Insert into contacts (ClientID,LocationID,firstname,lastname,Password,address1,address2,city,state,zip,phone,cell,fax,pager,email,msn,aim,emailpassword,icq,ExternalID,netbiosname,WebSecurity,ContactFlags) Values(" & GetIDFromCombo(cbxClients) & "," & GetIDFromCombo(cbxLocations) & ","
                        strSQL = strSQL & CheckString(Me.txtFirstName.Text, ",", True)
                        strSQL = strSQL & CheckString(Me.txtLastName.Text, ",", True)
                        strSQL = strSQL & CheckString(Me.txtPassword.Text, ",", True)
                        strSQL = strSQL & CheckString(Me.txtAddress1.Text, ",", True)
                        strSQL = strSQL & CheckString(Me.txtAddress2.Text, ",", True)
                        strSQL = strSQL & CheckString(Me.txtCity.Text, ",", True)
                        strSQL = strSQL & CheckString(Me.txtState.Text, ",", True)
                        strSQL = strSQL & CheckString(Me.txtZip.Text, ",", True)
                        strSQL = strSQL & CheckString(Me.txtPhone.Text, ",", True)
                        strSQL = strSQL & CheckString(Me.txtCell.Text, ",", True)
                        strSQL = strSQL & CheckString(Me.txtFax.Text, ",", True)
                        strSQL = strSQL & CheckString(Me.txtPager.Text, ",", True)
                        strSQL = strSQL & CheckString(Me.txtEmail.Text.Replace(":", ";").Replace(",", ";"), ",", True)
                        strSQL = strSQL & CheckString(Me.txtMSN.Text, ",", True)
                        strSQL = strSQL & CheckString(Me.txtAIM.Text, ",", True)

                        If (Me.txtMDMExchangePassword.Text.Length > 0) Then
                            strSQL = strSQL & CheckString(EvvaLinHash.Encrypt(Me.txtMDMExchangePassword.Text, "", "", "ENCRYPTION_PASSPHRASE_PLACEHOLDER"), ",", True)
                        Else
                            strSQL = strSQL & "'',"
                        End If

                        strSQL = strSQL & CheckString(Me.txtICQ.Text, ",", True)

                        If IsNumeric(Me.txtExternalID.Text) Then
                            strSQL = strSQL & CDec(Me.txtExternalID.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                        Else
                            strSQL = strSQL & "0,"
                        End If

                        strSQL = strSQL & CheckString(Me.txtNBName.Text, ",", True)
                        strSQL = strSQL & CheckString(lngSecurity.ToString(), ",", True)
                        strSQL = strSQL & ((If(Me.ManagedCheckBox.Checked, 1, 0) _
                                Or If(Me.ActivatedCheckBox.Checked, 2, 0)).ToString() & ")")

                        ' The return value becomes m_ContactID, so the audit call and plugin
                        ' notifications below refer to the new row.
                        Me.m_ContactID = Me.objDB.ExecuteSQLL(strSQL)

                        g_Audit.AuditAction(Me.Tag.ToString & "-" & Me.Text, 32, m_ContactID, Me.objDB, "")
                        Try
                            For Each contactPluginInstance As IContact In objPlugin.ContactPlugin
                                contactPluginInstance.UpdateContact(objPlugin.GetContactInfo(m_ContactID))
                            Next
                        Catch ex As Exception
                        End Try

                        ' Unlike the SAVE branch, which renames one node, the whole tree is
                        ' refreshed here.
                        FullTreeRefresh()
                End Select
                ' The unsaved flag is cleared first so the Closing handler does not prompt.
                Me.btnAddNew.Enabled = False
                Me.Close()
            Else
                ' The form stays open with the flag still set, so the user can correct the fields.
                MsgBox("Missing First or Last Name or Web Password requires at least 4 characters.", MsgBoxStyle.Critical)
            End If
        Catch ex As Exception
            LogEvent("Error at 'frmContacts.vb -> btnAddNew_Click'.  Message: " & ex.Message)
            MsgBox("The contact could not be saved: " & ex.Message, MsgBoxStyle.Critical)
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Rebuilds cbxLocations from the cached locations table, filtered by the selected ClientID,
    ''' then selects "Not Specified". Choosing index 0 leaves only that entry. Any error is
    ''' discarded.
    ''' </summary>
    Private Sub cbxClients_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxClients.SelectedIndexChanged
        Try
            cbxLocations.Items.Clear()
            cbxLocations.Items.Add("Not Specified" & Chr(0) & "0")
            If cbxClients.SelectedIndex > 0 Then        'Is one selected.
                ' GetList uses the same NUL separator, so the items have the "name NUL ID" form
                ' that the IndexOf matching in Load and LoadContact relies on.
                cbxLocations.Items.AddRange(objCache.GetList(objCache.RSLocations.Tables(0).Select("ClientID=" & GetIDFromCombo(cbxClients)), "Name", "LocationID", "", Chr(0)))
            End If
            cbxLocations.SelectedIndex = 0
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanWrite) Then btnAddNew.Enabled = True
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Adds a trailing slash to the configured base address if it lacks one, then appends the edit
    ''' path and the URL-encoded GUID. The button is shown only when both the base and the GUID are
    ''' non-empty.
    ''' </summary>
    Private Sub btnCRM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCRM.Click
        Try
            Dim strURL As String = CStr(objConfig.Outlook(10))
            If Not strURL.EndsWith("/") Then
                strURL &= "/"
            End If
            strURL &= "sfa/conts/edit.aspx?id="

            objFrmMain.OpenWindow_Link(strURL & System.Web.HttpUtility.UrlEncode(Me.m_GUID), Nothing, False)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The phone text is copied to a local variable, passed to the TAPI call, and copied back into
    ''' txtPhone afterwards. Any exception is ignored.
    ''' </summary>
    Private Sub btnPhone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPhone.Click
        Dim number As String
        Dim devID As String = Nothing
        Dim carrierURL As String = Nothing
        Dim message As String = Nothing

        Try
            number = Me.txtPhone.Text
            LibWrap.tapiRequestMakeCall(number, devID, carrierURL, message)
            Me.txtPhone.Text = number
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' F5 goes through LoadContact, so unsaved edits still prompt. F6 and F8 click the Save and
    ''' Cancel buttons, following their validation and close paths. All errors are discarded.
    ''' </summary>
    Private Sub frmAlerts_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.F5    ' Refresh from the DB
                    Me.LoadContact()
                Case Keys.F7    ' Spell Check
                    If Not g_SpellCheck Is Nothing Then
                        g_SpellCheck.SpellCheck(Me)
                    End If
                Case Keys.F8    ' Cancel
                    Me.btnCancel.PerformClick()
                Case Keys.F6    ' Save
                    Me.btnAddNew.PerformClick()
                Case Keys.F11   ' Find in tree
                    FindInTree(m_ContactID, Me.Name)
                Case Keys.F12   ' Search
                    Search(Me)
                Case Keys.F1    ' Help
                    OpenHelp(Me.Name)
                Case Else
            End Select
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Allows digits, control keys such as Backspace, separators, punctuation and whitespace. Any
    ''' other key is swallowed, so "(555) 123-4567" can be typed but letters cannot. '+' is a math
    ''' symbol rather than punctuation, so it is blocked too.
    ''' </summary>
    Private Sub txtPager_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPhone.KeyPress, txtCell.KeyPress, txtFax.KeyPress, txtPager.KeyPress
        Try
            If Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Or Char.IsSeparator(e.KeyChar) Or Char.IsPunctuation(e.KeyChar) Or Char.IsWhiteSpace(e.KeyChar) Then
                Return
            End If
            e.Handled = True
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Every remaining editable field sets the unsaved flag, again only for users with CanWrite.
    ''' </summary>
    Private Sub txtAddress1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress1.TextChanged, txtAddress2.TextChanged, txtCity.TextChanged, txtState.TextChanged, txtZip.TextChanged, txtPhone.TextChanged, txtCell.TextChanged, txtFax.TextChanged, txtPager.TextChanged, txtEmail.TextChanged, txtMSN.TextChanged, txtAIM.TextChanged, txtICQ.TextChanged, txtNBName.TextChanged, txtPassword.TextChanged, txtExternalID.TextChanged, txtMDMExchangePassword.TextChanged
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanWrite) Then
            'We have no idea if they changed anything, but assume so
            btnAddNew.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Also fires when cbxClients_SelectedIndexChanged resets the location list, so a client change
    ''' always marks the form dirty.
    ''' </summary>
    Private Sub cbxLocations_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxLocations.SelectedIndexChanged
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanWrite) Then
            'We have no idea if they changed anything, but assume so
            btnAddNew.Enabled = True
        End If
    End Sub

    Private Sub checkbox_CheckChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ManagedCheckBox.CheckedChanged, ActivatedCheckBox.CheckedChanged
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanWrite) Then
            'We have no idea if they changed anything, but assume so
            btnAddNew.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' This also checks any box tagged 255, but that box never adds bits to the saved mask.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        'Check all checkboxes within the gbAccessPermissions group
        Try
            For Each cControl As Control In Me.gbAccessPermissions.Controls
                If cControl.GetType() Is GetType(CheckBox) Then
                    CType(cControl, CheckBox).Checked = True
                End If
            Next
        Catch ex As Exception
            LogEvent("Error at 'frmContacts.vb -> btnSelectAll_Click'.  Message: " & ex.Message)
        End Try
    End Sub

    Private Sub btnSelectNone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectNone.Click
        'Clear all checkboxes within the gbAccessPermissions group
        Try
            For Each cControl As Control In Me.gbAccessPermissions.Controls
                If cControl.GetType() Is GetType(CheckBox) Then
                    CType(cControl, CheckBox).Checked = False
                End If
            Next
        Catch ex As Exception
            LogEvent("Error at 'frmContacts.vb -> btnSelectNone_Click'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' These fire for each box that btnSelectAll or btnSelectNone changes, so those buttons also
    ''' mark the form dirty.
    ''' </summary>
    Private Sub PermissionCheckboxes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboxTickets.CheckedChanged, cboxVNC.CheckedChanged, cboxInstallAgent.CheckedChanged, cboxReboot.CheckedChanged, cboxShutdown.CheckedChanged, cboxWakeOnLAN.CheckedChanged
        Try
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanWrite) Then
                btnAddNew.Enabled = True
            End If
        Catch ex As Exception
            LogEvent("Error at 'frmContacts.vb -> PermissionCheckboxes_CheckedChanged'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the current checkbox mask, saved or not, to every contact of the client selected in
    ''' the combo. It runs at once, separately from Save, and without an audit entry. Only a Yes
    ''' answer proceeds. The Finally block resets the cursor even on the no-client Exit Sub.
    ''' </summary>
    Private Sub btnPermissionsCopyAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPermissionsCopyAll.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            If Me.cbxClients.SelectedIndex <= 0 Then
                MessageBox.Show(Me, "Please select a client from the General tab before proceeding.", "No Client Selected", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If


            Dim result As DialogResult = MessageBox.Show(Me, String.Concat("You are about to update the permissions of all contacts for client """, Me.cbxClients.Text, """ to match the currently selected permissions." & vbCrLf & vbCrLf & "Would you like to proceed?"), "Update Contact Permissions", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If result = DialogResult.Yes Then
                Dim lngSecurity As Integer = 0
                For Each cCheckBox As Control In Me.gbAccessPermissions.Controls
                    If cCheckBox.GetType Is GetType(CheckBox) Then
                        If CInt(CType(cCheckBox, CheckBox).Tag) <> 255 AndAlso CType(cCheckBox, CheckBox).Checked Then
                            lngSecurity = CInt(CType(cCheckBox, CheckBox).Tag) Or lngSecurity
                        End If
                    End If
                Next

                Dim stSQL As String = "UPDATE contacts SET "
                ' The separator here is a space rather than a comma, so WHERE follows directly
                ' after the single assignment.
                stSQL &= "WebSecurity = " & CheckString(lngSecurity.ToString(), " ", True)
                stSQL &= "WHERE ClientID = " & GetIDFromCombo(Me.cbxClients)

                objDB.Execute(stSQL)
            End If
        Catch ex As Exception
            LogEvent("Error at 'frmContacts.vb -> btnPermissionsCopyAll_Click'.  Message: " & ex.Message)
        Finally
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub

End Class
