' Drives the Tables and Fields tabs of a dataview designer form. Tables move from the available
' tables tree into listViewTables, and their columns, read with a MySQL DESCRIBE, go into a table,
' column and type tree in treeViewFields. Columns then move from that tree into listViewFields,
' where each row keeps its settings in fixed subitem positions. Each grid has a load and save
' pair: a selection change calls load, which offers to save pending edits to the row index stored
' in the grid's Tag, copies the new row into the editors and stores its index. Enabled Apply and
' Cancel buttons act as the pending-change marker, and filter and format settings travel as
' comma-separated strings in which ";;" stands for a comma.
Imports System.Drawing.Drawing2D
Imports EvvaLin.Data
Imports EvvaLin.Data.QueryBuilder


Partial Public Class frmDataviewCreator
    Inherits Form

#Region "Tab Table Code"


#Region "Tab Table Available Tables"

    ''' <summary>
    ''' Adds the selected available table to the tables grid with no join, then builds its node in
    ''' the fields tree: one child per column and, below each child, one node holding the column
    ''' type. Table and column texts in the fields tree are lowercased, and the lookups by table
    ''' name elsewhere in this file compare against lowercased text. With nothing selected it
    ''' returns without change.
    ''' </summary>
    Private Sub addTable()

        If treeViewAvailableTables.SelectedNode Is Nothing Then

            Return

        End If

        'create listview item for the table
        With listViewTables.Items.Add(treeViewAvailableTables.SelectedNode.Text)

            ' Subitems 1 to 4 are join type, joined table, source column and joined column;
            ' loadTable and saveTable read and write them by these positions.
            .SubItems.Add("No Join")
            .SubItems.Add("")
            .SubItems.Add("")
            .SubItems.Add("")

        End With

        'create treeview parent node for the selected table
        treeViewFields.BeginUpdate()
        ' BeginUpdate above holds repainting of the fields tree until EndUpdate, after all column
        ' nodes are in place.
        Dim objMainTreeNode As TreeNode = treeViewFields.Nodes.Add(treeViewAvailableTables.SelectedNode.Text.ToLower)

        'get table columns
        Using objTableColumns As DataSet = objdbfrm.ExecuteDataTable("Describe `" & treeViewAvailableTables.SelectedNode.Text.Replace("`", "``") & "`;")

            ' The DESCRIBE query above wraps the name in backticks and doubles any backtick inside
            ' it, so a name like a`b is sent as `a``b`. A Nothing result or an empty row set
            ' leaves the new table node without children.
            If objTableColumns IsNot Nothing Then
                If objTableColumns.Tables(0).Rows.Count > 0 Then

                    For Each objcolumn As DataRow In objTableColumns.Tables(0).Rows

                        'create child node for the selected table column
                        With objMainTreeNode.Nodes.Add(objcolumn("Field").ToString.ToLower)

                            ' The grandchild holds the type text exactly as DESCRIBE returns it,
                            ' under the lowercased column name.
                            .Nodes.Add(objcolumn("Type").ToString)

                        End With

                    Next

                End If
            End If

        End Using

        'remove selected table from available tables
        treeViewAvailableTables.SelectedNode.Remove()
        ' The table has been taken out of the available tree, so it cannot be added a second time
        ' until the remove command puts it back.
        treeViewFields.EndUpdate()

    End Sub

    ''' <summary>
    ''' Double-clicking an available table does the same as the context menu's add command.
    ''' </summary>
    Private Sub treeViewAvailableTables_DoubleClick(
    sender As System.Object,
    e As System.EventArgs) _
    Handles treeViewAvailableTables.DoubleClick

        addTable()

    End Sub

#End Region

#Region "Tab Table Tables Grid"

    ''' <summary>
    ''' Also fires when the selection is cleared; loadTable then hides the join editors.
    ''' </summary>
    Private Sub listViewTables_SelectedIndexChanged(
    sender As System.Object,
    e As System.EventArgs) _
    Handles listViewTables.SelectedIndexChanged

        loadTable()

    End Sub

    ''' <summary>
    ''' Loads the selected table row into the join editors. The save prompt comes first because
    ''' saveTable writes to the index still held in listViewTables.Tag, which is the row loaded
    ''' before, while the grid's selection has already moved to the new row.
    ''' </summary>
    Public Sub loadTable()

        If buttonTableApply.Enabled = True AndAlso MsgBox("Changes were detected, do you want to save?", _
          MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            saveTable()
        End If

        If listViewTables.SelectedItems.Count > 0 Then

            ' An empty or "No Join" join type selects the first join type entry; any other stored
            ' text is selected by value.
            If listViewTables.SelectedItems(0).SubItems(1).Text.ToString = "" OrElse listViewTables.SelectedItems(0).SubItems(1).Text.ToString = "No Join" Then
                comboBoxTableJoinType.SelectedIndex = 0
            Else
                comboBoxTableJoinType.SelectedItem = listViewTables.SelectedItems(0).SubItems(1).Text.ToString
            End If

            ' The source column list is rebuilt from a fresh DESCRIBE of the selected table, with
            ' a leading blank entry so an empty stored column can still be shown.
            comboBoxTableSourceColumn.Items.Clear()
            comboBoxTableSourceColumn.Items.Add("")
            Using dataSetSourceColumns As DataSet = objdbfrm.ExecuteDataTable("Describe `" & listViewTables.SelectedItems(0).SubItems(0).Text.ToString.Replace("`", "``") & "`;")
                If dataSetSourceColumns IsNot Nothing Then
                    If dataSetSourceColumns.Tables(0).Rows.Count > 0 Then

                        For Each dataRowSourceColumn As DataRow In dataSetSourceColumns.Tables(0).Rows
                            comboBoxTableSourceColumn.Items.Add(dataRowSourceColumn("Field").ToString.ToLower)
                        Next

                    End If
                End If
            End Using
            ' Saved source columns come from this combo, whose entries are lowercased column
            ' names, so a stored value matches one of the entries added above.
            comboBoxTableSourceColumn.SelectedItem = listViewTables.SelectedItems(0).SubItems(3).Text

            ' Joined table choices are a blank entry plus every other table in the grid, with the
            ' selected table left out by a case-insensitive comparison.
            comboBoxTableJoinedTable.Items.Clear()
            comboBoxTableJoinedTable.Items.Add("")
            For Each listViewItemJoinedTable As ListViewItem In listViewTables.Items
                If listViewItemJoinedTable.Text.ToLower <> listViewTables.SelectedItems(0).SubItems(0).Text.ToLower Then
                    comboBoxTableJoinedTable.Items.Add(listViewItemJoinedTable.Text)
                End If
            Next

            comboBoxTableJoinedTable.SelectedItem = listViewTables.SelectedItems(0).SubItems(2).Text

            ' The joined column list is refilled for the stored joined table before the stored
            ' joined column is selected; an empty stored table leaves the list as it was.
            populateComboBoxTableJoinedColumn(listViewTables.SelectedItems(0).SubItems(2).Text)
            comboBoxTableJoinedColumn.SelectedItem = listViewTables.SelectedItems(0).SubItems(4).Text

            ' Records which row is being edited; saveTable writes back to this index, not to the
            ' current selection.
            listViewTables.Tag = listViewTables.SelectedIndices(0)

            panelTableJoinModifiers.Visible = True

        Else

            panelTableJoinModifiers.Visible = False

        End If
        ' The combo assignments above raise TextChanged, which enables Apply and Cancel; disabling
        ' both last leaves a freshly loaded row with no pending changes.
        buttonTableCancel.Enabled = False
        buttonTableApply.Enabled = False

    End Sub

    ''' <summary>
    ''' Refills the joined column list with a blank entry followed by the lowercased column names of
    ''' the given table. An empty table name returns before the list is cleared, so its previous
    ''' entries stay.
    ''' </summary>
    Private Sub populateComboBoxTableJoinedColumn(table As String)
        If table.Length = 0 Then Return

        comboBoxTableJoinedColumn.Items.Clear()
        comboBoxTableJoinedColumn.Items.Add("")
        Using objTableColumns As DataSet = objdbfrm.ExecuteDataTable("Describe `" & table.Replace("`", "``") & "`;")

            If objTableColumns IsNot Nothing Then
                If objTableColumns.Tables(0).Rows.Count > 0 Then

                    For Each objColumn As DataRow In objTableColumns.Tables(0).Rows
                        comboBoxTableJoinedColumn.Items.Add(objColumn("Field").ToString.ToLower)
                    Next

                End If
            End If

        End Using
    End Sub

    ''' <summary>
    ''' Picking another joined table refreshes the columns offered for the join.
    ''' </summary>
    Private Sub comboBoxTableJoinedTable_SelectedIndexChanged(
    sender As System.Object,
    e As System.EventArgs) _
    Handles comboBoxTableJoinedTable.SelectedIndexChanged
        populateComboBoxTableJoinedColumn(comboBoxTableJoinedTable.Text)

    End Sub


    ''' <summary>
    ''' Any text change in the four join combos marks the row as edited, which makes loadTable ask
    ''' about saving before it switches rows.
    ''' </summary>
    Private Sub comboBoxTable_TextChanged(
    sender As System.Object,
    e As System.EventArgs) _
    Handles comboBoxTableJoinedColumn.TextChanged, _
            comboBoxTableJoinedTable.TextChanged, _
            comboBoxTableSourceColumn.TextChanged, _
            comboBoxTableJoinType.TextChanged

        buttonTableApply.Enabled = True
        buttonTableCancel.Enabled = True

    End Sub

    ''' <summary>
    ''' Writes the join editors back into the row whose index loadTable stored in
    ''' listViewTables.Tag. A join type other than "No Join" needs joined table, source column and
    ''' joined column; if any is empty, a message is shown, nothing is written and Apply stays
    ''' enabled. With "No Join" the three join subitems are cleared.
    ''' </summary>
    Public Sub saveTable()

        If comboBoxTableJoinType.Text <> "No Join" Then
            If comboBoxTableJoinedTable.Text = "" _
            Or comboBoxTableSourceColumn.Text = "" _
            Or comboBoxTableJoinedColumn.Text = "" _
            Then
                MsgBox("All Join Properties must be filled out or select No Join as the Join Type.", _
                MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If

        ' A Tag that was never set converts to 0, the first row.
        With listViewTables.Items(CType(listViewTables.Tag, Integer))

            If comboBoxTableJoinType.Text <> "No Join" Then
                .SubItems(1).Text = comboBoxTableJoinType.Text
                .SubItems(2).Text = comboBoxTableJoinedTable.Text
                .SubItems(3).Text = comboBoxTableSourceColumn.Text
                .SubItems(4).Text = comboBoxTableJoinedColumn.Text
            Else
                ' "No Join" is stored as the join type text, which loadTable maps back to the
                ' first join type entry.
                .SubItems(1).Text = comboBoxTableJoinType.Text
                .SubItems(2).Text = ""
                .SubItems(3).Text = ""
                .SubItems(4).Text = ""
            End If

            buttonTableApply.Enabled = False
            buttonTableCancel.Enabled = False

        End With

    End Sub

    ''' <summary>
    ''' Apply writes the editors into the row recorded by the last loadTable call.
    ''' </summary>
    Private Sub buttonTableApply_Click(
    sender As System.Object,
    e As System.EventArgs) _
    Handles buttonTableApply.Click

        saveTable()

    End Sub

    ''' <summary>
    ''' Because Apply is still enabled when Cancel is clicked, loadTable first asks whether to save;
    ''' answering No reloads the row's stored subitems and so drops the edits.
    ''' </summary>
    Private Sub buttonTableCancel_Click(
    sender As System.Object,
    e As System.EventArgs) _
    Handles buttonTableCancel.Click

        loadTable()

    End Sub

#Region "Right Click Option"

    ''' <summary>
    ''' Moves the selected table one row up by removing it and reinserting it one index earlier, for
    ''' example from index 2 to 1. With no selection, or with the first row selected, nothing moves.
    ''' </summary>
    Private Sub MoveUpToolStripMenuItem_Click(
    sender As Object,
    e As EventArgs) _
    Handles tableListMoveUpToolStripMenuItem.Click

        If listViewTables.SelectedItems.Count < 1 _
        OrElse listViewTables.SelectedIndices(0) = 0 _
        Then
            Exit Sub
        End If

        Dim intSelectedTableIndex As Integer = listViewTables.SelectedIndices(0)
        Dim objListViewItem As ListViewItem = listViewTables.Items(intSelectedTableIndex)

        listViewTables.Items.Remove(objListViewItem)
        listViewTables.Items.Insert(intSelectedTableIndex - 1, objListViewItem)

    End Sub

    ''' <summary>
    ''' Moves the selected table one row down; the last row, whose index is at least Count minus 1,
    ''' stays in place. The reinserted item is selected again.
    ''' </summary>
    Private Sub MoveDownToolStripMenuItem_Click(
    ByVal sender As System.Object,
    ByVal e As System.EventArgs) _
    Handles tableListMoveDownToolStripMenuItem.Click

        If listViewTables.SelectedItems.Count < 1 _
        OrElse listViewTables.SelectedIndices(0) >= (listViewTables.Items.Count - 1) _
        Then
            Exit Sub
        End If

        Dim intSelectedTableIndex As Integer = listViewTables.SelectedIndices(0)
        Dim objListViewItem As ListViewItem = listViewTables.Items(listViewTables.SelectedIndices(0))

        listViewTables.Items.Remove(objListViewItem)
        listViewTables.Items.Insert(
        intSelectedTableIndex + 1,
        objListViewItem
        ).Selected = True
    End Sub

    Private Sub AddTableToolStripMenuItem_Click(
    sender As Object,
    e As System.EventArgs) _
    Handles tableTreeAddTableToolStripMenuItem.Click

        addTable()

    End Sub

    ''' <summary>
    ''' Left-pads data with zeros up to width characters: Pad("7", 3) gives "007", since three minus
    ''' one length gives two zeros.
    ''' </summary>
    Public Shared Function Pad(
    data As String,
    width As Integer) _
    As String

        'get the zeros
        Dim zeros As New String("0"c, width - Len(data))
        'append the zeros to the actual data
        Return zeros & data

    End Function

    ''' <summary>
    ''' With no table row selected nothing is removed. The table's fields are dropped from the field
    ''' list by subitem 11, and its tree node goes back to the available tables.
    ''' </summary>
    Private Sub RemoveToolStripMenuItem_Click(
    sender As Object,
    e As System.EventArgs) _
    Handles tableListRemoveToolStripMenuItem.Click

        If listViewTables.SelectedItems.Count = 0 Then Return

        'List View Fields
        For Each objFieldListViewItem As ListViewItem In listViewFields.Items
            ' Subitem 11 holds the lowercased table name taken from the fields tree, so it is
            ' compared with the lowercased grid text.
            If objFieldListViewItem.SubItems(11).Text = listViewTables.SelectedItems(0).Text.ToLower Then
                objFieldListViewItem.Remove()
            End If
        Next

        'Tree View Fields
        For Each objFieldTreeNode As TreeNode In treeViewFields.Nodes
            ' Table nodes in the fields tree were added with lowercased text, hence the lowercased
            ' comparison.
            If objFieldTreeNode.Text = listViewTables.SelectedItems(0).Text.ToLower Then
                objFieldTreeNode.Nodes.Clear()
                ' The grid keeps the name in the case it had in the available tree, so the table
                ' goes back under its first spelling.
                treeViewAvailableTables.Nodes.Add(listViewTables.SelectedItems(0).Text)
                objFieldTreeNode.Remove()
            End If
        Next

        'List View Tables
        listViewTables.SelectedItems(0).Remove()

    End Sub

#End Region

#End Region

#End Region

#Region "Tab Field Code"

#Region "Tab Fields Available Fields Control"

    ''' <summary>
    ''' Double-clicking a node in the fields tree tries to add it as a column.
    ''' </summary>
    Private Sub treeViewFields_DoubleClick(
    sender As System.Object,
    e As System.EventArgs) _
    Handles treeViewFields.DoubleClick

        addColumn()

    End Sub

    ''' <summary>
    ''' Turns a selected column node into a listViewFields row with default settings and removes the
    ''' node, so the same column cannot be added twice; the remove column command reattaches it.
    ''' Nothing happens unless NodeDepth returns 2 for the selected node's FullPath, and the node's
    ''' Parent is then read as its table.
    ''' </summary>
    Private Sub addColumn()

        If treeViewFields.SelectedNode Is Nothing Then

            Exit Sub

        End If

        If NodeDepth(treeViewFields.SelectedNode.FullPath) = 2 Then
            'child node selected

            'set selectednode to nodeobject
            Dim nodeObject As TreeNode = treeViewFields.SelectedNode

            ' The new column's show order is one more than the highest order kept in the subitem 2
            ' tags: with tags 1 and 3 present it gets 4, and in an empty list it gets 1. A tag
            ' that was never set counts as 0.
            Dim intMaxColumnCount As Integer = 0
            For Each tempItem As ListViewItem In listViewFields.Items
                intMaxColumnCount = Math.Max(intMaxColumnCount, CType(tempItem.SubItems(2).Tag, Integer))
            Next

            'add new column to selected table
            With listViewFields.Items.Add("`" & nodeObject.Parent.Text & " " & nodeObject.Text & "`")

                'set all the subitems to the default values
                .SubItems.Add(nodeObject.Parent.Text & ".`" & nodeObject.Text & "`")
                ' Subitem 0 above is the display name, for table orders and column id "`orders
                ' id`", and subitem 1 is the expression orders.`id`. From here, subitems 2 to 13
                ' are: shown (with the order in its Tag), linking, sort, sort direction, group by,
                ' hidden, ID column, WHERE comparator, compare value, table name, filter string
                ' and format string.
                .SubItems.Add("True").Tag = intMaxColumnCount + 1
                .SubItems.Add("No Linking")
                .SubItems.Add("False")
                .SubItems.Add("Ascending")
                .SubItems.Add("False")
                .SubItems.Add("False")
                .SubItems.Add("False")
                .SubItems.Add("")
                .SubItems.Add("")
                ' Subitem 11 keeps the table name, which both remove commands use to find the rows
                ' and nodes of a table.
                .SubItems.Add(nodeObject.Parent.Text)
                .SubItems.Add("")
                .SubItems.Add("")
                ' The row's Tag keeps the tree node, so removing the column can put that same node
                ' back under its table.
                .Tag = nodeObject

            End With

            'remove column from the treeview
            treeViewFields.SelectedNode.Remove()

        End If
    End Sub

#End Region

#Region "Tab Field Column Grid"

    ''' <summary>
    ''' Also fires when the selection is cleared; loadColumn then hides the detail panel and its
    ''' groups.
    ''' </summary>
    Private Sub listViewFields_SelectedIndexChanged(
    sender As System.Object,
    e As System.EventArgs) _
    Handles listViewFields.SelectedIndexChanged

        loadColumn()

    End Sub

    ''' <summary>
    ''' Loads the selected field row into the column editors, following the same pattern as
    ''' loadTable: offer to save pending edits to the row in listViewFields.Tag, copy the subitems
    ''' into the editors, then store the new index. Empty WHERE, filter and format subitems turn
    ''' those parts off, and neutral defaults are loaded into their editors.
    ''' </summary>
    Private Sub loadColumn()

        If buttonFieldApply.Enabled = True _
        AndAlso MsgBox("Changes were detected, do you want to save?",
        MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            saveColumn()

        End If

        If listViewFields.SelectedItems.Count > 0 Then

            textBoxFieldColumnName.Text = listViewFields.SelectedItems(0).SubItems(0).Text.ToString
            textBoxFieldField.Text = listViewFields.SelectedItems(0).SubItems(1).Text.ToString

            ' A column that is not shown displays order 0 with the order box disabled; otherwise
            ' the box takes the stored order from subitem 2's Tag.
            If listViewFields.SelectedItems(0).SubItems(2).Text.ToString = "False" Then
                checkBoxFieldShowColumn.Checked = False
                NumericUpDownShowOrder.Enabled = False
                NumericUpDownShowOrder.Value = 0
            Else
                checkBoxFieldShowColumn.Checked = True
                NumericUpDownShowOrder.Enabled = True
                NumericUpDownShowOrder.Value = CInt(listViewFields.SelectedItems(0).SubItems(2).Tag)

            End If

            comboBoxFieldLinking.SelectedItem = listViewFields.SelectedItems(0).SubItems(3).Text.ToString

            If listViewFields.SelectedItems(0).SubItems(4).Text.ToString = "True" Then
                checkBoxFieldSort.Checked = True
            Else
                checkBoxFieldSort.Checked = False
            End If

            checkBoxFieldSortDirection.SelectedItem = listViewFields.SelectedItems(0).SubItems(5).Text.ToString

            If listViewFields.SelectedItems(0).SubItems(6).Text.ToString = "True" Then
                checkBoxFieldGroupBy.Checked = True
            Else
                checkBoxFieldGroupBy.Checked = False
            End If

            If listViewFields.SelectedItems(0).SubItems(7).Text.ToString = "True" Then
                checkBoxFieldHidden.Checked = True
            Else
                checkBoxFieldHidden.Checked = False
            End If

            If listViewFields.SelectedItems(0).SubItems(8).Text.ToString = "True" Then
                checkBoxFieldIDColumn.Checked = True
            Else
                checkBoxFieldIDColumn.Checked = False
            End If

#Region "WHERE Condition"
            ' An empty comparator in subitem 9 means no WHERE condition; the comparator then
            ' resets to its first entry and the compare value is cleared.
            If listViewFields.SelectedItems(0).SubItems(9).Text.ToString = "" Then
                comboBoxFieldComparor.SelectedIndex = 0
                textBoxFieldCompareTo.Text = ""
                checkBoxFieldHasWhereConditions.Checked = False
                groupBoxFieldWhereCondition.Visible = False
            Else
                textBoxFieldCompareTo.Text = listViewFields.SelectedItems(0).SubItems(10).Text.ToString
                comboBoxFieldComparor.SelectedItem = listViewFields.SelectedItems(0).SubItems(9).Text.ToString
                checkBoxFieldHasWhereConditions.Checked = True
                groupBoxFieldWhereCondition.Visible = True
            End If
#End Region

            ' An empty subitem 12 means no filter; "1,1,,0" loads the first filter type and
            ' compare mode, no fill text and exclude unchecked, so the hidden editors hold neutral
            ' values if the filter is turned on.
            If listViewFields.SelectedItems(0).SubItems(12).Text.ToString = "" Then
                loadFilter("1,1,,0")
                checkBoxFieldHasFilterControl.Checked = False
                groupBoxFieldFilterControl.Visible = False
            Else
                loadFilter(listViewFields.SelectedItems(0).SubItems(12).Text.ToString)
                checkBoxFieldHasFilterControl.Checked = True
                groupBoxFieldFilterControl.Visible = True
            End If

            ' An empty subitem 13 means no formatting; "A,,,1,,0,," is the eight-part base with
            ' font index 0, alignment index 1, divisor "0" and every other text empty.
            If listViewFields.SelectedItems(0).SubItems(13).Text.ToString = "" Then
                loadFormat("A,,,1,,0,,")
                checkBoxFieldHasFormatControl.Checked = False
                groupBoxFieldFormatControl.Visible = False
            Else
                loadFormat(listViewFields.SelectedItems(0).SubItems(13).Text.ToString)
                checkBoxFieldHasFormatControl.Checked = True
                groupBoxFieldFormatControl.Visible = True
            End If
            ' Records the edited row for saveColumn, which writes to this index rather than to the
            ' current selection.
            listViewFields.Tag = listViewFields.SelectedIndices(0)

            panelColumnDetails.Visible = True
        Else
            ' With no row selected, the detail panel and both option groups are hidden.
            groupBoxFieldFormatControl.Visible = False
            groupBoxFieldFilterControl.Visible = False
            panelColumnDetails.Visible = False
        End If

        ' Filling the editors above raised their change handlers; disabling Apply and Cancel here
        ' clears that pending-change mark.
        buttonFieldApply.Enabled = False
        buttonFieldCancel.Enabled = False

    End Sub

#Region "Filter"

    ''' <summary>
    ''' Reads the four comma-separated parts that GetFilter writes: filter type and compare mode as
    ''' one-based indexes, fill text with ";;" standing for a comma, and "1" for exclude. For
    ''' example, "3,1,a;;b,1" selects filter type index 2 and compare mode index 0, fills "a,b" and
    ''' checks exclude. A string with fewer than four parts throws IndexOutOfRangeException.
    ''' </summary>
    Private Sub loadFilter(filterString As String)


        Dim filterStringSplit As String() = filterString.Split(",")

        comboBoxFieldFilterType.SelectedIndex = CInt(filterStringSplit(0)) - 1
        comboBoxFieldCompareMode.SelectedIndex = CInt(filterStringSplit(1)) - 1
        textBoxFieldFillInfo.Text = filterStringSplit(2).Replace(";;", ",")
        If filterStringSplit(3) = "1" Then
            comboBoxFieldSearchExclude.Checked = True
        Else
            comboBoxFieldSearchExclude.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Builds the filter string that loadFilter reads back: indexes are stored one-based, and
    ''' commas in the fill text become ";;" so they don't add extra parts to the split.
    ''' </summary>
    Public Function GetFilter() As String
        GetFilter = ""
        GetFilter += CStr(comboBoxFieldFilterType.SelectedIndex + 1) & ","
        GetFilter += CStr(comboBoxFieldCompareMode.SelectedIndex + 1) & ","
        GetFilter += textBoxFieldFillInfo.Text.Replace(",", ";;") & ","
        If comboBoxFieldSearchExclude.Checked Then
            GetFilter += "1"
        Else
            GetFilter += "0"
        End If
    End Function


#End Region

#Region "Format"

    ''' <summary>
    ''' The first eight parts are font style ("A" for index 0), two color texts, alignment index,
    ''' null replacement, divisor, prefix and suffix. Each following group of six is: condition
    ''' index plus one, value, font style, two text values, and scope ("2" reads as Row, anything
    ''' else as Column). Commas inside the null replacement, prefix, suffix and condition values are
    ''' stored as ";;", as in the filter's fill text.
    ''' </summary>
    Private Sub loadFormat(ByVal formatString As String)

        Dim formatStringSplit As String() = formatString.Split(",")

        'A,,,1,,0,,
        If formatStringSplit(0) = "A" Then
            comboBoxFieldFontStyle.SelectedIndex = 0
        Else
            comboBoxFieldFontStyle.SelectedIndex = CInt(formatStringSplit(0))
        End If

        textBoxFieldForeColor.Text = formatStringSplit(1)
        textBoxFieldBackColor.Text = formatStringSplit(2)
        comboBoxFieldAlignment.SelectedIndex = CInt(formatStringSplit(3))
        textBoxFieldNullReplacement.Text = formatStringSplit(4).Replace(";;", ",")
        textBoxFieldDivisor.Text = formatStringSplit(5)
        textBoxFieldPrefix.Text = formatStringSplit(6).Replace(";;", ",")
        textBoxFieldSuffix.Text = formatStringSplit(7).Replace(";;", ",")

        listViewFieldConditions.Items.Clear()

        ' Condition groups are read only when there are more than 13 parts, that is, the 8 base
        ' parts plus at least one full group of 6; with 14 parts i is 8 only, and with 20 parts it
        ' is 8 and then 14.
        If formatStringSplit.Length > 13 Then

            For i As Integer = 8 To formatStringSplit.Length - 1 Step 6
                ' Each condition's display text is found by selecting the stored index in the
                ' condition combos and reading their Text, so these combos are left on the last
                ' condition's values.
                comboBoxFieldConditionCondition.SelectedIndex = CInt(formatStringSplit(i)) - 1
                With listViewFieldConditions.Items.Add(comboBoxFieldConditionCondition.Text)

                    .SubItems.Add(formatStringSplit(i + 1).Replace(";;", ","))
                    If formatStringSplit(i + 2) = "A" Then
                        comboBoxFieldConditionFontStyle.SelectedIndex = 0
                    Else
                        comboBoxFieldConditionFontStyle.SelectedIndex = CInt(formatStringSplit(i + 2))
                    End If
                    .SubItems.Add(comboBoxFieldConditionFontStyle.Text)
                    .SubItems.Add(formatStringSplit(i + 3))
                    .SubItems.Add(formatStringSplit(i + 4))
                    If formatStringSplit(i + 5) <> "2" Then
                        .SubItems.Add("Column")
                    Else
                        .SubItems.Add("Row")
                    End If
                End With
            Next

        End If
        ' Filling the condition list leaves no pending condition edit, so its Apply and Cancel
        ' start disabled.
        buttonFieldConditionApply.Enabled = False
        buttonFieldConditionCancel.Enabled = False

    End Sub

    ''' <summary>
    ''' Each condition is written as its condition index plus one, its value, font style ("A" for
    ''' index 0), two text values, and "2" for Row or "1" otherwise. The condition combos are
    ''' reselected to look up the indexes. The free texts have their commas written as ";;".
    ''' </summary>
    Private Function getFormat() As String
        getFormat = ""
        If comboBoxFieldFontStyle.SelectedIndex = 0 Then
            getFormat += "A,"
        Else
            getFormat += comboBoxFieldFontStyle.SelectedIndex.ToString + ","
        End If
        getFormat += textBoxFieldForeColor.Text + ","
        getFormat += textBoxFieldBackColor.Text + ","
        getFormat += CStr(comboBoxFieldAlignment.SelectedIndex) + ","
        getFormat += textBoxFieldNullReplacement.Text.Replace(",", ";;") + ","
        getFormat += textBoxFieldDivisor.Text + ","
        getFormat += textBoxFieldPrefix.Text.Replace(",", ";;") + ","
        getFormat += textBoxFieldSuffix.Text.Replace(",", ";;") + ","
        ' Each condition row's texts are turned back into indexes by selecting them in the
        ' condition combos and reading SelectedIndex, the reverse of the lookup in loadFormat.
        For Each C As ListViewItem In listViewFieldConditions.Items
            comboBoxFieldConditionCondition.SelectedItem = C.SubItems(0).Text
            getFormat += CStr(comboBoxFieldConditionCondition.SelectedIndex + 1) & ","
            getFormat += C.SubItems(1).Text.Replace(",", ";;") & ","
            comboBoxFieldConditionFontStyle.SelectedItem = C.SubItems(2).Text
            If comboBoxFieldConditionFontStyle.SelectedIndex = 0 Then
                getFormat += "A,"
            Else
                getFormat += CStr(comboBoxFieldConditionFontStyle.SelectedIndex) & ","
            End If
            getFormat += C.SubItems(3).Text & ","
            getFormat += C.SubItems(4).Text & ","
            If C.SubItems(5).Text = "Row" Then
                getFormat += "2,"
            Else
                getFormat += "1,"
            End If
        Next
        ' Every part is written with a trailing comma, and the last comma is cut off here: with
        ' default editors and no conditions this gives "A,,,1,,0,,", the same eight parts
        ' loadColumn passes to loadFormat by default.
        Return getFormat.Substring(0, getFormat.Length - 1)
    End Function


    ''' <summary>
    ''' Selecting a condition row hands its editing over to loadCondition.
    ''' </summary>
    Private Sub listViewFieldConditions_SelectedIndexChanged(
    sender As System.Object,
    e As System.EventArgs) _
    Handles listViewFieldConditions.SelectedIndexChanged

        loadCondition()

    End Sub

#End Region

#Region "Icon Control"

    ''' <summary>
    ''' Selecting an icon row hands its editing over to loadIcon.
    ''' </summary>
    Private Sub listViewIconControl_SelectedIndexChanged(
    sender As System.Object,
    e As System.EventArgs) _
    Handles listViewIconControl.SelectedIndexChanged

        loadIcon()


    End Sub

#End Region

    ''' <summary>
    ''' The WHERE editors are shown only while this box is ticked; saveColumn also clears subitems 9
    ''' and 10 when it is not.
    ''' </summary>
    Private Sub checkBoxFieldHasWhereConditions_CheckedChanged(
    sender As System.Object,
    e As System.EventArgs) _
    Handles checkBoxFieldHasWhereConditions.CheckedChanged

        If checkBoxFieldHasWhereConditions.Checked = True Then

            groupBoxFieldWhereCondition.Visible = True

        Else

            groupBoxFieldWhereCondition.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' BringToFront raises the format group to the top of its container's z-order, so it is drawn
    ''' over sibling controls in the same area.
    ''' </summary>
    Private Sub checkBoxFieldHasFormatControl_CheckedChanged(
    sender As System.Object,
    e As System.EventArgs) _
    Handles checkBoxFieldHasFormatControl.CheckedChanged

        If checkBoxFieldHasFormatControl.Checked = True Then

            groupBoxFieldFormatControl.Visible = True
            groupBoxFieldFormatControl.BringToFront()

        Else

            groupBoxFieldFormatControl.Visible = False

        End If
    End Sub

    ''' <summary>
    ''' The filter group follows the checkbox; saveColumn writes an empty filter string when it is
    ''' unticked.
    ''' </summary>
    Private Sub checkBoxFieldHasFilterControl_CheckedChanged(
    sender As System.Object,
    e As System.EventArgs) _
    Handles checkBoxFieldHasFilterControl.CheckedChanged

        If checkBoxFieldHasFilterControl.Checked = True Then
            groupBoxFieldFilterControl.Visible = True
        Else
            groupBoxFieldFilterControl.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Any edit in these boxes marks the column as changed; loadColumn clears the mark after
    ''' filling the editors.
    ''' </summary>
    Private Sub textBoxField_TextChanged(
    sender As System.Object,
    e As System.EventArgs) _
    Handles textBoxFieldColumnName.TextChanged,
            NumericUpDownShowOrder.ValueChanged,
            textBoxFieldField.TextChanged,
            textBoxFieldCompareTo.TextChanged,
            textBoxFieldForeColor.TextChanged,
            textBoxFieldNullReplacement.TextChanged,
            textBoxFieldSuffix.TextChanged,
            textBoxFieldPrefix.TextChanged,
            textBoxFieldDivisor.TextChanged,
            textBoxFieldBackColor.TextChanged

        buttonFieldApply.Enabled = True
        buttonFieldCancel.Enabled = True

    End Sub

    Private Sub checkBoxField_CheckedChanged(
    sender As System.Object,
    e As System.EventArgs) _
    Handles checkBoxFieldShowColumn.CheckedChanged,
            checkBoxFieldGroupBy.CheckedChanged,
            checkBoxFieldHidden.CheckedChanged,
            checkBoxFieldSort.CheckedChanged,
            checkBoxFieldIDColumn.CheckedChanged

        buttonFieldApply.Enabled = True
        buttonFieldCancel.Enabled = True

        ' The show order can be edited only while the column is shown.
        If ReferenceEquals(sender, checkBoxFieldShowColumn) Then

            NumericUpDownShowOrder.Enabled = checkBoxFieldShowColumn.Checked

        End If

    End Sub

    ''' <summary>
    ''' The check, text and selection events all share the EventArgs signature, so one handler marks
    ''' the column as changed for each of them.
    ''' </summary>
    Private Sub comboBoxField_SelectedIndexChanged(
    sender As System.Object,
    e As System.EventArgs) _
    Handles comboBoxFieldComparor.SelectedIndexChanged,
            comboBoxFieldLinking.SelectedIndexChanged,
            comboBoxFieldFontStyle.SelectedIndexChanged,
            comboBoxFieldSearchExclude.CheckedChanged,
            textBoxFieldFillInfo.TextChanged,
            comboBoxFieldCompareMode.SelectedIndexChanged,
            comboBoxFieldFilterType.SelectedIndexChanged,
            comboBoxFieldAlignment.SelectedIndexChanged,
            checkBoxFieldSortDirection.SelectedIndexChanged

        buttonFieldApply.Enabled = True
        buttonFieldCancel.Enabled = True

    End Sub

    ''' <summary>
    ''' Because Apply is enabled, loadColumn first asks whether to save; answering No reloads the
    ''' row and drops the edits.
    ''' </summary>
    Private Sub buttonFieldCancel_Click(
    sender As System.Object,
    e As System.EventArgs) _
    Handles buttonFieldCancel.Click

        loadColumn()

    End Sub

    ''' <summary>
    ''' Checks the editors, then writes them into the row whose index loadColumn stored in
    ''' listViewFields.Tag. At most one column may have Group, ID column or Sort set, and at most
    ''' one may use a given linking value other than "None" or "No Linking"; a clash with another
    ''' row shows a message and writes nothing.
    ''' </summary>
    Private Sub saveColumn()

        If checkBoxFieldGroupBy.Checked = True _
        OrElse checkBoxFieldIDColumn.Checked = True _
        OrElse comboBoxFieldLinking.Text <> "None" _
        OrElse checkBoxFieldSort.Checked = True Then

            ' The stored row is compared by reference, so its own stored flags never count as a
            ' clash. Because the checks are ElseIf, for each row the first rule that matches is
            ' the one reported.
            For Each checkListViewItem As ListViewItem In listViewFields.Items

                If checkBoxFieldGroupBy.Checked = True _
                AndAlso checkListViewItem.SubItems(6).Text = "True" _
                AndAlso Not listViewFields.Items(CType(listViewFields.Tag, Integer)) Is checkListViewItem Then

                    MsgBox("Only one column can be set to Group.", MsgBoxStyle.Critical)
                    Exit Sub

                ElseIf checkBoxFieldIDColumn.Checked = True _
                AndAlso checkListViewItem.SubItems(8).Text = "True" _
                AndAlso Not listViewFields.Items(CType(listViewFields.Tag, Integer)) Is checkListViewItem Then

                    MsgBox("Only one column can be set to the ID Column.", MsgBoxStyle.Critical)
                    Exit Sub

                ElseIf comboBoxFieldLinking.Text <> "None" _
                AndAlso comboBoxFieldLinking.Text <> "No Linking" _
                AndAlso Not listViewFields.Items(CType(listViewFields.Tag, Integer)) Is checkListViewItem _
                AndAlso checkListViewItem.SubItems(3).Text = comboBoxFieldLinking.Text Then

                    MsgBox("Only one column can be set to " & comboBoxFieldLinking.Text, MsgBoxStyle.Critical)
                    Exit Sub

                ElseIf checkBoxFieldSort.Checked = True _
                AndAlso (checkListViewItem.SubItems(4).Text = "True" _
               And Not listViewFields.Items(CType(listViewFields.Tag, Integer)) Is checkListViewItem) Then

                    MsgBox("Only one column can be set to Sort.", MsgBoxStyle.Critical)
                    Exit Sub
                End If
            Next

        End If

        ' Writes to the recorded row index; a Tag that was never set converts to 0, the first row.
        With listViewFields.Items(CType(listViewFields.Tag, Integer))

            .SubItems(0).Text = textBoxFieldColumnName.Text
            .SubItems(1).Text = textBoxFieldField.Text

            ' For a shown column, the numeric box's value goes into subitem 2's Tag; for a hidden
            ' column the Tag keeps its earlier order.
            If checkBoxFieldShowColumn.Checked = True Then
                .SubItems(2).Text = checkBoxFieldShowColumn.Checked.ToString
                .SubItems(2).Tag = Convert.ToInt32(NumericUpDownShowOrder.Value)
            Else
                .SubItems(2).Text = checkBoxFieldShowColumn.Checked.ToString
            End If

            .SubItems(3).Text = comboBoxFieldLinking.Text

            .SubItems(4).Text = checkBoxFieldSort.Checked.ToString

            .SubItems(5).Text = checkBoxFieldSortDirection.Text


            .SubItems(6).Text = checkBoxFieldGroupBy.Checked.ToString
            .SubItems(7).Text = checkBoxFieldHidden.Checked.ToString
            .SubItems(8).Text = checkBoxFieldIDColumn.Checked.ToString

            ' Without a WHERE condition, subitems 9 and 10 are cleared, which loadColumn reads as
            ' no condition.
            If checkBoxFieldHasWhereConditions.Checked = True Then
                .SubItems(9).Text = comboBoxFieldComparor.Text
                .SubItems(10).Text = textBoxFieldCompareTo.Text
            Else
                .SubItems(9).Text = ""
                .SubItems(10).Text = ""
            End If

            'filterString

            If checkBoxFieldHasFilterControl.Checked = True Then

                ' The stored string is the four-part form that loadFilter parses.
                .SubItems(12).Text = GetFilter()

            Else

                .SubItems(12).Text = ""

            End If

            If checkBoxFieldHasFormatControl.Checked = True Then

                ' The stored string is the format that loadFormat parses when the row is loaded
                ' again.
                .SubItems(13).Text = getFormat()

            Else

                .SubItems(13).Text = ""

            End If

            buttonFieldApply.Enabled = False
            buttonFieldCancel.Enabled = False

        End With

    End Sub

    Private Sub buttonFieldApply_Click(
    sender As System.Object,
    e As System.EventArgs) _
    Handles buttonFieldApply.Click

        saveColumn()

    End Sub

    ''' <summary>
    ''' Removes the selected field row and, when its Tag holds a tree node, adds that node back
    ''' under each fields tree table node whose text equals subitem 11, so the column can be added
    ''' again. With no selection it does nothing.
    ''' </summary>
    Private Sub fieldListRemoveColumnToolStripMenuItem_Click(
    sender As System.Object,
    e As System.EventArgs) _
    Handles fieldListRemoveColumnToolStripMenuItem.Click

        If listViewFields.SelectedItems.Count = 0 Then Return
        Dim removedItem As ListViewItem = listViewFields.SelectedItems(0)
        Dim columnNode As TreeNode = TryCast(removedItem.Tag, TreeNode)
        If columnNode IsNot Nothing Then
            For Each tableNode As TreeNode In treeViewFields.Nodes
                If tableNode.Text = removedItem.SubItems(11).Text Then tableNode.Nodes.Add(columnNode)
            Next
        End If
        removedItem.Remove()

    End Sub

#End Region

#End Region

End Class
