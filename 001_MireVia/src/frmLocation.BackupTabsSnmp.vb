' Partial code of the location form that handles its remote backup schedule, loads the contents of
' each tab when the user selects it, maps function keys to form actions, cleans up on close, sets
' up the SNMP self-probe fields, and builds the computer and network device lists for the
' location. Most of it is keyed on m_LocationID and runs queries through objDB. Two pieces of UI
' state act as flags across methods. The caption of btnBackup records where the backup workflow
' stands. btnAddNew.Enabled marks unsaved edits, which the tab and closing handlers check before
' calling SaveMessage.
#Region "Required Namespaces"

Imports System.Data.SqlClient
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms

Imports AxVisioViewerLib
Imports ExcelReports
Imports EvvaLin.Data
Imports EvvaLin.Interfaces
Imports EvvaLinCommon

#End Region ' Required Namespaces

Partial Public Class frmLocation
    Inherits System.Windows.Forms.Form

#Region "Events"

    ''' <summary>
    ''' Acts on the button caption. "Enable Backup" only unlocks the group box and loads the stored
    ''' settings. Any other caption validates the fields and writes a new ScheduledScripts row. The
    ''' caption then becomes "Change Backup", which makes the next save replace the old row instead
    ''' of adding a second one.
    ''' </summary>
    Private Sub btnBackup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBackup.Click
        Try
            If btnBackup.Text.ToUpperInvariant = "ENABLE BACKUP" Then
                gbxBackup.Enabled = True
                btnBackup.Text = "Save Backup"
                ' ds.Tables(0) is read without a count check, so the call must return at least one
                ' table. If there are several rows, every row is applied in turn and the last one
                ' decides what the fields show.
                Using ds As DataSet = objDB.ExecuteDataTable("SELECT  * FROM Configbackup")

                    If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                        For Each dr As DataRow In ds.Tables(0).Rows
                            ' The columns are read by position (3 directory, 4 size, 6 password, 5
                            ' extension list), so the column order of Configbackup must stay as it
                            ' is.
                            txtBackupDir.Text = dr(3).ToString
                            txtBackupSize.Text = dr(4).ToString
                            txtBackupPass.Text = dr(6).ToString
                            Dim bakext As String = dr(5).ToString
                            ' Each control directly inside gbxExtensions is treated as a
                            ' container, and each of its children is cast to CheckBox. Any other
                            ' kind of control there makes the cast throw, and the outer handler
                            ' reports that as a failed backup update.
                            For Each ctrl As Control In gbxExtensions.Controls
                                For Each c As Control In ctrl.Controls
                                    Dim chk As CheckBox = CType(c, CheckBox)
                                    ' A checkbox is ticked when its text appears in the stored
                                    ' extension string with no letter, digit or underscore
                                    ' next to it, so "*.docx" does not tick "*.doc".
                                    If System.Text.RegularExpressions.Regex.IsMatch(bakext, "(?<!\w)" & System.Text.RegularExpressions.Regex.Escape(chk.Text) & "(?!\w)") Then
                                        chk.Checked = True
                                    Else
                                        chk.Checked = False
                                    End If
                                Next
                            Next
                        Next
                    End If
                    ' Returning here leaves the caption as "Save Backup", so the next click goes
                    ' past this block and saves.
                    Return
                End Using
            End If
            ' isValidRange must accept the text as an Integer from 1 to 100. If it does not, the
            ' field is reset to 1 and nothing is scheduled, so the user has to click again.
            If Not (isValidRange(txtBackupSize.Text, "Integer", 1, 100)) Then
                txtBackupSize.Text = "1"
                MessageBox.Show("Please enter a maximum file size between 1 and 100.", "Control Center", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                Return
            End If

            Dim strParameters As String = MakeBackupString()
            Dim strRepeat As String = "1"

            ' An empty interval or "0" falls back to Daily before the caption is mapped to a
            ' repeat value.
            If cbxInterval.Text = "0" OrElse cbxInterval.Text = "" Then cbxInterval.Text = "Daily"

            ' Named intervals are multiples of 86400 seconds (one day): eight day 8×86400, weekly
            ' 7×86400, bi-weekly 14×86400, and monthly 28×86400 rather than a calendar month.
            Select Case cbxInterval.Text.ToUpperInvariant
                Case "EIGHT DAY"
                    strRepeat = "691200"
                Case "DAILY"
                    strRepeat = "86400"
                Case "WEEKLY"
                    strRepeat = "604800"
                Case "BI-WEEKLY"
                    strRepeat = "1209600"
                Case "MONTHLY"
                    strRepeat = "2419200"
                ' Any other text is taken as a number of days. For example, "3" gives 3×86400 =
                ' "259200". Text that is not an integer skips this and leaves strRepeat at "1".
                Case Else
                    Dim intResult As Integer
                    If Integer.TryParse(cbxInterval.Text, intResult) Then
                        Try
                            ' Integer arithmetic in Visual Basic is overflow-checked by default,
                            ' so a day count above 24855 raises an OverflowException, which is an
                            ' ArithmeticException. For example, 30000×86400 is past
                            ' Integer.MaxValue. Math.Abs of Integer.MinValue also throws and
                            ' reaches the same message.
                            strRepeat = (Math.Abs(intResult) * 86400).ToString
                        Catch ex As ArithmeticException
                            MessageBox.Show("The interval entered exceeds the maximum interval range. Please enter a smaller interval value.", "Control Center", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return
                        Catch ex As Exception

                            MessageBox.Show("Please enter a valid interval value.", "Control Center", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return
                        End Try
                    End If
            End Select

            Dim strSQL As String

            ' The row is scoped to the location only: client, computer and group are 0, ScriptID 1
            ' marks it as the backup script, and Repeat and Priority are fixed at 1. NextRun is
            ' formatted as a sortable 24-hour timestamp, and the interval is inserted unquoted.
            strSQL = String.Format("INSERT INTO ScheduledScripts (ClientID,LocationID,ComputerID,GroupID,ScriptID,Parameters,NextRun,`Interval`,`Repeat`,Priority)" _
                              & " Values(0,{0},0,'0',1,'{1}','{2}',{3},1,1);", _
                              m_LocationID, CheckString(strParameters, "", True), dtpNextRun.Value.ToString("yyyy-MM-dd HH:mm:ss"), CheckString(strRepeat, "", True))

            ' The existing backup row is removed only when a schedule already exists, which is
            ' what the "Change Backup" caption signals. The first save just inserts, so each
            ' location keeps at most one ScriptID=1 row through this path.
            If btnBackup.Text.ToUpperInvariant = "CHANGE BACKUP" Then
                objDB.Execute(String.Format("DELETE FROM ScheduledScripts WHERE ScriptID=1 AND LocationID={0}", m_LocationID))
            End If
            objDB.Execute(strSQL)

            MessageBox.Show("Backup updated successfully.", "Control Center", MessageBoxButtons.OK, MessageBoxIcon.Information)
            btnBackup.Text = "Change Backup"
            ' Checking chkbackup here goes through its CheckedChanged handler with Checked True,
            ' which takes no action.
            chkbackup.Enabled = True
            chkbackup.Checked = True

        Catch ex As Exception
            MessageBox.Show(String.Format("Backup could not be updated. The following error occurred: {0}", ex.Message), "Control Center", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogEvent(String.Format("Failed to update backup. Ex: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' The checkbox works only as a delete switch. Unchecking it while a schedule exists asks for
    ''' confirmation. Every other uncheck, and every declined or failed delete, sets it back to
    ''' checked. That re-raises this event, which then finds Checked True and does nothing.
    ''' </summary>
    Private Sub chkbackup_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkbackup.CheckedChanged
        Try
            If chkbackup.Checked = False And btnBackup.Text = "Change Backup" Then

                ' A confirmed delete puts the form back in its starting state: the group is
                ' locked, the checkbox is disabled, and the caption returns to "Enable Backup", so
                ' the next click reloads the settings.
                If MsgBox("Delete this scheduled backup?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    objDB.Execute("Delete From ScheduledScripts Where ScriptID=1 and LocationID=" & m_LocationID)
                    chkbackup.Enabled = False
                    gbxBackup.Enabled = False
                    btnBackup.Text = "Enable Backup"
                    chkbackup.Text = "Backup Enabled"
                Else
                    chkbackup.Checked = True
                End If
            Else
                If chkbackup.Checked = False Then
                    chkbackup.Checked = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Backup could not be deleted. The following error occurred: {0}", ex.Message), "Control Center", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogEvent(String.Format("Failed to delete backup. Ex: {0}", ex.Message))
            chkbackup.Checked = True
        End Try
    End Sub

    ''' <summary>
    ''' This method has no Handles clause, so it runs only where it is attached with AddHandler. It
    ''' passes the click straight to the shared list sorter.
    ''' </summary>
    Private Sub lvPasswords_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs)
        SetListViewSorter(sender, e)
    End Sub

    ''' <summary>
    ''' Works out which tab is showing from its lowercased caption text, so renaming a tab page's
    ''' caption stops its loader from running. Several branches load only once. The info panel is
    ''' built only while it is empty. Passwords load only while the list has no SQL body. The status
    ''' control starts only if it is not already active.
    ''' </summary>
    Private Sub tab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControlLocationSettings.Selected
        Cursor = Cursors.WaitCursor
        Try
            Select Case TabControlLocationSettings.SelectedTab.Text.ToLower()
                Case "general"
                    ' If a saved location has unsaved edits (btnAddNew enabled) and the user has
                    ' not been warned, SaveMessage runs first. When it returns True the reload is
                    ' skipped, and the Return also skips the m_lastTabIndex update at the end.
                    If m_LocationID > 0 AndAlso Not m_beenWarned AndAlso btnAddNew.Enabled Then
                        If SaveMessage() Then
                            Cursor = Cursors.Default
                            Return
                        End If
                    End If

                    LoadData(m_LocationID)

                Case "info"
                    If pnlExtraData.Controls.Count = 0 Then
                        pnlExtraData.Controls.Clear()

                        ' The second argument, 2, is also passed to UcStatus1.SetID below. Both
                        ' controls are given the location id together with that same value.
                        Dim extraFields As New ucExtraDataFields(m_LocationID, 2)
                        extraFields.Dock = DockStyle.Fill
                        pnlExtraData.Controls.Add(extraFields)

                        modTips.ShowTipToUser("LocationInfo2", My.Resources.tipLocationInfo2)

                    End If
                Case "deployment & defaults"
                    If Not (modTips.ShowTipToUser("LocationInfo1", My.Resources.tipLocationInfo1)) Then

                    End If
                Case "remote backup"
                    LoadBackUp()
                Case "passwords"
                    modTips.ShowTipToUser("LocationInfo3", My.Resources.tipLocationInfo3)

                    If Me.objPasswords.lstPasswords.SQLBody.Length = 0 Then
                        LoadPasswords()
                    End If
                Case "visio #1"
                    modTips.ShowTipToUser("LocationVisio", My.Resources.tipLocationVisio)

                    LoadVisio1()
                Case "visio #2"
                    modTips.ShowTipToUser("LocationVisio", My.Resources.tipLocationVisio)

                    LoadVisio2()
                Case "messages"

                Case "status"
                    If Not UcStatus1.IsActive Then
                        UcStatus1.SetID(m_LocationID, 2)
                        UcStatus1.StartDisplay(objdbtmr)
                        If g_Permissions.AllowSaveStatus Then
                            UcStatus1.MakeEditable()
                        End If
                    End If
                Case "managed services"
                    LoadManagedServices(m_LocationID)
            End Select

            ' The member tabs are matched by reference to their tab pages rather than by caption
            ' text. This check runs after the caption Select as well.
            If TabControlLocationSettings.SelectedTab Is tpgComputers Then
                LoadComputersMemberList()
            ElseIf TabControlLocationSettings.SelectedTab Is tpgNetworkDevices Then
                LoadNetworkDevicesMemberList()
            ElseIf TabControlLocationSettings.SelectedTab Is tpgContacts Then
                LoadContactsMemberList()
            End If

        Catch
        End Try

        m_lastTabIndex = TabControlLocationSettings.SelectedIndex
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Function keys drive the form. F5 reloads the current tab through tab_Click. F9 and F10 move
    ''' one tab back or forward with wrap-around. F6 and F8 click the add and cancel buttons. Delete
    ''' removes a password only on the passwords tab, and only with client permission and with the
    ''' list focused.
    ''' </summary>
    Private Sub frmLocation_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
        Try
            Dim tcLocTabs As TabControl = TabControlLocationSettings

            Select Case e.KeyCode
                Case Keys.F5
                    tab_Click(tcLocTabs, Nothing)
                    Return
                Case Keys.F7
                    If g_SpellCheck IsNot Nothing Then
                        g_SpellCheck.SpellCheck(Me)
                    End If
                Case Keys.F8
                    btnCancel.PerformClick()
                    Return
                Case Keys.F6
                    btnAddNew.PerformClick()
                    Exit Sub
                Case Keys.Delete
                    ' Delete pressed with both Ctrl and Alt held is ignored.
                    If e.Control And e.Alt Then Return

                    Select Case tcLocTabs.SelectedTab.Text.ToLower()
                        Case "passwords"
                            If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.Passwords, m_ClientID) Then
                                If objPasswords.lstPasswords.lstMain.Focused Then
                                    objPasswords.lstPasswords.cmsListMenu.MenuItems("mnuDeletePassword").PerformClick()
                                End If
                            End If
                            Return
                    End Select


                Case Keys.F9
                    ' Wrap-around example: with 8 tabs, F9 on index 0 moves to index 7, and F10 on
                    ' index 7 moves to index 0. tab_Click is then called directly for the new tab.
                    If tcLocTabs.SelectedIndex = 0 Then
                        tcLocTabs.SelectedIndex = tcLocTabs.TabCount - 1
                    Else
                        tcLocTabs.SelectedIndex -= 1
                    End If
                    tab_Click(tcLocTabs, Nothing)

                    Return
                Case Keys.F10
                    If tcLocTabs.SelectedIndex = tcLocTabs.TabCount - 1 Then
                        tcLocTabs.SelectedIndex = 0
                    Else
                        tcLocTabs.SelectedIndex += 1
                    End If

                    tab_Click(tcLocTabs, Nothing)

                Case Keys.F11
                    FindInTree(m_LocationID, Name)
                    Return
                Case Keys.F12
                    Search(Me)
                    Return
                Case Keys.F1
                    OpenHelp(Name)
                Case Keys.F2
                    ' ActiveControl is read without a null check. If it is Nothing the exception
                    ' is swallowed by the empty handler, and F2 does nothing.
                    If Me.ActiveControl.Name.StartsWith("txtAlertMessage") Then
                        ShowReplacements(Me, "", 0, -2, Nothing)
                    End If

            End Select
        Catch
        End Try
    End Sub

    Private Sub frmLocation_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Character 13 is Enter. On the passwords tab it clicks MenuItem13, and on every other
            ' tab it does nothing.
            If Asc(e.KeyChar) = 13 Then
                Select Case TabControlLocationSettings.SelectedTab.Text.ToLower()
                    Case "passwords"
                        MenuItem13.PerformClick()
                    Case Else
                End Select
            End If
        Catch
        End Try
    End Sub

    Private Sub Button1_Click_1(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Try
            ' The report's selection formula limits Location_Summary to the current location's id.
            RunReport("\Reports\Location_Summary.rpt", "{Locations.Locationid}=" & m_LocationID, "", Me, "", False, False)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' First gives the user a chance to save. If SaveMessage returns True the close is cancelled
    ''' and the exit skips all cleanup, so the form stays registered. Otherwise the plugins are told
    ''' the location is closing, the Visio temp files are removed, the window bounds are saved, and
    ''' the form is removed from g_OpenWindows.
    ''' </summary>
    Private Sub frmLocation_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Try
                If btnAddNew.Enabled Then
                    If SaveMessage() Then
                        e.Cancel = True

                        Exit Sub
                    End If
                End If
            Catch
            End Try
            Try
                Try
                    ' Plugin failures are swallowed inside this loop, so one failing plugin stops
                    ' the rest of the loop but not the file cleanup below.
                    For Each plugins As ITabs In objPlugin.TabPlugin
                        plugins.LocationClose(m_LocationID)
                    Next
                Catch execpt As Exception
                End Try
                ' The path is read and the viewer's source is cleared before the file is deleted.
                ' The file is only deleted when V1Date is not Nothing.
                Dim strFilename As String = AxViewer1.SRC
                AxViewer1.SRC = Nothing
                If strFilename IsNot Nothing AndAlso (V1Date <> Nothing) Then
                    If File.Exists(strFilename) Then
                        File.Delete(strFilename)
                    End If
                End If

                ' Same steps for the second viewer, using V2Date.
                strFilename = AxViewer2.SRC
                AxViewer2.SRC = Nothing
                If strFilename IsNot Nothing AndAlso (V2Date <> Nothing) Then
                    If File.Exists(strFilename) Then
                        File.Delete(strFilename)
                    End If
                End If

            Catch
            End Try
            Settings.setObjectBounds(Me)
            g_OpenWindows.Close(Me, Nothing)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The version change only switches which fields are enabled. It does not set
    ''' btnAddNew.Enabled.
    ''' </summary>
    Private Sub cbSelfProbeSnmpVersion_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbSelfProbeSnmpVersion.SelectedIndexChanged
        UpdateSnmpControls()
    End Sub

    ''' <summary>
    ''' Editing any SNMP credential enables btnAddNew, which the closing and tab handlers treat as a
    ''' sign of unsaved changes.
    ''' </summary>
    Private Sub textBoxSelfProbingV1ComunityName_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles textBoxSelfProbingV1ComunityName.TextChanged
        btnAddNew.Enabled = True
    End Sub

    Private Sub Label117_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label117.Click

    End Sub

    Private Sub Label116_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label116.Click

    End Sub

    Private Sub comboBoxSelfProbeAuthMethod_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles comboBoxSelfProbeAuthMethod.SelectedIndexChanged
        UpdateSnmpControls()
        btnAddNew.Enabled = True
    End Sub

    Private Sub comboBoxSelfProbeEncrMethod_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles comboBoxSelfProbeEncrMethod.SelectedIndexChanged
        UpdateSnmpControls()
        btnAddNew.Enabled = True
    End Sub

    ''' <summary>
    ''' One checkbox controls masking for both SNMPv3 password fields. Checking it shows the text,
    ''' and unchecking it masks the text again.
    ''' </summary>
    Private Sub checkBoxSelfProbeRevealPassword_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles checkBoxSelfProbeRevealPassword.CheckedChanged
        TextBoxSelfProbeV3AuthPassword.UseSystemPasswordChar = Not checkBoxSelfProbeRevealPassword.Checked
        TextBoxSelfProbeV3EncPassword.UseSystemPasswordChar = Not checkBoxSelfProbeRevealPassword.Checked
    End Sub

    Private Sub TextBoxSelfProbeV3UserName_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBoxSelfProbeV3UserName.TextChanged
        btnAddNew.Enabled = True
    End Sub

    Private Sub TextBoxSelfProbeV3AuthPassword_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBoxSelfProbeV3AuthPassword.TextChanged
        btnAddNew.Enabled = True
    End Sub

    Private Sub TextBoxSelfProbeV3EncPassword_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBoxSelfProbeV3EncPassword.TextChanged
        btnAddNew.Enabled = True
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' SelectedIndex 0 or 1 (Case 1, 2) enables only the community name, which SNMP v1 and v2c use.
    ''' Index 2 enables the v3 user, authentication and encryption fields instead. With no selection
    ''' (index -1, so case 0) no case matches and the Enabled states are left as they were.
    ''' </summary>
    Private Sub UpdateSnmpControls()

        Select Case cbSelfProbeSnmpVersion.SelectedIndex + 1

            Case 1, 2

                textBoxSelfProbingV1ComunityName.Enabled = True
                comboBoxSelfProbeAuthMethod.Enabled = False
                comboBoxSelfProbeEncrMethod.Enabled = False
                TextBoxSelfProbeV3UserName.Enabled = False
                TextBoxSelfProbeV3AuthPassword.Enabled = False
                TextBoxSelfProbeV3EncPassword.Enabled = False
            Case 3

                textBoxSelfProbingV1ComunityName.Enabled = False
                comboBoxSelfProbeAuthMethod.Enabled = True
                comboBoxSelfProbeEncrMethod.Enabled = True
                TextBoxSelfProbeV3UserName.Enabled = True
                TextBoxSelfProbeV3AuthPassword.Enabled = True
                TextBoxSelfProbeV3EncPassword.Enabled = True
        End Select

    End Sub

    ''' <summary>
    ''' On a right-click over either Visio tab, both menu items are disabled first. Then only one
    ''' may be re-enabled: item 0 (upload) when the viewer has no source and the user has the upload
    ''' permission, or item 1 (remove) when a drawing is loaded and the user has the remove
    ''' permission.
    ''' </summary>
    Private Sub TabControlLocationSettings_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TabControlLocationSettings.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If TabControlLocationSettings.SelectedTab.Equals(tpgVisio) OrElse TabControlLocationSettings.SelectedTab.Equals(tpgVisio2) Then
                MenuVisio.MenuItems(0).Enabled = False
                MenuVisio.MenuItems(1).Enabled = False
                If TabControlLocationSettings.SelectedTab.Equals(tpgVisio) Then
                    If AxViewer1.SRC Is Nothing Then
                        If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.Upload_Visio_1, m_ClientID) Then MenuVisio.MenuItems(0).Enabled = True
                    Else
                        If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.Remove_Visio_1, m_ClientID) Then MenuVisio.MenuItems(1).Enabled = True
                    End If
                ElseIf TabControlLocationSettings.SelectedTab.Equals(tpgVisio2) Then
                    ' Same rule for the second viewer, checked against the same Upload_Visio_1 and
                    ' Remove_Visio_1 permission values.
                    If AxViewer2.SRC Is Nothing Then
                        If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.Upload_Visio_1, m_ClientID) Then MenuVisio.MenuItems(0).Enabled = True
                    Else
                        If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.Remove_Visio_1, m_ClientID) Then MenuVisio.MenuItems(1).Enabled = True
                    End If
                End If
                ' MousePosition is in screen coordinates, so it is converted to the tab control's
                ' client coordinates before the menu is shown there.
                MenuVisio.Show(TabControlLocationSettings, TabControlLocationSettings.PointToClient(MousePosition))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passed to the list controls as PrepareListItemHandler. A shown column puts the value in the
    ''' subitem text. A hidden one keeps the column name as text and carries the value in Tag.
    ''' </summary>
    Private Function PrepareSubItem(ByRef li As ListViewItem, ByVal name As String, ByVal Value As String, ByVal Shown As Boolean) As ListViewItem.ListViewSubItem
        If Shown Then
            Dim tmpLI As New ListViewItem.ListViewSubItem With {
                .Text = Value
            }
            Return tmpLI
        Else
            Dim tmpLI As New ListViewItem.ListViewSubItem With {
                .Text = name,
                .Tag = Value
            }
            Return tmpLI
        End If
    End Function

    ''' <summary>
    ''' The first call configures the list and loads it. Later calls find m_objdb already set and
    ''' only refresh. Setting m_objdb is what marks the list as configured, so everything else must
    ''' be set in the same pass.
    ''' </summary>
    Private Sub LoadComputersMemberList()

        If objDB Is Nothing Then Return

        If Me.ComputersListView.m_objdb IsNot Nothing Then Me.ComputersListView.RefreshList() : Exit Sub

        With Me.ComputersListView
            .SuspendLayout()

            .m_objdb = objDB
            ' Only the six captions here become visible columns. The three id fields at the top of
            ' FieldList are fetched for linking and the context menus.
            .ColumnList = New ArrayList(New String() {"Computer Name", "Client", "Status", "OS", "Location", "User"})
            ' Inside SQL function calls, arguments are separated by ";;" instead of commas
            ' throughout both field lists. The Status column reads Online when the last contact
            ' falls within the last 7 minutes. For example, a contact 5 minutes ago shows Online
            ' and one 10 minutes ago shows Offline.
            .FieldList = New ArrayList(New String() {
                                       "computers.computerid", _
                                       "computers.clientid", _
                                       "computers.locationid", _
                                       "computers.name as `Computer Name`", _
                                       "clients.name as `Client`", _
                                       "CONVERT(IF(Computers.LastContact>DATE_ADD(NOW();;interval -7 Minute);;'Online';;'Offline') using utf8) as `Status`", _
                                       "computers.os as `OS`", _
                                       "locations.name as `Location`", _
                                       "computers.lastusername as `User`" _
                                       })

            .SQLBody = "FROM computers JOIN clients USING (clientid) JOIN locations USING (locationid)"
            .IDColumn = "computers.computerid"
            ' m_LocationID is concatenated into the filter. The list is also built once and only
            ' refreshed afterwards, so it keeps the id that was current when it was first loaded.
            .SQLWhere = "locations.locationid = " & m_LocationID
            .SettingsName = "frmLocation Computers"
            .SortField = "Computer Name"
            .ImageList = frmMain.imgListNav

            .IconControl = "54|Status|1,Online,49"
            .SortOrder = 0

            .HiddenList = New ArrayList()

            .FormatControl = "Status,1,FFFFFF,EE0000,2,,0,,,1,Online,0,FFFFFF,11CC11,1|"

            .PrepareListItemHandler = AddressOf PrepareSubItem

            ' The order matters: the list is cleared, the context menus are linked to the id
            ' columns, and the list is refreshed, all while layout is suspended.
            .ClearList()
            LabListview_LinkMenus(Me.ComputersListView, "computers.computerid", "computers.clientid", "computers.locationid", 0, 0, "", "")
            .RefreshList()

            .ResumeLayout()
        End With


    End Sub

    ''' <summary>
    ''' Same build-once-then-refresh pattern as the computers list, using the same m_objdb marker.
    ''' </summary>
    Private Sub LoadNetworkDevicesMemberList()
        If objDB Is Nothing Then Exit Sub
        If Me.NetworkDevicesListView.m_objdb IsNot Nothing Then Me.NetworkDevicesListView.RefreshList() : Exit Sub
        With Me.NetworkDevicesListView
            .SuspendLayout()
            .m_objdb = objDB

            .ColumnList = New ArrayList(New String() {"Device Name", "Probe Name", "Device IP Address", "Device MAC", "Device Status", "Device Last Contact Attempt", "Device Uptime", "Device OS", "Location", "Device Type"})
            ' Uptime -1 reads "Shutdown", anything below -1 reads "Standby", and any other value
            ' reads as minutes, for example 45 becomes "45 mins". Status 1 is Online and every
            ' other value is Offline. Device types 0 to 15 map to names, and any other value also
            ' falls back to 'Network Device'.
            .FieldList = New ArrayList(New String() {
                                                        "networkdevices.IPAddress as `Device IP Address`",
                                                        "networkdevices.name as `Device Name`",
                                                        "IF(networkdevices.Status=1;;'Online';;'Offline')  as `Device Status`",
                                                        "networkdevices.LastContact  as `Device Last Contact Attempt`",
                                                        "Convert(IF(networkdevices.Uptime=-1;;'Shutdown';;IF(networkdevices.Uptime<-1;;'Standby';;CONCAT(networkdevices.Uptime;;' mins'))) using utf8)  as `Device Uptime`",
                                                        "networkdevices.OS as `Device OS`",
                                                        "locations.name as `Location`",
                                                        "computers.name as `Probe Name`",
                                                        "networkdevices.MAC  as `Device MAC`",
                                                        "clients.clientid",
                                                        "networkdevices.deviceid",
                                                        "locations.locationid",
                                                        "IF(networkdevices.Devicetype=0;;'Network Device';;IF(networkdevices.Devicetype=1;;'Terminal';;IF(networkdevices.Devicetype=2;;'Printer';;IF(networkdevices.Devicetype=3;;'Computer';;IF(networkdevices.Devicetype=4;;'NAS Disk';;IF(networkdevices.Devicetype=5;;'VoIP Device';;IF(networkdevices.Devicetype=6;;'Camera/Scanner';;IF(networkdevices.Devicetype=7;;'Router';;IF(networkdevices.Devicetype=8;;'Firewall';;IF(networkdevices.Devicetype=9;;'Bridge';;IF(networkdevices.Devicetype=10;;'Network Switch';;IF(networkdevices.Devicetype=11;;'Wi-Fi Access Point';;IF(networkdevices.Devicetype=12;;'Multimedia Device';;IF(networkdevices.Devicetype=13;;'Home Automation';;IF(networkdevices.Devicetype=14;;'Programmable Logic Controller';;IF(networkdevices.Devicetype=15;;'UPS';;'Network Device')))))))))))))))) as `Device Type`"
                                                    })

            ' LEFT JOINs keep devices that have no matching probe computer, in which case Probe
            ' Name is null. The location and client are reached through the device's own
            ' locationid, not through the probe.
            .SQLBody = "FROM networkdevices LEFT JOIN computers USING (computerid) LEFT JOIN locations ON locations.locationid=networkdevices.locationid LEFT JOIN clients ON locations.clientid=clients.clientid"
            .IDColumn = "networkdevices.deviceid"
            .SQLWhere = "locations.locationid = " & m_LocationID
            .SettingsName = "frmLocation NetworkDevices"
            .SortField = "Device Name"
            .ImageList = frmMain.imgListNav
            .IconControl = "5|Device Type|1,Terminal,61|1,Printer,133|1,Computer,189|1,NAS Disk,137|1,VoIP Device,43|1,Camera/Scanner,47|1,Router,147|1,Firewall,177|1,Bridge,179|1,Network Switch,181|1,Wi-Fi Access Point,183|1,Multimedia Device,184|1,Home Automation,185|1,Programmable Logic Controller,186|1,UPS,189"

            .SortOrder = 0

            .HiddenList = New ArrayList()

            .FormatControl = "Device Uptime,A,,,1,,0,,|Device Status,A,FFFFFF,11CC11,2,,0,,,1,Offline,1,FFFFFF,FF1111,1|Device IP Address,A,,,2,,0,,|"
            .PrepareListItemHandler = AddressOf PrepareSubItem

            .ClearList()
            ' An empty string is passed in place of a computer id column, since this list is keyed
            ' by device id and links through client and location only.
            LabListview_LinkMenus(Me.NetworkDevicesListView, "", "clients.clientid", "locations.locationid", 0, 0, "", "")


            .RefreshList()
            .ResumeLayout()
        End With
    End Sub

#End Region
End Class
