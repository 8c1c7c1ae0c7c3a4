' Builds a stacked navigation menu from an XML layout and writes that layout back. LoadMenus gets
' the layout text from the user's own database row, or the global row, or an embedded compressed
' resource, and caches both the text and the parsed document. It then turns each Menu element into
' a ucButtonPanel docked to the top, and each MenuItem into an item whose attributes are kept in a
' Hashtable. SaveMenus walks the panels in screen order, rebuilds the same XML, compresses it and
' updates the user's row. Panel events come back here: item clicks are raised again, context
' options are handled locally or passed on, and Ctrl+drag on a header reorders the panels.
' m_ItemsChanged records edits that have not yet been saved.
Imports System.ComponentModel
Imports System.Xml
Imports System.IO
Imports IxbeDor
Imports System.Text

Public Class ucNavigationMenu
    ''' <summary>
    ''' Uncompressed layout text. An empty string means it has not been fetched yet, and LoadMenus
    ''' then queries the database again.
    ''' </summary>
    Private m_xmlFile As String
    ''' <summary>
    ''' Parsed layout. While it is not Nothing, LoadMenus rebuilds the controls from it without
    ''' parsing the text again; ReloadMenus clears it to force a fresh parse.
    ''' </summary>
    Private m_xmlDoc As XmlDocument
    Private m_allowEdit As Boolean
    ''' <summary>
    ''' Set by edits, drag reordering and a layout taken from the global row. Cleared only after
    ''' SaveMenus has stored the layout.
    ''' </summary>
    Private m_ItemsChanged As Boolean = False
    ''' <summary>
    ''' Panel whose MenuState attribute was 0 in the last load (the last such panel if there were
    ''' several); ExpandedMenuChanged compares it with m_LastExpandedMenu.
    ''' </summary>
    Private m_PrevExpandedMenu As ucButtonPanel
    Private m_LastExpandedMenu As ucButtonPanel

    ''' <summary>
    ''' Raised for an item click and for "Open in a New Tab", passing the panel's sender and event
    ''' args on unchanged.
    ''' </summary>
    Public Event MenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Raised for any context-menu option whose name the Select Case in
    ''' ucNavigationMenu_MenuItemOptions_Click does not handle.
    ''' </summary>
    Public Event OptionsMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Starts as empty rather than Nothing, because LoadMenus reads m_xmlFile.Length before
        ' anything else and that needs a string.
        m_xmlFile = ""

    End Sub

    ''' <summary>
    ''' Clears both caches so that LoadMenus queries the database and parses again, keeping the
    ''' current edit setting. It is called after any reset or copy that changed the current user's
    ''' row.
    ''' </summary>
    Public Sub ReloadMenus()
        m_xmlFile = ""
        m_xmlDoc = Nothing
        LoadMenus(m_allowEdit)
    End Sub

    ''' <summary>
    ''' Each call disposes every child control and builds new ones from the cached document, so it
    ''' doubles as a refresh. The allowEdit value is stored and given to each new panel.
    ''' </summary>
    Public Sub LoadMenus(Optional ByVal allowEdit As Boolean = True)
        Dim xmlEnum As XmlElement
        Dim xmlEnum2 As XmlElement
        Dim xmlRoot As XmlElement = Nothing
        Dim pButtonPanel As ucButtonPanel
        Dim htItem As Hashtable
        Dim bEnabled As Boolean
        Dim iPermissions As Integer

        m_allowEdit = allowEdit

        'Try to read the XML file from the DB or a default version
        If m_xmlFile.Length = 0 Then
            'Get the XML Contents of their menu if set
            m_xmlFile = Compression.GUnZip(objdbfrm.GetValue("SELECT `NavigationMenu` FROM users_extend WHERE UserID=" & g_Permissions.User.UserID, ""))


            'Get the XML contents of the Global Standard
            If m_xmlFile.Length = 0 Then
                m_xmlFile = Compression.GUnZip(objdbfrm.GetValue("SELECT `NavigationMenu` FROM controlcenterconfig", ""))

                ' The global layout is not yet in the user's own row, so flagging it here makes
                ' ItemsChanged report it as unsaved.
                If m_xmlFile.Length > 0 Then m_ItemsChanged = True
            End If

            'Create a default menu
            If m_xmlFile.Length = 0 Then
                ' Last fallback. If the resource also decompresses to nothing, the sub returns and
                ' the existing panels are left in place.
                CreateDefaultMenu()
                If m_xmlFile.Length = 0 Then Exit Sub
            End If

        End If

        ' A document set through the Document property is used as it is, even if it differs from
        ' m_xmlFile. LoadXml throws on malformed text.
        If m_xmlDoc Is Nothing Then
            m_xmlDoc = New XmlDocument
            m_xmlDoc.LoadXml(m_xmlFile)
        End If

        'See reference: http://www.codeproject.com/KB/mcpp/SimpleXMLParsing.aspx

        xmlRoot = m_xmlDoc("Bantam.Navigation")
        ' Returns before the controls are cleared, so a layout without the expected root element
        ' leaves the current panels untouched.
        If xmlRoot Is Nothing Then
            Exit Sub
        End If

        pButtonPanel = Nothing
        htItem = Nothing
        ' Runs backwards because disposing a child also removes it from Controls, which shifts the
        ' indexes of the later children. Clear then empties whatever is still listed.
        For iIndex As Integer = Me.Controls.Count - 1 To 0 Step -1
            Me.Controls(iIndex).Dispose()
        Next
        Me.Controls.Clear()
        For Each xmlEnum In xmlRoot.ChildNodes
            If xmlEnum.Name = "Menu" Then
                'Create a menu
                iPermissions = -1
                ' A missing attribute leaves -1, which means no permission check. A present value
                ' must be numeric, or CInt throws.
                If xmlEnum.HasAttribute("Permissions") Then iPermissions = CInt(xmlEnum.GetAttribute("Permissions"))
                ' CBool accepts the lowercase "true" or "false" that XmlWriter.WriteValue produces
                ' for a Boolean in SaveMenus. The permission value, including -1, is stored on the
                ' panel so that it survives the next save.
                pButtonPanel = NewButton(xmlEnum.GetAttribute("Name"), xmlEnum.GetAttribute("Text"), CBool(xmlEnum.GetAttribute("UseEffects")), CInt(xmlEnum.GetAttribute("MenuState")), m_allowEdit, iPermissions)
                ' Only a panel with a real permission number can be hidden. For example,
                ' Permissions="-1" skips the check and the panel stays visible.
                If iPermissions > -1 Then pButtonPanel.Visible = g_Permissions.SystemAccess(CInt(xmlEnum.GetAttribute("Permissions")))
                iPermissions = 0
                ' Records the panel loaded with state 0 as the baseline that header clicks are
                ' later compared against.
                If CInt(xmlEnum.GetAttribute("MenuState")) = 0 Then
                    m_PrevExpandedMenu = pButtonPanel
                End If
                AllowDrop = True

                ' With Dock Top, each panel brought to the front docks below the ones added before
                ' it. The screen therefore shows the XML order, while Controls holds the panels in
                ' reverse, and SaveMenus relies on that.
                Controls.Add(pButtonPanel)
                pButtonPanel.BringToFront()

                'capture pButtonPanel clicks
                AddHandler pButtonPanel.MenuItemClick, New ucButtonPanel.MenuItemClickEventHandler(AddressOf ucNavigationMenu_MenuItem_Click)
                AddHandler pButtonPanel.MenuItemOptionsClick, New ucButtonPanel.MenuItemOptionsClickEventHandler(AddressOf ucNavigationMenu_MenuItemOptions_Click)
                AddHandler pButtonPanel.MenuOpening, New ucButtonPanel.MenuOpeningEventHandler(AddressOf ucNavigationMenu_MenuOpening)
                AddHandler pButtonPanel.MenuItemsChanged, New ucButtonPanel.MenuItemsChangedEventHandler(AddressOf ucNavigationMenu_MenuItemsChanged)
                ' MenuButtonClick is attached through the type name, so it is a Shared event of
                ' ucButtonPanel rather than one on this panel instance.
                AddHandler ucButtonPanel.MenuButtonClick, New ucButtonPanel.MenuButtonClickEventHandler(AddressOf ucNavigationMenu_MenuButtonClick)

            End If

            bEnabled = True
            ' MenuItem children are added to the panel that was created most recently in the loop.
            For Each xmlEnum2 In xmlEnum.ChildNodes
                If xmlEnum2.GetAttribute("ObjectType") = "EXE" Then
                    bEnabled = System.IO.File.Exists(xmlEnum2.GetAttribute("FILENAME"))
                End If
                If xmlEnum2.Name = "MenuItem" Then

                    'Create the menu item
                    htItem = New Hashtable
                    ' Every attribute is copied under its own name, and SaveMenus writes every
                    ' entry back. Attributes this code never reads therefore come back unchanged
                    ' after a save. Keys cannot collide, because XML does not allow duplicate
                    ' attribute names.
                    If xmlEnum2.Attributes.Count > 0 Then
                        For Each xmlAttr As XmlAttribute In xmlEnum2.Attributes
                            htItem.Add(xmlAttr.Name, xmlAttr.Value)
                        Next
                    End If

                    ' GetAttributeNode returns Nothing when there is no Icon attribute. IconAlign
                    ' must name a ContentAlignment member, such as "MiddleLeft", or Enum.Parse
                    ' throws.
                    pButtonPanel.AddMenuItem(xmlEnum2.GetAttribute("Text"), New OpenWindowEventArgs(xmlEnum2.GetAttribute("Name"), htItem), CType(ImageFromXML(xmlEnum2.GetAttributeNode("Icon")), Image), [Enum].Parse(GetType(System.Drawing.ContentAlignment), xmlEnum2.GetAttribute("IconAlign")))
                    htItem = Nothing
                End If
            Next
            bEnabled = False
        Next
        htItem = Nothing
        pButtonPanel = Nothing

    End Sub

    ''' <summary>
    ''' Serializes the panels to XML in memory, stores the compressed text in the current user's row
    ''' and keeps the uncompressed text in m_xmlFile. With reload set, it also parses that text
    ''' again into the cached document, but it does not rebuild the controls.
    ''' </summary>
    Public Sub SaveMenus(Optional ByVal reload As Boolean = False)
        Dim strStream As New MemoryStream
        Dim pXmlWriter As XmlWriter
        Dim pWriterSettings As New XmlWriterSettings
        Dim ex As Exception
        Dim alItems As ArrayList
        Dim item As ucButtonPanel
        Dim item2 As OpenWindowEventArgs
        Dim attr As DictionaryEntry
        Dim bSaved As Boolean = False

        With pWriterSettings
            .Encoding = Encoding.UTF8
            ' Puts each attribute on its own line. Indentation is not turned on, so the result is
            ' still mostly one long line.
            .NewLineOnAttributes = True
        End With

        ' If the writer cannot be created, nothing is saved and m_ItemsChanged keeps its value.
        Try
            pXmlWriter = XmlWriter.Create(strStream, pWriterSettings)
        Catch ex
            pXmlWriter = Nothing
            pWriterSettings = Nothing
            strStream.Close()
            strStream = Nothing
            Exit Sub
        End Try
        pWriterSettings = Nothing

        With pXmlWriter
            ' Passing True writes standalone="yes" in the XML declaration.
            .WriteStartDocument(True)

            .WriteStartElement("Bantam.Navigation")
            ' LoadMenus does not read Version; it is only written.
            .WriteStartAttribute("Version")

            .WriteValue("1")
            .WriteEndAttribute()

            'Arraylist removes the need to iterate thru menu items in reverse order
            alItems = New ArrayList
            ' Controls lists the panels bottom-first (see LoadMenus), so reversing the copy gives
            ' screen order. LoadMenus then restores the same order. The For Each below casts every
            ' child to ucButtonPanel.
            alItems.AddRange(Me.Controls)
            alItems.Reverse()

            For Each item In alItems
                .WriteStartElement("Menu")
                .WriteStartAttribute("Name")
                .WriteValue(item.Name)
                .WriteEndAttribute()

                .WriteStartAttribute("Text")
                .WriteValue(item.Text)
                .WriteEndAttribute()

                .WriteStartAttribute("UseEffects")
                ' A Boolean is written as lowercase true or false, which CBool in LoadMenus reads
                ' back.
                .WriteValue(item.UseEffects)
                .WriteEndAttribute()

                .WriteStartAttribute("MenuState")
                .WriteValue(item.MenuState)
                .WriteEndAttribute()

                .WriteStartAttribute("Permissions")
                ' Always written, so a panel created without a permission keeps -1 and stays
                ' unrestricted after a reload.
                .WriteValue(item.Permissions)
                .WriteEndAttribute()

                ' Each item's Value is the attribute Hashtable built in LoadMenus or passed to
                ' AddMenuItem. The attributes come out in Hashtable enumeration order, not their
                ' original order.
                For Each item2 In item.Items
                    .WriteStartElement("MenuItem")
                    For Each attr In CType(item2.Value, Hashtable)
                        .WriteStartAttribute(attr.Key.ToString)
                        .WriteValue(attr.Value)
                        .WriteEndAttribute()
                    Next
                    .WriteEndElement()
                Next

                .WriteEndElement()
            Next
            alItems.Clear()
            alItems = Nothing

            .WriteEndElement()
            .WriteEndDocument()
            ' Closing the writer flushes everything into the memory stream before it is read
            ' below.
            .Close()
        End With

        Try
            strStream.Position = 0
            ' The writer uses UTF-8 with its preamble. UTF-8 decoding turns it into a leading
            ' byte order mark, and the next line strips it so that LoadXml sees the declaration
            ' first.
            m_xmlFile = System.Text.Encoding.UTF8.GetString(strStream.ToArray)
            m_xmlFile = m_xmlFile.TrimStart(ChrW(&HFEFF))
            ' m_xmlFile already holds the new layout. The flag below is cleared only when the
            ' update succeeds.
            objdbfrm.Execute("update users_extend SET `NavigationMenu`=" & CheckString(Compression.GZip(m_xmlFile), " ", True) & "where UserID='" & g_Permissions.User.UserID & "';")
            ' Reached only if decoding, compressing and the update all ran without an exception.
            ' Any failure is swallowed, so m_ItemsChanged stays set and a later save can try
            ' again.
            bSaved = True
        Catch ex
        End Try
        pXmlWriter = Nothing

        strStream.Close()
        strStream = Nothing

        If reload Then
            ' Only the cached document is refreshed here. The panels on screen already match,
            ' because the XML was produced from them.
            m_xmlDoc.LoadXml(m_xmlFile)
        End If

        'Mark button item changes as handled
        If bSaved Then m_ItemsChanged = False
    End Sub

    ''' <summary>
    ''' Creates a top-docked panel from the given attributes. Its header button gets the Ctrl+drag
    ''' handlers, and the caller adds the panel to Controls and attaches the item events.
    ''' </summary>
    Private Function NewButton(ByVal menuName As String, ByVal menuText As String, ByVal useEffects As Boolean, ByVal menuState As ucButtonPanel.Menu_State, Optional ByVal bAllowEdit As Boolean = True, Optional ByVal permissions As Integer = 0) As ucButtonPanel
        Dim pButtonPanel As New ucButtonPanel(bAllowEdit)

        With pButtonPanel
            .Name = menuName
            .Text = menuText
            .Dock = System.Windows.Forms.DockStyle.Top
            .UseEffects = useEffects
            .MenuState = menuState
            .Permissions = permissions
            ' MouseDown on one header starts a drag, and the three drag events on every other
            ' header accept the drop, so headers are both drag sources and drop targets.
            AddHandler .btnMain.MouseDown, AddressOf Me.Menu_ItemDrag
            AddHandler .btnMain.DragDrop, AddressOf Me.Menu_DragDrop
            AddHandler .btnMain.DragEnter, AddressOf Me.Menu_DragEnter
            AddHandler .btnMain.DragOver, AddressOf Me.Menu_DragOver
        End With

        Return pButtonPanel
    End Function


    ''' <summary>
    ''' The sender is the header's context strip; SourceControl is the header button, whose
    ''' Parent.Parent is the panel. Disposing the panel removes it from Controls, so the next save
    ''' leaves it out. Favorites cannot be removed.
    ''' </summary>
    Private Sub RemoveMenu(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If sender Is Nothing Then Exit Sub

        If CType(sender, System.Windows.Forms.ContextMenuStrip).SourceControl.Text = "Favorites" Then Exit Sub

        If MsgBox("Remove " & CType(sender, System.Windows.Forms.ContextMenuStrip).SourceControl.Text & " and all of the menu items?", vbOKCancel, "Remove this Menu?") <> MsgBoxResult.Ok Then Exit Sub
        CType(sender, System.Windows.Forms.ContextMenuStrip).SourceControl.Parent.Parent.Dispose()

    End Sub

    ''' <summary>
    ''' The control name is "mnu" plus the text with its spaces removed, so "My Reports" becomes
    ''' "mnuMyReports". The new panel starts collapsed, with effects on and editing allowed.
    ''' </summary>
    Private Sub AddNewMenu()
        Dim pForm As New frmMenuEditor("Create a New Menu", "New Menu", 0, Nothing)
        Dim pButtonPanel As ucButtonPanel

        If pForm.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            pForm = Nothing
            Exit Sub
        End If
        ' Clearing the text in the dialog counts the same as cancelling it.
        If pForm.MenuText.Length = 0 Then
            pForm = Nothing
            Exit Sub
        End If

        pButtonPanel = NewButton("mnu" & pForm.MenuText.Replace(" ", ""), pForm.MenuText, True, ucButtonPanel.Menu_State.Collapsed, True, pForm.Permissions)

        Me.Controls.Add(pButtonPanel)
        ' Bringing the panel to the front docks it below every existing panel, so a new menu
        ' appears last.
        pButtonPanel.BringToFront()

        AddHandler pButtonPanel.MenuItemClick, New ucButtonPanel.MenuItemClickEventHandler(AddressOf ucNavigationMenu_MenuItem_Click)
        AddHandler pButtonPanel.MenuItemOptionsClick, New ucButtonPanel.MenuItemOptionsClickEventHandler(AddressOf ucNavigationMenu_MenuItemOptions_Click)
        AddHandler pButtonPanel.MenuOpening, New ucButtonPanel.MenuOpeningEventHandler(AddressOf ucNavigationMenu_MenuOpening)
        AddHandler pButtonPanel.MenuItemsChanged, New ucButtonPanel.MenuItemsChangedEventHandler(AddressOf ucNavigationMenu_MenuItemsChanged)

        pButtonPanel = Nothing
        pForm = Nothing
    End Sub

    ''' <summary>
    ''' Accepts either the header's context strip or the header button itself, and finds the panel
    ''' two levels up from the button.
    ''' </summary>
    Private Sub EditMenu(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Dim pForm As frmMenuEditor
        Dim pButtonPanel As ucButtonPanel
        Dim btn As Button = Nothing

        If TypeOf (Sender) Is ContextMenuStrip Then
            If Not TypeOf CType(Sender, ContextMenuStrip).SourceControl Is Button Then Exit Sub
            btn = CType(CType(Sender, ContextMenuStrip).SourceControl, Button)
        ElseIf TypeOf (Sender) Is Button Then
            btn = CType(Sender, Button)
        End If

        ' Favorites cannot be renamed, because the lookups by the name "mnuFavorites" elsewhere in
        ' this class would then fail.
        If btn.Text = "Favorites" Then Exit Sub
        If TypeOf btn.Parent.Parent IsNot ucButtonPanel Then Exit Sub

        pForm = New frmMenuEditor("Edit a New Menu", btn.Text, CType(btn.Parent.Parent, ucButtonPanel).Permissions, Nothing)

        If pForm.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            pForm = Nothing
            Exit Sub
        End If
        If pForm.MenuText.Length = 0 Then
            pForm = Nothing
            Exit Sub
        End If

        pButtonPanel = Nothing
        ' An exception stops the update part way through without any message, so a rename can be
        ' only partly applied.
        Try
            pButtonPanel = CType(btn.Parent.Parent, ucButtonPanel)
            ' The control name is rebuilt from the new text, following the same rule as
            ' AddNewMenu.
            pButtonPanel.Name = "mnu" & pForm.MenuText.Replace(" ", "")
            pButtonPanel.Text = pForm.MenuText
            pButtonPanel.Permissions = pForm.Permissions
        Catch ex As Exception

        End Try

        pButtonPanel = Nothing
        pForm = Nothing
        btn = Nothing
    End Sub

    Private Sub ucNavigationMenu_MenuButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Records the panel whose header was clicked last, for ExpandedMenuChanged.
        If TypeOf sender Is ucButtonPanel Then m_LastExpandedMenu = sender
    End Sub

    Private Sub ucNavigationMenu_MenuItemsChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Any change to items inside a panel marks the whole layout as unsaved.
        m_ItemsChanged = True
    End Sub

    Private Sub ucNavigationMenu_MenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent MenuItem_Click(sender, e)
    End Sub

    Private Sub ucNavigationMenu_MenuItemOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim pForm As frmSelectID
        Dim pForm2 As frmSelectID
        Dim pForm3 As frmSelectID
        Dim pForm4 As frmSelectID

        ' Dispatch uses the name of the clicked item, which only ToolStripItemClickedEventArgs
        ' carries.
        If Not TypeOf e Is System.Windows.Forms.ToolStripItemClickedEventArgs Then Exit Sub

        Select Case CType(e, System.Windows.Forms.ToolStripItemClickedEventArgs).ClickedItem.Name
            'Options this control handles
            Case "mnuOpenInNewTab" 'Open in a New Tab
                RaiseEvent MenuItem_Click(sender, e)
            Case "mnuAddtoFavorites" 'Add to Favorites
                ' Here the sender is the item's LinkLabel, and AddtoFavorites reads its Tag.
                AddtoFavorites(sender, e)
                m_ItemsChanged = True
            Case "mnuRemoveFromFavorites" 'Remove from Favorites
                RemoveFromFavorites(sender, e)
                m_ItemsChanged = True


            Case "mnuAddNewMenu" 'Add  a new Menu
                AddNewMenu()
                m_ItemsChanged = True
            Case "mnuRemoveMenu" 'Remove a Menu
                RemoveMenu(sender, e)
                m_ItemsChanged = True
            Case "mnuEditMenu" 'Edit a Menu
                EditMenu(sender, e)
                m_ItemsChanged = True

            Case "mnuResetToDefault" 'Reset user's menu to system default
                If MsgBox("Are you sure that you want to reset your menus to the system default?", MsgBoxStyle.YesNo, "Reset your menus?") = MsgBoxResult.Yes Then
                    ' The menus are reloaded only after the row was reset, and ReloadMenus then
                    ' reads that row again.
                    If ResetUserMenu(g_Permissions.User.UserID) Then
                        ReloadMenus()
                    End If
                End If
            Case "mnuResetToGlobal" 'Reset user's menu to Global Standard
                If MsgBox("Are you sure that you want to reset your menus to the Global Standard?", MsgBoxStyle.YesNo, "Reset your menus?") = MsgBoxResult.Yes Then
                    If CopyFromGlobal(g_Permissions.User.UserID) Then
                        ReloadMenus()
                    End If
                End If
            Case "mnuCopyToDefault" 'Copy user's menu To the system default
                If MsgBox("Are you sure that you want to copy your menu to the system default?" & vbNewLine & "* This will affect everyone who selects 'Reset to Default'", MsgBoxStyle.YesNo, "Set your menus as the Default?") = MsgBoxResult.Yes Then
                    ' Target 0 goes with the system-default messages, and -1 goes with the
                    ' all-users messages.
                    If CopyUserMenu(g_Permissions.User.UserID, 0) Then
                        MsgBox("Your menus have been copied to the system default.", MsgBoxStyle.OkOnly, "Success")
                    Else
                        MsgBox("Your menus have not been copied to the system default.", MsgBoxStyle.OkOnly, "Error")
                    End If
                End If
            Case "mnuCopyToUser" 'Copy user's menu To a specific user
                pForm = New frmSelectID("select UserID as'ID', Name, Email as 'Notes' from users order by Name", "Select a user, from the list, to copy your menu to.", False)
                If pForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' An empty ID means no user was picked, so nothing is copied.
                    If pForm.ID.Length > 0 Then
                        If CopyUserMenu(g_Permissions.User.UserID, CInt(pForm.ID)) Then
                            MsgBox("Your menus have been copied to " & getUserName(CInt(pForm.ID)), MsgBoxStyle.OkOnly, "Success")
                        Else
                            MsgBox("Your menus have not been copied to " & getUserName(CInt(pForm.ID)), MsgBoxStyle.OkOnly, "Error")
                        End If
                    End If
                End If
                pForm = Nothing
            Case "mnuCopyToAllUsers" 'Copy user's menu To all of the users
                If MsgBox("Are you sure that you want to copy your menu to all of the users?", MsgBoxStyle.YesNo, "Copy to all users?") = MsgBoxResult.Yes Then
                    If CopyUserMenu(g_Permissions.User.UserID, -1) Then
                        MsgBox("Your menus have been copied to all users.", MsgBoxStyle.OkOnly, "Success")
                    Else
                        MsgBox("Your menus have not been copied to all users.", MsgBoxStyle.OkOnly, "Error")
                    End If
                End If

            Case "mnuLoadFromUser" 'Copy user's menu from a specific user
                pForm2 = New frmSelectID("select UserID as'ID', Name, Email as 'Notes' from users order by Name", "Select a user, from the list, to load your menu from.", False)
                If pForm2.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If pForm2.ID.Length > 0 Then
                        ' Source and target are the reverse of mnuCopyToUser. Only this direction
                        ' changes the current user's row, so only it reloads.
                        If CopyUserMenu(CInt(pForm2.ID), g_Permissions.User.UserID) Then
                            MsgBox("Your menus have been copied from " & getUserName(CInt(pForm2.ID)), MsgBoxStyle.OkOnly, "Success")
                            ReloadMenus()
                        Else
                            MsgBox("Your menus have not been copied from " & getUserName(CInt(pForm2.ID)), MsgBoxStyle.OkOnly, "Error")
                        End If
                    End If
                End If
                pForm2 = Nothing

            Case "mnuResetAllUsersToDefault" 'Reset all user's menu to system default
                If MsgBox("Are you sure that you want to reset All Users menus to the system default?" & vbNewLine & _
                          "Note: If a user is logged on, allowed to edit their menus and has customized them, they will not be reset to the default.", MsgBoxStyle.YesNo, "Reset all user's menus?") = MsgBoxResult.Yes Then
                    ' The 0 here goes with the all-users messages, and the current user's own
                    ' menus are reloaded afterwards.
                    If ResetUserMenu(0) Then
                        MsgBox("You have reset all offline user's menus.", MsgBoxStyle.OkOnly, "Success")
                        ReloadMenus()
                    Else
                        MsgBox("You have not reset all offline user's menus.", MsgBoxStyle.OkOnly, "Error")
                    End If
                End If
            Case "mnuResetUserToDefault" 'Reset user's menu to system default
                pForm3 = New frmSelectID("select UserID as'ID', Name, Email as 'Notes' from users order by Name", "Select a user, from the list, to reset to the default menus.", False)
                If pForm3.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If pForm3.ID.Length > 0 Then
                        If ResetUserMenu(CInt(pForm3.ID)) Then
                            MsgBox("You have reset " & getUserName(CInt(pForm3.ID)) & "'s menus", MsgBoxStyle.OkOnly, "Success")
                            ' Reloads only when the chosen user is the one signed in; resetting
                            ' anyone else does not touch the controls on screen.
                            If CInt(pForm3.ID) = g_Permissions.User.UserID Then ReloadMenus()
                        Else
                            MsgBox("You have not reset " & getUserName(CInt(pForm3.ID)) & "'s menus", MsgBoxStyle.OkOnly, "Error")
                        End If
                    End If
                End If
                pForm3 = Nothing

            Case "mnuResetAllUsersToGlobal" 'Reset all user's menu to Global Standard
                If MsgBox("Are you sure that you want to reset All Users menus to the Global Standard?" & vbNewLine & _
                          "Note: If a user is logged on, allowed to edit their menus and has customized them, they may not be automatically reset to the Global Standard.", MsgBoxStyle.YesNo, "Reset all user's menus?") = MsgBoxResult.Yes Then
                    ' Same pattern as mnuResetAllUsersToDefault, but the layout is copied from the
                    ' global standard instead.
                    If CopyFromGlobal(0) Then
                        MsgBox("You have reset all offline user's menus.", MsgBoxStyle.OkOnly, "Success")
                        ReloadMenus()
                    Else
                        MsgBox("You have not reset all offline user's menus.", MsgBoxStyle.OkOnly, "Error")
                    End If
                End If

            Case "mnuResetUserToGlobal" 'Reset user's menu to Global Standard
                pForm4 = New frmSelectID("select UserID as'ID', Name, Email as 'Notes' from users order by Name", "Select a user, from the list, to reset to the Global Standard.", False)
                If pForm4.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If pForm4.ID.Length > 0 Then
                        If CopyFromGlobal(CInt(pForm4.ID)) Then
                            MsgBox("You have reset " & getUserName(CInt(pForm4.ID)) & "'s menus", MsgBoxStyle.OkOnly, "Success")
                            ' As with the default reset, only the signed-in user's own reset
                            ' reloads the menus on screen.
                            If CInt(pForm4.ID) = g_Permissions.User.UserID Then ReloadMenus()
                        Else
                            MsgBox("You have not reset " & getUserName(CInt(pForm4.ID)) & "'s menus", MsgBoxStyle.OkOnly, "Error")
                        End If
                    End If
                End If
                pForm4 = Nothing

            Case Else
                ' Options that are not handled here are passed on, with the original sender and
                ' args, for the host to handle.
                RaiseEvent OptionsMenuItem_Click(sender, e)
        End Select
    End Sub

    ''' <summary>
    ''' Sets which context options are enabled just before the strip opens. A LinkLabel source is a
    ''' menu item and a Button source is a panel header.
    ''' </summary>
    Private Sub ucNavigationMenu_MenuOpening(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim pContextMenu As ContextMenuStrip
        Dim bFound As Boolean
        Dim pButtonPanel As ucButtonPanel
        Dim oItem As OpenWindowEventArgs

        If sender Is Nothing Then Exit Sub

        If TypeOf CType(sender, ContextMenuStrip).SourceControl Is LinkLabel Then
            pContextMenu = CType(sender, ContextMenuStrip)

            ' Everything is switched off first, so the "My Tasks" item leaves with all five
            ' options disabled, favorites included.
            pContextMenu.Items("mnuAddtoFavorites").Enabled = False
            pContextMenu.Items("mnuRemoveFromFavorites").Enabled = False
            pContextMenu.Items("mnuRemoveItem").Enabled = False
            pContextMenu.Items("mnuEditItem").Enabled = False
            pContextMenu.Items("mnuDuplicateItem").Enabled = False
            If CType(CType(sender, ContextMenuStrip).SourceControl, LinkLabel).Text = "My Tasks" Then Exit Sub
            If m_allowEdit = True Then
                pContextMenu.Items("mnuRemoveItem").Enabled = True
                pContextMenu.Items("mnuEditItem").Enabled = True
                pContextMenu.Items("mnuDuplicateItem").Enabled = True
            End If

            bFound = False
            ' Membership in Favorites is matched on the Name of the label's OpenWindowEventArgs,
            ' and a panel named "mnuFavorites" must exist.
            pButtonPanel = CType(Me.Controls.Item("mnuFavorites"), ucButtonPanel)
            For Each oItem In pButtonPanel.Items
                If oItem.Name = CType(CType(CType(sender, ContextMenuStrip).SourceControl, LinkLabel).Tag, OpenWindowEventArgs).Name Then
                    bFound = True
                    Exit For
                End If
            Next
            If bFound = True Then
                ' The string key lookup on the strip's items ignores case, so "mnuAddToFavorites"
                ' and "mnuAddtoFavorites" name the same item. Exactly one of add or remove ends up
                ' enabled.
                pContextMenu.Items("mnuAddToFavorites").Enabled = False
                pContextMenu.Items("mnuRemoveFromFavorites").Enabled = True
            Else
                pContextMenu.Items("mnuAddToFavorites").Enabled = True
                pContextMenu.Items("mnuRemoveFromFavorites").Enabled = False
            End If
            bFound = False

            pContextMenu = Nothing
        ElseIf TypeOf CType(sender, ContextMenuStrip).SourceControl Is Button Then
            pContextMenu = CType(sender, ContextMenuStrip)
            pContextMenu.Items("mnuRemoveMenu").Enabled = False
            pContextMenu.Items("mnuAddNewItem").Enabled = False
            pContextMenu.Items("mnuAddNewMenu").Enabled = False
            pContextMenu.Items("mnuEditMenu").Enabled = False
            ' When editing is allowed, items and menus can be added from any header, but the
            ' Favorites header cannot be removed or edited.
            If m_allowEdit = True Then
                pContextMenu.Items("mnuAddNewItem").Enabled = True
                pContextMenu.Items("mnuAddNewMenu").Enabled = True
                If CType(CType(sender, ContextMenuStrip).SourceControl, Button).Text = "Favorites" Then Exit Sub
                pContextMenu.Items("mnuRemoveMenu").Enabled = True
                pContextMenu.Items("mnuEditMenu").Enabled = True
            End If
            pContextMenu = Nothing
        End If

    End Sub

    ''' <summary>
    ''' The sender is the LinkLabel, and its Tag record is added as a new entry in the Favorites
    ''' panel.
    ''' </summary>
    Private Sub AddtoFavorites(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim pButtonPanel As ucButtonPanel
        pButtonPanel = Me.Controls.Item("mnuFavorites")
        pButtonPanel.AddMenuItem(sender, CType(CType(sender, LinkLabel).Tag, OpenWindowEventArgs))
        pButtonPanel = Nothing
    End Sub

    Private Sub RemoveFromFavorites(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim pButtonPanel As ucButtonPanel
        pButtonPanel = Me.Controls.Item("mnuFavorites")
        pButtonPanel.RemoveMenuItem(sender, CType(CType(sender, LinkLabel).Tag, OpenWindowEventArgs))
        pButtonPanel = Nothing
    End Sub

    Private Sub Menu_GiveFeedback(ByVal sender As Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles Me.GiveFeedback
        ' Shows the normal cursor while a move is allowed and the "no" cursor otherwise.
        If (e.Effect And DragDropEffects.Move) = DragDropEffects.Move Then
            Cursor.Current = Cursors.Default
        Else
            Cursor.Current = Cursors.No
        End If
    End Sub

    ''' <summary>
    ''' A drag starts only with Ctrl held and the left button, and never from Favorites. The dragged
    ''' data is the whole panel.
    ''' </summary>
    Private Sub Menu_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If My.Computer.Keyboard.CtrlKeyDown Then
            If CType(CType(sender, Button).Parent.Parent, ucButtonPanel).Name = "mnuFavorites" Then Exit Sub
            If e.Button = System.Windows.Forms.MouseButtons.Left Then
                CType(sender, Button).DoDragDrop(CType(CType(sender, Button).Parent.Parent, ucButtonPanel), DragDropEffects.Move)
            End If
        End If
    End Sub

    Private Sub Menu_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        ' When a plain object is passed to DoDragDrop, its format is the type's full name, so this
        ' name accepts only dragged panels.
        If Not e.Data.GetDataPresent("MireVia.ucButtonPanel", True) Then Exit Sub
        If CType(CType(sender, Button).Parent.Parent, ucButtonPanel).Name = "mnuFavorites" Then Exit Sub
        ' Dropping a panel onto its own header does nothing.
        If CType(CType(sender, Button).Parent.Parent, ucButtonPanel).Name = CType(e.Data.GetData("MireVia.ucButtonPanel", True), ucButtonPanel).Name Then Exit Sub
        Try
            ' The dragged panel takes the target's index and the panels in between shift. For
            ' example, with Controls [C,B,A] (shown A,B,C), dropping A on C gives [A,C,B], shown
            ' B,C,A. Parent.Parent.Parent is this control. If the move fails, the exception is
            ' ignored and the order stays as it was.
            CType(CType(sender, Button).Parent.Parent.Parent, ucNavigationMenu).Controls.SetChildIndex(CType(e.Data.GetData("MireVia.ucButtonPanel", True), ucButtonPanel), CType(CType(sender, Button).Parent.Parent.Parent, ucNavigationMenu).Controls.IndexOf(CType(CType(sender, Button).Parent.Parent, ucButtonPanel)))
            Me.ucNavigationMenu_MenuItemsChanged(sender, e)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Menu_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        ' Only panel data over a header other than Favorites gets the Move effect. Menu_DragDrop
        ' repeats these checks, because this handler only sets the effect.
        If e.Data.GetDataPresent("MireVia.ucButtonPanel", True) = True AndAlso CType(CType(sender, Button).Parent.Parent, ucButtonPanel).Name <> "mnuFavorites" Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub Menu_DragOver(ByVal Sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        If Not e.Data.GetDataPresent("MireVia.ucButtonPanel", True) Then Exit Sub
    End Sub

    ''' <summary>
    ''' The embedded resource is stored compressed, just like the database columns, and goes through
    ''' the same GUnZip.
    ''' </summary>
    Private Sub CreateDefaultMenu()
        m_xmlFile = Compression.GUnZip(My.Resources.DefaultNavigationMenu)
    End Sub

    ''' <summary>
    ''' A document set here replaces the cached one, and the next LoadMenus builds from it without
    ''' parsing m_xmlFile.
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
    ''' Changes to this affect context-menu enabling at once. Panels that already exist keep the
    ''' edit setting they were built with until LoadMenus or ReloadMenus runs again.
    ''' </summary>
    Public Property AllowEdit() As Boolean
        Get
            Return m_allowEdit
        End Get
        Set(ByVal value As Boolean)
            m_allowEdit = value
        End Set
    End Property

    Public ReadOnly Property ItemsChanged() As Boolean
        Get
            Return m_ItemsChanged
        End Get
    End Property

    ''' <summary>
    ''' Compares references only. Clicking the header of the panel loaded with state 0 returns
    ''' False. If no panel had state 0 and no header was clicked, both are Nothing and it also
    ''' returns False.
    ''' </summary>
    Public ReadOnly Property ExpandedMenuChanged() As Boolean
        Get
            Return (m_PrevExpandedMenu IsNot m_LastExpandedMenu)
        End Get
    End Property

End Class
