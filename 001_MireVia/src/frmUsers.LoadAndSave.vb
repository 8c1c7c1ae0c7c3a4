Imports EvvaLin.Data
Imports EvvaLin.Interfaces
Imports EvvaLinCommon
Imports System.ComponentModel
Imports System.Threading

Partial Public Class frmUsers
    Inherits Form

    Private Sub refreshToolTips()
        With Me
            tTip = New ToolTip
            If modMain.objConfig.Windows("ShowToolTips") Then
                tTip.RemoveAll()
                SetupToolTip(tTip, Me.Text, ToolTipType.Default)
                tTip.SetToolTip(.txtUserName, Justify("It's case sensitive.", 30))
                tTip.SetToolTip(.txtPassword, Justify("It's case sensitive.", 30))
                tTip.SetToolTip(.txtConfirm, Justify("Type the password again.", 30))
                tTip.SetToolTip(.cbxRegion, Justify("The region the user connects from, this sets the redirection server you will use. For 99.9% of you leave it alone.", 30))
                tTip.SetToolTip(.txtEmail, Justify("Valid Emails are required to make some features work, This address must be the same as the users Exchange\Outlook email address for outlook integration to work.", 30))
                tTip.SetToolTip(.lbxGroups, Justify("The groups the user has access to, only computers in these groups and clients for those computers will be displayed. Empty list means the user has access to no computers.", 30))
                tTip.SetToolTip(.cbxTicketLevel, Justify("This sets the level(difficulty) of tickets the user will see under new tickets. All new tickets are set at level 1.", 30))
                tTip.SetToolTip(.txtOpenTickets, Justify("Number of open ticket the user can have open at any one time, Enter zero for unlimited.", 30))
                tTip.SetToolTip(.txtNewTickets, Justify("Number of new tickets to show to the user, oldest tickets are displayed first, Enter zero for unlimited.", 30))
                tTip.SetToolTip(.chkManager, Justify("Show tickets that are my level and lower, Normally the user is limited to tickets that are in their level.", 30))
                tTip.SetToolTip(.chkLoginReport, Justify("Display a report when the user logins to the system, use this to nag the user about things to do today.", 30))
                tTip.SetToolTip(.chkLogoutReport, Justify("Display a report when the user logs off the system, use this to nag the user about entering time, etc.", 30))
                tTip.SetToolTip(.chkWebAccess, Justify("Allow the user to login to the Web Reporting Server.", 30))
                tTip.SetToolTip(.cbxMapiProfile, Justify("To integrate into outlook for scheduling,calendars, tasks and contacts, the system needs to know what profile to use. Select Default to use the default profile on the machine.", 30))
                tTip.SetToolTip(.cbxCommandLevel, Justify("Limit the users ability to send commands equal to or lower than this level, See Commands levels in the Dashboard, Management section.", 30))
                tTip.SetToolTip(.cbxAuditLevel, Justify("Track the users actions, Set to 1 for basic, 2 for BeanCounting, See or change Auditing levels in the Dashboard, Management section.", 30))
                tTip.SetToolTip(.chkTicketRouter, Justify("Should the user be able to see Tickets that do not have a Client Assigned to them.", 30))
                tTip.SetToolTip(.chkSSL, Justify("Allow the user to connect to the HTTP Tunnel with the Control Center.", 30))
                tTip.SetToolTip(.chkLocalNet, Justify("Require the user to be located on the local network.", 30))
                tTip.SetToolTip(.chkTicketSecurity, Justify("Limits the User to Only the Clients and Computers Associated with the Open Tickets Assigned to the User.", 30))
            End If
        End With
    End Sub

    Private Sub CloseMe()
        Me.Close()
    End Sub

    Private Sub DeselectText()
        Try
            Thread.Sleep(100)
            cbxAuditLevel.Select(0, 0)
            cbxCommandLevel.Select(0, 0)
            cbxMapiProfile.Select(0, 0)
            cbxTicketLevel.Select(0, 0)
            txtUserName.Select()
            Me.BringToFront()
            Me.Focus()
            Me.Activate()
        Catch
        End Try
    End Sub

    Private Sub frmUsers_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        If btnOK.Enabled AndAlso SaveMessage() Then
            e.Cancel = True
            Exit Sub
        End If
        Settings.setObjectBounds(Me)
        tTip.Dispose()
        objDB = Nothing
        g_OpenWindows.Close(sender, e)
    End Sub

    Public Sub LoadData(userID As Integer)
        If btnOK.Enabled AndAlso SaveMessage() Then
            Exit Sub
        End If

        If _userClassPermissions.Count > 0 Then
            _userClassPermissions.Clear()
        End If

        Dim mSqlContext = New ManagedSqlContext(New ManagedSQLConnection(modMain.objConfig))

        For Each classPermission As ManagedUserClass In mSqlContext.UserClasses.GetAll()
            _userClassPermissions.Add(classPermission.UserClassID, classPermission)
        Next

        objDB.SQLString = "Select UserID,ClientID,Users.Name as username,convert(AES_DECRYPT(Password,UserID) using utf8),Email,IF(Permissions='','0,',permissions) as Permissions,Last_date,Last_User,Flags,Password,TicketLevel,OpenTickets,NewTickets,Secondary,MapiProfile,CommandLevel,Manager,LoginReport,LogoutReport,AuditLevel,TicketRouter,RegionID,Regions.Name as RegionName,Users.GroupSecurity " & _
        "from users left join regions on regions.id=users.regionid " & _
        "where UserID = " & userID
        Dim ds As DataSet = objDB.ExecuteDataTable(objDB.SQLString)

        If ds Is Nothing = False Then
            If ds.Tables(0).Rows.Count > 0 Then
                With ds.Tables(0).Rows(0)
                    If objConfig.Prop("QAMode", "False") = False Then
                        Me.Text = "Editing the information for " & .Item("username").ToString & "(" & userID & ")"
                    End If
                    txtUserName.Text = .Item(2).ToString()
                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.system_Users_edit) Then
                        If .IsNull(3) Then
                            txtPassword.Text = .Item(9).ToString()
                        Else
                            txtPassword.Text = .Item(3).ToString()
                        End If
                    End If

                    txtConfirm.Text = txtPassword.Text
                    txtEmail.Text = .Item(4).ToString()
                    'Security change... Only show gorups user is already in if you do not have access to Change permissions
                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.system_Users_SecurityGroups_Change) = True Then
                        SetUserGroups(.Item(1).ToString().TrimEnd(","c))
                    End If

                    lstUserGroups.Items.Clear()
                    lstUserGroups.Items.AddRange(objDB.GetValues("Select DISTINCT convert(CONCAT(Name,CHAR(0),ClassID) using latin1) From UserClasses where ClassID in (" & .Item(1).ToString().TrimEnd(","c) & ") order by name;").ToArray)

                    chkWebAccess.Checked = False
                    chkSSL.Checked = False
                    chkTicketSecurity.Checked = False
                    chkLocalNet.Checked = False
                    chkAllowNavEdit.Checked = False
                    chkAllowStatusEdit.Checked = False
                    chkManager.Checked = False
                    chkTicketRouter.Checked = False
                    chkLoginReport.Checked = False
                    chkLogoutReport.Checked = False
                    If (CLng(.Item(8)) And 1) = 1 Then chkWebAccess.Checked = True
                    If (CLng(.Item(8)) And 2) = 2 Then chkSSL.Checked = True
                    If (CLng(.Item(8)) And 4) = 4 Then chkTicketSecurity.Checked = True
                    If (CLng(.Item(8)) And 8) = 8 Then chkLocalNet.Checked = True
                    If (CLng(.Item(8)) And 16) = 16 Then chkAllowNavEdit.Checked = True
                    If (CLng(.Item(8)) And 32) = 32 Then chkAllowStatusEdit.Checked = True
                    Try
                        cbxTicketLevel.SelectedIndex = CInt(.Item(10))
                    Catch ex As Exception
                        cbxTicketLevel.SelectedIndex = cbxTicketLevel.Items.Count - 1
                    End Try

                    txtOpenTickets.Text = .Item(11).ToString()
                    txtNewTickets.Text = .Item(12).ToString()

                    cbxMapiProfile.Text = .Item(14).ToString

                    lbxGroups.Items.Clear()
                    lbxGroups.Items.AddRange(objDB.GetValues("Select DISTINCT CONVERT(CONCAT(FullName,CHAR(0),GroupID) USING utf8) From MasterGroups where GroupID not in (" & .Item(13).ToString().TrimEnd(","c) & ") order by FullName ASC;").ToArray)

                    lbxMemberGroups.Items.Clear()
                    lbxMemberGroups.Items.AddRange(objDB.GetValues("Select DISTINCT CONVERT(CONCAT(FullName,CHAR(0),GroupID) USING utf8) From MasterGroups where GroupID  in (" & .Item(13).ToString().TrimEnd(","c) & ") order by FullName;").ToArray)

                    lbxClients.Items.Clear()
                    lbxClients.Items.AddRange(objDB.GetValues("Select DISTINCT CONVERT(CONCAT(Name,CHAR(0),ClientID) USING utf8) From Clients where ClientID not in (" & .Item(5).ToString().TrimEnd(","c) & ") order by Name ASC;").ToArray)
                    lbxPrimaryClients.Items.Clear()
                    lbxPrimaryClients.Items.AddRange(objDB.GetValues("Select DISTINCT CONVERT(CONCAT(Name,CHAR(0),ClientID) USING utf8) From Clients where ClientID  in (" & .Item(5).ToString().TrimEnd(","c) & ") order by Name;").ToArray)
                    Try
                        cbxCommandLevel.SelectedIndex = CInt(.Item(15))
                    Catch ex As Exception
                        cbxCommandLevel.SelectedIndex = cbxCommandLevel.Items.Count - 1
                    End Try
                    If CInt(.Item(16)) = 1 Then chkManager.Checked = True
                    If CInt(.Item(20)) = 1 Then chkTicketRouter.Checked = True
                    'CenterRegion
                    If CInt(.Item(21)) > 0 Then
                        If cbxRegion.Items.Contains(.Item(22).ToString() & ControlChars.NullChar & .Item(21).ToString()) Then
                            cbxRegion.SelectedIndex = cbxRegion.Items.IndexOf(.Item(22).ToString() & ControlChars.NullChar & .Item(21).ToString())
                        End If
                    Else
                        cbxRegion.SelectedIndex = 0
                    End If


                    If CInt(.Item(17)) = 1 Then chkLoginReport.Checked = True
                    If CInt(.Item(18)) = 1 Then chkLogoutReport.Checked = True
                    Try
                        cbxAuditLevel.SelectedIndex = CInt(.Item(19))
                    Catch ex As Exception
                        cbxAuditLevel.SelectedIndex = cbxAuditLevel.Items.Count - 1
                    End Try

                    Try
                        barStatus.Text = "Last Edited on " & .Item(6).ToString() & " by " & .Item(7).ToString().Substring(0, .Item(7).ToString().IndexOf(Char.Parse("@")))
                    Catch
                        barStatus.Text = "Change by UNKNOWN on UNKNOWN DATE"
                    End Try

                End With
                ds.Dispose()
                LoadUserPermissions()
            End If
        End If
        ds = Nothing
        btnOK.Enabled = False
    End Sub


    Private Sub btnCancel_Click(sender As Object, e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Close()
        Catch
        End Try
    End Sub

    Private Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click
        Try

            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.system_Users_edit) = False Then
                MessageBox.Show("You must have the User Update permission to save changes to this User.", "Permission Denied")
                btnOK.Enabled = False
                Exit Sub
            End If

            If txtUserName.Text.Length = 0 Or txtPassword.Text.Length = 0 Or txtEmail.Text.Length = 0 Then
                MsgBox("Form Incomplete. Information Missing", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            End If
            If lstUserGroups.Items.Count <= 0 Then
                MsgBox("Users without permissions will not be able to login.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Warning")
            End If
            If hasSpecialCharacters(txtUserName.Text, False) = True Then
                MsgBox("The users name may not contain any special characters.", MsgBoxStyle.OkOnly, "Please choose a different name")
                Exit Sub
            End If

            If txtUserName.Text.ToLower = "evvalin" Then
                MsgBox("We're sorry, You cannot have a user named " & txtUserName.Text & ".", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
                txtUserName.Text = ""
                Exit Sub
            End If

            If txtUserName.Text.ToLower = "aspagent" Then
                MsgBox("We're sorry, You cannot have a user named " & txtUserName.Text & ".", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")

                txtUserName.Text = ""
                Exit Sub
            End If

            If txtUserName.Text.ToLower = "root" Then
                MsgBox("We're sorry, You cannot have a user named " & txtUserName.Text & ".", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")

                txtUserName.Text = ""
                Exit Sub
            End If

            If txtPassword.Text <> txtConfirm.Text Then
                MsgBox("Passwords do not match.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Password Missmatch")
                Exit Sub
            End If
            Try
                If objPlugin IsNot Nothing Then
                    For Each item As EvvaLin.Interfaces.IPolicy In objPlugin.PolicyPlugin
                        If item.CheckPassword(objPlugin.GetUserInfo(m_UserID), txtPassword.Text) = True Then
                            MsgBox("Password did not meet complexity requirements of the " & item.Name & " plugin.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
                            Exit Sub
                        End If
                    Next
                End If
            Catch
            End Try
            Dim UserFlags As Long
            UserFlags = 0
            If chkWebAccess.Checked = True Then UserFlags += 1
            If chkSSL.Checked = True Then UserFlags += 2
            If chkTicketSecurity.Checked = True Then UserFlags += 4
            If chkLocalNet.Checked = True Then UserFlags += 8
            If chkAllowNavEdit.Checked = True Then UserFlags += 16
            If chkAllowStatusEdit.Checked = True Then UserFlags += 32

            Dim sqlStr As String = ""
            Select Case btnOK.Tag.ToString()
                Case "ADD"
                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.system_Users_edit) = True Then
                        sqlStr = "Insert into users (ClientID,Name,Password,Email,Flags,Permissions,TicketLevel,OpenTickets,NewTickets,Secondary,MapiProfile,CommandLevel,Manager,LoginReport,LogoutReport,AuditLevel,TicketRouter,RegionID,GroupSecurity) Values("
                        sqlStr += modDBaseHelper.CheckString(GetUserGroups(), ",", True)
                        sqlStr += modDBaseHelper.CheckString(txtUserName.Text, ",", True)
                        sqlStr += "'',"
                        sqlStr += modDBaseHelper.CheckString(txtEmail.Text, ",", True)
                        sqlStr += UserFlags.ToString & ","
                        sqlStr += modDBaseHelper.CheckString(GetPrimaryClients, ",", True)
                        sqlStr += modDBaseHelper.CheckString(cbxTicketLevel.SelectedIndex.ToString, ",", True)
                        sqlStr += modDBaseHelper.CheckString(txtOpenTickets.Text, ",", True)
                        sqlStr += modDBaseHelper.CheckString(txtNewTickets.Text, ",", True)
                        sqlStr += modDBaseHelper.CheckString(GetMemberGroups, ",", True)
                        sqlStr += modDBaseHelper.CheckString(cbxMapiProfile.Text, ",", True)
                        sqlStr += modDBaseHelper.CheckString(cbxCommandLevel.SelectedIndex.ToString, ",", True)
                        sqlStr += CStr(IIf(chkManager.Checked, "1", "0")) & ","
                        sqlStr += CStr(IIf(chkLoginReport.Checked, "1", "0")) & ","
                        sqlStr += CStr(IIf(chkLogoutReport.Checked, "1", "0")) & ","
                        sqlStr += modDBaseHelper.CheckString(cbxAuditLevel.SelectedIndex.ToString, ",", True)
                        sqlStr += CStr(IIf(chkTicketRouter.Checked, "1", "0")) & ","
                        sqlStr += GetIDFromCombo(cbxRegion) & ","
                        sqlStr += "0);"

                        m_UserID = objDB.ExecuteSQLL(sqlStr)
                        NewUserAdded()
                        sqlStr = "Update users Set "
                        sqlStr += "Password=AES_ENCRYPT(" & modDBaseHelper.CheckString(txtPassword.Text, "," & m_UserID & ") ", True)
                        sqlStr += " Where UserID=" & m_UserID
                        g_Audit.AuditAction(Me.Tag.ToString & "-" & Me.Text, PermissionsManager.AuditEnums.Add, objDB.ExecuteSQLL(sqlStr), objDB, "")

                        sqlStr = Nothing

                        FullTreeRefresh()
                    End If
                Case "SAVE"
                    If CInt(objConfig.Prop("HostedUserLock", "0")) > m_UserID Then
                        MsgBox("This item is controlled by a Master system and cannot be changed here.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Edit Access Denied")
                        Exit Sub
                    End If
                    Dim cancel As Boolean = False
                    If txtUserName.Text = objConfig.Username Then
                        If MsgBox("You will have to restart the Control Center after making these changes.", MsgBoxStyle.OkCancel, "Continue to make changes on your account?") = MsgBoxResult.Cancel Then
                            cancel = True
                        End If
                    End If
                    If cancel = False Then
                        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.system_Users_edit) = True Then
                            sqlStr = "Update users Set "
                            sqlStr += "ClientID=" & modDBaseHelper.CheckString(GetUserGroups(), ",", True)
                            sqlStr += "Name=" & modDBaseHelper.CheckString(txtUserName.Text, ",", True)
                            sqlStr += "Password=AES_ENCRYPT(" & modDBaseHelper.CheckString(txtPassword.Text, "," & m_UserID & "),", True)
                            sqlStr += "Email=" & modDBaseHelper.CheckString(txtEmail.Text, ",", True)
                            sqlStr += "Permissions=" & modDBaseHelper.CheckString(GetPrimaryClients, ",", True)
                            sqlStr += "Flags=" & UserFlags.ToString & ","
                            sqlStr += "TicketLevel=" & modDBaseHelper.CheckString(cbxTicketLevel.SelectedIndex.ToString, ",", True)
                            sqlStr += "OpenTickets=" & modDBaseHelper.CheckString(txtOpenTickets.Text, ",", True)
                            sqlStr += "NewTickets=" & modDBaseHelper.CheckString(txtNewTickets.Text, ",", True)
                            sqlStr += "Secondary=" & modDBaseHelper.CheckString(GetMemberGroups(), ",", True)
                            sqlStr += "RegionID=" & GetIDFromCombo(cbxRegion) & ","
                            sqlStr += "MapiProfile=" & modDBaseHelper.CheckString(cbxMapiProfile.Text, ",", True)
                            sqlStr += "CommandLevel=" & modDBaseHelper.CheckString(cbxCommandLevel.SelectedIndex.ToString, ",", True)
                            sqlStr += "Manager=" & CStr(IIf(chkManager.Checked, "1", "0")) & ","
                            sqlStr += "LoginReport=" & CStr(IIf(chkLoginReport.Checked, "1", "0")) & ","
                            sqlStr += "LogoutReport=" & CStr(IIf(chkLogoutReport.Checked, "1", "0")) & ","
                            sqlStr += "GroupSecurity=0,"
                            sqlStr += "AuditLevel=" & modDBaseHelper.CheckString(cbxAuditLevel.SelectedIndex.ToString, ",", True)
                            sqlStr += "TicketRouter=" & CStr(IIf(chkTicketRouter.Checked, "1", "0")) & " "
                            sqlStr += " Where UserID=" & m_UserID
                            objDB.Execute(sqlStr)

                            g_Audit.AuditAction(Me.Tag.ToString & "-" & Me.Text, PermissionsManager.AuditEnums.Edit, m_UserID, objDB, GenerateUpdateBackup("users", m_UserID, "UserID", objDB))
                            Try
                                Dim temp As Windows.Forms.TreeNode = objCache.GetNode(m_UserID, clsCache.NodeType.Users)
                                ChangeTreeNodeText(temp, txtUserName.Text)
                                temp = Nothing
                            Catch
                            End Try
                            sqlStr = Nothing
                            If txtUserName.Text = objConfig.Username Then
                                btnOK.Enabled = False
                                objFrmMain.Close()
                            End If
                        End If
                    Else
                        cancel = False
                        Exit Sub
                    End If
                    cancel = False
            End Select
            UserFlags = Nothing
        Catch ex As Exception
            MsgBox("The user could not be saved: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End Try
        btnOK.Enabled = False
        Me.Close()
    End Sub

    Private Sub SetUserGroups(ByVal Groups As String)
        Dim sqlstr As String
        sqlstr = "Select DISTINCT convert(CONCAT(Name,CHAR(0),ClassID) using latin1) From UserClasses "
        If (Groups = "0") = False Then
            sqlstr = sqlstr & " where ClassID not in (" & Groups & ") "
        End If
        sqlstr = sqlstr & " ORDER by Name"
        cmUserGroups.MenuItems.Clear()
        Dim rs As DataSet = objDB.ExecuteDataTable(sqlstr)
        If rs IsNot Nothing Then
            If rs.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow

                For Each row In rs.Tables(0).Rows
                    If row.IsNull(0) = False Then
                        cmUserGroups.MenuItems.Add(row.Item(0).ToString(), AddressOf GroupMenuClick)
                    End If
                Next
            End If
        End If
        sqlstr = Nothing
        If rs IsNot Nothing Then
            Try
                rs.Dispose()
            Catch
            End Try
            rs = Nothing
        End If
    End Sub
    Private Function GetUserGroups() As String
        If lstUserGroups.Items.Count > 0 Then
            Dim sRes As String = ""
            Dim s As String
            For Each s In lstUserGroups.Items
                sRes += s.Substring(s.LastIndexOf(ControlChars.NullChar) + 1) & ","
            Next
            Return sRes
        Else
            Return "0,"
        End If
    End Function
    Private Function GetMemberGroups() As String
        If lbxMemberGroups.Items.Count > 0 Then
            Dim sRes As String = ""
            Dim s As String
            For Each s In lbxMemberGroups.Items
                sRes += s.Substring(s.LastIndexOf(ControlChars.NullChar) + 1) & ","
            Next
            Return sRes
        Else
            Return "0,"
        End If
    End Function

End Class
