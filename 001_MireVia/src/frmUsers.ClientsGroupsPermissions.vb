' Handles the client, group and user-class editing parts of the user form: paired list boxes move
' entries between available and assigned lists, and each edit enables btnOK, which
' ReloadUserClasses also reads as an unsaved-changes flag. Client entries are turned back into IDs
' by taking the text after a null character, and user-class entries are loaded as name, null
' character, class ID. User classes move between lstUserGroups and the cmUserGroups context menu,
' and each such move reruns LoadUserPermissions. That method ORs the permissions of every listed
' class into one ManagedUserClass for the permissions tab.
Imports DevExpress.XtraTreeList.Nodes
Imports EvvaLinCommon.PermissionsManager
Imports System.Runtime.InteropServices
Imports EvvaLinCommon

Partial Public Class frmUsers
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds a comma-terminated ID list from the assigned clients by keeping the text after each
    ''' entry's last null character, e.g. "Name" &amp; NullChar &amp; "42" gives "42,". An entry
    ''' without a null character is kept whole, because LastIndexOf returns -1 and the substring
    ''' then starts at 0.
    ''' </summary>
    Private Function GetPrimaryClients() As String

        Dim r As String
        Dim e As String

        If lbxPrimaryClients.Items.Count > 0 Then

            r = ""

            For Each e In lbxPrimaryClients.Items
                r = r & e.Substring(e.LastIndexOf(ControlChars.NullChar) + 1) & ","
            Next

            Return r

        Else
            ' An empty list still yields a one-entry list, "0,", rather than an empty string.
            Return "0,"
        End If
        
    End Function

    Private Sub btnAddClient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddClient.Click
        Try
            If Not g_Permissions.SystemAccess(USERS_ADD) Then
                Exit Sub
            End If
            ' Selected items are copied out first because removing from lbxClients while
            ' enumerating its SelectedItems would change that collection mid-loop.
            Dim lbxArray As New ArrayList
            For Each item As String In lbxClients.SelectedItems
                lbxArray.Add(item)
                lbxPrimaryClients.Items.Add(item)
            Next
            For Each item As String In lbxArray
                lbxClients.Items.Remove(item)
            Next
            lbxArray = Nothing
            btnOK.Enabled = True
        Catch
        End Try
    End Sub

    Private Sub btnDelClient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelClient.Click
        Try
            If Not g_Permissions.SystemAccess(USERS_ADD) Then
                Exit Sub
            End If
            Dim clients As New ArrayList
            For Each nItem As String In lbxPrimaryClients.SelectedItems
                clients.Add(nItem)
            Next
            For Each nItem As String In clients
                lbxPrimaryClients.Items.Remove(nItem)
            Next

            ' The removed entries are merged with those still available so the whole list can be
            ' re-sorted as one.
            clients.AddRange(lbxClients.Items.Cast(Of String).ToArray())
            clients.Sort()

            ' Entries whose first character is not a letter or digit are moved to the end, keeping
            ' their sorted order. Empty strings fail the length test and stay where Sort put them.
            ' Each duplicate is listed separately, so the loop below removes every copy.
            Dim Removes = clients.Cast(Of String).Where(Function(s) (s.Length > 0) AndAlso Not Char.IsLetterOrDigit(s.Chars(0))).ToList

            For Each s As String In Removes
                clients.Remove(s)
            Next

            clients.AddRange(Removes.ToArray())

            lbxClients.Items.Clear()
            lbxClients.Items.AddRange(clients.ToArray())
            btnOK.Enabled = True
        Catch
        End Try
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            If Not g_Permissions.SystemAccess(USERS_ADD) Then
                Exit Sub
            End If
            Dim lbxArray As New ArrayList
            For Each item As String In lbxGroups.SelectedItems
                lbxArray.Add(item)
                lbxMemberGroups.Items.Add(item)
            Next
            For Each item As String In lbxArray
                lbxGroups.Items.Remove(item)
            Next
            lbxArray = Nothing
            btnOK.Enabled = True
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors btnDelClient_Click for groups, using a typed List(Of String) instead of an
    ''' ArrayList.
    ''' </summary>
    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click
        Try
            If Not g_Permissions.SystemAccess(USERS_ADD) Then
                Exit Sub
            End If
            Dim groups As New List(Of String)
            For Each nItem As String In lbxMemberGroups.SelectedItems
                groups.Add(nItem)
            Next

            For Each nItem As String In groups
                lbxMemberGroups.Items.Remove(nItem)
            Next

            groups.AddRange(lbxGroups.Items.Cast(Of String)())
            groups.Sort()

            Dim Removes = groups.Cast(Of String).Where(Function(s) (s.Length > 0) AndAlso Not Char.IsLetterOrDigit(s.Chars(0))).ToList

            For Each s As String In Removes
                groups.Remove(s)
            Next

            groups.AddRange(Removes)

            lbxGroups.Items.Clear()
            lbxGroups.Items.AddRange(groups.ToArray())
            btnOK.Enabled = True
        Catch
        End Try
    End Sub

    Private Sub txtUserName_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUserName.KeyPress
        Try
            ' Only blocks the typed key; KeyPress does not see text that arrives another way, such
            ' as a paste.
            If e.KeyChar = "@" Then 'Disallow @ symbol
                e.Handled = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Shared by the four text boxes: an empty box is tinted MistyRose as a required-field cue.
    ''' btnOK is enabled only with USERS_ADD access, so read-only users cannot mark the form
    ''' changed.
    ''' </summary>
    Private Sub All_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtConfirm.TextChanged, txtPassword.TextChanged, txtUserName.TextChanged, txtEmail.TextChanged
        Try
            Dim txt As TextBox = sender
            If txt.Text.Length > 0 Then
                txt.BackColor = SystemColors.Window
            Else
                txt.BackColor = Color.MistyRose
            End If
            If g_Permissions.SystemAccess(USERS_ADD) Then
                btnOK.Enabled = True
            End If
        Catch
        End Try
    End Sub

    Private Sub lstPermissions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub lstPermissions_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs)
        Try
            modUtil.SetListViewSorter(sender, e)
        Catch
        End Try
    End Sub

    Private Sub pnl_Top_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnl_Top.Paint

    End Sub

    ''' <summary>
    ''' Runs when a class is chosen from cmUserGroups: the menu item's text goes back into
    ''' lstUserGroups and the item removes itself from its parent menu, undoing
    ''' lstUserGroups_DoubleClick.
    ''' </summary>
    Private Sub GroupMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not g_Permissions.SystemAccess(USERS_ADD) Then
                Exit Sub
            End If
            With DirectCast(sender, MenuItem)
                lstUserGroups.Items.Add(.Text)
                .Parent.MenuItems.Remove(sender)
                btnOK.Enabled = True
            End With

            ' Recomputed after every class change so the permissions tab shows the merged rights
            ' of the current list.
            LoadUserPermissions()
        Catch
        End Try
    End Sub

    Private Sub lstUserGroups_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstUserGroups.DoubleClick
        Try

            If lstUserGroups.SelectedItems.Count < 1 Or Not g_Permissions.SystemAccess(USERS_ADD) Then
                Exit Sub
            End If
            ' Moves the selected class into the context menu, wired to GroupMenuClick so choosing
            ' it later restores it. The menu item is added before RemoveAt because the removal
            ' clears SelectedIndex.
            cmUserGroups.MenuItems.Add(lstUserGroups.Items(lstUserGroups.SelectedIndex).ToString, AddressOf GroupMenuClick)
            lstUserGroups.Items.RemoveAt(lstUserGroups.SelectedIndex)
            btnOK.Enabled = True
            LoadUserPermissions()
        Catch
        End Try
    End Sub

    Private Sub lbxMemberGroups_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbxMemberGroups.DoubleClick
        btnDel.PerformClick()
    End Sub

    Private Sub lbxGroups_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbxGroups.DoubleClick
        btnAdd.PerformClick()
    End Sub

    Private Sub lbxPrimaryClients_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbxPrimaryClients.DoubleClick
        btnDelClient.PerformClick()
    End Sub

    Private Sub lbxClients_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbxClients.DoubleClick
        btnAddClient.PerformClick()
    End Sub

    Private Sub lstUserGroups_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstUserGroups.SelectedIndexChanged
        Try
            If (lstUserGroups.SelectedItems.Count < 1) Then
                Exit Sub
            End If
        Catch ex As Exception
            LogEvent(String.Format("Error selecting User Class. Message:{0}", ex.Message))
        End Try
    End Sub

    Private Sub btnViewPermissions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewPermissions.Click
        Try
            Dim frmPerm As New frmUserPerm(m_UserID)
            frmPerm.Show()
            frmPerm = Nothing
        Catch ex As Exception
            LogEvent(String.Format("Error viewing effective permissions. Message:{0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Clicking the label flips every CheckBox that shares its parent, checked or not, each one
    ''' independently.
    ''' </summary>
    Private Sub PermLabelClick(sender As Object, e As System.EventArgs) Handles Label15.Click
        Try
            Dim ctrl As Control = DirectCast(sender, Control).Parent
            For Each c As Control In ctrl.Controls
                If TypeOf c Is CheckBox Then
                    DirectCast(c, CheckBox).Checked = Not DirectCast(c, CheckBox).Checked
                End If
            Next
            ctrl = Nothing
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Wired to SelectionChangeCommitted, so the notice appears only for user choices, not for code
    ''' setting the index. Every index except 1 triggers it.
    ''' </summary>
    Private Sub cbxTicketLevel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxTicketLevel.SelectionChangeCommitted
        If Not cbxTicketLevel.SelectedIndex = 1 Then MsgBox("Changing the ticket level to anything other than 'Start' will make it so this user will not see new tickets.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
    End Sub

    ''' <summary>
    ''' Handled on Click, after the box has toggled, so Checked already holds the new state.
    ''' </summary>
    Private Sub chkTicketRouter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTicketRouter.Click
        If Not chkTicketRouter.Checked Then MsgBox("If the User is not a ticket router then all tickets that are unassigned will be hidden from this user.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
    End Sub

    ''' <summary>
    ''' Function-key shortcuts: F5 reloads this user, F6 and F8 press OK and Cancel, F7 spell-checks
    ''' when a checker exists, F11 and F12 call FindInTree and Search, F1 opens help for this form.
    ''' </summary>
    Private Sub frmUsers_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.F5
                    LoadData(m_UserID)
                Case Keys.F6
                    btnOK.PerformClick()
                Case Keys.F7
                    If Not g_SpellCheck Is Nothing Then g_SpellCheck.SpellCheck(Me)
                Case Keys.F8
                    btnCancel.PerformClick()
                Case Keys.F11
                    FindInTree(m_UserID, Me.Name)
                Case Keys.F12
                    Search(Me)
                Case Keys.F1
                    OpenHelp(Me.Name)
            End Select
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Shared change handler for the remaining fields; like All_TextChanged it marks the form
    ''' changed only when the user has USERS_ADD access. txtEmail is also handled by
    ''' All_TextChanged.
    ''' </summary>
    Private Sub txtEmail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        txtEmail.TextChanged, chkTicketSecurity.CheckedChanged, chkTicketRouter.CheckedChanged, _
        cbxTicketLevel.SelectedIndexChanged, txtOpenTickets.TextChanged, txtNewTickets.TextChanged, cbxAuditLevel.SelectedIndexChanged, _
        chkLogoutReport.CheckedChanged, chkLoginReport.CheckedChanged, chkManager.CheckedChanged, _
        cbxCommandLevel.SelectedIndexChanged, cbxRegion.SelectedIndexChanged, cbxMapiProfile.SelectedIndexChanged, _
        chkWebAccess.CheckedChanged, chkLocalNet.CheckedChanged, chkAllowNavEdit.CheckedChanged, chkAllowStatusEdit.CheckedChanged, chkSSL.CheckedChanged
        If g_Permissions.SystemAccess(USERS_ADD) Then
            btnOK.Enabled = True
        End If
    End Sub

    Private Sub OpenPermissionManagerButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        objFrmMain.OpenWindow_PermissionsManager(sender, e)
    End Sub

    Private Sub ReloadUserClasses()
        ' With unsaved edits pending, SaveMessage is consulted first, and a True result cancels
        ' the reload.
        If btnOK.Enabled Then
            If SaveMessage() Then
                Exit Sub
            End If
        End If
        If (m_UserID > 0) Then
            ' Loads the saved user row. Column index 1 of this select, read below as row(1) with
            ' trailing commas trimmed, is used as the comma-separated list of class IDs.
            objDB.SQLString = "Select UserID,ClientID,Users.Name as username,convert(AES_DECRYPT(Password,UserID) using utf8)," & _
            "Email,IF(Permissions='','0,',permissions) as Permissions,Last_date,Last_User,Flags,Password,TicketLevel,OpenTickets,NewTickets,Secondary,MapiProfile," & _
            "CommandLevel,Manager,LoginReport,LogoutReport,AuditLevel,TicketRouter,RegionID,Regions.Name as RegionName,Users.GroupSecurity from users left join regions on regions.id=users.regionid where UserID = " & m_UserID
            Dim ds As DataSet = objDB.ExecuteDataTable(objDB.SQLString)
            If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = ds.Tables(0).Rows(0)
                If g_Permissions.SystemAccess(USERS_PERMISSIONS) Then
                    SetUserGroups(row(1).ToString.TrimEnd(CType(",", Char())))
                End If
                lstUserGroups.Items.Clear()
                ' Each class is listed as Name & CHAR(0) & ClassID, the same null-separated form
                ' the list-box ID helpers read.
                lstUserGroups.Items.AddRange(objDB.GetValues("Select DISTINCT convert(CONCAT(Name,CHAR(0),ClassID) using latin1) From UserClasses where ClassID in (" & row(1).ToString.TrimEnd(CType(",", Char())) & ") order by name;").ToArray())
            Else
                If g_Permissions.SystemAccess(USERS_PERMISSIONS) Then
                    ' With no saved row, SetUserGroups receives "0" instead of an empty list.
                    SetUserGroups("0")
                End If
            End If
            LoadUserPermissions()
        ElseIf m_UserID = 0 Then
            'When viewing a new user the classes are empty and should instead just be loaded
            If lstUserGroups.Items.Count > 0 Then

                ' A new user (m_UserID = 0) has no saved classes, so every user class is loaded
                ' into _userClassPermissions, but only once the list already holds entries. A
                ' negative m_UserID matches neither branch and changes nothing.
                If _userClassPermissions.Count > 0 Then
                    _userClassPermissions.Clear()
                End If

                Dim context As ManagedSqlContext = New ManagedSqlContext(New ManagedSQLConnection(objConfig))

                For Each userClass As ManagedUserClass In context.UserClasses.GetAll()
                    _userClassPermissions.Add(userClass.UserClassID, userClass)
                Next

                LoadUserPermissions()

            End If

            If g_Permissions.SystemAccess(USERS_PERMISSIONS) Then
                SetUserGroups(GetUserGroups().TrimEnd(CType(",", Char())))
            End If
        End If
    End Sub

    Private Sub LoadUserPermissions()
        ' Starts from a fresh ManagedUserClass on each call, so rights from classes no longer
        ' listed are not carried over.
        _user = New ManagedUserClass()

        Dim userClasses As New List(Of Integer)

        If Not _userClassPermissions Is Nothing AndAlso Not _userClassPermissions.Count <= 0 Then
            For i As Integer = 0 To lstUserGroups.Items.Count - 1
                ' Every listed class must have an entry in _userClassPermissions. With no loaded
                ' classes the loop is skipped, and the view model gets an empty user and an empty
                ' ID list.
                Dim user = _userClassPermissions(GetIDFromLBox(lstUserGroups, i))

                MergeUserClasses(_user, user)
                userClasses.Add(user.UserClassID)
            Next
        End If


        UserClassPermissionsTabControl1.UserPermViewModel = New ViewModels.UserPermissionsViewModel(_user, userClasses)
    End Sub

    ''' <summary>
    ''' Adds uc's rights into user in place with bitwise OR, so a right granted by any class
    ''' survives. For example 0101 Or 0011 gives 0111.
    ''' </summary>
    Private Function MergeUserClasses(user As ManagedUserClass, uc As ManagedUserClass) As Integer
        ' Combine permissions for "or" functions
        user.UserClassPermission = user.UserClassPermission Or uc.UserClassPermission

        ' Plugin rights are ORed per plugin Guid; the target dictionary is created only when uc
        ' has plugin rights to add, and unseen Guids are added as they are.
        If Not uc.UserClassPluginPermssion Is Nothing Then
            If user.UserClassPluginPermssion Is Nothing Then
                user.UserClassPluginPermssion = New Dictionary(Of Guid, Long)
            End If

            For Each pluginGuid As KeyValuePair(Of Guid, Long) In uc.UserClassPluginPermssion
                If user.UserClassPluginPermssion.ContainsKey(pluginGuid.Key) Then
                    user.UserClassPluginPermssion.Item(pluginGuid.Key) = user.UserClassPluginPermssion.Item(pluginGuid.Key) Or pluginGuid.Value
                Else
                    user.UserClassPluginPermssion.Add(pluginGuid.Key, pluginGuid.Value)
                End If
            Next
        End If
    End Function

End Class
