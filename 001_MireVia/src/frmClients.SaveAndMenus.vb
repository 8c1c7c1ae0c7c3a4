Imports System.IO

Imports MireVia.clsCache.NodeType
Imports EvvaLinCommon

Partial Public Class frmClients
    Inherits System.Windows.Forms.Form

    Private Sub btnAddNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddNew.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            If txtName.Text = "" Then
                MessageBox.Show("Client Name cannot be blank.", "Invalid Client Name", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                If txtName.Text.Contains("\") Then
                    MessageBox.Show("Backslash, ' \ ', characters are not permitted.", "Invalid Character", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                Dim strSQL As String, strSQLPerDel As String
                Dim UserGrp As String
                Dim Key As Integer
                strSQL = "Insert into Permissions (PermID,CLASSID,Permission) Values"
                If lstUserGroups.Items.Count > 0 Then
                    If gbxPerm.Tag IsNot Nothing Then Perms.Item(CInt(gbxPerm.Tag)) = GetPermissions(gbxPerm)
                    If CInt(m_permid) = 0 And Perms.Count > 0 Then
                        m_permid = CStr(CInt(objDB.GetValue("Select Max(permid) from Permissions", "0")) + 1)
                    End If
                    strSQLPerDel = "Delete From Permissions Where PermID=" & m_permid & " AND ClassID NOT IN ("
                    For Each UserGrp In lstUserGroups.Items
                        Key = CInt(UserGrp.Substring(UserGrp.IndexOf(ControlChars.NullChar) + 1))
                        If Perms.ContainsKey(Key) Then
                            strSQL &= "(" & m_permid & "," & Key & "," & CStr(Perms.Item(Key)) & "),"
                            strSQLPerDel &= Key & ","
                        End If
                    Next UserGrp
                    If strSQL.EndsWith(",") Then
                        If objDB.Execute(strSQL.TrimEnd(","c) & " ON Duplicate key update Permission=VALUES(Permission);") > 0 Then
                            g_Audit.AuditAction(txtName.Text, 98, m_ClientID, objDB)
                        End If
                    End If
                    If strSQLPerDel.EndsWith(",") Then
                        If objDB.Execute(strSQLPerDel.TrimEnd(","c) & ");") > 0 Then
                            g_Audit.AuditAction(txtName.Text, 98, m_ClientID, objDB)
                        End If
                    End If
                Else
                    If lstUserGroups.Tag IsNot Nothing AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Editing) Then
                        objDB.Execute("Delete From Permissions Where PermID=" & m_permid & ";")
                    End If
                    m_permid = "0"
                End If
                If m_permid = "" Then m_permid = "0"
                Dim AddClient As Boolean = True
                Select Case btnAddNew.Tag.ToString
                    Case "SAVE"
                        If CInt(objConfig.Prop("HostedClientLock", "0")) > m_ClientID Then
                            MessageBox.Show("This item is controlled by a Master system and cannot be changed here.", "Edit Access Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                        Dim TempDate As Date = CDate(objDB.GetValue("Select Last_Date from clients where clientID=" & m_ClientID, "-9999"))
                        Dim tDate = TempDate.AddSeconds(gTZOffset)
                        If RecordDate <> tDate Then
                            Dim User As String = objDB.GetValue(String.Format("Select Last_user from clients where clientID={0}", m_ClientID), "-9999")
                            If MessageBox.Show(String.Format("Record was saved by {0} on {1}. Do you want to replace this record with your data?", User, tDate.ToString), "Replace?", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Me.Cursor = Cursors.Default : Exit Sub
                        End If
                        strSQL = "Update clients SET "
                        strSQL &= "FirstName=" & CheckString(txtFirstName.Text, ",")
                        strSQL &= "Name=" & CheckString(txtName.Text, ",")
                        strSQL &= "LastName=" & CheckString(txtLastName.Text, ",")
                        strSQL &= "Company=" & CheckString(txtCompany.Text, ",")
                        strSQL &= "Address1=" & CheckString(txtAddress1.Text, ",")
                        strSQL &= "Address2=" & CheckString(txtAddress2.Text, ",")
                        strSQL &= "City=" & CheckString(txtCity.Text, ",")
                        strSQL &= "State=" & CheckString(txtState.Text, ",")
                        strSQL &= "Zip=" & CheckString(txtZip.Text, ",")
                        strSQL &= "Country=" & CheckString(txtCountry.Text, ",")
                        If IsNumeric(txtExternalID.Text) Then
                            strSQL &= "ExternalID=" & CInt(txtExternalID.Text).ToString & ","
                        Else
                            strSQL &= "ExternalID=0,"
                        End If
                        strSQL &= "Phone=" & CheckString(txtPhone.Text, ",")
                        strSQL &= "Fax=" & CheckString(txtFax.Text, ",")
                        If lstUserGroups.Tag IsNot Nothing AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Editing) Then
                            strSQL &= "Permissions=" & m_permid & ","
                        End If
                        If cbxSupportContract.SelectedIndex = 0 Then
                            strSQL &= "SupportMins=0,"
                        ElseIf cbxSupportContract.SelectedIndex = 2 Then
                            strSQL &= "SupportMins=-1,"
                        Else
                            strSQL &= "SupportMins=" & CInt(CDbl(IIf(CDbl(txtSupportHours.Text) > 0, txtSupportHours.Text, 1)) * 60) & ","
                        End If
                        strSQL &= "Flags=" & (Math.Abs(CInt(chkSupport.Checked)) + (Math.Abs(CInt(chkDisabled.Checked)) * 2) + (Math.Abs(CInt(chkHideClient.Checked)) * 4)) & ","
                        If TicketCategoryComboBox.SelectedItem IsNot Nothing Then
                            strSQL &= "TrayTicketCategory = " & SimpleComboboxGetSelectedId(TicketCategoryComboBox).ToString & ","
                        End If
                        strSQL &= "Comment=" & CheckString(txtComment.Text, " WHERE")
                        strSQL &= " ClientID=" & m_ClientID
                        g_Audit.AuditAction(Me.Tag.ToString & "-" & Me.Text, 31, m_ClientID, objDB, GenerateUpdateBackup("Clients", m_ClientID, "ClientID", objDB))

                        Call objDB.Execute(strSQL)
                        objConfig.SaveProp("NewTicketNotification" & m_ClientID, txtNewTicketNotification.Text, objDB)
                        For Each Client As EvvaLin.Interfaces.IClient In objPlugin.ClientPlugin
                            Try
                                Call Client.UpdateClient(objPlugin.GetClientInfo(m_ClientID))
                            Catch ex As Exception
                                LogEvent(String.Format("Plugin Error Updating Client. Plugin: {0}. Ex: {1}", Client.Name, ex.Message))
                            End Try
                        Next Client

                        Try
                            Dim [Node] = objCache.GetNode(m_ClientID, clsCache.NodeType.Clients)
                            If objFrmMain.bShowIDs Then
                                ChangeTreeNodeText([Node], txtName.Text & " (" & m_ClientID & ")")
                            Else
                                ChangeTreeNodeText([Node], txtName.Text)
                            End If
                        Catch ex As Exception
                            LogEvent(String.Format("Error Updating Navigation Tree. Ex: {0}", ex.Message))
                        End Try
                    Case "NEW"
                        Dim ExistingClient As String = objDB.GetValue(String.Format("SELECT clients.Name FROM clients WHERE LOWER(clients.Name)='{0}' LIMIT 1", txtName.Text.ToLower.Replace("'", "''")), "-9999")
                        If ExistingClient <> "-9999" Then
                            MessageBox.Show("There is already a client by that name.", "Invalid Client Name", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            AddClient = False
                        Else
                            strSQL = "Insert ignore into clients (Name,FirstName,LastName,Company,Address1,Address2,City,State,Zip,Country,Phone,Fax,SupportMins,ExternalID,Permissions,Flags,TrayTicketCategory,Comment) Values("
                            strSQL = strSQL & CheckString(txtName.Text, ",")
                            strSQL = strSQL & CheckString(txtFirstName.Text, ",")
                            strSQL = strSQL & CheckString(txtLastName.Text, ",")
                            strSQL = strSQL & CheckString(txtCompany.Text, ",")
                            strSQL = strSQL & CheckString(txtAddress1.Text, ",")
                            strSQL = strSQL & CheckString(txtAddress2.Text, ",")
                            strSQL = strSQL & CheckString(txtCity.Text, ",")
                            strSQL = strSQL & CheckString(txtState.Text, ",")
                            strSQL = strSQL & CheckString(txtZip.Text, ",")
                            strSQL = strSQL & CheckString(txtCountry.Text, ",")
                            strSQL = strSQL & CheckString(txtPhone.Text, ",")
                            strSQL = strSQL & CheckString(txtFax.Text, ",")

                            If cbxSupportContract.SelectedIndex = 0 Then
                                strSQL = strSQL & "0,"
                            ElseIf cbxSupportContract.SelectedIndex = 2 Then
                                strSQL = strSQL & "-1,"
                            Else
                                strSQL = strSQL & CInt(CDbl(txtSupportHours.Text) * 60) & ","
                            End If

                            If IsNumeric(txtExternalID.Text) Then
                                strSQL = strSQL & CInt(txtExternalID.Text).ToString & ","
                            Else
                                strSQL = strSQL & "0,"
                            End If

                            Dim NewPermID As Integer = CInt(objDB.GetValue("SELECT MAX(permid)+1 FROM Permissions;", "0"))
                            Dim sqlCopyPerms = String.Format("Insert Into Permissions (PermID,ClassID,Permission) (SELECT {0},Permissions.ClassID,Permissions.Permission FROM Clients JOIN Permissions ON permissions=permid WHERE Clients.ClientID={1});", NewPermID, objConfig.Prop("ImportedClientPermissionID", 1))
                            If objDB.Execute(sqlCopyPerms) <= 0 Then
                                LogEvent("No permissions assigned for new Client")
                                NewPermID = 0
                            End If
                            strSQL = strSQL & NewPermID & ","

                            strSQL = strSQL & (Math.Abs(CInt(chkSupport.Checked)) + (Math.Abs(CInt(chkDisabled.Checked)) * 2) + (Math.Abs(CInt(chkHideClient.Checked)) * 4)) & ","
                            strSQL = strSQL & SimpleComboboxGetSelectedId(TicketCategoryComboBox).ToString & ","
                            strSQL = strSQL & CheckString(txtComment.Text, " ") & ")"

                            Dim tmpInsertID = objDB.ExecuteSQLL(strSQL)
                            If tmpInsertID <= 0 Then
                                MessageBox.Show("The client could not be created.", "Error")
                                AddClient = False
                            Else
                                m_ClientID = tmpInsertID
                                objConfig.SaveProp("NewTicketNotification" & tmpInsertID, txtNewTicketNotification.Text, objDB)
                                g_Audit.AuditAction(Me.Tag.ToString & "-" & Me.Text, 29, tmpInsertID, objDB)
                                For Each Client As EvvaLin.Interfaces.IClient In objPlugin.ClientPlugin
                                    Try
                                        Call Client.UpdateClient(objPlugin.GetClientInfo(m_ClientID))
                                    Catch ex As Exception
                                        LogEvent(String.Format("Plugin Error Updating Client. Plugin: {0}. Ex: {1}", Client.Name, ex.Message))
                                    End Try
                                Next Client
                                objDB.Execute(String.Format("Insert Into UserSec (UserID,ComputerID,ClientID,Permission) Values ({0},0,{1},0)", g_Permissions.User.UserID, m_ClientID))
                                objdbfrm.Execute("INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (19,'');")
                                FullTreeRefresh()
                            End If
                        End If
                End Select
                btnAddNew.Enabled = False
                If AddClient Then Call Me.Close()
            End If
        Catch ex As Exception
            LogEvent(String.Format("Error Updating/Creating Client. Ex: {0}", ex.Message))
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub setHelp()
        Help_Client.SetHelpString(lblAddress1, "The Address of the Client.")
        Help_Client.SetHelpString(lblAddress2, "Provides added room for the Address.")
        Help_Client.SetHelpString(lblCity, "The City the in which Client Resides.")
        Help_Client.SetHelpString(lblCompany, "The Company Name for the Client.")
        Help_Client.SetHelpString(lblFax, "The Fax Number Associated with the Client.")
        Help_Client.SetHelpString(lblFName, "The Clients First Name.")
        Help_Client.SetHelpString(lblLastedit, "The Last Time This Client was Modified.")
        Help_Client.SetHelpString(lblLName, "The Clients Last Name.")
        Help_Client.SetHelpString(lblName, "This is the Friendly (Display Name) for the Client.")
        Help_Client.SetHelpString(lblNotes, "Provides a spot for you to keep notes on the Client.")
        Help_Client.SetHelpString(lblPhone, "The Phone Number in which the Client can be Reached.")
        Help_Client.SetHelpString(lblState, "The State in which This Client Resides.")
        Help_Client.SetHelpString(lblZip, "Postal code for the Client.")
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click, MenuItem8.Click, MenuItem9.Click, MenuItem10.Click, MenuItemDocDel.Click, MenuItemDocOpen.Click
        Try
            Dim menu As MenuItem = DirectCast(sender, MenuItem)
            Dim Thread As String = ""
            Select Case menu.Text.ToLower
                Case "add"
                    If OFD.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
                    If File.Exists(OFD.FileName) Then
                        Dim DocInfo As New System.IO.FileInfo(OFD.FileName)
                        If DocInfo.Length > 10400000 Then Exit Sub 'Max File Size: 10 megabytes
                        Dim DocID As Integer = UpdateDocument(Nothing, OFD.FileName, Now, m_ClientID)
                        If DocID > 0 Then
                            With lvDocuments.Items.Add(GetFileName(OFD.FileName))
                                .Tag = DocID.ToString
                                .ImageIndex = GetExtensionImage(GetFileName(OFD.FileName))
                                .SubItems.Add((CInt(DocInfo.Length) \ 1024) & "kb")
                            End With
                        End If
                    End If
                Case "delete"
                    If lvDocuments.SelectedItems.Count > 0 Then
                        For Each item As ListViewItem In lvDocuments.SelectedItems
                            If UpdateDocument(CInt(item.Tag), Nothing, Now, m_ClientID) = 0 Then
                                Call lvDocuments.Items.Remove(item)
                            End If
                        Next
                    End If
                Case Else
                    If lvDocuments.SelectedItems.Count > 0 Then
                        Thread = OpenFile(CInt(lvDocuments.SelectedItems(0).Tag), menu.Text, mTempFiles)
                        If Thread = "" Then
                            MsgBox("File could not be opened", MsgBoxStyle.Information)
                            Exit Sub
                        End If
                        If mTempFiles IsNot Nothing AndAlso Not mTempFiles.Contains(Thread) Then
                            Dim Doc As New Documents
                            Doc.ID = CInt(lvDocuments.SelectedItems(0).Tag)
                            Doc.Changed = False
                            Doc.FileDate = CDate(objdbfrm.GetValue("Select LastEdit from Documents where documentid=" & CInt(lvDocuments.SelectedItems(0).Tag), "-9999"))
                            Dim FW As New FileSystemWatcher(Environment.ExpandEnvironmentVariables("%temp%"))
                            AddHandler FW.Changed, AddressOf SaveFile
                            AddHandler FW.Deleted, AddressOf DeleteFile
                            FW.NotifyFilter = NotifyFilters.Size Or NotifyFilters.LastWrite
                            FW.IncludeSubdirectories = False
                            FW.Filter = Thread.Substring(Thread.LastIndexOf("\") + 1)
                            FW.EnableRaisingEvents = True
                            Doc.FW = FW
                            mTempFiles.Add(Thread, Doc)
                            'Document can be saved now.
                            btnSaveDocs.Visible = True
                        End If
                    End If
            End Select
        Catch ex As Exception
            LogEvent(String.Format("Error Processing Document. Ex: {0}", ex.Message))
            MessageBox.Show(String.Format("The document operation could not be completed. {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click, MenuItem7.Click
        Dim tmp As MenuItem = DirectCast(sender, MenuItem)
        If tmp.Text = "Details" Then
            lvDocuments.View = View.Details
        Else
            lvDocuments.View = View.SmallIcon
        End If
    End Sub
    Public Sub SaveFile(ByVal sender As Object, ByVal e As FileSystemEventArgs)
        Dim tmpDoc As Documents = DirectCast(mTempFiles(e.FullPath), Documents)
        tmpDoc.Changed = True
        mTempFiles(e.FullPath) = tmpDoc
    End Sub
    Public Sub DeleteFile(ByVal sender As Object, ByVal e As FileSystemEventArgs)
        Dim tmp As FileSystemWatcher = CType(sender, FileSystemWatcher)
        tmp.EnableRaisingEvents = False
    End Sub
    Private Sub lstTickets_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Call objFrmMain.OpenWindow_Ticket(sender, e)
    End Sub
    Private Sub lstTimeSheet_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstTimeSheet.ColumnClick, lstProjects.ColumnClick, lstLicense.ColumnClick, lvDocuments.ColumnClick
        SetListViewSorter(sender, e)
    End Sub
    Private Sub lvPasswords_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim select_list As ListView = DirectCast(sender, ListView)
        If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.PasswordDelete, m_ClientID) Then MenuItemPassDel.Enabled = True
        If select_list.SelectedItems.Count > 1 Then
            MenuItemPassword.Enabled = False
            MenuItem16.Enabled = False
            MenuItem17.Enabled = False
            MenuItem18.Enabled = False
            MenuItem19.Enabled = False
        ElseIf select_list.SelectedItems.Count = 1 Then
            If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.PasswordAdd, m_ClientID) Then MenuItemPassword.Enabled = True
            MenuItem16.Enabled = True
            MenuItem17.Enabled = True
            MenuItem18.Enabled = True
            MenuItem19.Enabled = True
        Else
            MenuItemPassword.Enabled = False
            MenuItemPassDel.Enabled = False
            MenuItem16.Enabled = False
            MenuItem17.Enabled = False
            MenuItem18.Enabled = False
            MenuItem19.Enabled = False
        End If
    End Sub

    Private Sub MenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem22.Click
        Dim strFilename As String = getFile("Comma Seperated(*.csv)|*.csv")
        If File.Exists(strFilename) Then
            objDB.Import("Insert IGNORE INTO Passwords (ClientID,Title,UserName,Password,URL,Notes) ", strFilename, m_ClientID & ",")
            objDB.Execute("Update Passwords Set Password=AES_ENCRYPT(Password,SHA(' " & m_ClientID + 1 & "')) Where ClientID=" & m_ClientID & " And ISNULL(AES_DECRYPT(Password,SHA(' " & m_ClientID + 1 & "')))")
            g_Audit.AuditAction("Loaded File " & strFilename, 49, m_ClientID, objDB)
            loadPasswords(m_ClientID)
        End If
    End Sub

    Private Sub btnMapQuest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMapQuest.Click
        Try
            Dim URL As New System.Text.StringBuilder
            URL.Append("http://maps.google.com/maps?")
            URL.Append("f=d")
            URL.Append("&daddr=")                               'End Address
            URL.Append(System.Web.HttpUtility.UrlPathEncode(objDB.GetValue("Select CONCAT(Address1,' ',Address2,',',City,',',State,' ',Zip,',',Country) From Clients Where ClientID=" & m_ClientID, "-9999")))
            URL.Append("&saddr=")                               'Start Address
            URL.Append(System.Web.HttpUtility.UrlPathEncode(objDB.GetValue("Select CONCAT(Address1,' ',Address2,',',City,',',State,' ',Zip,',',Country) From Clients Where ClientID=1", "-9999")))
            objFrmMain.OpenWindow_Link(URL.ToString, Nothing, False)
        Catch
        End Try
    End Sub

    Private Sub MenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem23.Click, MenuItemProject.Click, MenuItemProjDel.Click, MenuItem25.Click
        Try
            Dim menu As MenuItem = DirectCast(sender, MenuItem)
            Select Case menu.Text
                Case "Add Project"
                    Dim ProjectAdd As New frmProjects(m_ClientID, Nothing, Me)
                    Call ProjectAdd.ShowDialog(Me)
                    ProjectAdd.Close()
                    ProjectAdd = Nothing
                    LoadProjects(m_ClientID)
                Case "Edit Project"
                    If lstProjects.SelectedItems.Count > 0 Then
                        Dim ProjectEdit As New frmProjects(m_ClientID, CInt(lstProjects.SelectedItems(0).Tag), Me)
                        Call ProjectEdit.ShowDialog(Me)
                        ProjectEdit.Close()
                        ProjectEdit = Nothing
                        LoadProjects(m_ClientID)
                    End If
                Case "Delete Project"
                    If lstProjects.SelectedItems.Count > 0 Then
                        DeleteProject(CStr(lstProjects.SelectedItems(0).Tag), m_ClientID)
                        LoadProjects(m_ClientID)
                    End If
                Case "Show\Hide Finished Projects"
                    m_ShowFinishedProjects = Not m_ShowFinishedProjects
                    LoadProjects(m_ClientID)
            End Select
        Catch ex As Exception
            LogEvent(String.Format("Error Processing Project. Ex: {0}", ex.Message))
            MessageBox.Show(String.Format("The project operation could not be completed. {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub lstProjects_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstProjects.DoubleClick
        Try
            If lstProjects.SelectedItems.Count > 0 Then
                Dim ProjectEdit As New frmProjects(m_ClientID, CInt(lstProjects.SelectedItems(0).Tag), Me)
                Call ProjectEdit.ShowDialog(Me)
                ProjectEdit.Close()
                ProjectEdit = Nothing
                LoadProjects(m_ClientID)
            End If
        Catch
        End Try
    End Sub

End Class
