' Helpers that give WinForms list views a refill cycle, a shared right-click menu, column-click
' sorting and scroll-position access. PrepareListView must be called before new items are
' appended, and FinishListView after, with the same ListViewState. FinishListView removes the old
' items that Prepare counted, restores the sorter and selection, and attaches the Copy, Search,
' Print and Export entries. Those entries are clones of the four module-level MenuItems, and each
' handler finds its list view through the menu's SourceControl. colSort keeps the last sorted
' column in one module-level field and marks that header's text with a direction prefix.
Imports System.Runtime.InteropServices

Module modListView

    ''' <summary>
    ''' These are templates: ListView_AddCommonMenu adds clones of them and compares against these
    ''' same captions to find existing entries, so a caption changed here must also be changed
    ''' there.
    ''' </summary>
    Public PrnMenu As New MenuItem("Print List", AddressOf PrintListView)
    Public ExcMenu As New MenuItem("Export to Excel", AddressOf PrintListView2)
    Public SearchMenu As New MenuItem("Search List", AddressOf SearchListView)
    Public CopyMenu As New MenuItem("Copy Text", AddressOf CopyListView)

    ''' <summary>
    ''' Header that colSort last clicked, shared by every list view wired to colSort; its text
    ''' carries the "&gt; " or "&lt; " prefix, which colSort strips before moving on.
    ''' </summary>
    Private m_SortingColumn As System.Windows.Forms.ColumnHeader

    Public Function PrepareListView(ByRef lst As ListView) As ListViewState
        'PURPOSE: Prepare a Listview for adding items.
        'NOTES:   Does (in order):
        '         1) Record the existing sort
        '         2) Retain selected items (as array of index value)
        '         3) Suspend Visual changes
        '         4) Turn off sorting
        '         5) Set cursor to hourglass

        Dim lvs As New ListViewState
        With lst
            'save the current sort
            lvs.CurSort = .ListViewItemSorter

            'Retain Selected (by saving the indexes of selected items)
            Dim I As ListViewItem
            ' These are positions before the refill, so FinishListView reselects the same
            ' positions, not necessarily the same items.
            For Each I In lst.SelectedItems
                lvs.SelectedIndexes.Add(I.Index)
            Next

            'Suspend screen repaint and save item count
            .BeginUpdate()
            ' FinishListView removes exactly this many items from the front, so the caller's new
            ' items must end up after these.
            lvs.Items = .Items.Count

            'Turn off sorting
            .ListViewItemSorter = Nothing

            'Show hourglass
            .Cursor = Cursors.WaitCursor

        End With
        lvs.listviewctl = lst
        Return lvs
    End Function
    Public Sub FinishListView(ByRef lvs As ListViewState, Optional setColWidth As Boolean = True)

        'Remove the existing items
        With lvs
            Dim i As Integer
            ' Removing index 0 this many times drops the old rows at the front; for example, 5 old
            ' rows plus 8 added rows leaves the 8 new ones.
            For i = 1 To .Items
                .listviewctl.Items.RemoveAt(0)
            Next
            ' Assigning the saved comparer back makes the ListView sort again, this time over the
            ' new items only.
            .listviewctl.ListViewItemSorter = .CurSort

            If setColWidth Then
                setColumnWidth(.listviewctl, .maxwidth)
            End If

            'Restore Selected Items
            Try
                For Each i In .SelectedIndexes
                    ' Stored positions past the new end are skipped, and the empty Catch ignores
                    ' any other failure while reselecting.
                    If i < .listviewctl.Items.Count Then
                        .listviewctl.Items(i).Selected = True
                    End If
                Next i
            Catch
            End Try

            'Restore the cursor
            .listviewctl.Cursor = Cursors.Default
            ' This runs on every refill; the helper adds only the entries that are not already
            ' present.
            ListView_AddCommonMenu(.ListViewCtl)
            'Resume screen repaint
            .listviewctl.EndUpdate()
            .listviewctl.Update()

        End With
        ' lvs is ByRef, so this clears the caller's variable and the state cannot be reused after
        ' finishing.
        lvs = Nothing
    End Sub



    Friend Sub ListView_AddCommonMenu(ByRef listview As System.Windows.Forms.ListView)

        ' An existing menu is kept and only missing entries are appended; otherwise a new menu
        ' gets all four, in the order Copy, Search, Print, Export.
        If listview.ContextMenu IsNot Nothing Then
            Dim copy, print, search, excel As Boolean
            copy = False
            print = False
            search = False
            excel = False
            ' Entries are recognised by caption alone, so an item with the same text but another
            ' handler also counts as present.
            For Each m As System.Windows.Forms.MenuItem In listview.ContextMenu.MenuItems
                If m.Text = "Copy Text" Then
                    copy = True
                ElseIf m.Text = "Print List" Then
                    print = True
                ElseIf m.Text = "Search List" Then
                    search = True
                ElseIf m.Text = "Export to Excel" Then
                    excel = True
                End If

            Next

            If copy = False Then
                ' CloneMenu gives each control its own MenuItem with the same Click handler as the
                ' template.
                listview.ContextMenu.MenuItems.Add(CopyMenu.CloneMenu)

            End If

            If search = False Then

                listview.ContextMenu.MenuItems.Add(SearchMenu.CloneMenu)

            End If

            If print = False Then


                listview.ContextMenu.MenuItems.Add(PrnMenu.CloneMenu)

            End If


            If excel = False Then

                listview.ContextMenu.MenuItems.Add(ExcMenu.CloneMenu)

            End If
            copy = False
            print = False
            search = False
            excel = False
        Else


            listview.ContextMenu = New System.Windows.Forms.ContextMenu

            listview.ContextMenu.MenuItems.Add(CopyMenu.CloneMenu)

            listview.ContextMenu.MenuItems.Add(SearchMenu.CloneMenu)

            listview.ContextMenu.MenuItems.Add(PrnMenu.CloneMenu)

            listview.ContextMenu.MenuItems.Add(ExcMenu.CloneMenu)

        End If


    End Sub

    Friend Sub CopyListView(ByVal sender As Object, ByVal e As EventArgs)
        Dim mnu As MenuItem = CType(sender, MenuItem)
        ' The menu reports the control it was opened on, which is how one shared handler serves
        ' every list view.
        Dim listview As ListView = CType(mnu.GetContextMenu().SourceControl, ListView)

        ' Mouse X is made relative to the form's left edge; for an MDI child, the parent's left is
        ' subtracted as well.
        Dim mouseX As Integer = System.Windows.Forms.Control.MousePosition.X - listview.FindForm().Left
        If listview.FindForm.MdiParent IsNot Nothing Then
            mouseX -= listview.FindForm.ParentForm.Left
        End If
        Try
            If listview.SelectedItems.Count = 1 Then

                Dim lvsi As ScrollInfoStruct
                lvsi.fMask = 23
                lvsi.cbSize = Marshal.SizeOf(lvsi)
                ' nPos is the horizontal scroll offset; adding it to mouseX lets the column search
                ' work in content coordinates.
                LibWrap.GetScrollInfo(listview.Handle, SB_HORZ, lvsi)
                Dim offset As Integer = 0
                Dim ch As ColumnHeader = Nothing
                ' Column widths are summed until the total passes the pointer; for example, widths
                ' 100, 150, 80 with mouseX 180 and nPos 40 give 220, which is below 250, so the
                ' loop stops on the second column.
                For Each column As ColumnHeader In listview.Columns
                    ch = column
                    offset += ch.Width
                    If mouseX + lvsi.nPos < offset Then
                        Exit For
                    End If
                Next
                ' A click to the right of the last column copies nothing.
                If mouseX + lvsi.nPos > offset Then
                    lvsi = New ScrollInfoStruct
                    Exit Sub
                End If
                Dim indx As Integer = ch.Index
                offset -= ch.Width + lvsi.nPos
                lvsi = New ScrollInfoStruct
                If indx > -1 And indx < listview.Columns.Count Then
                    ' Only the cell under the pointer in the selected row goes to the clipboard;
                    ' True keeps the data after the application exits.
                    Clipboard.SetDataObject(listview.SelectedItems(0).SubItems(indx).Text, True)
                End If
            ElseIf listview.SelectedItems.Count > 1 Then
                Dim clipboardText As String = ""
                For Each lvItem As ListViewItem In listview.SelectedItems
                    For Each lvSubItem As ListViewItem.ListViewSubItem In lvItem.SubItems
                        ' Every cell is followed by ", ", including the last, so cells A and B
                        ' give the line "A, B, " followed by CRLF.
                        clipboardText &= lvSubItem.Text & ", "
                    Next
                    clipboardText &= vbCrLf
                Next
                ' NUL characters become spaces before the text is placed on the clipboard.
                Clipboard.SetDataObject(clipboardText.Replace(ChrW(0), " "), True)

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Copy Text", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Try

    End Sub

    Friend Sub SearchListView(ByVal sender As Object, ByVal e As EventArgs)
        Dim mnu As MenuItem = CType(sender, MenuItem)
        Dim listview As ListView = CType(mnu.GetContextMenu().SourceControl, ListView)
        ' Errors here are swallowed silently, unlike in the other menu handlers, which show a
        ' warning.
        Try
            Dim frmsearch As New frmSearchBox
            ' The selection changes only when the dialog returns OK; cancelling leaves it as it
            ' was.
            If frmsearch.ShowDialog(listview.FindForm()) = DialogResult.OK Then
                For Each lvItem As ListViewItem In listview.Items
                    lvItem.Selected = False
                Next

                For Each lvItem As ListViewItem In listview.Items
                    For Each lvSubItem As ListViewItem.ListViewSubItem In lvItem.SubItems
                        ' This is a case-insensitive substring match on every cell, the item text
                        ' included. A blank search trims to empty, which IndexOf finds at 0, so
                        ' every item gets selected.
                        If lvSubItem.Text.ToLower.IndexOf(frmsearch.txtSearch.Text.Trim.ToLower) > -1 Then
                            lvItem.Selected = True
                            Exit For
                        End If
                    Next
                Next
            End If
            frmsearch.Dispose()
            frmsearch = Nothing
        Catch ex As Exception

        End Try

    End Sub


    Friend Sub PrintListView(ByVal sender As Object, ByVal e As EventArgs)
        Dim mnu As MenuItem = CType(sender, MenuItem)
        Dim listview As ListView = CType(mnu.GetContextMenu().SourceControl, ListView)
        Try

            Dim plv As New clsPrintListView
            plv.Printer = objConfig.Printer

            Dim shiftdown As Boolean = False
            ' GetAsyncKeyState is negative while Shift (virtual key 16) is held, and then Print
            ' List takes the same call as Export to Excel.
            shiftdown = LibWrap.GetAsyncKeyState(16) < 0
            If shiftdown Then

                plv.psPrintListView(listview, True, Nothing, "")
            Else

                plv.pListView(listview)
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Print List", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    Friend Sub PrintListView2(ByVal sender As Object, ByVal e As EventArgs)
        Dim mnu As MenuItem = CType(sender, MenuItem)
        Dim listview As ListView = CType(mnu.GetContextMenu().SourceControl, ListView)
        Try

            Dim plv As New clsPrintListView
            plv.Printer = objConfig.Printer
            ' Same call and arguments as the Shift branch of PrintListView.
            plv.psPrintListView(listview, True, Nothing, "")

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Export to Excel", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Try

    End Sub

    Friend Sub colSort(ByVal sender As Object, ByVal e As ColumnClickEventArgs)

        Dim clickedCol As System.Windows.Forms.ColumnHeader = CType(CType(sender,  _
            System.Windows.Forms.ListView).Columns(e.Column), _
            System.Windows.Forms.ColumnHeader)

        Dim newSortingOrder As System.Windows.Forms.SortOrder

        ' The first click on any header starts in ascending order.
        If m_SortingColumn Is Nothing Then

            newSortingOrder = System.Windows.Forms.SortOrder.Ascending

        Else

            ' Repeat clicks on one header toggle: a "> " prefix means ascending now, so the next
            ' sort is descending, and anything else goes back to ascending. For example, Name
            ' becomes "> Name", then "< Name", then "> Name".
            If clickedCol.Equals(m_SortingColumn) Then

                If m_SortingColumn.Text.StartsWith("> ") Then

                    newSortingOrder = System.Windows.Forms.SortOrder.Descending
                Else

                    newSortingOrder = System.Windows.Forms.SortOrder.Ascending
                End If
            Else

                newSortingOrder = System.Windows.Forms.SortOrder.Ascending
            End If

            ' Drops the two-character prefix from the previous header before the clicked one is
            ' marked; this relies on every header stored here having been prefixed below.
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If

        m_SortingColumn = clickedCol

        If newSortingOrder = System.Windows.Forms.SortOrder.Ascending Then
            m_SortingColumn.Text = "> " + m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " + m_SortingColumn.Text
        End If

        ' The comparer gets the column index and a descending flag, and Sort then applies it.
        CType(sender, System.Windows.Forms.ListView).ListViewItemSorter = _
            New ListViewItemComparer(e.Column, (newSortingOrder = System.Windows.Forms.SortOrder.Descending))

        CType(sender,  _
              System.Windows.Forms.ListView).Sort()

    End Sub


    Friend Sub SetScrollPos(ByRef ctr As Control, ByVal Pos As Integer)
        'PURPOSE: Restore the scroll position on a listview using windows API framework.
        Try
            Dim lvsi As ScrollInfoStruct
            ' SIF_POS limits the call to the position field, and the final True asks for the
            ' scrollbar to be redrawn.
            lvsi.fMask = SIF_POS
            lvsi.nPos = Pos
            lvsi.cbSize = Marshal.SizeOf(lvsi)
            LibWrap.SetScrollInfo(ctr.Handle, SB_VERT, lvsi, True)
            lvsi = New ScrollInfoStruct
        Catch
        End Try
    End Sub
    Friend Function GetScrollPos(ByRef ctr As Control) As Integer
        'PURPOSE: Get the scroll position on a listview using windows API framework.
        Try
            Dim lvsi As ScrollInfoStruct
            lvsi.fMask = SIF_POS
            lvsi.cbSize = Marshal.SizeOf(lvsi)
            LibWrap.GetScrollInfo(ctr.Handle, SB_VERT, lvsi)
            ' If the API call throws, the Catch leaves the return value at its default of 0.
            GetScrollPos = lvsi.nPos
            lvsi = New ScrollInfoStruct
        Catch
        End Try
    End Function
    Private Sub TabletoListView(ByRef table As String, ByRef lv As ListView)
        ' An empty name returns before the list is cleared.
        If table.Length <= 0 Then Exit Sub
        lv.Items.Clear()
        ' The table name is concatenated into the statement, and each result row's Field value
        ' becomes one item with one empty subitem.
        Dim ds As DataSet = objdbfrm.ExecuteDataTable("show columns from " & table)
        If ds IsNot Nothing Then
            Dim dr As DataRow
            lv.Items.Clear()
            If ds.Tables(0).Rows.Count > 0 Then
                For Each dr In ds.Tables(0).Rows
                    With lv.Items.Add(dr("Field").ToString)
                        .SubItems.Add("")
                    End With
                Next
            End If
            ds.Dispose()
        End If
        ds = Nothing
    End Sub

    Public Class ListViewState

        ''' <summary>
        ''' Comparer saved by PrepareListView and put back by FinishListView.
        ''' </summary>
        Public CurSort As System.Collections.IComparer
        Public SelectedIndexes As ArrayList
        Public ScrollPos As Integer
        Public ListViewCtl As ListView
        ''' <summary>
        ''' Item count at preparation time, used as the number of leading items to remove.
        ''' </summary>
        Public Items As Integer
        ''' <summary>
        ''' Passed to setColumnWidth when FinishListView sizes the columns.
        ''' </summary>
        Public MaxWidth As Integer = 350
        Public Sub New()
            'constructor
            Me.SelectedIndexes = New ArrayList
        End Sub

    End Class
End Module
