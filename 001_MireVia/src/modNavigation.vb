' Turns navigation clicks into opened windows and stores per-user navigation menus in the
' database. MenuItem_Click takes three kinds of click source and pulls an OpenWindowEventArgs out
' of each one. Its Value Hashtable is then dispatched on the "Object" key to methods on
' objFrmMain, to Process.Start or to Open_Window. OpenEditor_Click reads a computer id from the
' control that raised a context menu and checks permission. It keeps one editor per computer in
' g_OpenWindows.List. The menu functions each overwrite the shared objdbCMD.SQLString before
' executing it.
Imports EvvaLin.CommonCode
Imports EvvaLinCommon
Imports DevExpress.XtraNavBar

Module modNavigation
    ''' <summary>
    ''' The window name is "navigation\" plus the entry's label, and only data views use it. The
    ''' label comes from the Hashtable "Name" key for direct args, the "Text" key for nav bar links,
    ''' or the link label's own text.
    ''' </summary>
    Public Sub MenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim tempUC As UserControl = Nothing
        Dim openevent As OpenWindowEventArgs = Nothing
        Dim WindowName As String = ""
        If TypeOf e Is OpenWindowEventArgs Then
            openevent = DirectCast(e, OpenWindowEventArgs)
            ' For example, a Hashtable whose "Name" is "Servers" gives the window name
            ' "navigation\Servers".
            WindowName = "navigation\" & CType(openevent.Value, Hashtable)("Name").ToString()
        ElseIf TypeOf e Is NavBarLinkEventArgs Then 'used when custom menu bar is selected
            Dim ev As NavBarLinkEventArgs = DirectCast(e, NavBarLinkEventArgs)
            ' Nav bar links carry their OpenWindowEventArgs in the Tag of the NavElement behind
            ' the link.
            openevent = DirectCast(DirectCast(ev.Link.Item, NavElement).Tag, OpenWindowEventArgs)
            WindowName = "navigation\" & CType(openevent.Value, Hashtable)("Text").ToString()
        ElseIf TypeOf sender Is LinkLabel Then 'used when custom menu bar is selected
            Dim ll As LinkLabel = DirectCast(sender, LinkLabel)
            If ll.Tag IsNot Nothing Then openevent = TryCast(ll.Tag, OpenWindowEventArgs)
            ' A link label whose Tag is anything other than an OpenWindowEventArgs is ignored.
            If Not TypeOf ll.Tag Is OpenWindowEventArgs Then Exit Sub
            WindowName = "navigation\" & ll.Text
            ll = Nothing
        End If
        ' Reached with Nothing when e and sender match none of the three sources above.
        If openevent Is Nothing Then Exit Sub
        ' Only a non-empty Hashtable is dispatched, and it must hold an "Object" key. Any other
        ' Value does nothing.
        If TypeOf openevent.Value Is Hashtable AndAlso CType(openevent.Value, Hashtable).Count > 0 Then
            Dim ht As Hashtable = CType(openevent.Value, Hashtable)
            Select Case ht("Object").ToString
                Case "ucDataView"
                    ' A missing Hashtable key reads as Nothing, so a data view entry without
                    ' "ViewID" opens nothing. The remaining view keys are converted with CType.
                    If ht("ViewID") Is Nothing Then Exit Sub
                    objFrmMain.OpenWindow_DataView(CType(ht("ViewID"), Integer), CType(ht("ViewType"), Integer), CType(ht("TypeID"), Integer), WindowName, CType(ht("ExtraWhere"), String), CType(ht("ExtraWhereOnly"), Boolean))
                Case "ucMyTasks"
                    objFrmMain.OpenWindow_userdash()
                Case "frmHUD"
                    objFrmMain.OpenWindow_HUD(sender, e, CType(ht("ID"), Integer))
                Case "ucAgentSelector"
                    ' Agent selector entries choose the window by "TYPE" and pass it the "ID".
                    ' Group windows also get the current user's id. An unknown TYPE opens nothing.
                    Select Case ht("TYPE").ToString
                        Case "frmGroup"
                            objFrmMain.OpenWindow_Group(CType(ht("ID"), Integer), e, g_Permissions.User.UserID)
                        Case "frmClients"
                            objFrmMain.OpenWindow_Clients(sender, e, CType(ht("ID"), Integer))
                        Case "frmLocation"
                            objFrmMain.OpenWindow_Location(sender, e, CType(ht("ID"), Integer))
                        Case "frmOutput"
                            objFrmMain.OpenWindow_Computer(sender, e, CType(ht("ID"), Integer))
                    End Select
                Case "FORM"
                    Dim newForm As Form = Nothing
                    ' FORM entries are matched on their exact label text. "Tech Center" opens the
                    ' same user dashboard as the "ucMyTasks" object.
                    Select Case CType(openevent.Value, Hashtable)("TYPE").ToString
                        Case "Alerts & Info"
                            objFrmMain.OpenWindow_Alerts(sender, e)
                        Case "Dashboard"
                            objFrmMain.OpenWindow_DashBoard(sender, e)
                        Case "Monitors"
                            objFrmMain.OpenWindow_ViewAgentsList(sender, e)
                        Case "Patch Manager"
                            objFrmMain.OpenWindow_PatchManger()
                        Case "Quick Connect"
                            objFrmMain.OpenWindow_QuickConnect(sender, e)
                        Case "Search"
                            objFrmMain.OpenWindow_Search("")
                        Case "Tech Center"
                            objFrmMain.OpenWindow_userdash()
                        Case "Tickets"
                            objFrmMain.OpenWindow_Tickets(sender, e, g_Permissions.User.UserID)
                        Case "Timesheet"
                            objFrmMain.OpenWindow_TimeSheet(sender, e, g_Permissions.User.UserID)
                    End Select
                    If newForm IsNot Nothing Then
                        Open_Window(openevent, New OpenWindowEventArgs("FORM", newForm))
                    End If
                    newForm = Nothing
                Case "EXECUTABLE"
                    Try
                        ' Any error from starting the FILENAME entry is caught and nothing is
                        ' shown.
                        Process.Start(CStr(CType(openevent.Value, Hashtable)("FILENAME")))
                    Catch ex As Exception
                    End Try
                Case "URL"
                    ' Routed through Open_Window, which skips an empty address.
                    Open_Window(sender, New OpenWindowEventArgs("URL", CStr(CType(openevent.Value, Hashtable)("URL"))))
            End Select
            ht = Nothing
        End If
        WindowName = Nothing
        tempUC = Nothing
        openevent = Nothing
    End Sub
    ''' <summary>
    ''' The sender must be a MenuItem on a ContextMenu. The id is read from the Tag of the selected
    ''' tree node, the button, or the first selected list item. Any other source control leaves the
    ''' id at 0.
    ''' </summary>
    Friend Sub OpenEditor_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim m As MenuItem = CType(sender, MenuItem)
            Dim ctl As Object = m.GetContextMenu.SourceControl
            Dim id As Integer = 0
            If TypeOf ctl Is TreeView Then
                id = CType(CType(ctl, TreeView).SelectedNode.Tag, Integer)
            ElseIf TypeOf ctl Is Button Then
                id = CType(CType(ctl, Button).Tag, Integer)
            ElseIf TypeOf ctl Is ListView Then
                id = CType(CType(ctl, ListView).SelectedItems(0).Tag, Integer)
            End If
            ' An id of 0 means no computer was identified, so no editor opens.
            If id = 0 Then
                m = Nothing
                ctl = Nothing
                id = Nothing
                Exit Sub
            End If
            ' The editor is chosen by the menu item's caption, and permission is checked for that
            ' specific computer id.
            Select Case m.Text
                Case "Open File Explorer"
                    If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.FileExplorer, id) Then
                        ' For a computer named PC1 the key is "frmFileExplorer-PC1". If that key
                        ' is already open, the existing window is focused instead of creating a
                        ' second one.
                        Dim formName As String = "frmFileExplorer-" & getComputerName(id).ToString
                        If g_OpenWindows.List.ContainsKey(formName) Then CType(g_OpenWindows.List.Item(formName), Form).Focus() : Exit Sub
                        g_OpenWindows.List.Add(formName, New frmFileExplorer(id))
                        SetupWindow(CType(g_OpenWindows.List.Item(formName), Form), formName, False, True, False)
                    Else
                        MsgBox("Permission to the File Explorer Denied", MsgBoxStyle.Exclamation)
                    End If
                Case "Open Registry Editor"
                    If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.RegistryEditor, id) Then
                        ' This key has no hyphen, so the registry editor for PC1 is stored as
                        ' "frmRegEditPC1".
                        Dim formName As String = "frmRegEdit" & getComputerName(id).ToString
                        If g_OpenWindows.List.ContainsKey(formName) Then CType(g_OpenWindows.List.Item(formName), Form).Focus() : Exit Sub
                        g_OpenWindows.List.Add(formName, New frmRegEdit(id))
                        SetupWindow(CType(g_OpenWindows.List.Item(formName), Form), formName, False, True, False)
                    Else
                        MsgBox("Permission to the Registry Editor Denied", MsgBoxStyle.Exclamation)
                    End If
            End Select
        Catch ex As Exception
            ' Any exception, such as a Tag that cannot convert to Integer or a tree with no
            ' selected node, is logged instead of being raised.
            LogEvent(ex.Message)
        End Try
    End Sub

#Region "Navigation Menu Structure Tasks"
    ''' <summary>
    ''' A toUserID above 0 updates that user's users_extend row. A toUserID of -1 updates every
    ''' users_extend row, since no WHERE clause is added, and 0 updates controlcenterconfig. A
    ''' fromUserID above 0 copies that user's stored menu; otherwise the controlcenterconfig
    ''' NavigationMenu is copied through a subquery. The result is True when at least one row
    ''' changed.
    ''' </summary>
    Public Function CopyUserMenu(ByVal fromUserID As Integer, ByVal toUserID As Integer) As Boolean
        If fromUserID = 0 AndAlso toUserID = 0 Then Return False
        Dim menuData As String = ""
        objdbCMD.SQLString = "UPDATE "
        If toUserID > 0 OrElse toUserID = -1 Then
            objdbCMD.SQLString &= "users_extend SET NavigationMenu="
        ElseIf toUserID = 0 Then
            objdbCMD.SQLString &= "controlcenterconfig SET NavigationMenu="
        End If
        If fromUserID > 0 Then
            ' The stored menu is decompressed to check that it is non-empty, then compressed again
            ' and quoted by CheckString before being placed in the statement. An empty menu
            ' returns False without executing anything.
            menuData = Compression.GUnZip(objdbfrm.GetValue("select NavigationMenu from users_extend where UserID='" & fromUserID & "'", ""))
            If menuData.Length > 0 Then
                objdbCMD.SQLString &= CheckString(Compression.GZip(menuData), " ", True)
            Else
                Return False
            End If
        Else
            objdbCMD.SQLString &= "(Select NavigationMenu from controlcenterconfig limit 1)"
        End If
        If toUserID > 0 Then objdbCMD.SQLString &= " WHERE UserID=" & CheckString(toUserID.ToString, " ", True)
        menuData = Nothing
        Return (objdbCMD.Execute(objdbCMD.SQLString) > 0)
    End Function
    Public Function ResetUserMenu(ByVal userID As Integer) As Boolean
        ' A userID of 0 or less clears every user's menu; a positive id clears only that user's
        ' menu.
        objdbCMD.SQLString = "update users_extend SET NavigationMenu = NULL"
        If userID > 0 Then objdbCMD.SQLString &= " WHERE UserID=" & userID
        Return (objdbCMD.Execute(objdbCMD.SQLString) > 0)
    End Function
    Public Function CopyFromGlobal(ByVal userID As Integer) As Boolean
        ' Copies the global MasterMenu column, not NavigationMenu, into the users' NavigationMenu.
        ' A userID of 0 or less applies it to all users.
        objdbCMD.SQLString = "UPDATE users_extend SET NavigationMenu = "
        objdbCMD.SQLString &= "(Select MasterMenu from controlcenterconfig limit 1)"
        If userID > 0 Then objdbCMD.SQLString &= " WHERE UserID=" & CheckString(userID.ToString, " ", True)
        Return (objdbCMD.Execute(objdbCMD.SQLString) > 0)
    End Function
#End Region

    ''' <summary>
    ''' Shows what a navigation entry opens: a window (Name "FORM", Value the form), in the main
    ''' window when it holds child windows, or a web address (Name "URL") in the browser.
    ''' </summary>
    Public Sub Open_Window(ByVal sender As Object, ByVal e As OpenWindowEventArgs)
        ' Names other than "FORM" and "URL" fall through and do nothing.
        If e Is Nothing Then Exit Sub
        Select Case e.Name
            Case "FORM"
                Dim frm As Form = TryCast(e.Value, Form)
                If frm Is Nothing OrElse frm.IsDisposed Then Exit Sub
                ' The form becomes an MDI child only when the main window is an MDI container;
                ' otherwise it is shown as a top-level window. BringToFront raises a form that was
                ' already open.
                If objFrmMain IsNot Nothing AndAlso objFrmMain.IsMdiContainer Then frm.MdiParent = objFrmMain
                frm.Show()
                frm.BringToFront()
            Case "URL"
                Dim url As String = TryCast(e.Value, String)
                If String.IsNullOrEmpty(url) Then Exit Sub
                Try
                    Process.Start(url)
                Catch ex As Exception
                    ' A failed start is logged together with the address instead of being raised
                    ' to the caller.
                    LogEvent("Open_Window " & url & ": " & ex.Message)
                End Try
        End Select
    End Sub
End Module
