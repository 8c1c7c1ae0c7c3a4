' Backs the conditions, icon-rules and test parts of the dataview creator form, where list views
' hold each rule as a row of subitem texts. Condition and icon rows are edited in a side panel: a
' load routine copies the selected row into the editor and stores its index in the list view's
' Tag, and a save routine writes the editor back to that index. The paired Apply/Cancel buttons
' act as the dirty flag between load and save. getDataView walks the tables, fields and icon lists
' to build a LabListViewProperties of SQL fragments and encoded control strings, which the test
' button runs in a live LabListView window and the dev button copies to the clipboard as text.
Imports EvvaLin.Data
Imports System.Linq
Imports EvvaLin.Interfaces
Partial Public Class frmDataviewCreator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the first selected row is removed, and the field-level Apply/Cancel are enabled so the
    ''' change can be kept or undone.
    ''' </summary>
    Private Sub conditionListRemoveConditionToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conditionListRemoveConditionToolStripMenuItem.Click

        If listViewFieldConditions.SelectedItems.Count = 0 Then Return

        listViewFieldConditions.SelectedItems(0).Remove()

        buttonFieldCancel.Enabled = True
        buttonFieldApply.Enabled = True
    End Sub
    ''' <summary>
    ''' New rows use the layout loadCondition and saveCondition rely on: condition, value, font
    ''' style, fore colour, back colour, then the scope text "Row" or "Column".
    ''' </summary>
    Private Sub conditionListAddConditionToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conditionListAddConditionToolStripMenuItem.Click
        With listViewFieldConditions.Items.Add("Equals")
            .SubItems.Add("1")
            .SubItems.Add("No Change")
            .SubItems.Add("")
            .SubItems.Add("")
            .SubItems.Add("Column")
        End With

        buttonFieldCancel.Enabled = True
        buttonFieldApply.Enabled = True
    End Sub

    Private Sub loadCondition()
        ' An enabled Apply means the editor holds unsaved edits, so they are offered for saving
        ' before the panel is overwritten; saveCondition still writes to the previous row because
        ' Tag is only updated further down.
        If buttonFieldConditionApply.Enabled = True Then
            If MsgBox("Changes were detected, do you want to save?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                saveCondition()
            End If

        End If

        If listViewFieldConditions.SelectedItems.Count > 0 Then
            comboBoxFieldConditionCondition.SelectedItem = listViewFieldConditions.SelectedItems(0).SubItems(0).Text

            textBoxFieldConditionValue.Text = listViewFieldConditions.SelectedItems(0).SubItems(1).Text

            comboBoxFieldConditionFontStyle.SelectedItem = listViewFieldConditions.SelectedItems(0).SubItems(2).Text

            textBoxFieldConditionForeColor.Text = listViewFieldConditions.SelectedItems(0).SubItems(3).Text

            textBoxFieldConditionBackColor.Text = listViewFieldConditions.SelectedItems(0).SubItems(4).Text


            ' Any scope text other than "Row", including "Column", leaves the box cleared.
            If listViewFieldConditions.SelectedItems(0).SubItems(5).Text = "Row" Then
                checkBoxFieldConditionEffectsRow.Checked = True
            Else
                checkBoxFieldConditionEffectsRow.Checked = False


            End If

            ' The row index is kept in Tag so saveCondition writes to this row even if the
            ' selection changes before Apply.
            listViewFieldConditions.Tag = listViewFieldConditions.SelectedIndices(0)

            pnlFCCondition.Visible = True
        Else
            pnlFCCondition.Visible = False
        End If

        ' Filling the editor above fires controlFieldCondition_TextChanged, which enables both
        ' buttons; resetting them last leaves a freshly loaded row marked clean.
        buttonFieldConditionApply.Enabled = False
        buttonFieldConditionCancel.Enabled = False
    End Sub

    ''' <summary>
    ''' One handler for every editor control, so any edit marks the condition editor dirty.
    ''' </summary>
    Private Sub controlFieldCondition_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles textBoxFieldConditionForeColor.TextChanged, textBoxFieldConditionBackColor.TextChanged, comboBoxFieldConditionFontStyle.TextChanged, textBoxFieldConditionValue.TextChanged, comboBoxFieldConditionCondition.TextChanged, checkBoxFieldConditionEffectsRow.CheckedChanged
        buttonFieldConditionApply.Enabled = True
        buttonFieldConditionCancel.Enabled = True
    End Sub

    ''' <summary>
    ''' Apply is always enabled together with Cancel, so loadCondition first asks whether to save;
    ''' answering No reloads the row and discards the edits.
    ''' </summary>
    Private Sub buttonFieldConditionCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonFieldConditionCancel.Click
        loadCondition()
    End Sub

    Private Sub saveCondition()

        ' Writes to the row stored by loadCondition, not to the current selection; a Tag of
        ' Nothing converts to 0, the first row.
        With listViewFieldConditions.Items(CInt(listViewFieldConditions.Tag))
            .SubItems(0).Text = comboBoxFieldConditionCondition.Text
            .SubItems(1).Text = textBoxFieldConditionValue.Text
            .SubItems(2).Text = comboBoxFieldConditionFontStyle.Text
            .SubItems(3).Text = textBoxFieldConditionForeColor.Text
            .SubItems(4).Text = textBoxFieldConditionBackColor.Text

            If checkBoxFieldConditionEffectsRow.Checked = True Then
                .SubItems(5).Text = "Row"
            Else
                .SubItems(5).Text = "Column"
            End If

        End With


        ' The condition list is part of the field being edited, so the field-level buttons become
        ' dirty while the condition editor becomes clean.
        buttonFieldCancel.Enabled = True
        buttonFieldApply.Enabled = True
        buttonFieldConditionApply.Enabled = False
        buttonFieldConditionCancel.Enabled = False
    End Sub

    Private Sub buttonFieldConditionApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonFieldConditionApply.Click
        saveCondition()

    End Sub

    ''' <summary>
    ''' Removing and reinserting one index lower swaps the item with its upper neighbour; index 0
    ''' cannot move. Example: index 2 is removed and reinserted at 1.
    ''' </summary>
    Private Sub conditionListMoveUpToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conditionListMoveUpToolStripMenuItem.Click
        If listViewFieldConditions.SelectedItems.Count > 0 Then
            If listViewFieldConditions.SelectedIndices(0) > 0 Then
                Dim _selectedIndex As Integer = listViewFieldConditions.SelectedIndices(0)
                Dim _selectedItem As ListViewItem = listViewFieldConditions.Items(_selectedIndex)
                listViewFieldConditions.Items.Remove(_selectedItem)
                listViewFieldConditions.Items.Insert((_selectedIndex - 1), _selectedItem)
            End If
        End If

    End Sub

    ''' <summary>
    ''' The last row cannot move down, and the moved item is selected again. Example: with 4 rows,
    ''' index 1 passes (1 &lt; 3), is removed, and is reinserted at 2 of the remaining 3 items.
    ''' </summary>
    Private Sub conditionListMoveDownToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conditionListMoveDownToolStripMenuItem.Click
        If listViewFieldConditions.SelectedItems.Count > 0 Then
            If listViewFieldConditions.SelectedIndices(0) < listViewFieldConditions.Items.Count - 1 Then
                Dim _selectedIndex As Integer = listViewFieldConditions.SelectedIndices(0)
                Dim _selectedItem As ListViewItem = listViewFieldConditions.Items(listViewFieldConditions.SelectedIndices(0))
                listViewFieldConditions.Items.Remove(_selectedItem)
                listViewFieldConditions.Items.Insert((_selectedIndex + 1), _selectedItem).Selected = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Icon rows hold column, condition, value and icon index; the icon index starts at "0", which
    ''' loadIcon shows as no image, and the column starts blank.
    ''' </summary>
    Private Sub iconConditionAddConditionToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles iconConditionAddConditionToolStripMenuItem.Click
        With listViewIconControl.Items.Add("")
            .SubItems.Add("Equals")
            .SubItems.Add("")
            .SubItems.Add("0")
        End With
    End Sub

    Private Sub iconConditionRemoveConditionToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles iconConditionRemoveConditionToolStripMenuItem.Click
        If listViewIconControl.SelectedItems.Count = 0 Then Return

        listViewIconControl.SelectedItems(0).Remove()
    End Sub

    ''' <summary>
    ''' Same remove-and-reinsert move as the conditions list.
    ''' </summary>
    Private Sub iconConditionMoveUpToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles iconConditionMoveUpToolStripMenuItem.Click
        If listViewIconControl.SelectedItems.Count > 0 Then
            If listViewIconControl.SelectedIndices(0) > 0 Then
                Dim _selectedIndex As Integer = listViewIconControl.SelectedIndices(0)
                Dim _selectedItem As ListViewItem = listViewIconControl.Items(_selectedIndex)
                listViewIconControl.Items.Remove(_selectedItem)
                listViewIconControl.Items.Insert((_selectedIndex - 1), _selectedItem)
            End If
        End If
    End Sub

    Private Sub iconConditionMoveDownToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles iconConditionMoveDownToolStripMenuItem.Click
        If listViewIconControl.SelectedItems.Count > 0 Then
            If listViewIconControl.SelectedIndices(0) < listViewIconControl.Items.Count - 1 Then
                Dim _selectedIndex As Integer = listViewIconControl.SelectedIndices(0)
                Dim _selectedItem As ListViewItem = listViewIconControl.Items(listViewIconControl.SelectedIndices(0))
                listViewIconControl.Items.Remove(_selectedItem)
                listViewIconControl.Items.Insert((_selectedIndex + 1), _selectedItem).Selected = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Apply needs a column and a non-empty value; the blank entry at index 0 of the column list
    ''' counts as a chosen column.
    ''' </summary>
    Private Sub conditions_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboBoxIconColumn.SelectedIndexChanged, comboBoxIconCondition.SelectedIndexChanged, textBoxIconValue.TextChanged
        buttonIconApply.Enabled = comboBoxIconColumn.SelectedIndex > -1 AndAlso textBoxIconValue.Text.Length > 0
        buttonIconCancel.Enabled = True
    End Sub
    Private Sub buttonIconApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonIconApply.Click
        saveIcon()
    End Sub

    ''' <summary>
    ''' Apply stays disabled while the value is empty, and then Cancel reloads without asking
    ''' whether to save.
    ''' </summary>
    Private Sub buttonIconCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonIconCancel.Click
        loadIcon()
    End Sub

    Private Sub loadIcon()
        If buttonIconApply.Enabled = True Then
            If MsgBox("Changes were detected, do you want to save?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                saveIcon()
            End If
        End If


        ' The column choices are rebuilt from the current field list on every load, with a blank
        ' first entry matching rows whose column is still empty.
        comboBoxIconColumn.Items.Clear()
        comboBoxIconColumn.Items.Add("")

        For Each li As ListViewItem In listViewFields.Items
            comboBoxIconColumn.Items.Add(li.Text)
        Next

        If listViewIconControl.SelectedItems.Count > 0 Then

            comboBoxIconColumn.SelectedItem = listViewIconControl.SelectedItems(0).SubItems(0).Text
            comboBoxIconCondition.SelectedItem = listViewIconControl.SelectedItems(0).SubItems(1).Text
            textBoxIconValue.Text = listViewIconControl.SelectedItems(0).SubItems(2).Text
            ' The icon index must be integer text; values above zero pick an image from
            ' objFrmMain.imgListNav, and zero or less clears the image and stores 0.
            If CInt(listViewIconControl.SelectedItems(0).SubItems(3).Text) > 0 Then
                toolStripDropDownIconIcon.Image = objFrmMain.imgListNav.Images(CInt(listViewIconControl.SelectedItems(0).SubItems(3).Text))
                toolStripDropDownIconIcon.Tag = CInt(listViewIconControl.SelectedItems(0).SubItems(3).Text)
            Else
                toolStripDropDownIconIcon.Image = Nothing
                toolStripDropDownIconIcon.Tag = 0
            End If
            ' The stored index tells saveIcon which row to write back.
            listViewIconControl.Tag = listViewIconControl.SelectedIndices(0)


            panelIconControl.Visible = True
        Else
            panelIconControl.Visible = False
        End If

        ' Reset after the editor is filled, for the same reason as in loadCondition.
        buttonIconApply.Enabled = False
        buttonIconCancel.Enabled = False
    End Sub

    Private Sub saveIcon()
        For Each li As ListViewItem In listViewIconControl.Items
            ' Every row with a column must name the column now chosen. Example: rows set to Status
            ' and a new choice of Owner are rejected, including when only the edited row names
            ' Status.
            If li.SubItems(0).Text.Length > 0 AndAlso li.SubItems(0).Text <> comboBoxIconColumn.Text Then
                MsgBox("All Icon control Conditions must effect the same column.", MsgBoxStyle.Critical)
                Return
            End If
        Next

        ' Writes to the row stored by loadIcon, not to the current selection.
        With listViewIconControl.Items(CInt(listViewIconControl.Tag))
            .SubItems(0).Text = comboBoxIconColumn.Text
            .SubItems(1).Text = comboBoxIconCondition.Text
            ' The combo index plus one is the Comparors value that getDataView writes into
            ' iconControl; no selection gives 0.
            .SubItems(1).Tag = comboBoxIconCondition.SelectedIndex + 1
            .SubItems(2).Text = textBoxIconValue.Text
            .SubItems(3).Text = toolStripDropDownIconIcon.Tag.ToString
            .ImageIndex = toolStripDropDownIconIcon.Tag.ToString
        End With

        buttonIconApply.Enabled = False
        buttonIconCancel.Enabled = False
    End Sub

    Private Sub buttonTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonTest.Click

        ' One test window is reused while it is open; a new window, and its objDB, are set up only
        ' after it was closed or never made.
        If _testingListView Is Nothing OrElse _testingListView.IsDisposed Then
            Dim Form As New Form
            _testingListView = New LabListView
            Form.Controls.Add(_testingListView)
            _testingListView.Dock = DockStyle.Fill
            Form.Tag = 1
            Form.Show()

            _testingListView.objDB = objdbfrm
        End If
        _testingListView.ClearList()

        ' Registered each run so the test list builds its subitems through PrepareSubItem.
        _testingListView.PrepareListItemHandler = New ILabListView.PrepareSubItem(AddressOf PrepareSubItem)

        Dim clientLink As String = ""
        Dim locationLink As String = ""
        Dim computerLink As String = ""
        Dim _props As EvvaLin.Interfaces.ILabListView.LabListViewProperties = getDataView(computerLink, locationLink, clientLink)
        _testingListView.Properties = _props
        ' The link arguments here go computer, client, location, unlike getDataView's computer,
        ' location, client.
        LabListview_LinkMenus(_testingListView, computerLink, clientLink, locationLink, 0, 0, "", "")
        _testingListView.RefreshList()
    End Sub

    ''' <summary>
    ''' Builds the view properties from the form's lists and returns the columns marked as computer,
    ''' location and client links through the ByRef arguments, with backticks removed; when several
    ''' rows use one link type, the last one wins.
    ''' </summary>
    Public Function getDataView(ByRef computerLink As String, ByRef locationLink As String, ByRef clientLink As String) As EvvaLin.Interfaces.ILabListView.LabListViewProperties
        ' Every string starts empty so the loops below can append to it.
        Dim _props As New EvvaLin.Interfaces.ILabListView.LabListViewProperties
        _props.fieldlist = ""
        _props.hiddenlist = ""
        _props.where = ""
        _props.columnlist = ""
        _props.filterControl = ""
        _props.formatControl = ""
        _props.body = ""
        _props.groupField = ""
        _props.sortField = ""
        _props.settingsName = ""


        Dim _computerLink As String = ""
        Dim _locationLink As String = ""
        Dim _clientLink As String = ""


        'get tables
        For Each li As ListViewItem In listViewTables.Items
            ' "No Join" tables are joined by commas, and any other join wraps all of the body so
            ' far. Example: A (No Join), then B with "Left Join", other table A, columns bid and
            ' aid gives "(A LEFT JOIN B ON A.aid=B.bid)".
            If li.SubItems(1).Text = "No Join" Then
                If _props.body <> "" Then
                    _props.body &= ", "
                End If
                _props.body &= li.SubItems(0).Text
            Else
                _props.body = "(" & _props.body & " " & li.SubItems(1).Text.ToUpper & " " & li.SubItems(0).Text & " ON " & li.SubItems(2).Text & "." & li.SubItems(4).Text & "=" & li.SubItems(0).Text & "." & li.SubItems(3).Text & ")"
            End If
        Next

        _props.body = " FROM " & _props.body

        'setup fields
        Dim fieldOrder As New SortedList(Of Integer, String)

        For Each li As ListViewItem In listViewFields.Items
            ' Subitem 7 "True" with a comparator makes the field a filter only: it adds a WHERE
            ' term, may set the id column, and adds nothing to fieldlist.
            If li.SubItems(7).Text = "True" AndAlso li.SubItems(9).Text <> "" Then
                comboBoxFieldComparor.SelectedItem = li.SubItems(9).Text
                ' The combo box is used as a lookup: selecting the stored label and reading its
                ' index plus one gives the Comparors value, and it also changes the combo's
                ' visible selection.
                _props.where &= li.SubItems(1).Text & getsqlcomparor(CType(comboBoxFieldComparor.SelectedIndex + 1, Comparors)) & modDBaseHelper.CheckString(li.SubItems(10).Text, " ", True) & " AND "
                If li.SubItems(8).Text = "True" Then
                    _props.idColumn = li.SubItems(1).Text
                End If
            ElseIf li.SubItems(7).Text = "True" And li.SubItems(8).Text = "True" Then
                _props.idColumn = li.SubItems(1).Text
                If li.SubItems(3).Text <> "No Linking" Then
                    If li.SubItems(3).Text = "Computer Link" Then
                        _computerLink = li.SubItems(1).Text.Replace("`", "")
                    ElseIf li.SubItems(3).Text = "Location Link" Then
                        _locationLink = li.SubItems(1).Text.Replace("`", "")
                    ElseIf li.SubItems(3).Text = "Client Link" Then
                        _clientLink = li.SubItems(1).Text.Replace("`", "")
                    End If
                End If
            Else
                ' Every other row is a selected field; only unlinked fields enter fieldlist as
                ' "expression as `alias`".
                If li.SubItems(3).Text = "No Linking" Then
                    ' Commas inside the expression or alias become ";;" so that the
                    ' comma-separated list splits correctly.
                    _props.fieldlist &= li.SubItems(1).Text.Replace(",", ";;") & " as `" & li.SubItems(0).Text.Trim("`").Replace(",", ";;") & "`, "
                End If
                ' "False" in subitem 2 means the field is not shown; otherwise its Tag holds the
                ' order number.
                If li.SubItems(2).Text <> "False" Then
                    If fieldOrder.ContainsKey(CInt(li.SubItems(2).Tag)) Then
                        ' A repeated order number goes to the first free key from 500 up. Example:
                        ' two fields with order 3 are stored under 3 and 500, so the second sorts
                        ' after every key below 500.
                        Dim x As Integer = 500
                        While fieldOrder.ContainsKey(x) = True
                            x += 1
                        End While
                        fieldOrder.Add(x, li.SubItems(0).Text.Trim("`"))
                    Else
                        fieldOrder.Add(CInt(li.SubItems(2).Tag), li.SubItems(0).Text.Trim("`"))
                    End If
                End If

                If li.SubItems(3).Text <> "No Linking" Then
                    If li.SubItems(3).Text = "Computer Link" Then
                        _computerLink = li.SubItems(1).Text.Replace("`", "")
                    ElseIf li.SubItems(3).Text = "Location Link" Then
                        _locationLink = li.SubItems(1).Text.Replace("`", "")
                    ElseIf li.SubItems(3).Text = "Client Link" Then
                        _clientLink = li.SubItems(1).Text.Replace("`", "")
                    End If
                End If

                ' The last row marked for sorting sets the sort field, and so does the last
                ' grouping row for the group field.
                If li.SubItems(4).Text = "True" Then
                    _props.sortField = li.SubItems(0).Text.Trim("`")
                    If li.SubItems(5).Text = "Ascending" Then
                        ' The order is taken from the same row as the sort field.
                        _props.sortOrder = 0
                    Else
                        _props.sortOrder = 1
                    End If
                End If

                If li.SubItems(6).Text = "True" Then
                    _props.groupField = li.SubItems(0).Text.Trim("`")
                End If
                ' The last row marked as id, across all three branches, sets idColumn.
                If li.SubItems(8).Text = "True" Then
                    _props.idColumn = li.SubItems(1).Text
                End If
                ' Adds a WHERE term as in the filter-only branch, but the field is also selected.
                If li.SubItems(9).Text <> "" Then
                    comboBoxFieldComparor.SelectedItem = li.SubItems(9).Text
                    _props.where &= li.SubItems(1).Text & getsqlcomparor(CType(comboBoxFieldComparor.SelectedIndex + 1, Comparors)) & modDBaseHelper.CheckString(li.SubItems(10).Text, " ", True) & " AND "
                End If
                ' Both control strings hold "name,spec|" entries, one for each field that has a
                ' spec.
                If li.SubItems(12).Text <> "" Then
                    _props.filterControl &= li.SubItems(0).Text.Trim("`") & "," & li.SubItems(12).Text & "|"
                End If
                If li.SubItems(13).Text <> "" Then
                    _props.formatControl &= li.SubItems(0).Text.Trim("`") & "," & li.SubItems(13).Text & "|"
                End If
                'if its showing dont show in description
                If li.SubItems(7).Text = "True" And li.SubItems(3).Text = "No Linking" Then
                    ' Such a row was also added to fieldlist above, so it appears in both lists.
                    _props.hiddenlist &= li.SubItems(1).Text.Replace(",", ";;") & " as `" & li.SubItems(0).Text.Trim("`").Replace(",", ";;") & "`, "
                End If
            End If
        Next

        ' The keys are sorted, so names are joined in display order.
        For Each i As String In fieldOrder.Values
            _props.columnlist &= i & ","
        Next
        _props.columnlist = _props.columnlist.TrimEnd(",")
        _props.hiddenlist = _props.hiddenlist.TrimEnd(",")
        _props.fieldlist = _props.fieldlist.Trim.TrimEnd(",").Trim
        ' Entries end in ", ", so the outer Trim removes the space first and then the trailing
        ' comma can go.
        _props.hiddenlist = _props.hiddenlist.Trim.TrimEnd(",").Trim

        ' Drops the last "AND " of the final term. Example: "a=1 AND b=2 AND " becomes "a=1 AND
        ' b=2 ", and the Trim at the end removes the space.
        If _props.where.EndsWith("AND ") Then
            _props.where = _props.where.Substring(0, _props.where.Length - 4)
        End If

        _props.columnlist = _props.columnlist.Trim.TrimEnd(",").Trim

        'icon control
        If toolStripDropDownButtonIcon.Tag Is Nothing Then
            ' Without an icon chosen on the dropdown button, the string is only this fixed default
            ' entry.
            _props.iconControl = "107|"
        Else

            ' Format: "icon|column|condition,value,icon|..." with one condition entry per row.
            ' Example: icon 5, column Status and one row (1, Open, 3) give "5|Status|1,Open,3|".
            _props.iconControl = toolStripDropDownButtonIcon.Tag.ToString & "|"
            If listViewIconControl.Items.Count > 0 Then
                ' The column comes from the first row; saveIcon keeps every row on that same
                ' column.
                _props.iconControl &= listViewIconControl.Items(0).SubItems(0).Text.Replace("`", "") & "|"

                For Each li As ListViewItem In listViewIconControl.Items
                    ' The condition is stored as its Comparors value (the combo index plus one), set
                    ' by saveIcon or by the load. A row that was never saved has no Tag and writes
                    ' 0. A comma inside the value is written as ";;".
                    _props.iconControl &= CStr(CInt(li.SubItems(1).Tag)) & ","
                    _props.iconControl &= li.SubItems(2).Text.Replace(",", ";;") & ","
                    _props.iconControl &= li.SubItems(3).Text & "|"
                Next
            End If
        End If

        ' Any text from the additional-where box is joined after the generated terms with only a
        ' space, with no AND.
        _props.where = (_props.where & " " & textBoxAdditionalWhere.Text).Trim

        _props.imageList = objFrmMain.imgListNav

        ' The ByRef outputs are set only after everything else is built.
        computerLink = _computerLink
        locationLink = _locationLink
        clientLink = _clientLink


        Return _props
    End Function


    ''' <summary>
    ''' When Shown, the subitem shows the value; otherwise it shows the name and keeps the value in
    ''' Tag. The li argument is not used.
    ''' </summary>
    Private Function PrepareSubItem(ByRef li As ListViewItem, ByVal name As String, ByVal Value As String, ByVal Shown As Boolean) As ListViewItem.ListViewSubItem

        Dim lvsi As ListViewItem.ListViewSubItem = Nothing

        If Shown Then
            lvsi = New ListViewItem.ListViewSubItem
            lvsi.Text = Value
        Else
            lvsi = New ListViewItem.ListViewSubItem
            lvsi.Text = name
            lvsi.Tag = Value
        End If

        Return lvsi


    End Function

    ''' <summary>
    ''' Shows the generated properties as text for copying into code; the link outputs are not
    ''' included.
    ''' </summary>
    Private Sub buttonShowDev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonShowDev.Click
        Dim _computerLink As String = ""
        Dim _locationLink As String = ""
        Dim _clientLink As String = ""

        Dim _props As EvvaLin.Interfaces.ILabListView.LabListViewProperties = getDataView(_computerLink, _locationLink, _clientLink)

        Dim s As String = ""
        s &= ".columnlist=" & _props.columnlist & vbCrLf
        s &= ".fieldlist=" & _props.fieldlist & vbCrLf
        s &= ".hiddenlist=" & _props.hiddenlist & vbCrLf
        s &= ".body=" & _props.body & vbCrLf
        s &= ".groupField=" & _props.groupField & vbCrLf
        s &= ".sortField=" & _props.sortField & vbCrLf
        s &= ".sortOrder=" & _props.sortOrder & vbCrLf
        s &= ".where=" & _props.where & vbCrLf
        s &= ".idColumn=" & _props.idColumn & vbCrLf
        s &= ".formatControl=" & _props.formatControl & vbCrLf
        s &= ".filterControl=" & _props.filterControl & vbCrLf
        s &= ".iconControl=" & _props.iconControl & vbCrLf

        ' The clipboard is set before the message box, so the text is already copied while the box
        ' is open.
        Clipboard.SetText(s)
        MsgBox(s, MsgBoxStyle.OkOnly, "Code copied to Clipboard")
    End Sub

End Class
