' Turns the sender of a command event (a context-menu item, tree view, button, text box, gauge or
' link label) into an array of EvvaLinCommandArgs that says what the command should act on. For
' context menus it inspects the menu's source control and the form hosting it to fill computer,
' group, location, client, device or search IDs. For multi-selection controls (tree, grid, list
' view) it usually builds one argument object per selected target, each copied from a shared
' template through the EvvaLinCommandArgs copy constructor. Tree-sourced calls depend on module
' state: m_SaVedNode and g_SelectedComputers must already hold the right nodes, and
' FillLTANodeData completes node-based arguments. Callers must cope with a Nothing return, an
' empty array, or an array whose first element is Nothing.
Imports EvvaLin.Localization
Imports System.Reflection
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports System.Text.RegularExpressions
Imports EvvaLin.Data
Imports EvvaLin.ExtensionMethods
Imports System.Data
Imports EvvaLin.Data.EvvaLinDatabase

Partial Module modCommands
    ''' <summary>
    ''' Resolves the targets of a command raised by sender. When e is already an EvvaLinCommandArgs,
    ''' every other check is skipped; otherwise the runtime type of sender picks the branch. Any
    ''' exception is logged, and the array as it stood at that moment is returned.
    ''' </summary>
    Friend Function GetCommandLocation(ByVal sender As Object, ByVal e As EventArgs) As EvvaLinCommandArgs()
        ' Starts as a one-element array whose only slot is Nothing. Every return that happens
        ' before a target is stored hands back that empty slot, so callers need to test element 0
        ' for Nothing as well as the array itself.
        Dim ltArgs As EvvaLinCommandArgs() = New EvvaLinCommandArgs(0) {}

        Try
            'Check to see if this event was passed from resend
            If TypeOf e Is EvvaLinCommandArgs Then
                ' Args that arrive as EvvaLinCommandArgs (a resend) are returned as they are, and
                ' no control is inspected.
                ltArgs(0) = DirectCast(e, EvvaLinCommandArgs)
                Return ltArgs
            Else
                Dim thisargs As New EvvaLinCommandArgs
                ' The key state is read as a Short, whose sign is negative while the key is held
                ' down, so the comparison with zero gives a pressed/not-pressed flag.
                thisargs.ShiftClicked = (CShort(LibWrap.GetAsyncKeyState(&H10)) < 0)
                If TypeOf sender Is MenuItem Then

                    Dim clickedItem As MenuItem = DirectCast(sender, MenuItem)
                    thisargs.CommandName = clickedItem.Text
                    ' The command ID comes from a numeric Tag. A TaggedMenuItem's own Tag is
                    ' checked on the next line and, when numeric, overrides this value.
                    If clickedItem.Tag IsNot Nothing AndAlso IsNumeric(clickedItem.Tag) Then thisargs.CommandID = CInt(clickedItem.Tag)
                    If TypeOf clickedItem Is TaggedMenuItem AndAlso DirectCast(clickedItem, TaggedMenuItem).Tag IsNot Nothing AndAlso IsNumeric(DirectCast(clickedItem, TaggedMenuItem).Tag) Then thisargs.CommandID = CInt(DirectCast(clickedItem, TaggedMenuItem).Tag)

                    ' Only a menu item attached to a context menu has a source control to inspect.
                    ' Any other MenuItem leaves element 0 as Nothing.
                    If clickedItem.GetContextMenu IsNot Nothing Then
                        Dim sourceControl As Control = clickedItem.GetContextMenu.SourceControl
                        thisargs.Sender = sourceControl

                        ' This first ListView pass fills the target IDs and ListItems before
                        ' ProcessCommandArgs is called, so that call can see the selection. The
                        ' ListView branch further down sets the same fields again.
                        If TypeOf sourceControl Is ListView Then
                            thisargs.TargetForm = sourceControl.FindForm
                            If TypeOf thisargs.TargetForm Is frmOutput Then
                                thisargs.computerID = DirectCast(thisargs.TargetForm, frmOutput).ComputerID
                                thisargs.Nodekey = thisargs.TargetForm.Tag.ToString
                            ElseIf TypeOf thisargs.TargetForm Is frmGroup Then
                                'Some listviews are in taborder of zero. Had to do a traverse up parents instead.
                                Dim sc As Control = sourceControl
                                ' Walks up from the clicked control to the nearest LabListView
                                ' ancestor, the control itself included. Only when that list is
                                ' named "ComputersListView" is the target a computer; any other
                                ' LabListView, or none at all, makes the group the target.
                                Dim match As Boolean = False
                                While sc IsNot Nothing
                                    If TypeOf sc Is LabListView Then
                                        If Not sc.Name = "ComputersListView" Then Exit While
                                        match = True
                                        Exit While
                                    End If
                                    sc = sc.Parent
                                End While
                                If match Then
                                    ' Requires a focused item whose Tag converts to Integer.
                                    ' Without one, the exception goes to the outer handler.
                                    thisargs.computerID = CInt(DirectCast(sourceControl, ListView).FocusedItem.Tag)
                                Else
                                    thisargs.GroupID = DirectCast(thisargs.TargetForm, frmGroup).GroupID
                                End If
                            ElseIf TypeOf thisargs.TargetForm Is frmNetDevice Then
                                thisargs.NetDeviceID = DirectCast(thisargs.TargetForm, frmNetDevice).GetDeviceID
                            End If
                            ' Selected items are copied into ListItems in selection order, so
                            ' ListItems has exactly SelectedItems.Count entries.
                            If DirectCast(sourceControl, ListView).SelectedItems.Count > 0 Then
                                thisargs.ListItems = New ListViewItem(DirectCast(sourceControl, ListView).SelectedItems.Count - 1) {}
                                Dim selectedIndex As Integer = 0

                                For Each selectedItem As ListViewItem In DirectCast(sourceControl, ListView).SelectedItems
                                    thisargs.ListItems(selectedIndex) = selectedItem
                                    selectedIndex += 1
                                Next
                                selectedIndex = 0
                            End If
                        End If

                        ' ProcessCommandArgs can veto the command. The early return then gives
                        ' back the array with its Nothing slot.
                        If Not ProcessCommandArgs(thisargs, Nothing) Then Return ltArgs
                        If sourceControl Is Nothing Then Return ltArgs

                        If TypeOf sourceControl Is Button Then
                            Dim B As Button = Nothing
                            B = DirectCast(sourceControl, Button)
                            ' A button on a context menu is assumed to sit on an frmOutput. On any
                            ' other form the DirectCast throws and the outer handler logs it.
                            thisargs.TargetForm = DirectCast(B.FindForm, frmOutput)
                            thisargs.computerID = DirectCast(B.FindForm, frmOutput).m_intComputerID
                            thisargs.Nodekey = thisargs.TargetForm.Tag.ToString
                            B = Nothing
                            ltArgs(0) = thisargs
                            'Gotta do TreeBrowse here.
                        ElseIf TypeOf sourceControl Is TreeView Then
                            If TypeOf sourceControl.FindForm Is frmMain Then
                                thisargs.TargetForm = sourceControl.FindForm
                                ' Unlike most exits, this returns Nothing rather than an array.
                                If m_SaVedNode Is Nothing Then Return Nothing
                                'prompt, if all nodes selected contains the current node, will apply selected computers to the selected commands
                                '         if all nodes selected doesn't contain current node, will apply specific node
                                Dim bContains As Boolean = False
                                ' Decides whether the right-clicked node is part of the current
                                ' multi-selection, by comparing references against each entry of
                                ' g_SelectedComputers.
                                If g_SelectedComputers.Count > 0 Then
                                    For Each node As TreeNode In g_SelectedComputers
                                        If m_SaVedNode Is node Then
                                            bContains = True
                                            Exit For
                                        End If
                                    Next
                                End If
                                ' Example: with three selected nodes and the saved node among
                                ' them, three args are returned, one per node. If the saved node
                                ' is outside the selection, only the saved node is returned.
                                If bContains Then
                                    Dim index As Integer = 0

                                    ltArgs = New EvvaLinCommandArgs(g_SelectedComputers.Count - 1) {}

                                    For Each node As TreeNode In g_SelectedComputers
                                        ' Each node gets its own copy of the template, so the Node
                                        ' and the fields filled by FillLTANodeData differ per
                                        ' entry.
                                        Dim tmp As EvvaLinCommandArgs = New EvvaLinCommandArgs(thisargs)
                                        tmp.Node = node
                                        Call FillLTANodeData(tmp)
                                        ltArgs(index) = tmp

                                        index = index + 1
                                    Next

                                Else
                                    thisargs.Node = m_SaVedNode
                                    Call FillLTANodeData(thisargs)
                                    ltArgs(0) = thisargs
                                End If
                            ElseIf TypeOf sourceControl.FindForm Is frmOutput Then
                                thisargs.TargetForm = sourceControl.FindForm
                                thisargs.computerID = DirectCast(thisargs.TargetForm, frmOutput).ComputerID
                                ' The browse-tree node is optional here; computerID alone
                                ' identifies the target when nothing is selected.
                                If DirectCast(thisargs.TargetForm, frmOutput).treeBrowseList.SelectedNode IsNot Nothing Then
                                    thisargs.Node = DirectCast(thisargs.TargetForm, frmOutput).treeBrowseList.SelectedNode
                                End If
                                ltArgs(0) = thisargs
                            End If
                            ' Every TreeView source returns here. When the host form is neither
                            ' frmMain nor frmOutput, element 0 is still Nothing.
                            Return ltArgs
                        ElseIf TypeOf sourceControl Is PictureBox Then
                            thisargs.TargetForm = sourceControl.FindForm
                            thisargs.Nodekey = thisargs.TargetForm.Tag.ToString

                            ' A PictureBox is assumed to be on an frmOutput. The form's Tag must
                            ' be set, because it becomes the Nodekey.
                            thisargs.computerID = DirectCast(thisargs.TargetForm, frmOutput).ComputerID
                            ltArgs(0) = thisargs
                        ElseIf TypeOf sourceControl Is Label Then
                            '20110407 caught (only possible case: label in a listview item in frmDataMine
                            thisargs.TargetForm = sourceControl.FindForm
                            If TypeOf thisargs.TargetForm Is frmDataMine Then
                                Dim tI As Integer = 0
                                Dim fm As frmDataMine = DirectCast(thisargs.TargetForm, frmDataMine)
                                Dim lvi As System.Windows.Forms.ListView.ListViewItemCollection
                                ' The item collection comes from the advanced-search results list
                                ' when that search is active, otherwise from the main list.
                                lvi = If(fm.IsAdvSearchActive, fm.resultsLabListView.Items, fm.lvMain.Items)

                                ' Every item in the list is taken, not just the selected ones.
                                If lvi.Count > 0 Then
                                    thisargs.ListItems = New ListViewItem(lvi.Count - 1) {}
                                    For Each selectedItem As ListViewItem In lvi
                                        thisargs.ListItems(tI) = selectedItem
                                        tI += 1
                                    Next
                                    tI = 0
                                End If
                                tI = 0
                                ' One args object is built per list item, and each item's Tag is
                                ' read as that entry's computer ID.
                                ltArgs = New EvvaLinCommandArgs(thisargs.ListItems.Length - 1) {}
                                For Each lvItem As ListViewItem In thisargs.ListItems
                                    If lvItem IsNot Nothing Then
                                        Dim tmp As EvvaLinCommandArgs = New EvvaLinCommandArgs(thisargs)
                                        tmp.computerID = CInt(lvItem.Tag)
                                        tmp.ListItems(0) = lvItem
                                        ltArgs(tI) = tmp
                                        tI += 1
                                    End If
                                Next
                                Return ltArgs
                            End If
                            ' For any other label, the label's own Tag supplies the computer ID,
                            ' with a fixed Nodekey.
                            thisargs.Nodekey = "ANYTHING"
                            thisargs.computerID = CInt(sourceControl.Tag)
                            ltArgs(0) = thisargs
                        ElseIf TypeOf sourceControl Is GridControl AndAlso
                                DirectCast(sourceControl, GridControl).DataSource IsNot Nothing AndAlso
                                TypeOf DirectCast(sourceControl, GridControl).DataSource Is DataTable Then
                            ' Grid rows are turned into one args per selected row. Rows that
                            ' repeat the ID belonging to the active top menu are dropped.
                            Dim tmpArgs As New List(Of EvvaLinCommandArgs)
                            ' The name of the top-level menu above the clicked item decides which
                            ' ID is used to detect duplicate rows.
                            Dim mainmenuitem = modMainHelper.TopMenu(clickedItem)
                            Dim selectedComps As New List(Of Integer)
                            With DirectCast(DirectCast(sourceControl, GridControl).MainView, GridView)
                                ' GetSelectedRows yields row handles of the main view. Each one is
                                ' mapped back to its DataRow through the DataRowView that the grid
                                ' exposes.
                                For Each idx As Integer In .GetSelectedRows
                                    Dim dr As DataRow = CType(.GetRow(idx), System.Data.DataRowView).Row
                                    Dim er As New EvvaLinCommandArgs(thisargs)
                                    ' Column names are matched case-insensitively. A column
                                    ' missing from the table leaves that ID at the value copied
                                    ' from the template.
                                    For Each dc As DataColumn In dr.Table.Columns
                                        If dc.ColumnName.ToLower = "computerid" Then
                                            er.computerID = CInt(dr("computerid"))
                                        ElseIf dc.ColumnName.ToLower = "locationid" Then
                                            er.LocationID = CInt(dr("locationid"))
                                        ElseIf dc.ColumnName.ToLower = "clientid" Then
                                            er.ClientID = CInt(dr("clientid"))
                                        ElseIf dc.ColumnName.ToLower = "groupid" Then
                                            er.GroupID = CInt(dr("groupid"))
                                        End If
                                    Next
                                    ' Fallback when no computer ID is present. Example: a row with
                                    ' locationid 5, clientid 2 and no computerid gets computerID 5
                                    ' with bAllComputers set. Because computerID is then non-zero,
                                    ' the client fallback below is skipped.
                                    If er.computerID = 0 And er.LocationID > 0 Then
                                        er.computerID = er.LocationID
                                        er.bAllComputers = True
                                    End If
                                    If er.computerID = 0 And er.ClientID > 0 Then
                                        er.computerID = er.ClientID
                                        er.bAllLocations = True
                                    End If

                                    Dim x As Integer = 0
                                    ' Example: under "Agents", two selected rows with computerid 7
                                    ' yield one args. Under "Clients", rows from different
                                    ' computers of client 3 collapse to the first one.
                                    If mainmenuitem = "Agents" Then
                                        x = er.computerID
                                    ElseIf mainmenuitem = "Locations" Then
                                        x = er.LocationID
                                    ElseIf mainmenuitem = "Searches" Then
                                        x = er.SearchID
                                    ElseIf mainmenuitem = "Groups" Then
                                        x = er.GroupID
                                    ElseIf mainmenuitem = "Clients" Then
                                        x = er.ClientID
                                    Else
                                        x = -1
                                    End If
                                    ' Rows are de-duplicated on the ID that matches the top menu.
                                    ' For an unrecognised menu every row keys to -1, and all such
                                    ' rows are kept.
                                    If x = -1 OrElse Not selectedComps.Contains(x) Then
                                        tmpArgs.Add(er)
                                        selectedComps.Add(x)
                                    End If
                                Next
                            End With
                            ' Returns an empty array when no rows are selected.
                            Return tmpArgs.ToArray
                        ElseIf TypeOf sourceControl Is ListView Then
                            ' The host form's Tag must be non-null, since it becomes the Nodekey
                            ' that later checks such as the "Group\" prefix rely on.
                            thisargs.TargetForm = sourceControl.FindForm
                            thisargs.Nodekey = thisargs.TargetForm.Tag.ToString

                            If TypeOf thisargs.TargetForm Is frmOutput Then
                                thisargs.computerID = DirectCast(thisargs.TargetForm, frmOutput).ComputerID
                            ElseIf TypeOf thisargs.TargetForm Is frmGroup Then
                                'note: modified to examine tab selected
                                Dim SelectedTab As String = DirectCast(thisargs.TargetForm, frmGroup).TopTabControl.SelectedTab.Text
                                ' On a group form, the visible tab decides the target. The
                                ' "Computers" tab (ordinal, case-sensitive match) uses the focused
                                ' item's Tag; any other tab uses the group ID.
                                If 0 = String.CompareOrdinal(SelectedTab, "Computers") Then
                                    thisargs.computerID = CInt(DirectCast(sourceControl, ListView).FocusedItem.Tag)
                                Else
                                    thisargs.GroupID = DirectCast(thisargs.TargetForm, frmGroup).GroupID
                                End If
                            ElseIf TypeOf thisargs.TargetForm Is frmNetDevice Then
                                thisargs.NetDeviceID = DirectCast(thisargs.TargetForm, frmNetDevice).GetDeviceID
                            End If
                            'with listviews, the danger is object is the one we want, but multiselect allows many.
                            'so, to be safe, we will move it to listitems, and the computerid to ID regardless.
                            If DirectCast(sourceControl, ListView).SelectedItems.Count > 0 Then
                                ' On an output form, "Delete PC" acts on the form's own computer,
                                ' so the selection is discarded and a single args is returned.
                                ' ReDim Preserve with bound 0 keeps the array at one element.
                                If TypeOf thisargs.TargetForm Is frmOutput And String.Compare(thisargs.CommandName, "Delete PC") = 0 Then
                                    thisargs.ListItems = Nothing
                                    ReDim Preserve ltArgs(0)
                                    ltArgs(0) = thisargs
                                    Return ltArgs
                                End If
                                ' Rebuilds ListItems from the current selection, replacing the
                                ' array filled in the first ListView pass.
                                thisargs.ListItems = New ListViewItem(DirectCast(sourceControl, ListView).SelectedItems.Count - 1) {}
                                Dim selectedIndex As Integer = 0

                                For Each selectedItem As ListViewItem In DirectCast(sourceControl, ListView).SelectedItems
                                    thisargs.ListItems(selectedIndex) = selectedItem
                                    selectedIndex += 1
                                Next
                                selectedIndex = 0
                            ElseIf DirectCast(sourceControl, ListView).SelectedItems.Count < 1 Then ' Clicking outside the list view deselects every item.
                                ' With nothing selected, only commands whose menu text starts with
                                ' one of these words still run, as a single args with no list
                                ' items. Other commands fall through to the Tag checks below.
                                If clickedItem.Text.ToLower.StartsWith("resend") OrElse
                                        clickedItem.Text.ToLower.StartsWith("refresh") OrElse
                                        clickedItem.Text.ToLower.StartsWith("reload") OrElse
                                        clickedItem.Text.ToLower.StartsWith("create") OrElse
                                        clickedItem.Text.ToLower.StartsWith("new") Then
                                    ltArgs(0) = thisargs
                                    Return ltArgs
                                End If
                            End If
                            'Modified this to allow any listview with tag set to allow multiselect commands
                            If sourceControl.Tag IsNot Nothing AndAlso IsNumeric(sourceControl.Tag) Then
                                thisargs.ListItems = New ListViewItem(DirectCast(sourceControl, ListView).SelectedItems.Count - 1) {}
                                Dim selectedIndex2 As Integer = 0

                                For Each selectedItem As ListViewItem In DirectCast(sourceControl, ListView).SelectedItems
                                    thisargs.ListItems(selectedIndex2) = selectedItem
                                    selectedIndex2 += 1
                                Next
                                ' For a Nodekey such as "Group\…", the Tag is treated as a group
                                ' ID and computerID is reset to 0. Otherwise the Tag is the
                                ' computer ID.
                                If thisargs.Nodekey.StartsWith("Group\") Then
                                    thisargs.computerID = 0
                                    thisargs.GroupID = CInt(sourceControl.Tag)
                                Else
                                    thisargs.computerID = CInt(sourceControl.Tag)
                                End If
                                ltArgs(0) = thisargs
                                'prob gonna kill us here.
                            ElseIf TypeOf sourceControl.Tag Is EvvaLinListArguments Then
                                ' An EvvaLinListArguments Tag describes how IDs are laid out in
                                ' the list. Its IDonTag flag and ID value select one of three
                                ' branches.
                                Dim listArguments As EvvaLinListArguments = DirectCast(sourceControl.Tag, EvvaLinListArguments)
                                If listArguments.IDonTag Then
                                    Dim index As Integer = 0

                                    ' The array is sized from the current selection, and the loop
                                    ' walks ListItems, which was filled from that same selection
                                    ' above. Each item's own Tag becomes the computer ID of its
                                    ' entry.
                                    ltArgs = New EvvaLinCommandArgs(DirectCast(sourceControl, ListView).SelectedItems.Count - 1) {}
                                    For Each itm As ListViewItem In thisargs.ListItems
                                        Dim tmp As EvvaLinCommandArgs = New EvvaLinCommandArgs(thisargs)
                                        tmp.ListArgs = listArguments
                                        tmp.computerID = CInt(itm.Tag)
                                        tmp.ListItems(0) = itm
                                        ltArgs(index) = tmp
                                        index += 1
                                    Next
                                ElseIf listArguments.ID = 0 Then 'frmDatamine
                                    'This is where we look to see if there are columns in the listview, then if there are, return the data from that column.
                                    Dim mainmenuitem = modMainHelper.TopMenu(clickedItem)
                                    Dim multi As New ArrayList
                                    Dim c As Integer = 0 'computerid column
                                    Dim l As Integer = 0 'locationid column
                                    Dim cl As Integer = 0 'clientid column
                                    Dim g As Integer = 0 'groupid column
                                    Dim s As Integer = 0 'searchid column
                                    Dim blnFoundColumn As Boolean = False
                                    ' Here we search for the text matching what is in the column. We want the column index.
                                    If listArguments.ComputerColumn <> "" AndAlso DirectCast(sourceControl, ListView).SelectedItems.Count > 0 Then
                                        For Each lvic As ListViewItem.ListViewSubItem In DirectCast(sourceControl, ListView).SelectedItems(0).SubItems
                                            If lvic.Text.Contains(listArguments.ComputerColumn) Then
                                                blnFoundColumn = True
                                                Exit For
                                            End If
                                            c += 1
                                        Next
                                    End If
                                    ' A column that is unconfigured or not found is marked -1, so
                                    ' it is not read for any row. Each of the following searches
                                    ' repeats this pattern for client, location, group and search
                                    ' columns.
                                    If blnFoundColumn = False Then
                                        c = -1
                                    End If
                                    blnFoundColumn = False
                                    If listArguments.ClientColumn <> "" AndAlso DirectCast(sourceControl, ListView).SelectedItems.Count > 0 Then
                                        For Each lvic As ListViewItem.ListViewSubItem In DirectCast(sourceControl, ListView).SelectedItems(0).SubItems
                                            If lvic.Text.Contains(listArguments.ClientColumn) Then
                                                blnFoundColumn = True
                                                Exit For
                                            End If
                                            cl += 1
                                        Next
                                    End If
                                    If blnFoundColumn = False Then
                                        cl = -1
                                    End If
                                    blnFoundColumn = False
                                    If listArguments.LocationColumn <> "" AndAlso DirectCast(sourceControl, ListView).SelectedItems.Count > 0 Then
                                        For Each lvic As ListViewItem.ListViewSubItem In DirectCast(sourceControl, ListView).SelectedItems(0).SubItems
                                            If lvic.Text.Contains(listArguments.LocationColumn) Then
                                                blnFoundColumn = True
                                                Exit For
                                            End If
                                            l += 1
                                        Next
                                    End If
                                    If blnFoundColumn = False Then
                                        l = -1
                                    End If
                                    blnFoundColumn = False
                                    If listArguments.GroupColumn <> "" AndAlso DirectCast(sourceControl, ListView).SelectedItems.Count > 0 Then
                                        For Each lvic As ListViewItem.ListViewSubItem In DirectCast(sourceControl, ListView).SelectedItems(0).SubItems
                                            If lvic.Text.Contains(listArguments.GroupColumn) Then
                                                blnFoundColumn = True
                                                Exit For
                                            End If
                                            g += 1
                                        Next
                                    End If
                                    If blnFoundColumn = False Then
                                        g = -1
                                    End If
                                    blnFoundColumn = False
                                    If listArguments.SearchColumn <> "" AndAlso DirectCast(sourceControl, ListView).SelectedItems.Count > 0 Then
                                        For Each lvic As ListViewItem.ListViewSubItem In DirectCast(sourceControl, ListView).SelectedItems(0).SubItems
                                            If lvic.Text.Contains(listArguments.SearchColumn) Then
                                                blnFoundColumn = True
                                                Exit For
                                            End If
                                            s += 1
                                        Next
                                    End If
                                    If blnFoundColumn = False Then
                                        s = -1
                                    End If
                                    blnFoundColumn = False
                                    '20140826 added stuff to expand into main mainmenu group
                                    'Here we populate the argument list with values based on the column index
                                    'previously, the selected lvItem was sent to the next module with the same value as was already there. Now we are not.

                                    Dim tI As Integer = 0
                                    ' Each selected item becomes one args, with IDs read from the
                                    ' Tag of the sub-items at the positions found above.
                                    For Each lvItem As ListViewItem In DirectCast(sourceControl, ListView).SelectedItems
                                        Try
                                            Dim tmp As New EvvaLinCommandArgs(thisargs)
                                            tmp.ListArgs = listArguments
                                            If c > -1 Then tmp.computerID = CInt(lvItem.SubItems(c).Tag)
                                            If l > -1 Then
                                                ' A location sub-item with an empty Tag gives
                                                ' location 0 rather than failing the integer
                                                ' conversion.
                                                If Not String.IsNullOrEmpty(lvItem.SubItems(l).Tag.ToString) Then
                                                    tmp.LocationID = CInt(lvItem.SubItems(l).Tag)
                                                Else
                                                    tmp.LocationID = 0
                                                End If
                                            End If
                                            If cl > -1 Then tmp.ClientID = CInt(lvItem.SubItems(cl).Tag)
                                            If g > -1 Then tmp.GroupID = CInt(lvItem.SubItems(g).Tag)
                                            If s > -1 Then tmp.SearchID = CInt(lvItem.SubItems(s).Tag)
                                            ' Same fallback as the grid path: location first, then
                                            ' client, and each fallback sets a flag telling the
                                            ' command to cover all computers or all locations.
                                            If tmp.computerID = 0 And tmp.LocationID > 0 Then
                                                tmp.computerID = tmp.LocationID
                                                tmp.bAllComputers = True
                                            End If
                                            If tmp.computerID = 0 And tmp.ClientID > 0 Then
                                                tmp.computerID = tmp.ClientID
                                                tmp.bAllLocations = True
                                            End If
                                            ' The item is stored as ListItems(0) of the copy, so
                                            ' each entry carries its own row.
                                            tmp.ListItems(0) = lvItem

                                            Dim x As Integer = 0
                                            If mainmenuitem = "Agents" Then
                                                x = tmp.computerID
                                            ElseIf mainmenuitem = "Locations" Then
                                                x = tmp.LocationID
                                            ElseIf mainmenuitem = "Searches" Then
                                                x = tmp.SearchID
                                            ElseIf mainmenuitem = "Groups" Then
                                                x = tmp.GroupID
                                            ElseIf mainmenuitem = "Clients" Then
                                                x = tmp.ClientID
                                            Else
                                                x = -1
                                            End If
                                            ' The item's Tag string is kept as tagData; the
                                            ' service-monitor lookup below uses it as the service
                                            ' name.
                                            tmp.tagData = CStr(lvItem.Tag)
                                            'this is in the hope that there's always some kind of ID or something to distinguish
                                            If x = -1 OrElse Not multi.Contains(x) Then
                                                If Not multi.Contains(x) Then multi.Add(x)
                                                ' The array grows one slot per accepted row. The
                                                ' first accepted row reuses the initial slot,
                                                ' because ReDim Preserve with bound 0 keeps the size
                                                ' at one.
                                                ReDim Preserve ltArgs(tI)
                                                ltArgs(tI) = tmp
                                                If ltArgs(tI).CommandName = "Create Service Monitor" Then
                                                    ' Looks up the service ID by computer and by the
                                                    ' name held in tagData. EscapeString quotes the name
                                                    ' for MySQL, and a Nothing tagData becomes an empty
                                                    ' string.
                                                    Dim serviceIdSql = String.Format("SELECT ServiceID FROM services WHERE ComputerID={0} AND `Name`='{1}';", ltArgs(tI).computerID, MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(ltArgs(tI).tagData, "")))
                                                    ' "-9999" is the value returned when the query
                                                    ' yields nothing, so any other result is treated as
                                                    ' a real service ID.
                                                    Dim serviceid As String = objdbCMD.GetValue(serviceIdSql, "-9999")
                                                    If serviceid <> "-9999" Then
                                                        ' A found service ID replaces the Tag of the row's
                                                        ' second sub-item, which is where the service
                                                        ' monitor command reads it from.
                                                        ltArgs(tI).ListItems(0).SubItems(1).Tag = serviceid
                                                    End If
                                                End If
                                                tI += 1
                                            End If
                                            tmp = Nothing
                                        Catch ex As Exception
                                            ' A failure on one row is logged and that row is
                                            ' skipped; the remaining rows are still processed.
                                            LogEvent($"Error in GetCommandLocation processing row {lvItem.Text} : {ex.Message}")
                                        End Try
                                    Next
                                    multi = Nothing
                                    mainmenuitem = Nothing
                                    ' If no row was accepted, this is still the initial one-slot
                                    ' array holding Nothing.
                                    Return ltArgs
                                Else
                                    '20150502 late addition to make 'addin listargs' stuff work with this. see frmDataMine
                                    thisargs.ListArgs = listArguments
                                    ' A list with a non-zero ID and no per-item IDs targets that
                                    ' single ID, keeping the list arguments for the command.
                                    thisargs.computerID = listArguments.ID
                                    ltArgs(0) = thisargs
                                    Return ltArgs
                                End If
                            ElseIf TypeOf thisargs.TargetForm Is frmDataMine Then
                                'This opens the right click menus for the imac/ios/android section of the re-designed home screen.
                                Dim tI As Integer = 0
                                ' The host-page list on frmDataMine has no usable list-view Tag,
                                ' so each selected item's own Tag supplies the computer ID of its
                                ' entry.
                                ltArgs = New EvvaLinCommandArgs(DirectCast(sourceControl, ListView).SelectedItems.Count - 1) {}

                                For Each selectedItem As ListViewItem In thisargs.ListItems
                                    Dim tmp As EvvaLinCommandArgs = New EvvaLinCommandArgs(thisargs)
                                    tmp.computerID = CInt(selectedItem.Tag)
                                    tmp.ListItems(0) = selectedItem
                                    ltArgs(tI) = tmp
                                    tI += 1
                                Next

                                Return ltArgs
                            End If
                        ElseIf TypeOf sourceControl Is ListBox Then
                            ' A ListBox takes its computer ID from its own Tag when set, falling
                            ' back to the output form's computer; on other forms computerID stays
                            ' at its default.
                            thisargs.TargetForm = sourceControl.FindForm
                            thisargs.Nodekey = thisargs.TargetForm.Tag.ToString

                            If sourceControl.Tag IsNot Nothing Then
                                thisargs.computerID = CInt(sourceControl.Tag)
                            Else
                                If TypeOf thisargs.TargetForm Is frmOutput Then
                                    thisargs.computerID = DirectCast(thisargs.TargetForm, frmOutput).ComputerID
                                End If
                            End If
                        End If

                        ' Controls handled above without their own return (button, picture box,
                        ' plain label, tagged list view, list box) end with the single template
                        ' args.
                        ltArgs(0) = thisargs
                    End If

                ElseIf TypeOf sender Is TreeView Then
                    ' When the tree raises the event itself, the node saved earlier in m_SaVedNode
                    ' is the target, not the tree's current selection.
                    thisargs.Sender = DirectCast(sender, TreeView)
                    thisargs.Node = m_SaVedNode
                    Call FillLTANodeData(thisargs)
                    ltArgs(0) = thisargs

                ElseIf TypeOf sender Is System.Windows.Forms.Button Then
                    Dim parsedSender As Button = DirectCast(sender, Button)
                    thisargs.Sender = parsedSender
                    ' The button's Tag must convert to Integer; it becomes the computer ID.
                    thisargs.computerID = CInt(parsedSender.Tag)
                    thisargs.TargetForm = parsedSender.FindForm
                    thisargs.Nodekey = thisargs.TargetForm.Tag.ToString
                    ' The command name comes from the button's Name, not its caption, unlike menu
                    ' items which use their Text.
                    thisargs.CommandName = parsedSender.Name
                    If Not ProcessCommandArgs(thisargs, Nothing) Then Return ltArgs

                    ltArgs(0) = thisargs
                    parsedSender = Nothing
                ElseIf TypeOf sender Is TextBox Then
                    ' A TextBox sender is expected to come from a key event, so e is read as
                    ' KeyEventArgs.
                    Dim keyArgs As System.Windows.Forms.KeyEventArgs = DirectCast(e, System.Windows.Forms.KeyEventArgs)
                    Dim parsedSender As TextBox = DirectCast(sender, TextBox)
                    Dim tForm As Form = parsedSender.FindForm

                    ' On the console form, text containing a dot sets bCommandSent and returns
                    ' Nothing.
                    If String.CompareOrdinal(tForm.Name, "frmConsole") = 0 Then
                        If InStr(parsedSender.Text, ".") > 0 Then
                            Dim temp() As String = modUtil.SplitString(parsedSender.Text, ".")
                            bCommandSent = True
                            Return Nothing
                        End If
                    ElseIf String.CompareOrdinal(tForm.Name, "frmAlerts") = 0 Then
                        Dim TheForm As frmAlerts = DirectCast(tForm, frmAlerts)
                        Dim SendStr As String = ""
                        ' The message is the user ID, the current time and the typed text, joined
                        ' by "~".
                        SendStr = g_Permissions.User.UserID & "~" & Now() & "~" & TheForm.txtInput.Text
                        SendMsg2Tech(SendStr, TheForm.lstTechs.SelectedItems(0).Tag.ToString)            'lstTechs.SelectedItems(0).Tag is the count of techname, selectedIndex starts at 0 so 0 = 1 techname selected, 1 = 2 technames selected...
                        ' Refreshes the alert form so the sent message appears.
                        TheForm.displayData()
                    End If
                    ' The TextBox path never stores a target, so the caller gets the array with a
                    ' Nothing slot.
                    tForm = Nothing
                    parsedSender = Nothing
                    keyArgs = Nothing
                ElseIf TypeOf sender Is LTGauge Then
                    ' A gauge passes its data view ID as the command ID. The Nodekey depends on
                    ' whether the gauge sits on the main form or on the dashboard, where the
                    ' gauge's Name is appended.
                    thisargs.CommandID = DirectCast(sender, LTGauge).DataViewID
                    If TypeOf DirectCast(sender, LTGauge).FindForm() Is frmMain Then
                        thisargs.Nodekey = "Dataview Main"
                    ElseIf TypeOf DirectCast(sender, LTGauge).FindForm() Is frmMainDash Then
                        thisargs.Nodekey = "Dataview Dash\" & DirectCast(sender, LTGauge).Name
                    End If
                    ltArgs(0) = thisargs
                ElseIf TypeOf sender Is LinkLabel Then
                    Dim parsedSender As LinkLabel = DirectCast(sender, LinkLabel)
                    thisargs.Sender = parsedSender
                    thisargs.TargetForm = parsedSender.FindForm
                    ' The link label's Tag must be non-null; its text becomes the Nodekey.
                    thisargs.Nodekey = parsedSender.Tag.ToString
                    ltArgs(0) = thisargs
                    parsedSender = Nothing
                End If
            End If
        Catch ex As Exception
            ' Exceptions from every branch end here. They are logged under this method's name and
            ' execution continues to the final return.
            g_Logger.LogEventHandler("GetCommandLocation", ex)
        End Try

        ' After an exception, this can be an array in which only some slots have been filled.
        Return ltArgs
    End Function

    End Module
