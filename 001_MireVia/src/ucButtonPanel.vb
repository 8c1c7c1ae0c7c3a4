' A collapsible menu panel that shows a vertical stack of LinkLabel items when opened from its
' header button. Each item is built from an OpenWindowEventArgs whose Value is a Hashtable of
' display settings such as Text, Name, Icon, colors, font and height. The args list m_Items and
' the labels in pnlMain are kept in step, with each label's Tag holding its args, and add, edit,
' remove, duplicate and drag-reorder update both and raise MenuItemsChanged. The expanded height
' is 29 plus the sum of the label heights; it is recomputed when a label resizes and applied by
' RedrawMe. Shared events link all instances, so opening one panel collapses the others, and
' colors chosen for a panel are saved under its header text and reloaded when that text is set.
Imports EvvaLinCommon.PermissionsManager

Public Class ucButtonPanel
#Region " Public Declarations "

    'Enums
    Public Enum Menu_State As Integer
        Expanded
        Collapsed
    End Enum
    'Events
    Friend Shared Event MenuButtonClick(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' This event and MenuButtonClick above are Shared: one raise reaches the handler of every live
    ''' instance, which is how panels coordinate with each other. The events below go only to the
    ''' owner of this instance.
    ''' </summary>
    Friend Shared Event MenuItemProperty_SetForAll(ByVal sender As Object, ByVal e As EventArgs)
    Public Event MenuItemClick(ByVal sender As Object, ByVal e As EventArgs)
    Public Event MenuItemOptionsClick(ByVal sender As Object, ByVal e As EventArgs)
    Public Event MenuOpening(ByVal sender As Object, ByVal e As EventArgs)
    Public Event MenuItemsChanged(ByVal sender As Object, ByVal e As EventArgs)

#End Region

#Region " Private Declarations "

    'Variables
    Private m_Items As ArrayList
    ''' <summary>
    ''' Only CollapseMe, ExpandMe and the MenuState setter change this value.
    ''' </summary>
    Private m_State As Menu_State = Menu_State.Collapsed
    ''' <summary>
    ''' This is the target height when expanded: 29, the collapsed height used by CollapseMe, plus
    ''' the heights of all item labels. For example, three 40-pixel labels give 149.
    ''' </summary>
    Private m_Height As Integer = 29
    ''' <summary>
    ''' When True, ExpandMe grows the control in 40-pixel steps instead of jumping straight to
    ''' m_Height.
    ''' </summary>
    Private m_UseEffects As Boolean = False
    Private m_AllowEdit As Boolean = True
    Private m_Permissions As Integer = -1

#End Region

#Region " Constructors "

    Public Sub New(Optional ByVal allowEdit As Boolean = True)
        'Initialize
        InitializeComponent()

        'Initialize
        m_Items = New ArrayList
        m_AllowEdit = allowEdit

    End Sub

    Private Sub ucButtonPanel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Without the ConfigMenus permission, the system configuration entry is taken out of the
        ' settings menu, so its drop-down items cannot be reached from this panel.
        If Not g_Permissions.SystemAccess(UserPermissions.ConfigMenus) Then
            'Remove UI Config Menu
            mnuSettings.Items.Remove(mnuSystemConfig)
        End If
    End Sub

#End Region

#Region " Public Subroutines "

    Public Sub ReloadMenuItems()
    End Sub

    ''' <summary>
    ''' Shows the editor with no existing args, so it creates a brand-new item. On OK it expands
    ''' this panel (btnMain_Click only acts when the panel is collapsed) and returns the editor's
    ''' WindowArgs; otherwise it returns Nothing. AddMenuItem(sender, e) ignores Nothing, so
    ''' cancelling adds no item.
    ''' </summary>
    Public Function NewMenuItem(ByVal sender As Object, ByVal e As EventArgs) As OpenWindowEventArgs
        'Create Menu Item
        Dim objMenuItemEditor As New frmMenuItemEditor(Nothing)
        objMenuItemEditor.Text = "Menu Item Options"
        objMenuItemEditor.StartPosition = FormStartPosition.CenterParent

        'Show new Command Object Options Window.
        Try
            If objMenuItemEditor.ShowDialog(Me.FindForm) = DialogResult.OK Then
                'Perform Click to Expand Original Menu
                btnMain_Click(sender, e)
                btnMain.Select()

                Return objMenuItemEditor.WindowArgs

            End If

            Return Nothing

        Catch ex As Exception
            ' Any failure while showing the dialog is reported as Nothing, the same result as a
            ' cancel.
            Return Nothing
        Finally
            ' Finally runs on every path, including the returns above, so the editor is disposed
            ' either way.
            objMenuItemEditor.Dispose()
            objMenuItemEditor = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Builds the label from the args in control, which must be an OpenWindowEventArgs. The args go
    ''' into m_Items and the label into pnlMain, and the label's Tag links the two. BringToFront
    ''' puts the new label first in z-order, and Dock Top controls are laid out from the back of the
    ''' z-order, so the new label ends up below the existing ones.
    ''' </summary>
    Public Sub AddMenuItem(ByVal text As String, ByVal control As Object, Optional ByVal image As Image = Nothing, Optional ByVal imageAlignment As System.Drawing.ContentAlignment = ContentAlignment.TopCenter)
        Dim tmp As LinkLabel

        'Create LinkLabel from arguments
        tmp = LinkLabelFromArgs(CType(control, OpenWindowEventArgs))

        'Add Args to Args Array
        Me.m_Items.Add(control)

        'Add LinkLabel to Control Array
        Me.pnlMain.Controls.Add(tmp)

        'Bring To Front
        tmp.BringToFront()
        tmp = Nothing

        'Reset
        If Me.m_State = Menu_State.Expanded Then
            ' An expanded panel is resized now. A collapsed panel picks up the new m_Height on its
            ' next expand.
            Me.RedrawMe()
        End If

    End Sub
    ''' <summary>
    ''' Event-style overload used by the settings and options menus. Nothing, as returned for a
    ''' cancelled new item, is ignored, and only OpenWindowEventArgs are handled. The hashtable must
    ''' hold Text. When Icon is a non-empty string, it is decoded from Base64 into an image, and
    ''' IconAlign must then name a ContentAlignment member or Enum.Parse throws.
    ''' </summary>
    Public Sub AddMenuItem(ByVal sender As Object, ByVal e As EventArgs)
        'Check for Null Value
        If e Is Nothing Then Exit Sub

        If TypeOf e Is OpenWindowEventArgs Then
            'Check Icon Parameter
            With CType(CType(e, OpenWindowEventArgs).Value, Hashtable)
                If .Item("Icon") IsNot Nothing AndAlso .Item("Icon").ToString.Length > 0 Then
                    'Has an ICON
                    Me.AddMenuItem(.Item("Text").ToString, e, Image.FromStream(New IO.MemoryStream(Convert.FromBase64String(.Item("Icon").ToString))), [Enum].Parse(GetType(ContentAlignment), CStr(.Item("IconAlign"))))

                Else
                    'No ICON
                    Me.AddMenuItem(.Item("Text").ToString, e, Nothing)

                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Deletes one item after a confirmation box; the item named mnuMyTasks can never be removed.
    ''' The label is found in pnlMain by the hashtable's Name key, while the m_Items entry is
    ''' matched on the args' Name property, so both names must agree for the list and the panel to
    ''' stay in step.
    ''' </summary>
    Public Sub RemoveMenuItem(ByVal sender As Object, ByVal e As EventArgs)
        'Check for Null Value
        If TypeOf e Is OpenWindowEventArgs Then
            If CType(e, OpenWindowEventArgs).Name = "mnuMyTasks" Then Exit Sub
            If MsgBox("Remove " & CType(CType(e, OpenWindowEventArgs).Value, Hashtable).Item("Text").ToString & " from this Menu?", MsgBoxStyle.OkCancel, "Remove this Menu Item?") <> MsgBoxResult.Ok Then Exit Sub

            Dim objOld As OpenWindowEventArgs

            'Convert HashTable Value
            With CType(CType(e, OpenWindowEventArgs).Value, Hashtable)

                'Remove Control
                If pnlMain.Controls.ContainsKey(.Item("Name").ToString) Then
                    Dim ctlOld As Control = pnlMain.Controls(.Item("Name").ToString)
                    ' Subtracts the removed label's height so the expanded height shrinks by the
                    ' same amount. For example, 149 becomes 109 after dropping a 40-pixel item.
                    m_Height -= ctlOld.Height
                    Me.pnlMain.Controls.Remove(ctlOld)
                    ' The control has just been taken out of pnlMain, so it is disposed here.
                    ctlOld.Dispose()

                End If

            End With

            objOld = Nothing

            ' The matching entry is found first and removed after the loop, because removing
            ' inside For Each would break the enumeration.
            For Each owea_Stored As OpenWindowEventArgs In m_Items
                'Check Parameters
                If owea_Stored.Name = CType(e, OpenWindowEventArgs).Name Then
                    objOld = owea_Stored
                    Exit For

                End If

            Next

            'Remove Item
            If objOld IsNot Nothing Then
                m_Items.Remove(objOld)

            End If

            objOld = Nothing

            'Reset
            RedrawMe()

        End If
    End Sub
    ''' <summary>
    ''' Opens the editor on the clicked label's args. On OK, it copies the new presentation values
    ''' onto the existing label rather than replacing it, so the label keeps its position, event
    ''' handlers and context menu. sender must be the LinkLabel and e its args; any other input, or
    ''' a cancelled dialog, changes nothing.
    ''' </summary>
    Private Sub EditMenuItem(ByVal sender As Object, ByVal e As EventArgs)
        Dim owea As OpenWindowEventArgs
        Dim owea_New As OpenWindowEventArgs
        Dim objMenuItemEditor As frmMenuItemEditor
        Dim tmp As LinkLabel

        'Check for Null Value
        If TypeOf e Is OpenWindowEventArgs = False Then Exit Sub
        If TypeOf sender Is LinkLabel = False Then Exit Sub

        'Convert to OpenWindowEventArgs
        owea = CType(e, OpenWindowEventArgs)

        'New Editor Window
        objMenuItemEditor = New frmMenuItemEditor(owea)
        objMenuItemEditor.Text = "Menu Item Options"
        objMenuItemEditor.StartPosition = FormStartPosition.CenterParent

        owea_New = Nothing
        If objMenuItemEditor.ShowDialog(Me.FindForm) = DialogResult.OK Then
            owea_New = objMenuItemEditor.WindowArgs

        End If
        objMenuItemEditor.Dispose()
        objMenuItemEditor = Nothing

        'Check Return Value
        If owea_New Is Nothing Then Exit Sub

        Dim pnlMenuItem As LinkLabel = CType(sender, LinkLabel)

        'Get Presentation Values
        tmp = LinkLabelFromArgs(owea_New)

        'Set Presentation Values
        pnlMenuItem.Name = tmp.Name
        pnlMenuItem.Text = tmp.Text
        pnlMenuItem.TextAlign = tmp.TextAlign
        pnlMenuItem.LinkBehavior = tmp.LinkBehavior
        pnlMenuItem.LinkColor = tmp.LinkColor
        ' VisitedLinkColor follows LinkColor, as it does in LinkLabelFromArgs, so a visited item
        ' keeps the same color.
        pnlMenuItem.VisitedLinkColor = tmp.LinkColor
        pnlMenuItem.ActiveLinkColor = tmp.ActiveLinkColor
        pnlMenuItem.Image = tmp.Image
        pnlMenuItem.ImageAlign = tmp.ImageAlign
        pnlMenuItem.Font = tmp.Font
        pnlMenuItem.Height = tmp.Height
        pnlMenuItem.BackColor = tmp.BackColor
        pnlMenuItem.Enabled = tmp.Enabled
        ' The Tag now points to the new args, which also replace the matching m_Items entry below.
        pnlMenuItem.Tag = tmp.Tag

        tmp = Nothing
        pnlMenuItem = Nothing

        'Find and Update Item in Array
        For I As Integer = 0 To m_Items.Count - 1
            'Check Parameters
            If CType(CType(m_Items(I), OpenWindowEventArgs).Value, Hashtable).Item("Name").ToString = owea.Name Then
                'Update Item
                m_Items(I) = owea_New
                'Break
                Exit For

            End If

        Next

        'Reset
        owea_New = Nothing
        owea = Nothing

    End Sub
    ''' <summary>
    ''' Builds a LinkLabel with shared defaults: 40 pixels high, docked to the top, drag-enabled,
    ''' using the item options menu, with click, hover, resize and drag handlers attached. With args
    ''' of Nothing it returns a generic New Menu Item label. Otherwise each hashtable key that is
    ''' present overrides the matching property, and a missing key leaves the default. EditMenuItem
    ''' and the set-for-all handler use the result only as a template to copy values from.
    ''' </summary>
    Private Function LinkLabelFromArgs(ByVal owea As OpenWindowEventArgs) As LinkLabel
        Dim LinkLbl As LinkLabel

        LinkLbl = New LinkLabel
        'LinkLabel Default Behaviors
        With LinkLbl
            ' The Tag links the label back to its args; the hover, drag and options-menu handlers
            ' all read it.
            .Tag = owea
            .Height = 40
            .Dock = DockStyle.Top
            .Padding = New Padding(2)
            .AllowDrop = True
            ' Every label shares mnuOptions, whose SourceControl tells the options handler which
            ' label was right-clicked.
            .ContextMenuStrip = mnuOptions

            'LinkBehavior Defaults
            AddHandler .MouseClick, AddressOf Me.MenuItem_Click
            AddHandler .MouseEnter, AddressOf Me.MenuItem_MouseEnter
            AddHandler .MouseLeave, AddressOf Me.MenuItem_MouseLeave
            AddHandler .SizeChanged, AddressOf Me.MenuItem_SizeChanged
            AddHandler .MouseDown, AddressOf Me.label_ItemDrag
            AddHandler .DragDrop, AddressOf Me.label_DragDrop
            AddHandler .DragEnter, AddressOf Me.label_DragEnter
            AddHandler .DragOver, AddressOf Me.label_DragOver

        End With

        Dim tmp As Hashtable

        'Check NewArgs
        If owea Is Nothing Then
            'Generic
            With LinkLbl
                .Name = "NewMenuItem"
                .Text = "New Menu Item"
                .TextAlign = ContentAlignment.MiddleCenter
                .Font = Me.Font
                .Image = Nothing
                .ImageAlign = ContentAlignment.MiddleLeft
                .LinkBehavior = LinkBehavior.HoverUnderline
                .LinkColor = Color.Black
                .VisitedLinkColor = Color.Black
                .ActiveLinkColor = Color.FromArgb(255, 107, 166, 67)
                .BackColor = Color.White
                .Enabled = True

            End With

            'Leave
            Return LinkLbl

        End If

        ' From here on, Value must be a Hashtable with a Name key. Colors are stored as ARGB
        ' integers, and alignments and link behavior are stored as enum member names.
        tmp = CType(owea.Value, Hashtable)

        'Translate Arguments to Properties
        With LinkLbl
            .Name = CStr(tmp.Item("Name").ToString)
            If tmp.Item("Text") IsNot Nothing Then .Text = CStr(tmp.Item("Text"))
            If tmp.Item("TextAlign") IsNot Nothing Then .TextAlign = CType([Enum].Parse(GetType(ContentAlignment), CStr(tmp.Item("TextAlign"))), ContentAlignment)

            'Font
            If tmp.Item("FontName") IsNot Nothing Then .Font = New Font(tmp.Item("FontName").ToString, CInt(tmp.Item("FontSize")), CType(IIf(CBool(tmp.Item("FontBold")), FontStyle.Bold, FontStyle.Regular), FontStyle))

            'Icons
            If CStr(tmp.Item("Icon")) Is Nothing Then
                ' No Icon entry means no image. A non-empty Icon with ResizeIcon True is scaled to
                ' a square of IconSize pixels, so IconSize 24 gives a 24 by 24 thumbnail. Any
                ' other Icon is decoded at its stored size.
                .Image = Nothing

            ElseIf CStr(tmp.Item("Icon")).Length > 0 AndAlso CBool(tmp.Item("ResizeIcon")) = True Then
                'Resize
                .Image = modImages.ImageFromBase64(CStr(tmp.Item("Icon"))).GetThumbnailImage(CInt(tmp.Item("IconSize")), CInt(tmp.Item("IconSize")), Nothing, Nothing)

            Else
                'Convert to Image from
                .Image = modImages.ImageFromBase64(CStr(tmp.Item("Icon")))

            End If
            If tmp.Item("IconAlign") IsNot Nothing Then .ImageAlign = CType([Enum].Parse(GetType(ContentAlignment), CStr(tmp.Item("IconAlign"))), ContentAlignment)

            'Backcolors
            If tmp.Item("LinkBehavior") IsNot Nothing Then .LinkBehavior = CType([Enum].Parse(GetType(LinkBehavior), tmp.Item("LinkBehavior").ToString), LinkBehavior)
            If tmp.Item("LinkColor") IsNot Nothing Then
                .LinkColor = Color.FromArgb(CInt(tmp.Item("LinkColor")))
                .VisitedLinkColor = Color.FromArgb(CInt(tmp.Item("LinkColor")))
            End If
            If tmp.Item("ActiveLinkColor") IsNot Nothing Then
                .ActiveLinkColor = Color.FromArgb(CInt(tmp.Item("ActiveLinkColor")))
            End If
            ' A stored Height replaces the 40-pixel default.
            If tmp.Item("Height") IsNot Nothing Then .Height = CInt(tmp.Item("Height"))
            If tmp.Item("BackColor") IsNot Nothing Then .BackColor = Color.FromArgb(CInt(tmp.Item("BackColor")))

        End With
        tmp = Nothing

        'Return LinkLabel
        Return LinkLbl
    End Function

    ''' <summary>
    ''' Empties both the args list and the panel, then resets m_Height to the collapsed value and
    ''' shrinks the control to it. m_State is left as it was.
    ''' </summary>
    Public Sub Clear()
        'Clear Items
        Me.Items.Clear()

        'Clear All Menu Items
        Dim arrOld(Me.pnlMain.Controls.Count - 1) As Control
        ' The controls are copied out first so they can be disposed after the collection is
        ' cleared, instead of looping over a collection that is changing.
        Me.pnlMain.Controls.CopyTo(arrOld, 0)
        Me.pnlMain.Controls.Clear()
        For Each ctlOld As Control In arrOld
            ctlOld.Dispose()
        Next

        'Reset Height
        m_Height = 29
        Me.Height = m_Height

    End Sub

#End Region

#Region " Private Subroutines "

    ''' <summary>
    ''' Recomputes m_Height from scratch whenever any item label changes size: 29 plus the height of
    ''' every label in pnlMain. For example, labels of 40, 40 and 60 give 169. Every child of
    ''' pnlMain is treated as a LinkLabel.
    ''' </summary>
    Private Sub MenuItem_SizeChanged(ByVal Sender As Object, ByVal e As EventArgs)
        'Get Current Value
        m_Height = 29

        Dim pnl As LinkLabel

        'Add Controls
        For Each pnl In pnlMain.Controls
            m_Height += pnl.Height

        Next

        'Resize Control
        If Me.MenuState = Menu_State.Expanded Then
            ' Only an expanded panel is resized right away.
            RedrawMe()
        End If
    End Sub
    ''' <summary>
    ''' The hover color comes from the MenuItemHover config value as an ARGB integer. It defaults to
    ''' the system highlight color at alpha 90.
    ''' </summary>
    Private Sub MenuItem_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        'Check TypeOf Parameter
        If TypeOf sender Is LinkLabel = False Then Exit Sub

        'Set Pointer
        Me.Cursor = Cursors.Hand

        'Set Color
        CType(sender, LinkLabel).BackColor = Color.FromArgb(CInt(objConfig.Prop("MenuItemHover", Color.FromArgb(90, SystemColors.Highlight).ToArgb.ToString)))
    End Sub
    ''' <summary>
    ''' Restores the item's own BackColor from its hashtable. When the label has no args, no
    ''' hashtable or no BackColor entry, it falls back to white, the color of the generic label from
    ''' LinkLabelFromArgs.
    ''' </summary>
    Private Sub MenuItem_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        'Check TypeOf Parameter
        If TypeOf sender Is LinkLabel = False Then Exit Sub

        'Set Pointer
        Me.Cursor = Cursors.Default

        'Set Color
        If CType(sender, LinkLabel).Tag IsNot Nothing AndAlso CType(CType(sender, LinkLabel).Tag, OpenWindowEventArgs).Value IsNot Nothing AndAlso CType(CType(CType(sender, LinkLabel).Tag, OpenWindowEventArgs).Value, Hashtable).Item("BackColor") IsNot Nothing Then
            CType(sender, LinkLabel).BackColor = Color.FromArgb(CInt(CType(CType(CType(sender, LinkLabel).Tag, OpenWindowEventArgs).Value, Hashtable).Item("BackColor")))
        Else
            CType(sender, LinkLabel).BackColor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' Only left clicks count as item clicks; right clicks are left to the shared mnuOptions menu.
    ''' </summary>
    Private Sub MenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'Left Button Only
        If TypeOf e Is MouseEventArgs AndAlso CType(e, MouseEventArgs).Button = MouseButtons.Left Then
            RaiseEvent MenuItemClick(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' Handles both the panel's settings menu and the items under the system configuration entry,
    ''' dispatching on the item name. Adding an item runs the editor first, and MenuItemsChanged is
    ''' raised afterward even if the editor was cancelled. Names not listed here are passed to the
    ''' owner through MenuItemOptionsClick.
    ''' </summary>
    Private Sub mnuSettings_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnuSettings.ItemClicked, mnuSystemConfig.DropDownItemClicked
        Select Case e.ClickedItem.Name
            Case "mnuAddNewItem"
                AddMenuItem(sender, NewMenuItem(sender, e))
                RaiseEvent MenuItemsChanged(sender, e)

            Case "mnuBackgroundColor"
                ChangeBackgroundColor()

            Case "mnuEditMenu"
                ' For Edit Menu, the event source is the control the settings menu was opened on,
                ' not the menu itself.
                RaiseEvent MenuItemOptionsClick(CType(sender, ContextMenuStrip).SourceControl, e)

            Case Else
                RaiseEvent MenuItemOptionsClick(sender, e)

        End Select
    End Sub
    ''' <summary>
    ''' Handles per-item commands. The menu's SourceControl is the right-clicked LinkLabel, and its
    ''' Tag supplies the args each action works on.
    ''' </summary>
    Private Sub mnuOptions_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnuOptions.ItemClicked
        Select Case e.ClickedItem.Name
            Case "mnuRemoveItem"
                RemoveMenuItem(sender, CType(CType(CType(sender, ContextMenuStrip).SourceControl, LinkLabel).Tag, OpenWindowEventArgs))
                RaiseEvent MenuItemsChanged(sender, e)

            Case "mnuEditItem"
                EditMenuItem(CType(CType(sender, ContextMenuStrip).SourceControl, LinkLabel), CType(CType(CType(sender, ContextMenuStrip).SourceControl, LinkLabel).Tag, OpenWindowEventArgs))
                RaiseEvent MenuItemsChanged(sender, e)

            Case "mnuDuplicateItem"
                ' Duplicating passes the same args object to AddMenuItem, so the new label and its
                ' m_Items entry share that object with the original.
                AddMenuItem(sender, CType(CType(CType(sender, ContextMenuStrip).SourceControl, LinkLabel).Tag, OpenWindowEventArgs))
                RaiseEvent MenuItemsChanged(sender, e)

            Case Else
                RaiseEvent MenuItemOptionsClick(CType(sender, ContextMenuStrip).SourceControl, e)

        End Select
    End Sub
    ''' <summary>
    ''' Both context menus forward their Opening event, so the owner can inspect it or cancel it
    ''' through the CancelEventArgs.
    ''' </summary>
    Private Sub mnuOpening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mnuSettings.Opening, mnuOptions.Opening
        RaiseEvent MenuOpening(sender, e)
    End Sub
    ''' <summary>
    ''' Each panel's item background color is stored under its header text in the Colors section of
    ''' the saved settings. Setting Text therefore reloads the color, which defaults to white.
    ''' ChangeBackgroundColor writes to the same key.
    ''' </summary>
    Private Sub btnMain_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMain.TextChanged
        'Load Saved Color
        pnlMain.BackColor = Color.FromArgb(CInt(GetSetting("Bantam", "Colors", btnMain.Text, CStr(Color.White.ToArgb))))
    End Sub
    ''' <summary>
    ''' Lets the user pick the item background color. The dialog's custom colors are read from and
    ''' written back to the CustomColors value as a semicolon-separated list of integers. A trailing
    ''' semicolon is trimmed before splitting so no empty entry is parsed, and a built-in list is
    ''' used when nothing is stored.
    ''' </summary>
    Private Sub ChangeBackgroundColor()
        Dim objColorDialog As New ColorDialog

        With objColorDialog
            .AllowFullOpen = True
            .SolidColorOnly = False
            .AnyColor = True
            .FullOpen = True
            .CustomColors = modUtil.ConvertStringArrayToIntegerArray(CStr(RegTech.GetValue("CustomColors", "16777215;16777215;16777215;16777215;16777215;16777215;16777215;16777215;16777215;16777215;16777215;" & Color.FromArgb(255, 67, 166, 107).ToArgb & ";" & Color.FromArgb(255, 83, 78, 77).ToArgb & ";" & Color.FromArgb(255, 0, 0, 0).ToArgb & ";" & Color.FromArgb(255, 216, 175, 0).ToArgb & ";" & Color.FromArgb(255, 211, 212, 209).ToArgb)).TrimEnd(";"c).Split(";"c))
        End With

        If objColorDialog.ShowDialog() = DialogResult.OK Then
            'Save Custom Colors
            RegTech.SetValue("CustomColors", modUtil.ArrayToString(objColorDialog.CustomColors, ";").TrimEnd(";"c))

            ' The choice is saved only when it differs from the current color, under the
            ' header-text key that btnMain_TextChanged reads.
            If Not pnlMain.BackColor = objColorDialog.Color Then
                pnlMain.BackColor = objColorDialog.Color
                SaveSetting("Bantam", "Colors", btnMain.Text, CStr(objColorDialog.Color.ToArgb))
            End If
        End If

        objColorDialog.Dispose()
        objColorDialog = Nothing
    End Sub
    ''' <summary>
    ''' Clicking the header only acts on a collapsed panel. It first raises the shared
    ''' MenuButtonClick with this panel as sender, which collapses every other instance, and then
    ''' expands this one.
    ''' </summary>
    Private Sub btnMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMain.Click
        If m_State <> Menu_State.Expanded Then
            RaiseEvent MenuButtonClick(Me, e)
            ToggleMe()
        End If
    End Sub
    ''' <summary>
    ''' Runs in every instance when the shared event fires; only the panels that did not raise it
    ''' collapse.
    ''' </summary>
    Private Sub ucButtonPanel_MenuItemClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MenuButtonClick
        If sender IsNot Me Then
            CollapseMe()
        End If
    End Sub
    ''' <summary>
    ''' A Shared event holds a reference to each subscribed instance. The handlers wired by Handles
    ''' are detached here so a disposed panel stops receiving them.
    ''' </summary>
    Private Sub ucButtonPanel_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        RemoveHandler MenuButtonClick, AddressOf ucButtonPanel_MenuItemClick
        RemoveHandler MenuItemProperty_SetForAll, AddressOf ucButtonPanel_MenuItemProperty_SetForAll
    End Sub
    ''' <summary>
    ''' Applies chosen settings to every item. sender is a comma-separated list of property names,
    ''' and e carries a hashtable with the source values. For each label, the listed keys are copied
    ''' into its hashtable: ImageAlign, Image, ImageSize and ResizeImage map to the Icon keys, and
    ''' Font copies four keys. The label is then rebuilt from it, and its m_Items entry is replaced
    ''' by name. Names are compared exactly, so the list "Font, Height" would not match Height
    ''' because of the space.
    ''' </summary>
    Private Sub ucButtonPanel_MenuItemProperty_SetForAll(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MenuItemProperty_SetForAll
        Dim arrProperties As ArrayList
        Dim htNew As Hashtable
        Dim lnkItem As LinkLabel
        Dim owea As OpenWindowEventArgs
        Dim htItem As Hashtable
        Dim tmp As LinkLabel
        Dim I As Integer

        If TypeOf sender Is String Then
            If CStr(sender).Length = 0 Then Exit Sub
            If TypeOf e Is OpenWindowEventArgs = False Then Exit Sub

            'Properties to Set
            arrProperties = New ArrayList
            arrProperties.AddRange(CStr(sender).Split(","c))

            htNew = CType(CType(e, OpenWindowEventArgs).Value, Hashtable)

            For Each lnkItem In pnlMain.Controls
                ' Every child of pnlMain must be a LinkLabel whose Tag holds args with a Hashtable
                ' value.
                owea = CType(lnkItem.Tag, OpenWindowEventArgs)
                htItem = CType(owea.Value, Hashtable)

                If arrProperties.Contains("TextAlign") Then htItem.Item("TextAlign") = htNew.Item("TextAlign")
                If arrProperties.Contains("LinkBehavior") Then htItem.Item("LinkBehavior") = htNew.Item("LinkBehavior")
                If arrProperties.Contains("VisitedLinkColor") Then htItem.Item("VisitedLinkColor") = htNew.Item("VisitedLinkColor")
                If arrProperties.Contains("ActiveLinkColor") Then htItem.Item("ActiveLinkColor") = htNew.Item("ActiveLinkColor")
                If arrProperties.Contains("LinkColor") Then htItem.Item("LinkColor") = htNew.Item("LinkColor")
                If arrProperties.Contains("ImageAlign") Then htItem.Item("IconAlign") = htNew.Item("IconAlign")
                If arrProperties.Contains("Image") Then htItem.Item("Icon") = htNew.Item("Icon")
                If arrProperties.Contains("ImageSize") Then htItem.Item("IconSize") = htNew.Item("IconSize")
                If arrProperties.Contains("ResizeImage") Then htItem.Item("ResizeIcon") = htNew.Item("ResizeIcon")
                If arrProperties.Contains("Font") Then
                    htItem.Item("Font") = htNew.Item("Font")
                    htItem.Item("FontName") = htNew.Item("FontName")
                    htItem.Item("FontSize") = htNew.Item("FontSize")
                    htItem.Item("FontBold") = htNew.Item("FontBold")
                End If
                If arrProperties.Contains("Height") Then htItem.Item("Height") = htNew.Item("Height")
                If arrProperties.Contains("BackColor") Then htItem.Item("BackColor") = htNew.Item("BackColor")

                owea.Value = htItem

                'Set Presentation Values
                With lnkItem
                    tmp = LinkLabelFromArgs(owea)
                    .Name = tmp.Name
                    .Text = tmp.Text
                    .TextAlign = tmp.TextAlign
                    .LinkBehavior = tmp.LinkBehavior
                    .LinkColor = tmp.LinkColor
                    .VisitedLinkColor = tmp.LinkColor
                    .ActiveLinkColor = tmp.ActiveLinkColor
                    .Image = tmp.Image
                    .ImageAlign = tmp.ImageAlign
                    .Font = tmp.Font
                    .Height = tmp.Height
                    .BackColor = tmp.BackColor
                    .Enabled = tmp.Enabled
                    .Tag = tmp.Tag
                    tmp = Nothing
                End With

                'Find and Update Item in Array
                For I = 0 To m_Items.Count - 1
                    If CType(CType(m_Items(I), OpenWindowEventArgs).Value, Hashtable).Item("Name").ToString = htItem.Item("Name").ToString Then
                        m_Items(I) = owea
                        Exit For
                    End If
                Next

                htItem = Nothing
                owea = Nothing
            Next

            htNew = Nothing
            arrProperties = Nothing
        End If
    End Sub
    ''' <summary>
    ''' While dragging, the cursor stays normal when a move is allowed over the current target and
    ''' shows the no-entry cursor otherwise. label_DragEnter decides which applies.
    ''' </summary>
    Private Sub ucButtonPanel_GiveFeedback(ByVal sender As Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles Me.GiveFeedback
        If (e.Effect And DragDropEffects.Move) = DragDropEffects.Move Then
            Cursor.Current = Cursors.Default
        Else
            Cursor.Current = Cursors.No
        End If
    End Sub
    ''' <summary>
    ''' A drag starts only on Ctrl plus a left mouse-button press, and never from the mnuMyTasks
    ''' item. The label itself is the drag data, so its format is the LinkLabel type's full name,
    ''' which the drop handlers test for.
    ''' </summary>
    Private Sub label_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If My.Computer.Keyboard.CtrlKeyDown Then
            If CType(sender, LinkLabel).Name = "mnuMyTasks" Then Exit Sub
            If e.Button = MouseButtons.Left Then
                Me.DoDragDrop(sender, DragDropEffects.Move)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reorders items by dropping one label on another. Both indexes in Items are taken before
    ''' anything moves; the source control then takes the target's child index in pnlMain, and the
    ''' source args are removed and reinserted at the target index. With Items A,B,C,D, dropping D
    ''' on B gives A,D,B,C, and dropping A on C gives B,C,A,D. Both labels' args must be in Items,
    ''' because an index of -1 would make RemoveAt throw.
    ''' </summary>
    Private Sub label_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        If Not e.Data.GetDataPresent("System.Windows.Forms.LinkLabel", True) Then Exit Sub
        If CType(sender, LinkLabel).Name = "mnuMyTasks" Then Exit Sub
        ' Dropping a label on itself is ignored.
        If CType(sender, LinkLabel).Name = CType(e.Data.GetData("System.Windows.Forms.LinkLabel", True), LinkLabel).Name Then Exit Sub

        Dim iTarget As Integer = Items.IndexOf(CType(CType(sender, LinkLabel).Tag, OpenWindowEventArgs))
        Dim iSource As Integer = Items.IndexOf(CType(CType(e.Data.GetData("System.Windows.Forms.LinkLabel", True), LinkLabel).Tag, OpenWindowEventArgs))

        'Move Control
        CType(sender, LinkLabel).Parent.Controls.SetChildIndex(CType(e.Data.GetData("System.Windows.Forms.LinkLabel", True), LinkLabel), CType(sender, LinkLabel).Parent.Controls.IndexOf(CType(sender, LinkLabel)))

        'Move Item
        Items.RemoveAt(iSource)
        Items.Insert(iTarget, CType(CType(e.Data.GetData("System.Windows.Forms.LinkLabel", True), LinkLabel).Tag, OpenWindowEventArgs))

        iSource = 0
        iTarget = 0

        RaiseEvent MenuItemsChanged(sender, e)
    End Sub
    ''' <summary>
    ''' A move is offered only for a LinkLabel drag over an item other than mnuMyTasks;
    ''' ucButtonPanel_GiveFeedback shows this in the cursor.
    ''' </summary>
    Private Sub label_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        If e.Data.GetDataPresent("System.Windows.Forms.LinkLabel", True) AndAlso CType(sender, LinkLabel).Name <> "mnuMyTasks" Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
    Private Sub label_DragOver(ByVal Sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        If Not e.Data.GetDataPresent("System.Windows.Forms.LinkLabel", True) Then Exit Sub
    End Sub
    Private Sub ToggleMe()
        Select Case m_State
            Case Menu_State.Expanded
                CollapseMe()
            Case Menu_State.Collapsed
                ExpandMe()
        End Select
    End Sub
    ''' <summary>
    ''' Collapses to the 29-pixel height. Layout is suspended so the resize and the state change are
    ''' applied in one layout pass.
    ''' </summary>
    Private Sub CollapseMe()
        Me.SuspendLayout()
        Me.Height = 29
        m_State = Menu_State.Collapsed
        Me.ResumeLayout(True)
    End Sub
    ''' <summary>
    ''' Grows to m_Height. With effects on, the height rises 40 pixels per step, with DoEvents
    ''' repainting between steps; starting at 29 toward 130, it passes 69, 109 and 149, then the
    ''' final assignment sets exactly 130. Without effects it jumps straight to m_Height.
    ''' </summary>
    Private Sub ExpandMe()
        Me.SuspendLayout()
        If m_UseEffects Then
            Do While Me.Height < m_Height
                Me.Height += 40
                Application.DoEvents()
            Loop
        End If
        Me.Height = m_Height
        m_State = Menu_State.Expanded
        Me.ResumeLayout(True)
    End Sub
    ''' <summary>
    ''' Reapplies the current state, so a changed m_Height takes effect on an expanded panel while a
    ''' collapsed panel stays at 29.
    ''' </summary>
    Private Sub RedrawMe()
        Select Case m_State
            Case Menu_State.Expanded
                ExpandMe()
            Case Menu_State.Collapsed
                CollapseMe()
        End Select
    End Sub

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Shadows the control's Text so the title lives on btnMain. Setting it fires
    ''' btnMain_TextChanged, which loads that title's saved color.
    ''' </summary>
    Public Shadows Property Text() As String
        Get
            Return btnMain.Text
        End Get
        Set(ByVal value As String)
            btnMain.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Setting the state resizes the control immediately through RedrawMe.
    ''' </summary>
    Public Property MenuState() As Menu_State
        Get
            Return m_State
        End Get
        Set(ByVal value As Menu_State)
            m_State = value
            RedrawMe()
        End Set
    End Property

    ''' <summary>
    ''' Changes the item background color without saving it, unlike ChangeBackgroundColor.
    ''' </summary>
    Public Property ItemBackColor() As Color
        Get
            Return pnlMain.BackColor
        End Get
        Set(ByVal value As Color)
            pnlMain.BackColor = value
        End Set
    End Property

    Public Property UseEffects() As Boolean
        Get
            Return m_UseEffects
        End Get
        Set(ByVal value As Boolean)
            m_UseEffects = value
        End Set
    End Property

    ''' <summary>
    ''' The args in display order, one per label in pnlMain and linked through each label's Tag.
    ''' Replacing the list does not rebuild the labels, so the caller must keep the two matching.
    ''' </summary>
    Public Property Items() As ArrayList
        Get
            Return m_Items
        End Get
        Set(ByVal value As ArrayList)
            m_Items = value
        End Set
    End Property

    Public Property Permissions() As Integer
        Get
            Return m_Permissions
        End Get
        Set(ByVal value As Integer)
            m_Permissions = value
        End Set
    End Property

#End Region

End Class
