' Opens, reuses and closes the main form's child windows. Most handlers build a string key from a
' tree-node path, a name or a fixed label and look it up in the shared g_OpenWindows.List. If the
' key is there, the existing window is brought forward; otherwise the new form is added under the
' key, read back by key, handed to SetupWindow and logged through g_Audit as an OpenWindow action.
' Several handlers check g_Permissions first and stop with a message box when access is denied.
' The close handlers work on the same list and never close frmConsole windows.
Imports EvvaLinCommon

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Catagory: Open Window - Action Sub's"

    Friend Sub OpenWindow_QuickConnect(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The key is fixed, so there is never more than one QuickConnect window in the list. Its
        ' SetupWindow flag comes from the same "Alerts" window setting that OpenWindow_Alerts
        ' uses.
        Dim strKey As String = "QuickConnect\Quick Connect"
        Try
            Dim QuickConnect As frmQuickConnect
            If g_OpenWindows.List.ContainsKey(strKey) Then
                QuickConnect = CType(g_OpenWindows.List(strKey), frmQuickConnect)
                modUtil.BringFormToFront(QuickConnect)
            Else
                'Open a New Window
                g_OpenWindows.List.Add(strKey, New frmQuickConnect)
                QuickConnect = CType(g_OpenWindows.List(strKey), frmQuickConnect)
                SetupWindow(QuickConnect, strKey, CBool(objConfig.Windows("Alerts")))
                g_Audit.AuditAction((strKey & "-" & QuickConnect.Text), AuditActions.OpenWindow, , objDB)
            End If
        Catch
        End Try
    End Sub

    Friend Sub OpenWindow_ReportManager(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The permission check runs before the selected node is read, so a denied user never
        ' reaches the window list.
        If Not (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ReportManager)) Then
            MsgBox("Permission Denied.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim ReportID As Integer
        Dim Child As TreeNode = getSelectedNode(sender, e)
        Dim nKey As String
        Try
            If Not Child Is Nothing Then
                ' Only a leaf node (no children) supplies a ReportID. For a parent node, or when
                ' nothing is selected, ReportID stays 0.
                If Child.GetNodeCount(False) = 0 Then
                    ReportID = CInt(Child.Tag)
                End If
                nKey = "Report Manager\Report Manager"
            Else
                nKey = "Report Manager\Report Manager"
            End If
            ' Both branches above produce the same key, so only one Report Manager exists. When it
            ' is already open, the ReportID just computed is not passed to it.
            If g_OpenWindows.List.ContainsKey(nKey) Then
                Dim ReportManager = CType(g_OpenWindows.List(nKey), frmReport)
                modUtil.BringFormToFront(ReportManager)
            Else
                'Open a New Window
                g_OpenWindows.List.Add(nKey, New frmReport(ReportID))
                Dim frmReportManager As frmReport = CType(g_OpenWindows.List(nKey), frmReport)
                SetupWindow(frmReportManager, nKey)
                g_Audit.AuditAction((nKey & "-" & frmReportManager.Text), AuditActions.OpenWindow, , objDB)
            End If
        Catch
        End Try
    End Sub

    Friend Sub OpenWindow_Alerts(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim strNodeKey As String = ""
            Dim Computerid As Integer = 0
            Dim LocationID As Integer = 0
            Dim ClientID As Integer = 0
            Dim strSqlOption As String = ""
            Dim strSqlSubKey As String = ""
            ' A StatusBar sender means a call from the status bar. It gets Computerid -1 and the
            ' key "MSGS" instead of a selection-based key.
            If TypeOf sender Is StatusBar Then
                Computerid = -1
                strNodeKey = "MSGS"
            Else
                strSqlOption = ""
                Dim cArgs() As modCommands.EvvaLinCommandArgs = modCommands.GetCommandLocation(sender, e)
                If cArgs.Length = 1 Then
                    If Not cArgs(0) Is Nothing Then
                        ' For a single selection the first matching case wins, in this order: all
                        ' locations gives a client window, all computers gives a location window,
                        ' a positive computerID gives a computer window, and anything else gives
                        ' plain "Alerts".
                        If cArgs(0).bAllLocations = True Then
                            'All Locations Selected
                            ClientID = cArgs(0).ClientID
                            strNodeKey = getClientName(ClientID, "Not Selected") & " Alerts"
                        ElseIf cArgs(0).bAllComputers = True Then
                            LocationID = cArgs(0).LocationID
                            strNodeKey = getLocationName(cArgs(0).LocationID, "Not Selected") & " Alerts"
                        ElseIf cArgs(0).computerID > 0 Then
                            Computerid = cArgs(0).computerID
                            strNodeKey = getComputerName(cArgs(0).computerID) & " Alerts"
                        Else
                            strNodeKey = "Alerts"
                        End If
                    End If
                ElseIf cArgs.Length > 1 Then
                    'Multiple Computers Selected
                    strSqlSubKey = "Alerts for "
                    SelectionFormula(cArgs, strSqlOption, strSqlSubKey, "Computers")
                    strSqlOption = " Where " & strSqlOption
                    strNodeKey = "MultiPC Alerts"
                End If
            End If
            ' A Nothing single argument, an empty argument array or a failed name lookup can leave
            ' the key empty. It then falls back to "Alerts".
            If strNodeKey = "" Then strNodeKey = "Alerts"
            If g_OpenWindows.List.ContainsKey(strNodeKey) Then
                Dim frmAlert As frmAlerts = CType(g_OpenWindows.List(strNodeKey), frmAlerts)
                modUtil.BringFormToFront(frmAlert)
            Else
                'Open a New Window
                Dim frmAlert As New frmAlerts(Computerid, LocationID, ClientID, strSqlOption, strSqlSubKey)
                ' This handler constructs the form before adding it, so the list entry and the
                ' local variable are the same instance from the start.
                g_OpenWindows.List.Add(strNodeKey, frmAlert)
                SetupWindow(frmAlert, strNodeKey, CBool(objConfig.Windows("Alerts")))
                g_Audit.AuditAction((strNodeKey & "-" & frmAlert.Text), AuditActions.OpenWindow, , objDB)
            End If
        Catch
        End Try
    End Sub

    Friend Sub OpenWindow_Options(ByVal nodeKey As String)
        Try
            ' The caller supplies the key. A second call with the same key reuses the open
            ' frmOptions, which was created with this main form as its argument.
            If g_OpenWindows.List.ContainsKey(nodekey) Then
                Dim OptionsManager = CType(g_OpenWindows.List(nodekey), frmOptions)
                BringFormToFront(OptionsManager)
            Else
                'Open a New Window
                g_OpenWindows.List.Add(nodekey, New frmOptions(Me))
                Dim ose = CType(g_OpenWindows.List(nodekey), frmOptions)
                SetupWindow(ose, nodekey)
                g_Audit.AuditAction((nodekey & "-" & ose.Text), AuditActions.OpenWindow, , objDB)
            End If
        Catch
        End Try
    End Sub

    Friend Sub OpenWindow_Group(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A String() sender carries the group in the console event arguments under "GroupID". A
        ' ListView context menu gets the group from the LabListView two parents up. Every other
        ' sender opens with group 0.
        If TypeOf sender Is String() Then
            ' Methodology is broken, applied correct information here...
            Dim ltEvent As ltConsoleEventArgs = CType(e, ltConsoleEventArgs)
            Me.OpenWindow_Group(sender, e, CInt(ltEvent.Args("GroupID")))
        ElseIf TypeOf sender Is MenuItem AndAlso TypeOf CType(sender, System.Windows.Forms.MenuItem).GetContextMenu().SourceControl Is System.Windows.Forms.ListView Then
            Try
                ' If the ListView's grandparent is not a LabListView, no window is opened. Any
                ' exception while walking the parents falls back to group 0.
                If TypeOf CType(sender, System.Windows.Forms.MenuItem).GetContextMenu().SourceControl.Parent.Parent Is LabListView Then
                    Me.OpenWindow_Group(sender, e, CInt(CType(CType(sender, System.Windows.Forms.MenuItem).GetContextMenu().SourceControl.Parent.Parent,
                                                         LabListView).SelectedID))
                End If
            Catch ex As Exception
                Me.OpenWindow_Group(sender, e, 0)
            End Try
        Else
            Me.OpenWindow_Group(sender, e, 0)
        End If
    End Sub

    Public Function OpenWindow_GroupToSection(ByVal sender As Object, ByVal e As System.EventArgs, ByVal userId As Integer, Optional ByVal sectionName As String = Nothing) As Form
        ' The group id is resolved in this order: the selected tree node's Tag, then an Integer
        ' sender, then a positive userId argument. If none applies, Nothing is returned and no
        ' window opens.
        Dim Child As TreeNode = getSelectedNode(sender, e)
        Dim nKey As String = ""

        Try
            ''Open Existing Window
            If Child IsNot Nothing Then
                'child is clicked
                userId = CInt(Child.Tag)
                ' The key turns the dots in the cached group's string into path separators. A
                ' cached group reading "Sales.East" gives the key "Group\Sales\East".
                nKey = "Group\" & objCache.Groups(userId).ToString.Replace(".", "\")
            ElseIf TypeOf sender Is Integer Then
                nkey = "Group\" & objCache.Groups(CInt(sender)).ToString.Replace(".", "\")
                userId = CInt(sender)
            ElseIf userId > 0 Then
                nkey = "Group\" & objCache.Groups(userId).ToString.Replace(".", "\")
            Else
                Return Nothing
            End If
            ' This blocks only id 0 for users without GroupsUpdate. Such a user is stopped at id 0
            ' but may still open group 7.
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.GroupsUpdate) AndAlso userId = 0 Then
                MsgBox("Permission to Groups Update is denied.", MsgBoxStyle.Exclamation)
                Return Nothing
            End If

            Dim Group As frmGroup
            If g_OpenWindows.List.ContainsKey(nKey) Then
                Group = CType(g_OpenWindows.List(nKey), frmGroup)
                BringFormToFront(Group)
            Else
                ' A positive id that is not in objCache.Groups is refused. Exit Function returns
                ' Nothing here, just like the other failure paths.
                If userId > 0 AndAlso Not objCache.Groups.ContainsKey(userId) Then
                    MsgBox("Permission Denied.", MsgBoxStyle.Exclamation)
                    Exit Function
                End If
                g_OpenWindows.List.Add(nKey, New frmGroup(userId))
                Group = CType(g_OpenWindows.List(nKey), frmGroup)
                ' The SetupWindow flag is read from the window setting named by the localized
                ' "Global.Clients" string, so the lookup key follows the UI language.
                SetupWindow(Group, nKey, CBool(objConfig.Windows(FormLocalizer.GetString("Global.Clients"))))
                g_Audit.AuditAction((nKey & "-" & Group.Text), AuditActions.OpenWindow, userId, objDB)
            End If

            ' The section tab is focused on both paths, for a reused window as well as a newly
            ' created one.
            If Not String.IsNullOrEmpty(sectionName) Then
                focusTabOnWindow(Group, sectionName)
            End If

            'PUSH FORM DATA BACK TO THE CALLER
            Return Group
        Catch
        End Try
        ' This is reached when the Try block throws. The exception is discarded, and callers must
        ' handle a Nothing result.
        Return Nothing
    End Function

    Friend Sub OpenWindow_Group(ByVal sender As Object, ByVal e As System.EventArgs, ByVal UserID As Integer)
        ' This overload calls OpenWindow_GroupToSection without a section and drops the returned
        ' form.
        OpenWindow_GroupToSection(sender, e, UserID)
    End Sub

    Friend Sub OpenWindow_UserPerm(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim isUser As Boolean
        Dim Child As TreeNode = getSelectedNode(sender, e)
        ' The key is fixed, so all users share one permissions window. Opening a second user only
        ' brings the first window forward.
        Dim nKey As String = "User\User Permissions"
        Dim ID As Integer
        Try
            ''Open Existing Window 
            If Child IsNot Nothing Then
                ' Only a leaf node yields a user ID. A parent node opens the window with ID 0, and
                ' that same ID is recorded in the audit.
                isUser = Child.GetNodeCount(False) = 0
                If isUser Then
                    ID = CInt(Child.Tag)
                End If
            Else
                Exit Sub
            End If
            If g_OpenWindows.List.ContainsKey(nKey) Then
                Dim UserPermManager = CType(g_OpenWindows.List(nKey), frmUserPerm)
                BringFormToFront(UserPermManager)
            Else
                'Open a New Window
                g_OpenWindows.List.Add(nKey, New frmUserPerm(ID))
                Dim UserPermManager = CType(g_OpenWindows.List(nKey), frmUserPerm)
                SetupWindow(UserPermManager, nKey)
                g_Audit.AuditAction((nKey & "-" & UserPermManager.Text), AuditActions.OpenWindow, ID, objDB)
            End If
        Catch
        End Try
    End Sub

    Friend Sub OpenWindow_CopyUser(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UsersAdd)) Then
            MsgBox("Permission Denied.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim isUser As Boolean
        Dim Child As TreeNode = getSelectedNode(sender, e)
        Dim nKey As String
        Try
            ''Open Existing Window
            Dim ID As Integer
            ' Only a selected leaf node can be copied. Group nodes and an empty selection return
            ' without opening anything.
            If Child IsNot Nothing Then
                isUser = Child.GetNodeCount(False) = 0
                If Not isUser Then
                    Exit Sub
                End If
                ' The Tag is negated before it reaches frmUsers, so a node tagged 42 opens
                ' frmUsers(-42). This sign separates the copy case from the plain open in
                ' OpenWindow_Users.
                ID = -CInt(Child.Tag)
                ' The key is the same one OpenWindow_Users uses when nothing is selected. If that
                ' window is already open, it is brought forward and no copy window opens.
                nKey = "New User\New User"
            Else
                Exit Sub
            End If
            If g_OpenWindows.List.ContainsKey(nKey) Then
                Dim UserManager = CType(g_OpenWindows.List(nKey), frmUsers)
                BringFormToFront(UserManager)
            Else
                'Open a New Window
                g_OpenWindows.List.Add(nKey, New frmUsers(ID))
                Dim User = CType(g_OpenWindows.List(nKey), frmUsers)
                SetupWindow(User, nKey, CBool(objConfig.Windows("Users")))
                g_Audit.AuditAction((nKey & "-" & User.Text), AuditActions.OpenWindow, ID, objDB)
            End If
        Catch
        End Try
    End Sub

    Friend Sub OpenWindow_Users(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UsersAdd)) Then
            MsgBox("Permission Denied.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim isUser As Boolean
        Dim Child As TreeNode = getSelectedNode(sender, e)
        Dim nKey As String
        Dim ID As Integer
        Try
            ''Open Existing Window
            If Child IsNot Nothing Then
                isUser = Child.GetNodeCount(False) = 0
                If isUser Then
                    ID = CInt(Child.Tag)
                End If
                ' With a node selected, the key is the node's full tree path, so each user or
                ' group node gets its own window.
                nKey = Child.FullPath
            Else
                nKey = "New User\New User"
            End If
            If g_OpenWindows.List.ContainsKey(nKey) Then
                Dim UserManager = CType(g_OpenWindows.List(nKey), frmUsers)
                BringFormToFront(UserManager)
            Else
                'Open a New Window
                If TypeOf sender Is MenuItem Then
                    Dim mMenuItem As MenuItem = CType(sender, MenuItem)
                    ' On a tree context menu the item's position picks the action. Index 0 always
                    ' creates a new blank user. Index 1 opens the selected user.
                    If TypeOf mMenuItem.GetContextMenu().SourceControl Is TreeView Then
                        If mMenuItem.Index = 0 Then 'New User/New User
                            ' The base has a trailing space and is numbered from 1 up to the first
                            ' free key. If "New User\New User 1" and "New User\New User 2" are
                            ' open, the loop stops at 3 and adds "New User\New User 3".
                            nKey = "New User\New User "
                            Dim counter As Integer = 1
                            While g_OpenWindows.List.ContainsKey(nKey & counter)
                                counter += 1
                            End While
                            nKey &= counter
                            g_OpenWindows.List.Add(nKey, New frmUsers(0))
                        ElseIf mMenuItem.Index = 1 Then 'User in Group
                            g_OpenWindows.List.Add(nKey, New frmUsers(ID))
                        End If
                    Else 'do what we were doing before.
                        g_OpenWindows.List.Add(nKey, New frmUsers(ID))
                    End If
                ElseIf TypeOf sender Is String() Then
                    ' A console call takes the user from the "UserID" argument. The audit below
                    ' still records the node-derived ID, which is 0 when no node was selected.
                    Dim ltEvent As ltConsoleEventArgs = CType(e, ltConsoleEventArgs)
                    g_OpenWindows.List.Add(nKey, New frmUsers(CInt(ltEvent.Args("UserID"))))
                Else 'possibly coming from a direct view?
                    g_OpenWindows.List.Add(nKey, New frmUsers(ID))
                End If
                Dim User = CType(g_OpenWindows.List(nKey), frmUsers)
                SetupWindow(User, nKey, CBool(objConfig.Windows("Users")))
                g_Audit.AuditAction((nKey & "-" & User.Text), AuditActions.OpenWindow, ID, objDB)
            End If
        Catch
        End Try
    End Sub

    Friend Sub OpenWindow_NetworkMap(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Child As TreeNode = getSelectedNode(sender, e)
        Dim ClientID As Integer = 0
        Dim nKey As String
        Try
            If Child IsNot Nothing Then
                ' The map is always drawn for a client. The node is first moved up to its client
                ' ancestor, and that node's Tag is used as ClientID.
                If NodeDepth(Child.FullPath) = 4 Then
                    'Is Computer
                    Child = Child.Parent.Parent
                ElseIf NodeDepth(Child.FullPath) = 3 Then
                    'Is Location
                    Child = Child.Parent
                End If
                ClientID = CInt(Child.Tag)
                ' The key is the client node's path plus "\Network Map", giving one map window per
                ' client. With no selection the single key "Network Map" is used.
                nKey = Child.FullPath & "\Network Map"
            Else
                nKey = "Network Map"
            End If
            ' The tip is shown on every call, before the lookup, whether the window is reused or
            ' created.
            ShowTipToUser("NetworkMap", My.Resources.tipNetworkMap)
            Dim bTestResults As Boolean = False
            ' GetAsyncKeyState returns a negative value while the key is held down. Holding Shift
            ' therefore passes False as DrawNetwork's second argument instead of True.
            bTestResults = LibWrap.GetAsyncKeyState(Keys.ShiftKey) < 0
            If g_OpenWindows.List.ContainsKey(nKey) Then
                Dim NetworkMap = CType(g_OpenWindows.List(nKey), frmImageViewer)
                BringFormToFront(NetworkMap)
            Else
                'Open a New Window
                g_OpenWindows.List.Add(nKey, New frmImageViewer(DrawNetwork(ClientID, Not bTestResults)))
                Dim NetworkMap = CType(g_OpenWindows.List(nKey), frmImageViewer)
                NetworkMap.Text = "Network Map"
                SetupWindow(NetworkMap, nKey)
                g_Audit.AuditAction((nKey & "-" & NetworkMap.Text), AuditActions.OpenWindow, , objDB)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Friend Sub OpenWindow_ViewReports(ByVal nodeKey As String)
        Try
            If Not (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ReportManager)) Then
                MsgBox("Permission Denied.", MsgBoxStyle.Exclamation)
                Exit Sub
            ElseIf g_OpenWindows.List.ContainsKey(nodeKey) Then
                Dim viewReports = CType(g_OpenWindows.List(nodeKey), frmViewReports)
                viewReports.Focus()
            Else
                'Open a New Window
                g_OpenWindows.List.Add(nodeKey, New frmViewReports(Me))
                Dim viewReports = CType(g_OpenWindows.List(nodeKey), frmViewReports)
                SetupWindow(viewReports, nodeKey)
                g_Audit.AuditAction((nodeKey & "-" & viewReports.Text), AuditActions.OpenWindow, , objDB)
            End If
        Catch
        End Try
    End Sub

    Friend Sub OpenWindow_ViewAlert(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim frmAlert As frmViewAlert
        Dim alert As ltAlertItem = DirectCast(sender, ltAlertItem)
        frmAlert = Nothing
        Dim nKey As String = "AlertViewer"
        ' All alerts share one "AlertViewer" window. Viewing another alert swaps the AlertInfo
        ' into the open window instead of opening a second one.
        If g_OpenWindows.List.ContainsKey(nKey) Then
            frmAlert = CType(g_OpenWindows.List(nKey), frmViewAlert)
            frmAlert.AlertInfo = alert.AlertInfo()
            BringFormToFront(frmAlert)
        Else
            'Open a New Window
            g_OpenWindows.List.Add(nKey, New frmViewAlert(alert.AlertInfo))
            frmAlert = CType(g_OpenWindows.List(nKey), frmViewAlert)
            ' The last SetupWindow argument is False here, and the window is shown explicitly
            ' after its icon is set.
            SetupWindow(frmAlert, nKey, False, False)
            ' The alert's icon image must be a Bitmap; a copy of its HICON becomes the window icon.
            Dim hIcon As IntPtr = CType(alert.pbxIcon.Image, System.Drawing.Bitmap).GetHicon
            frmAlert.Icon = CType(System.Drawing.Icon.FromHandle(hIcon).Clone, System.Drawing.Icon)
            ' GetHicon creates an unmanaged icon handle that must be released with DestroyIcon.
            ' The clone is taken first so the window icon does not depend on that handle.
            LibWrap.DestroyIcon(hIcon)
            frmAlert.Show()
        End If
        frmAlert = Nothing
        alert = Nothing

    End Sub

    Friend Sub OpenWindow_LTNewsFeed()
        Try
            ' The news feed is kept in objFrmLTNewsFeed rather than in g_OpenWindows.List. A
            ' disposed instance is replaced with a new one.
            If objFrmLTNewsFeed IsNot Nothing AndAlso Not objFrmLTNewsFeed.IsDisposed Then
                ' The window is restored and raised only when its news items are not already
                ' visible. The fade starts in both cases.
                If Not objFrmLTNewsFeed.NewsItemsVisible Then
                    objFrmLTNewsFeed.WindowState = FormWindowState.Normal
                    objFrmLTNewsFeed.BringToFront()
                    objFrmLTNewsFeed.Focus()
                End If
                objFrmLTNewsFeed.StartFade()
            Else
                ' A new feed is a borderless MDI child docked to fill the main form's client area.
                objFrmLTNewsFeed = New frmLTNews
                objFrmLTNewsFeed.MdiParent = Me
                objFrmLTNewsFeed.Dock = DockStyle.Fill
                objFrmLTNewsFeed.FormBorderStyle = FormBorderStyle.None
                objFrmLTNewsFeed.WindowState = FormWindowState.Normal
                objFrmLTNewsFeed.Show()
                objFrmLTNewsFeed.StartFade()
            End If
            ' The unviewed-count button is refreshed after either path, so it reflects the feed's
            ' state once it is shown.
            RefreshLTNewsFeedButtonUnviewedCount()
        Catch ex As Exception
            LogEvent("Error at 'frmMain.vb -> OpenWindow_LTNewsFeed'.  Message: " & ex.Message)
        End Try
    End Sub

    Friend Sub OpenEditor(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' get location of object
        Try
            Dim menuItem As MenuItem = DirectCast(sender, MenuItem)
            Dim menu As ContextMenu = menuItem.GetContextMenu()
            Dim obj As Object = DirectCast(menu.SourceControl, Object)
            ' Starting at -1 lets the check below detect a source that was not recognised. A tree
            ' or button Tag of 0 still passes that check.
            Dim resourceID As Integer = -1
            Dim ltCommandArgs() As EvvaLinCommandArgs
            If TypeOf obj Is System.Windows.Forms.TreeView Then
                ' get the treeview
                resourceID = CInt(CType(obj, System.Windows.Forms.TreeView).SelectedNode.Tag)
            ElseIf TypeOf obj Is System.Windows.Forms.Button Then
                resourceID = CInt(CType(obj, System.Windows.Forms.Button).Tag)
            ElseIf TypeOf obj Is System.Windows.Forms.ListView Then
                ' From a ListView, the first command argument with a positive computerID is used.
                ' Any further selected computers are ignored.
                ltCommandArgs = GetCommandLocation(sender, e)
                For Each n In ltCommandArgs
                    If n IsNot Nothing Then
                        If n.computerID > 0 Then
                            resourceID = n.computerID
                            Exit For
                        End If
                    End If
                Next
            End If
            If resourceID < 0 Then
                MsgBox("Unable to ascertain computer id", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            ' The action is chosen by the menu item's exact text, so renaming either menu entry
            ' makes the click do nothing.
            Select Case menuItem.Text
                Case "Open File Explorer"
                    If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.FileMgr, resourceID) Then
                        ' The key includes the computer name, so each computer gets at most one
                        ' File Explorer. Reopening one only focuses it.
                        Dim nKey As String = "FileExplorer\FileExplorer-" & getComputerName(resourceID)
                        If g_OpenWindows.List.ContainsKey(nKey) Then
                            CType(g_OpenWindows.List(nKey), Form).Focus()
                            Exit Sub
                        End If
                        g_OpenWindows.List.Add(nKey, New frmFileExplorer(resourceID))
                        SetupWindow(g_OpenWindows.List(nKey), nKey)
                    Else
                        MsgBox("Permission to the File Explorer Denied", MsgBoxStyle.Exclamation)
                    End If
                Case "Open Registry Editor"
                    If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.RegEditor, resourceID) Then
                        ' As with the File Explorer, each computer gets one Registry Editor, found
                        ' by its name.
                        Dim nKey As String = "RegEditor\RegEditor-" & getComputerName(resourceID)
                        If g_OpenWindows.List.ContainsKey(nKey) Then
                            CType(g_OpenWindows.List(nKey), Form).Focus()
                            Exit Sub
                        End If
                        g_OpenWindows.List.Add(nKey, New frmRegEdit(resourceID))
                        SetupWindow(g_OpenWindows.List.Item(nKey), nKey)
                    Else
                        MsgBox("Permission to the Registry Editor Denied", MsgBoxStyle.Exclamation)
                    End If
            End Select
        Catch ex As Exception
            LogEvent(ex.Message)
        End Try
    End Sub


    Friend Sub taskCloseWindow(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim menuItem As MenuItem = DirectCast(sender, MenuItem)
            Dim menu As ContextMenu = menuItem.GetContextMenu()
            Dim obj As Object = DirectCast(menu.SourceControl, Object)
            Dim resource As Object = Nothing
            Dim btn As System.Windows.Forms.Button = Nothing
            Dim frmWindow As Form = Nothing
            Dim tv As TreeView = Nothing
            Dim ltWin As System.Windows.Window = Nothing

            ' The window is found either by the selected tree node's full path or by a button's
            ' Tag string. Both must match the key the window was added under.
            If TypeOf obj Is System.Windows.Forms.TreeView Then
                tv = CType(obj, System.Windows.Forms.TreeView)
                resource = g_OpenWindows.List(tv.SelectedNode.FullPath)
            ElseIf TypeOf obj Is System.Windows.Forms.Button Then
                btn = CType(obj, System.Windows.Forms.Button)
                resource = g_OpenWindows.List(btn.Tag.ToString)
            End If
            If resource Is Nothing Then Exit Sub
            If TypeOf resource Is Form Then
                frmWindow = CType(resource, Form)
                If Not TypeOf frmWindow Is frmConsole Then
                    ' The close is queued onto the form's own thread, and only when it has a
                    ' handle. The list entry is removed right away, using the form's Tag as the
                    ' key.
                    If frmWindow.IsHandleCreated Then frmWindow.BeginInvoke(New MethodInvoker(AddressOf frmWindow.Close))
                    g_OpenWindows.List.Remove(frmWindow.Tag.ToString)
                End If
            ElseIf TypeOf resource Is System.Windows.Window Then
                ltWin = CType(resource, System.Windows.Window)
                ' A WPF window is closed through its Dispatcher, and its entry is removed using
                ' its Tag.
                ltWin.Dispatcher.BeginInvoke(New MethodInvoker(AddressOf ltWin.Close))
                g_OpenWindows.List.Remove(ltWin.Tag.ToString)
            End If
        Catch ex As Exception
            g_Logger.LogEventHandler("None", ex)
        End Try
    End Sub

    Private Sub taskCloseAllWindows(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim D As Form
            Dim ltWin As System.Windows.Window
            Dim de As DictionaryEntry
            Dim tBase As New Hashtable
            ' The loop enumerates a shallow copy, so changes to g_OpenWindows.List while closes
            ' are queued cannot break the enumeration. Unlike taskCloseWindow, no entries are
            ' removed here.
            tBase = CType(g_OpenWindows.List.Clone, Hashtable)
            For Each de In tBase
                If TypeOf de.Value Is Form Then
                    D = CType(de.Value, Form)
                    If Not TypeOf D Is frmConsole Then
                        ' Every form except frmConsole gets a queued Close. This call has no
                        ' IsHandleCreated check.
                        D.BeginInvoke(New MethodInvoker(AddressOf D.Close))
                    End If
                ElseIf TypeOf de.Value Is System.Windows.Window Then
                    ltWin = CType(de.Value, System.Windows.Window)
                    ltWin.Dispatcher.BeginInvoke(New MethodInvoker(AddressOf ltWin.Close))
                End If
            Next
            tBase.Clear()
        Catch ex As Exception
            g_Logger.LogEventHandler("None", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Open website/webpage for a given computer's router config page
    ''' </summary>
    Public Sub OpenRouterCFG(sender As Object, e As EventArgs)
        Try
            Dim objNode As TreeNode = getSelectedNode(sender, e)
            Dim RouterToUse As String = ""
            Dim computerID As Integer = CInt(objNode.Tag)
            ' The query returns one "address:port" string: rows with flag bit 16 come first, then
            ' the most recent LastContact. "-9999" is the fallback value when nothing is found.
            RouterToUse = objDB.GetValue("select distinct CONCAT(RouterAddress,':',RouterPort) from computers Join Locations Using (LocationID) where Computers.LocationID = " & computerID & " Order by FLAGS&16 DESC,LastContact DESC LIMIT 1", "-9999")
            ' When no router row is found, the fallback value skips opening the link.
            If RouterToUse <> "-9999" Then
                objFrmMain.OpenWindow_Link("http://" & RouterToUse, Nothing, True)
            End If
        Catch
        End Try
    End Sub

#End Region

End Class
