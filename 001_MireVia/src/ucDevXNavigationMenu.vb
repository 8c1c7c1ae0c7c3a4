' Builds a DevExpress navigation bar from an XML menu definition, lets the user edit its groups
' and items from a context menu, and writes the edited menu back to the database as
' gzip-compressed XML. LoadMenus fetches the XML text in order from the user's users_extend row,
' then controlcenterconfig, then an embedded resource, parses it into m_xmlDoc and rebuilds
' navMain from it. Every edit handler changes navMain directly and then calls SaveMenus, which
' serializes navMain back to XML and updates the user's row. A right-click in navMain_MouseDown
' records the hovered item and group in shared fields and sets which commands show, so it must run
' before the context-menu handler acts on those fields. Paint style and the last expanded group
' are kept through RegTech.
Imports System.Xml
Imports DevExpress.XtraNavBar

Public Class ucDevXNavigationMenu

    ''' <summary>
    ''' Raised both for a link click, with NavBarLinkEventArgs, and for the "Open in new tab"
    ''' command, with ToolStripItemClickedEventArgs, so a handler has to check the type of e.
    ''' </summary>
    Public Event MenuItem_Click(sender As Object, e As EventArgs)
    Public Event OptionsMenuItem_Click(sender As Object, e As EventArgs)

    ''' <summary>
    ''' True while the constructor fills cbxPaintStyleName. Setting its Text there would otherwise
    ''' fire the selection handler and write the value straight back to RegTech.
    ''' </summary>
    Private m_Loading As Boolean
    ''' <summary>
    ''' Uncompressed menu XML. An empty string tells LoadMenus to fetch it again from the database.
    ''' </summary>
    Private m_xmlFile As String
    ''' <summary>
    ''' LoadMenus parses m_xmlFile only when this is Nothing, so new text in m_xmlFile is not shown
    ''' until this is cleared (ReloadMenus) or reparsed (SaveMenus with reload).
    ''' </summary>
    Private m_xmlDoc As XmlDocument
    ''' <summary>
    ''' Read by navMain_MouseDown to decide whether the edit commands are enabled. Each call to
    ''' LoadMenus overwrites it.
    ''' </summary>
    Private m_allowEdit As Boolean

    ''' <summary>
    ''' Both hot-tracked fields are set only by a right-click in navMain_MouseDown. The context-menu
    ''' commands act on whatever they hold from the most recent right-click.
    ''' </summary>
    Private m_HotTrackedItem As NavBarItem
    Private m_HotTrackedGroup As NavBarGroup
    ''' <summary>
    ''' Set to True only when the last SaveMenus call failed. A successful save clears it again.
    ''' </summary>
    Private m_ItemsChanged As Boolean = False


    Private m_PrevExpandedMenu As ucButtonPanel
    Private m_LastExpandedMenu As ucButtonPanel
    ''' <summary>
    ''' Restores the paint style kind and name saved by the combo handlers, and fills the style
    ''' combo with "Default" followed by every view navMain offers.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        m_Loading = True
        m_xmlFile = ""
        ' Enum.Parse throws if the stored text is not a NavBarViewKind member name. "Default" is
        ' the fallback when nothing is stored.
        navMain.PaintStyleKind = [Enum].Parse(GetType(NavBarViewKind), RegTech.GetValue("PaintStyleKind", "Default").ToString)
        navMain.PaintStyleName = RegTech.GetValue("PaintStyleName", "SkinNav:Office 2007 Black").ToString
        cbxPaintStyleName.Items.Add("Default")
        cbxPaintStyleName.Items.AddRange(navMain.AvailableNavBarViews.ToArray)
        ' m_Loading is still True here, so the SelectedIndexChanged this may raise returns at
        ' once.
        cbxPaintStyleName.Text = navMain.PaintStyleName
        m_Loading = False

    End Sub


    Private Sub ucDevXNavigationMenu_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The style picker is shown only when objConfig.Dev is set.
        cbxPaintStyleName.Visible = objConfig.Dev
    End Sub
    ''' <summary>
    ''' Clears both caches so that LoadMenus reads the menu from the database again. It keeps the
    ''' current edit permission.
    ''' </summary>
    Public Sub ReloadMenus()
        m_xmlFile = ""
        m_xmlDoc = Nothing
        LoadMenus(m_allowEdit)
    End Sub

    ''' <summary>
    ''' Gets the menu XML if none is cached, parses it if no document is held, then clears navMain
    ''' and rebuilds one group per Menu element and one item per MenuItem child. It exits without
    ''' touching navMain when no XML can be found at all.
    ''' </summary>
    Public Sub LoadMenus(Optional allowEdit As Boolean = True)

        m_allowEdit = allowEdit
        If m_xmlFile.Length = 0 Then

            ' The user's own menu comes first. An empty result from GUnZip falls through to the
            ' global menu and then to the built-in default.
            m_xmlFile = Compression.GUnZip(objdbfrm.GetValue("SELECT `NavigationMenu` FROM users_extend WHERE UserID=" & g_Permissions.User.UserID, ""))
            If m_xmlFile.Length = 0 Then
                m_xmlFile = Compression.GUnZip(objdbfrm.GetValue("SELECT `NavigationMenu` FROM controlcenterconfig", ""))
            End If
            If m_xmlFile.Length = 0 Then
                ' CreateDefaultMenu fills m_xmlFile from a resource. If that is still empty,
                ' navMain keeps whatever it showed before.
                CreateDefaultMenu()
                If m_xmlFile.Length = 0 Then
                    Exit Sub
                End If
            End If
        End If

        ' This is the caption saved by navMain_GroupExpanded. The group whose caption matches it
        ' is expanded during the rebuild.
        Dim lastView As String = RegTech.GetValue("LastClickedNavigationGroup", "Favorites").ToString
        ' A document assigned through the Document property is used here as it is, even though
        ' m_xmlFile was just fetched.
        If m_xmlDoc Is Nothing Then
            m_xmlDoc = New XmlDocument()

            m_xmlDoc.LoadXml(m_xmlFile)
        End If
        Dim rootElement As XmlElement = Nothing
        Dim hName As Hashtable
        Dim menuItemGroup As NavBarGroup
        Dim permissionsGood As Boolean

        ' Only a root element named Bantam.Navigation rebuilds the bar. Any other root leaves
        ' navMain as it is.
        If m_xmlDoc("Bantam.Navigation") IsNot Nothing Then
            rootElement = m_xmlDoc("Bantam.Navigation")
            hName = Nothing
            With Me.navMain
                ' Both collections are cleared first so that a reload replaces the groups instead
                ' of adding them a second time.
                .Groups.Clear()
                .Items.Clear()
            End With
            menuItemGroup = Nothing
            For Each menuElement As XmlElement In rootElement.ChildNodes
                If menuElement.Name = "Menu" Then
                    Dim permission As Integer = -1
                    ' -1 means no permission check. A value that is present must be numeric, or
                    ' CInt throws.
                    If menuElement.GetAttribute("Permissions") IsNot Nothing AndAlso menuElement.GetAttribute("Permissions").Length > 0 Then
                        permission = CInt(menuElement.GetAttribute("Permissions"))
                        ' A stored 4 is treated as 3, both for the access check and in Tag. A menu
                        ' saved afterwards therefore writes 3.
                        If permission = 4 Then permission = 3
                    End If

                    menuItemGroup = New NavBarGroup(menuElement.GetAttribute("Text"))

                    menuItemGroup.Name = menuElement.GetAttribute("Name")
                    menuItemGroup.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.LargeIconsText
                    If menuElement.GetAttribute("Icon") IsNot Nothing AndAlso menuElement.GetAttribute("Icon").Length > 0 Then
                        menuItemGroup.SmallImage = CType(ImageFromXML(menuElement.GetAttributeNode("Icon")), Bitmap)
                    End If
                    ' Tag holds the integer permission. SaveMenus writes it back with CInt(Tag),
                    ' and EditMenu passes it to the editor.
                    menuItemGroup.Tag = permission

                    navMain.Groups.Add(menuItemGroup)
                    If permission > -1 Then
                        ' With a permission of 0 or more, the group shows only if
                        ' g_Permissions.SystemAccess allows that level. The group is still added
                        ' and saved either way.
                        menuItemGroup.Visible = g_Permissions.SystemAccess(permission)
                    End If
                    permission = 0
                    If menuItemGroup.Caption = lastView Then
                        menuItemGroup.Expanded = True

                    End If

                End If
                permissionsGood = True
                For Each menuItemElement As XmlElement In menuElement.ChildNodes
                    If menuItemElement.GetAttribute("ObjectType") = "EXE" Then

                        permissionsGood = System.IO.File.Exists(menuItemElement.GetAttribute("FILENAME"))
                    End If
                    If menuItemElement.Name = "MenuItem" Then

                        ' Every attribute of the element is copied, not only the ones used here.
                        ' SaveMenus writes this hashtable back, so unknown attributes survive a
                        ' save.
                        hName = New Hashtable
                        If menuItemElement.Attributes.Count > 0 Then
                            For Each attribute As XmlAttribute In menuItemElement.Attributes
                                hName.Add(attribute.Name, attribute.Value)
                            Next
                        End If

                        Dim item As New NavBarItem()
                        With item
                            .Caption = menuItemElement.GetAttribute("Text")
                            .Name = menuItemElement.GetAttribute("Name")
                            If menuItemElement.GetAttributeNode("Icon") IsNot Nothing AndAlso menuItemElement.GetAttributeNode("Icon").Value.Length > 0 Then
                                ' Item icons are cut down to 16x16 thumbnails, while group icons
                                ' are used at full size.
                                .SmallImage = CType(ImageFromXML(menuItemElement.GetAttributeNode("Icon")), Bitmap).GetThumbnailImage(16, 16, Nothing, Nothing)
                            End If
                            ' The edit, duplicate and save paths all cast Tag back to
                            ' OpenWindowEventArgs and its Value to a Hashtable, so every item must
                            ' carry this shape.
                            .Tag = New OpenWindowEventArgs(menuItemElement.GetAttribute("Name"), hName)
                        End With
                        menuItemGroup.ItemLinks.Add(item)
                        item = Nothing
                        hName = Nothing
                    End If
                Next
                permissionsGood = False
            Next
            hName = Nothing
            menuItemGroup = Nothing
        ElseIf m_xmlDoc("XtraSerializer") IsNot Nothing Then

        End If

        lastView = Nothing
        rootElement = Nothing

    End Sub


    ''' <summary>
    ''' Rebuilds the menu XML from navMain as it is now, stores it in m_xmlFile and writes it to the
    ''' user's row. With reload set, it also reparses it into m_xmlDoc.
    ''' </summary>
    Public Sub SaveMenus(Optional reload As Boolean = False)

        Me.Cursor = Cursors.WaitCursor
        Dim settings As New XmlWriterSettings()
        With settings
            .Encoding = System.Text.Encoding.UTF8
            .NewLineOnAttributes = True
        End With
        Dim stream As New IO.MemoryStream
        Dim writer As XmlWriter
        Try
            ' If the writer can't be created, nothing is saved and m_ItemsChanged keeps its old
            ' value.
            writer = XmlWriter.Create(stream, settings)
        Catch ex As Exception
            writer = Nothing
            settings = Nothing
            stream.Close()
            stream = Nothing
            Exit Sub
        End Try
        settings = Nothing


        With writer
            .WriteStartDocument(True)
            .WriteStartElement("Bantam.Navigation")
            .WriteStartAttribute("Version")
            .WriteValue("1")
            .WriteEndAttribute()

            ' Groups are written in their current navMain order, and LoadMenus replays that order,
            ' which is how moves and reordering persist.
            For Each menuGroup As NavBarGroup In navMain.Groups
                .WriteStartElement("Menu")
                .WriteStartAttribute("Name")
                .WriteValue(menuGroup.Name)
                .WriteEndAttribute()

                .WriteStartAttribute("Text")
                .WriteValue(menuGroup.Caption)
                .WriteEndAttribute()

                .WriteStartAttribute("UseEffects")
                ' GroupStyle is saved as UseEffects, but LoadMenus does not read it back and
                ' always sets LargeIconsText.
                .WriteValue(CInt(menuGroup.GroupStyle))
                .WriteEndAttribute()

                .WriteStartAttribute("Permissions")
                ' Groups made by LoadMenus, AddNewMenu and EditMenu all hold an integer Tag, which
                ' this conversion relies on.
                .WriteValue(CInt(menuGroup.Tag))
                .WriteEndAttribute()
                .WriteStartAttribute("Icon")
                If menuGroup.SmallImage IsNot Nothing Then
                    Dim tmpImageStream As New IO.MemoryStream
                    Try
                        ' The image is saved as PNG and base64-encoded. GetBuffer is limited to
                        ' Length so the unused capacity at the end of the buffer is not encoded.
                        menuGroup.SmallImage.Save(tmpImageStream, System.Drawing.Imaging.ImageFormat.Png)
                        .WriteValue(Convert.ToBase64String(tmpImageStream.GetBuffer, 0, CInt(tmpImageStream.Length)))
                    Catch ex As Exception
                        tmpImageStream = Nothing
                        ' If the image can't be encoded, the group is saved with an empty Icon,
                        ' and LoadMenus then leaves it without an image.
                        .WriteValue("")
                    End Try
                    If tmpImageStream IsNot Nothing Then tmpImageStream.Close()
                    tmpImageStream = Nothing
                Else
                    .WriteValue("")
                End If

                .WriteEndAttribute()
                ' Only the hashtable in each item's Tag is written, not the NavBarItem's Caption
                ' or SmallImage. Edits persist only because EditMenuItem replaces Tag with the new
                ' values.
                For Each menuItem As NavBarItemLink In menuGroup.ItemLinks


                    .WriteStartElement("MenuItem")
                    ' Hashtable order is not defined, so attributes may come out in a different
                    ' order from the source XML. LoadMenus reads them by name, so this has no
                    ' effect.
                    For Each attribute As DictionaryEntry In DirectCast(CType(menuItem.Item.Tag, OpenWindowEventArgs).Value, Hashtable)
                        .WriteStartAttribute(attribute.Key.ToString)
                        .WriteValue(attribute.Value)
                        .WriteEndAttribute()
                        Application.DoEvents()
                    Next
                    .WriteEndElement()
                    Application.DoEvents()
                Next
                .WriteEndElement()
                Application.DoEvents()
            Next
            .WriteEndElement()

            .WriteEndDocument()
            ' Closing flushes everything into the memory stream, which has to happen before the
            ' stream is read below.
            .Close()
        End With
        Dim saveFailed As Boolean = False
        Try
            stream.Position = 0
            m_xmlFile = System.Text.Encoding.UTF8.GetString(stream.ToArray)
            ' The writer was set to UTF-8, so the stream starts with the UTF-8 preamble, which
            ' decodes to a leading byte order mark. It is stripped here so that LoadXml gets
            ' text starting at the XML declaration.
            If m_xmlFile.Length > 0 AndAlso m_xmlFile(0) = ChrW(&HFEFF) Then m_xmlFile = m_xmlFile.Substring(1)

            ' This is an UPDATE only, so a user with no users_extend row gets nothing stored. Any
            ' exception here is reported, and m_ItemsChanged is then left set below.
            objdbfrm.Execute("update users_extend SET `NavigationMenu`=" & CheckString(Compression.GZip(m_xmlFile), " ", True) & "where UserID='" & g_Permissions.User.UserID & "';")
        Catch ex As Exception
            saveFailed = True
            MsgBox("Your menus could not be saved." & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "Error")
        End Try
        writer = Nothing
        stream.Close()
        stream = Nothing
        ' This refreshes only m_xmlDoc. navMain is not rebuilt, because it already shows the saved
        ' state.
        If reload Then m_xmlDoc.LoadXml(m_xmlFile)
        ' ItemsChanged reports True only when the database write in this call threw.
        m_ItemsChanged = saveFailed
        Me.Cursor = Cursors.Default

    End Sub
    Private Sub ucNavigationMenu_MenuItemsChanged(sender As Object, e As EventArgs)


    End Sub

    Private Sub navMain_GroupExpanded(sender As Object, e As NavBarGroupEventArgs) Handles navMain.GroupExpanded
        ' LoadMenus reads this caption to decide which group to expand on the next load.
        RegTech.SetValue("LastClickedNavigationGroup", e.Group.Caption)
    End Sub

    Private Sub navMain_LinkClicked(sender As Object, e As NavBarLinkEventArgs) Handles navMain.LinkClicked
        RaiseEvent MenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Handles the user context menu and the system-configuration drop-down. The command is chosen
    ''' by the clicked item's Name, and the item and group commands act on the hot-tracked fields
    ''' set by the last right-click.
    ''' </summary>
    Private Sub ucNavigationMenu_MenuItemOptions_Click(sender As Object, e As EventArgs) Handles mnuSettings.ItemClicked, mnuSystemConfig.DropDownItemClicked

        If TypeOf e Is ToolStripItemClickedEventArgs Then
            Dim copyFrom As frmSelectID
            Dim selForm As frmSelectID
            Dim resetToDefault As frmSelectID
            Dim resetToGlobal As frmSelectID
            Select Case CType(e, ToolStripItemClickedEventArgs).ClickedItem.Name
                Case "mnuOpenInNewTab"

                    RaiseEvent MenuItem_Click(sender, e)

                Case "mnuAddtoFavorites"
                    AddtoFavorites(sender, e)
                Case "mnuRemoveFromFavorites"
                    RemoveFromFavorites(sender, e)
                Case "mnuAddNewMenu"
                    AddNewMenu()
                Case "mnuRemoveMenu"
                    RemoveMenu(sender, e)
                Case "mnuEditMenu"
                    EditMenu(sender, e)
                Case "mnuMoveUp"
                    ' SourceControl is the control the context menu was opened on, which here is
                    ' navMain.
                    MoveMenuUp(CType(CType(sender, ContextMenuStrip).SourceControl, NavBarControl), e)
                Case "mnuMoveDown"
                    MoveMenuDown(CType(CType(sender, ContextMenuStrip).SourceControl, NavBarControl), e)
                Case "mnuAddNewItem"
                    ' NewMenuItem returns Nothing on cancel, and AddMenuItem exits at once when
                    ' given Nothing.
                    AddMenuItem(sender, NewMenuItem(sender, e))
                Case "mnuEditItem"
                    EditMenuItem(CType(CType(sender, ContextMenuStrip).SourceControl, NavBarControl), CType(m_HotTrackedItem.Tag, OpenWindowEventArgs))
                Case "mnuDuplicateItem"
                    ' The duplicate is given the same OpenWindowEventArgs object, so both items
                    ' share one hashtable until one of them is edited and gets a new one.
                    AddMenuItem(sender, CType(m_HotTrackedItem.Tag, OpenWindowEventArgs))
                Case "mnuRemoveItem"
                    RemoveMenuItem(CType(CType(sender, ContextMenuStrip).SourceControl, NavBarControl), CType(m_HotTrackedItem.Tag, OpenWindowEventArgs))
                Case "mnuResetToDefault"
                    If MsgBox("Are you sure that you want to reset your menus to the system default?", MsgBoxStyle.YesNo, "Reset your menus?") = MsgBoxResult.Yes Then
                        ' The menu is reloaded only when the reset reports success. ReloadMenus
                        ' clears the caches so that the new database value is read.
                        If ResetUserMenu(g_Permissions.User.UserID) Then
                            ReloadMenus()
                        End If
                    End If
                Case "mnuResetToGlobal"
                    If MsgBox("Are you sure that you want to reset your menus to the Global Standard?", MsgBoxStyle.YesNo, "Reset your menus?") = MsgBoxResult.Yes Then
                        If CopyFromGlobal(g_Permissions.User.UserID) Then
                            ReloadMenus()
                        End If
                    End If
                Case "mnuCopyToDefault"
                    If MsgBox("Are you sure that you want to copy your menu to the system default?" & vbCrLf & "* This will affect everyone who selects 'Reset to Default'", MsgBoxStyle.YesNo, "Set your menus as the Default?") = MsgBoxResult.Yes Then
                        ' The target argument is 0 here, -1 in the all-users branch, and a real
                        ' user ID in the pick-a-user branch.
                        If CopyUserMenu(g_Permissions.User.UserID, 0) Then
                            MsgBox("Your menus have been copied to the system default.", MsgBoxStyle.OkOnly, "Success")
                        Else
                            MsgBox("Your menus have not been copied to the system default.", MsgBoxStyle.OkOnly, "Error")
                        End If
                    End If
                Case "mnuCopyToUser"
                    copyFrom = New frmSelectID("select UserID as'ID', Name, Email as 'Notes' from users order by Name", "Select a user from the list to copy your menu to.", False)
                    copyFrom.chkUseForAll.Visible = False
                    ' The selected ID is returned as text and converted with CInt for each call
                    ' that uses it.
                    If copyFrom.ShowDialog() = DialogResult.OK AndAlso copyFrom.ID.Length > 0 Then
                        If CopyUserMenu(g_Permissions.User.UserID, CInt(copyFrom.ID)) Then
                            MsgBox("Your menus have been copied to " & getUserName(CInt(copyFrom.ID)), MsgBoxStyle.OkOnly, "Success")
                        Else
                            MsgBox("Your menus have not been copied to " & getUserName(CInt(copyFrom.ID)), MsgBoxStyle.OkOnly, "Error")
                        End If
                    End If
                    copyFrom = Nothing
                Case "mnuCopyToAllUsers"
                    If MsgBox("Are you sure that you want to copy your menu to all of the users?", MsgBoxStyle.YesNo, "Copy to all users?") = MsgBoxResult.Yes Then
                        If CopyUserMenu(g_Permissions.User.UserID, -1) Then
                            MsgBox("Your menus have been copied to all users.", MsgBoxStyle.OkOnly, "Success")
                        Else
                            MsgBox("Your menus have not been copied to all users.", MsgBoxStyle.OkOnly, "Error")
                        End If
                    End If
                Case "mnuLoadFromUser"
                    selForm = New frmSelectID("select UserID as'ID', Name, Email as 'Notes' from users order by Name", "Select a user from the list to load your menu from.", False)
                    selForm.chkUseForAll.Visible = False
                    If selForm.ShowDialog() = DialogResult.OK AndAlso selForm.ID.Length > 0 Then
                        If CopyUserMenu(CInt(selForm.ID), g_Permissions.User.UserID) Then
                            MsgBox("Your menus have been copied from " & getUserName(CInt(selForm.ID)), MsgBoxStyle.OkOnly, "Success")
                            ReloadMenus()
                        Else
                            MsgBox("Your menus have not been copied from " & getUserName(CInt(selForm.ID)), MsgBoxStyle.OkOnly, "Error")
                        End If
                    End If
                    selForm = Nothing
                Case "mnuResetAllUsersToDefault"

                    If MsgBox("Are you sure that you want to reset All Users menus to the system default?" & vbCrLf & "Note: If a user is logged on, allowed to edit their menus and has customized them, they will not be reset to the default.", MsgBoxStyle.YesNo, "Reset all user's menus?") = MsgBoxResult.Yes Then
                        If ResetUserMenu(0) Then
                            MsgBox("You have reset all offline user's menus.", MsgBoxStyle.OkOnly, "Success")
                            ReloadMenus()
                        Else
                            MsgBox("You have not reset all offline user's menus.", MsgBoxStyle.OkOnly, "Error")
                        End If
                    End If
                Case "mnuResetUserToDefault"

                    resetToDefault = New frmSelectID("select UserID as'ID', Name, Email as 'Notes' from users order by Name", "Select a user from the list to reset to the default menus.", False)
                    resetToDefault.chkUseForAll.Visible = False
                    If resetToDefault.ShowDialog() = DialogResult.OK AndAlso resetToDefault.ID.Length > 0 Then
                        If ResetUserMenu(CInt(resetToDefault.ID)) Then
                            MsgBox("You have reset " & getUserName(CInt(resetToDefault.ID)) & "'s menus", MsgBoxStyle.OkOnly, "Success")
                            ' The visible menu is reloaded only when the reset user is the one
                            ' logged on.
                            If CInt(resetToDefault.ID) = g_Permissions.User.UserID Then
                                ReloadMenus()
                            End If
                        Else
                            MsgBox("You have not reset " & getUserName(CInt(resetToDefault.ID)) & "'s menus", MsgBoxStyle.OkOnly, "Error")
                        End If
                    End If
                    resetToDefault = Nothing
                Case "mnuResetAllUsersToGlobal"
                    If MsgBox("Are you sure that you want to reset All Users menus to the Global Standard?" & vbCrLf & "Note: If a user is logged on, allowed to edit their menus and has customized them, they may not be automatically reset to the Global Standard.", MsgBoxStyle.YesNo, "Reset all user's menus?") = MsgBoxResult.Yes Then
                        If CopyFromGlobal(0) Then
                            MsgBox("You have reset all offline user's menus.", MsgBoxStyle.OkOnly, "Success")
                            ReloadMenus()
                        Else
                            MsgBox("You have not reset all offline user's menus.", MsgBoxStyle.OkOnly, "Error")
                        End If
                    End If
                Case "mnuResetUserToGlobal"

                    resetToGlobal = New frmSelectID("select UserID as'ID', Name, Email as 'Notes' from users order by Name", "Select a user from the list to reset to the Global Standard.", False)
                    resetToGlobal.chkUseForAll.Visible = False
                    If resetToGlobal.ShowDialog() = DialogResult.OK AndAlso resetToGlobal.ID.Length > 0 Then
                        If CopyFromGlobal(CInt(resetToGlobal.ID)) Then
                            MsgBox("You have reset " & getUserName(CInt(resetToGlobal.ID)) & "'s menus", MsgBoxStyle.OkOnly, "Success")
                            If CInt(resetToGlobal.ID) = g_Permissions.User.UserID Then
                                ReloadMenus()

                            End If
                        Else
                            MsgBox("You have not reset " & getUserName(CInt(resetToGlobal.ID)) & "'s menus", MsgBoxStyle.OkOnly, "Error")
                        End If
                    End If
                    resetToGlobal = Nothing
            End Select

        End If
    End Sub

    ''' <summary>
    ''' On a right-click, shows only the commands that fit what is under the cursor, then enables
    ''' the edit commands according to m_allowEdit. It also records the hovered item and group for
    ''' the command handler.
    ''' </summary>
    Private Sub navMain_MouseDown(sender As Object, e As MouseEventArgs) Handles navMain.MouseDown
        Application.DoEvents()
        If e.Button <> MouseButtons.Right Then Exit Sub
        If sender Is Nothing Then Exit Sub
        If Not TypeOf sender Is NavBarControl Then Exit Sub
        Dim activeLink As Boolean = (CType(sender, NavBarControl).HotTrackedLink IsNot Nothing)
        ' ActiveGroup counts too, so group commands show whenever any group is active, even if the
        ' cursor is not on a group header.
        Dim activeGroup As Boolean = (CType(sender, NavBarControl).HotTrackedGroup IsNot Nothing OrElse CType(sender, NavBarControl).ActiveGroup IsNot Nothing)
        Dim tmpFavoriteExists As Boolean

        With CType(sender, NavBarControl).ContextMenuStrip
            .Items("mnuAddtoFavorites").Visible = activeLink
            .Items("mnuRemoveFromFavorites").Visible = activeLink
            .Items("ToolStripSeparator2").Visible = activeLink

            .Items("mnuRemoveItem").Visible = activeLink
            .Items("mnuEditItem").Visible = activeLink
            .Items("mnuDuplicateItem").Visible = activeLink

            .Items("mnuAddNewItem").Visible = activeGroup
            ' Commands that act on a whole menu are hidden when a link is under the cursor.
            .Items("ToolStripSeparator3").Visible = activeGroup And Not activeLink
            .Items("mnuAddNewMenu").Visible = activeGroup And Not activeLink
            .Items("mnuEditMenu").Visible = activeGroup And Not activeLink
            .Items("mnuRemoveMenu").Visible = activeGroup And Not activeLink

            .Items("ToolStripSeparator8").Visible = activeGroup
            .Items("mnuMoveUp").Visible = activeGroup
            .Items("mnuMoveDown").Visible = activeGroup

            .Items("ToolStripSeparator1").Visible = activeGroup Or activeLink
        End With


        If activeLink Then
            m_HotTrackedItem = CType(sender, NavBarControl).HotTrackedLink.Item

            ' This may be Nothing when the cursor is over a link. AddMenuItem then falls back to
            ' navMain.ActiveGroup.
            m_HotTrackedGroup = CType(sender, NavBarControl).HotTrackedGroup

            With CType(sender, NavBarControl).ContextMenuStrip


                .Items("mnuAddtoFavorites").Enabled = False
                .Items("mnuRemoveFromFavorites").Enabled = False
                .Items("mnuRemoveItem").Enabled = False
                .Items("mnuEditItem").Enabled = False
                .Items("mnuDuplicateItem").Enabled = False
                If m_allowEdit Then
                    .Items("mnuRemoveItem").Enabled = True
                    .Items("mnuEditItem").Enabled = True
                    .Items("mnuDuplicateItem").Enabled = True
                End If
                tmpFavoriteExists = False
                ' The Favorites group is looked up by the name mnuFavorites, and favorites are
                ' matched by item Name, so two items with the same Name count as the same
                ' favorite.
                For Each fav As NavBarItemLink In navMain.Groups("mnuFavorites").ItemLinks
                    If fav.ItemName = m_HotTrackedItem.Name Then
                        tmpFavoriteExists = True
                        Exit For
                    End If
                Next
                If tmpFavoriteExists Then
                    ' This key differs in case from "mnuAddtoFavorites" above. The string indexer
                    ' of ToolStripItemCollection ignores case, so both refer to the same item.
                    .Items("mnuAddToFavorites").Enabled = False
                    .Items("mnuRemoveFromFavorites").Enabled = True
                Else
                    .Items("mnuAddToFavorites").Enabled = True
                    .Items("mnuRemoveFromFavorites").Enabled = False
                End If
                tmpFavoriteExists = False
            End With


        ElseIf activeGroup Then
            m_HotTrackedGroup = CType(sender, NavBarControl).HotTrackedGroup
            If m_HotTrackedGroup Is Nothing Then m_HotTrackedGroup = CType(sender, NavBarControl).ActiveGroup
            With CType(sender, NavBarControl).ContextMenuStrip
                .Items("mnuRemoveMenu").Enabled = False
                .Items("mnuAddNewItem").Enabled = False
                .Items("mnuAddNewMenu").Enabled = False
                .Items("mnuEditMenu").Enabled = False
                If m_allowEdit Then
                    .Items("mnuAddNewItem").Enabled = True
                    .Items("mnuAddNewMenu").Enabled = True
                    Dim iGroupIndex As Integer = CType(sender, NavBarControl).Groups.IndexOf(m_HotTrackedGroup)
                    ' Moving up needs an index of at least 2, and moving down needs an index of at
                    ' least 1. The group at index 0, where AddtoFavorites adds links, therefore
                    ' stays first. With four groups, index 2 can move up and index 3 cannot move
                    ' down.
                    .Items("mnuMoveUp").Enabled = (iGroupIndex > 1 AndAlso iGroupIndex - 1 <> 0)
                    .Items("mnuMoveDown").Enabled = (iGroupIndex > 0 AndAlso iGroupIndex <> CType(sender, NavBarControl).Groups.Count - 1)
                    ' Leaving here keeps Remove and Edit disabled for the Favorites group unless
                    ' objConfig.Dev is set.
                    If Not objConfig.Dev AndAlso m_HotTrackedGroup.Caption = "Favorites" Then
                        Exit Sub
                    End If
                    iGroupIndex = 0
                    .Items("mnuRemoveMenu").Enabled = True
                    .Items("mnuEditMenu").Enabled = True
                End If

            End With

        Else
            ' With nothing under the cursor, only "add menu" is offered, and only when editing is
            ' allowed.
            CType(sender, NavBarControl).ContextMenuStrip.Items("mnuAddNewMenu").Enabled = m_allowEdit
        End If


    End Sub

    ''' <summary>
    ''' Removes the right-clicked group and its links after confirmation, then saves. The Favorites
    ''' group is protected by its caption.
    ''' </summary>
    Private Sub RemoveMenu(sender As Object, e As EventArgs)
        If sender Is Nothing Then Exit Sub
        If m_HotTrackedGroup IsNot Nothing AndAlso m_HotTrackedGroup.Caption = "Favorites" Then
            Exit Sub
        End If

        If MsgBox("Remove " & m_HotTrackedGroup.Caption & " and all of the menu items?",
                       MsgBoxStyle.OkCancel, "Remove this Menu?") = MsgBoxResult.Ok Then
            m_HotTrackedGroup.ItemLinks.Clear()
            navMain.Groups.Remove(m_HotTrackedGroup)

            SaveMenus()
        End If

    End Sub

    Private Sub AddNewMenu()

        ' The editor opens with "New Menu" as the default text, permission 0 and no image.
        Dim tmpFrm As New frmMenuEditor("Create a New Menu", "New Menu", 0, Nothing)
        tmpFrm.StartPosition = FormStartPosition.CenterParent
        If tmpFrm.ShowDialog() <> DialogResult.OK Then
            tmpFrm = Nothing
            Exit Sub
        End If
        If tmpFrm.MenuText.Length = 0 Then
            tmpFrm = Nothing
            Exit Sub
        End If

        Dim newMenu As New NavBarGroup(tmpFrm.MenuText)
        ' The name is "mnu" plus the text without spaces, so "My Reports" becomes "mnuMyReports".
        ' Two menus with the same text get the same name.
        newMenu.Name = "mnu" & tmpFrm.MenuText.Replace(" ", "")
        newMenu.Tag = tmpFrm.Permissions
        newMenu.SmallImage = tmpFrm.Image
        navMain.Groups.Add(newMenu)
        newMenu = Nothing
        tmpFrm = Nothing
        SaveMenus()
    End Sub

    Private Sub EditMenu(Sender As Object, e As EventArgs)

        Dim tmpFrm As New frmMenuEditor("Menu Editor", m_HotTrackedGroup.Caption, CInt(m_HotTrackedGroup.Tag), m_HotTrackedGroup.SmallImage)
        tmpFrm.StartPosition = FormStartPosition.CenterParent
        If tmpFrm.ShowDialog() <> DialogResult.OK Then
            tmpFrm = Nothing
            Exit Sub
        End If
        If tmpFrm.MenuText.Length = 0 Then
            tmpFrm = Nothing
            Exit Sub
        End If

        ' The name is rebuilt from the new text. A Favorites group renamed in dev mode would
        ' therefore no longer be named mnuFavorites, which navMain_MouseDown and
        ' RemoveFromFavorites look up.
        m_HotTrackedGroup.Name = "mnu" & tmpFrm.MenuText.Replace(" ", "")
        m_HotTrackedGroup.Caption = tmpFrm.MenuText
        m_HotTrackedGroup.Tag = tmpFrm.Permissions
        m_HotTrackedGroup.SmallImage = tmpFrm.Image

        tmpFrm = Nothing

        SaveMenus()
    End Sub

    Private Sub AddtoFavorites(sender As Object, e As EventArgs)

        If m_HotTrackedItem IsNot Nothing Then
            ' This adds a second link to the same NavBarItem, not a copy, so SaveMenus writes the
            ' item under both menus.
            navMain.Groups(0).ItemLinks.Add(m_HotTrackedItem)
            SaveMenus()
        End If
    End Sub
    Private Sub RemoveFromFavorites(sender As Object, e As EventArgs)
        Dim foundLink As NavBarItemLink = Nothing
        ' The link is searched for in the group named mnuFavorites but removed from Groups(0),
        ' which relies on Favorites being the first group.
        For Each fav As NavBarItemLink In navMain.Groups("mnuFavorites").ItemLinks
            If fav.ItemName = m_HotTrackedItem.Name Then
                foundLink = fav
                Exit For
            End If
        Next
        If foundLink IsNot Nothing Then
            navMain.Groups(0).ItemLinks.Remove(foundLink)
            SaveMenus()
        End If
        foundLink = Nothing
    End Sub
    ''' <summary>
    ''' Uses the same bounds as the enable check in navMain_MouseDown, so a group at index 0 or 1
    ''' never moves up.
    ''' </summary>
    Private Sub MoveMenuUp(sender As Object, e As EventArgs)

        Dim iGroupIndex As Integer = CType(sender, NavBarControl).Groups.IndexOf(m_HotTrackedGroup)
        If iGroupIndex > 1 AndAlso iGroupIndex - 1 <> 0 Then
            CType(sender, NavBarControl).Groups.Move(iGroupIndex, iGroupIndex - 1)
            SaveMenus()
        End If
    End Sub
    Private Sub MoveMenuDown(sender As Object, e As EventArgs)

        Dim iGroupIndex As Integer = CType(sender, NavBarControl).Groups.IndexOf(m_HotTrackedGroup)
        ' With four groups, index 3 cannot move down, and index 0 cannot either, so the first
        ' group stays in place.
        If iGroupIndex > 0 AndAlso iGroupIndex <> CType(sender, NavBarControl).Groups.Count - 1 Then
            CType(sender, NavBarControl).Groups.Move(iGroupIndex, iGroupIndex + 1)
            SaveMenus()
        End If
    End Sub

    ''' <summary>
    ''' Opens the item editor with no starting values. It returns the editor's WindowArgs on OK, and
    ''' Nothing on cancel or on any exception from the dialog.
    ''' </summary>
    Public Function NewMenuItem(sender As Object, e As EventArgs) As OpenWindowEventArgs
        Dim tmpFrm As frmMenuItemEditor = New frmMenuItemEditor(Nothing)
        tmpFrm.Text = "Menu Item Options"

        tmpFrm.StartPosition = FormStartPosition.CenterParent
        Try
            If tmpFrm.ShowDialog(Me.FindForm) = DialogResult.OK Then
                Return tmpFrm.WindowArgs
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        Finally
            tmpFrm = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Links a new item to the right-clicked group, or to the active group if none was recorded,
    ''' and then saves. If neither exists, the item is linked nowhere but SaveMenus still runs.
    ''' </summary>
    Public Sub AddMenuItem(text As String, control As Object, Optional image As Image = Nothing, Optional imageAlignment As ContentAlignment = ContentAlignment.TopCenter)

        Dim item As New NavBarItem(text) With {.Tag = CType(control, OpenWindowEventArgs), .SmallImage = image}


        If m_HotTrackedGroup Is Nothing Then
            If navMain.ActiveGroup IsNot Nothing Then
                navMain.ActiveGroup.ItemLinks.Add(item)
            End If
        Else
            m_HotTrackedGroup.ItemLinks.Add(item)
        End If
        SaveMenus()


    End Sub


    ''' <summary>
    ''' Unpacks the editor's hashtable into the caption, image and alignment for the overload above.
    ''' The same OpenWindowEventArgs is kept as the item's Tag, so every attribute is saved.
    ''' </summary>
    Public Sub AddMenuItem(sender As Object, e As EventArgs)
        If e Is Nothing Then Exit Sub
        If TypeOf e Is OpenWindowEventArgs Then
            Dim tmpHash As Hashtable = CType(CType(e, OpenWindowEventArgs).Value, Hashtable)


            If tmpHash("Icon") IsNot Nothing AndAlso tmpHash("Icon").ToString.Length > 0 Then
                ' The icon is stored as base64 text. IconAlign must name a ContentAlignment member
                ' whenever an icon is present, or Enum.Parse throws.
                AddMenuItem(tmpHash("Text").ToString(), e, Image.FromStream(New IO.MemoryStream(Convert.FromBase64String(tmpHash("Icon").ToString))), [Enum].Parse(GetType(ContentAlignment), CStr(tmpHash("IconAlign"))))

            Else
                AddMenuItem(tmpHash("Text").ToString(), e, Nothing)

            End If
            tmpHash = Nothing
        End If

    End Sub
    Public Sub RemoveMenuItem(sender As Object, e As EventArgs)

        If TypeOf e Is OpenWindowEventArgs Then
            If MsgBox("Remove " & m_HotTrackedItem.Caption & " from this Menu?",
                               MsgBoxStyle.OkCancel, "Remove this Menu Item?") = MsgBoxResult.Ok Then
                ' This removes the NavBarItem itself from navMain.Items, not a single link from
                ' one group.
                navMain.Items.Remove(m_HotTrackedItem)

                SaveMenus()
            End If

        End If


    End Sub

    ''' <summary>
    ''' Reopens the item editor on the current values. On OK, it replaces the item's Tag, caption
    ''' and image from the returned hashtable and then saves.
    ''' </summary>
    Private Sub EditMenuItem(sender As Object, e As EventArgs)
        If Not TypeOf e Is OpenWindowEventArgs Then Exit Sub

        Dim oldEntry As OpenWindowEventArgs = CType(e, OpenWindowEventArgs)


        Dim tmpFrm As frmMenuItemEditor = New frmMenuItemEditor(oldEntry)

        tmpFrm.Text = "Menu Item Options"
        tmpFrm.StartPosition = FormStartPosition.CenterParent
        Dim windowArgs As OpenWindowEventArgs = Nothing
        If tmpFrm.ShowDialog(Me.FindForm) = DialogResult.OK Then
            windowArgs = tmpFrm.WindowArgs
        End If
        tmpFrm = Nothing
        If windowArgs Is Nothing Then Exit Sub


        ' The new args replace Tag so that SaveMenus writes the edited attributes.
        m_HotTrackedItem.Tag = windowArgs

        Dim tmpHash As Hashtable = CType(windowArgs.Value, Hashtable)


        m_HotTrackedItem.Caption = tmpHash("Text").ToString()

        ' CStr of a missing entry gives Nothing, which clears the image.
        If CStr(tmpHash("Icon")) Is Nothing Then
            m_HotTrackedItem.SmallImage = Nothing
        ElseIf CStr(tmpHash("Icon")).Length > 0 AndAlso CBool(tmpHash("ResizeIcon")) Then
            ' With ResizeIcon set, the image is scaled to a square of IconSize pixels, so an
            ' IconSize of "24" gives 24x24.
            m_HotTrackedItem.SmallImage = ImageFromBase64(CStr(tmpHash("Icon"))).GetThumbnailImage(CInt(tmpHash("IconSize")), CInt(tmpHash("IconSize")), Nothing, Nothing)
        Else
            m_HotTrackedItem.SmallImage = ImageFromBase64(CStr(tmpHash("Icon")))
        End If
        tmpHash = Nothing

        windowArgs = Nothing
        oldEntry = Nothing

        SaveMenus()
    End Sub

    Private Sub Menu_GiveFeedback(ByVal sender As Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles Me.GiveFeedback
        ' The cursor stays normal while a move is allowed and shows No otherwise.
        If (e.Effect And DragDropEffects.Move) = DragDropEffects.Move Then
            Cursor.Current = Cursors.Default
        Else
            Cursor.Current = Cursors.No
        End If
    End Sub


    Private Sub Menu_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' A drag starts only with Ctrl held and the left button, and it carries the ucButtonPanel
        ' two parents above the button. The Favorites panel can't be dragged.
        If My.Computer.Keyboard.CtrlKeyDown Then
            If CType(CType(sender, Button).Parent.Parent, ucButtonPanel).Name = "mnuFavorites" Then Exit Sub
            If e.Button = MouseButtons.Left Then
                CType(sender, Button).DoDragDrop(CType(CType(sender, Button).Parent.Parent, ucButtonPanel), DragDropEffects.Move)
            End If
        End If
    End Sub

    Private Sub Menu_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)


        ' The format string must match the full type name of the dragged ucButtonPanel, because
        ' the panel object itself is the drag data.
        If Not e.Data.GetDataPresent("MireVia.ucButtonPanel", True) Then Exit Sub
        If CType(CType(sender, Button).Parent.Parent, ucButtonPanel).Name = "mnuFavorites" Then Exit Sub
        If CType(CType(sender, Button).Parent.Parent, ucButtonPanel).Name = CType(e.Data.GetData("MireVia.ucButtonPanel", True), ucButtonPanel).Name Then Exit Sub

        Try
            ' The dragged panel takes the target panel's index in the parent ucNavigationMenu's
            ' control list, and the order is then saved. Any exception leaves the order as it was,
            ' with no message.
            CType(CType(sender, Button).Parent.Parent.Parent, ucNavigationMenu).Controls.SetChildIndex(CType(e.Data.GetData("MireVia.ucButtonPanel", True), ucButtonPanel), CType(CType(sender, Button).Parent.Parent.Parent, ucNavigationMenu).Controls.IndexOf(CType(CType(sender, Button).Parent.Parent, ucButtonPanel)))
            SaveMenus()

        Catch ex As Exception

        End Try

    End Sub

    Private Sub Menu_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        ' A drop is accepted only for a ucButtonPanel and only when the target is not the
        ' Favorites panel.
        If e.Data.GetDataPresent("MireVia.ucButtonPanel", True) AndAlso Not CType(CType(sender, Button).Parent.Parent, ucButtonPanel).Name = "mnuFavorites" Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub Menu_DragOver(ByVal Sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)

        If Not e.Data.GetDataPresent("MireVia.ucButtonPanel", True) Then Exit Sub
    End Sub

    Private Sub navMain_NavDragDrop(sender As Object, e As DevExpress.XtraNavBar.ViewInfo.NavBarDragDropEventArgs) Handles navMain.NavDragDrop
        ' Saves after navMain has finished its own link drag-and-drop, so the new link order
        ' persists.
        SaveMenus()
    End Sub

    Private Sub navMain_NavDragOver(sender As Object, e As DevExpress.XtraNavBar.ViewInfo.NavBarDragDropEventArgs) Handles navMain.NavDragOver
        ' Holding Ctrl turns the drag into a move.
        If My.Computer.Keyboard.CtrlKeyDown Then
            CType(e, DragEventArgs).Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub CreateDefaultMenu()

        ' The default menu is stored gzip-compressed in the resources, just like the database
        ' copies.
        m_xmlFile = Compression.GUnZip(My.Resources.DefaultNavigationMenu)

    End Sub

    ''' <summary>
    ''' Setting this makes the next LoadMenus build from the given document instead of parsing
    ''' m_xmlFile, until ReloadMenus clears it.
    ''' </summary>
    Public Property Document() As XmlDocument
        Get
            Return m_xmlDoc
        End Get
        Set(ByVal value As XmlDocument)

            m_xmlDoc = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this takes effect at the next right-click, and the next LoadMenus overwrites it.
    ''' </summary>
    Public Property AllowEdit() As Boolean
        Get
            Return m_allowEdit
        End Get
        Set(value As Boolean)
            m_allowEdit = value
        End Set
    End Property
    Public ReadOnly Property ItemsChanged() As Boolean
        Get
            Return m_ItemsChanged

        End Get
    End Property

    Public ReadOnly Property ExpandedMenuChanged() As Boolean


        Get

            ' Compares the two panels by reference, not by name.
            Return Not m_PrevExpandedMenu Is m_LastExpandedMenu

        End Get

    End Property


    ''' <summary>
    ''' Stores the kind under the same PaintStyleKind key that the constructor reads back.
    ''' </summary>
    Private Sub cbxNavType_SelectedIndexChanged(sender As Object, e As EventArgs)
        If m_Loading Then Exit Sub
        navMain.PaintStyleKind = [Enum].Parse(GetType(NavBarViewKind), CType(sender, ToolStripComboBox).Text)
        RegTech.SetValue("PaintStyleKind", CType(sender, ToolStripComboBox).Text)
    End Sub
    ''' <summary>
    ''' The selected name is applied and stored under PaintStyleName, which the constructor restores
    ''' at the next start.
    ''' </summary>
    Private Sub cbxPaintStyleName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxPaintStyleName.SelectedIndexChanged
        If m_Loading Then Exit Sub
        navMain.PaintStyleName = cbxPaintStyleName.Text
        RegTech.SetValue("PaintStyleName", CType(sender, ToolStripComboBox).Text)

    End Sub


    ''' <summary>
    ''' Shows the skin selector modelessly. Its SkinChanged event applies each chosen skin through
    ''' ChangeSkin while the selector is open.
    ''' </summary>
    Private Sub ChangeTheSkinToolStripMenuItem_Click(sender As Object, e As EventArgs)

        Dim tmpFrm As New frmSkinSelector
        AddHandler tmpFrm.SkinChanged, AddressOf ChangeSkin
        tmpFrm.Show()


        tmpFrm = Nothing
    End Sub
    Private Sub ChangeSkin(skinName As String)
        navMain.LookAndFeel.SkinName = skinName
        ' The skin is stored under SkinName, a key the shown constructor does not read back.
        RegTech.SetValue("SkinName", skinName)
    End Sub
End Class
