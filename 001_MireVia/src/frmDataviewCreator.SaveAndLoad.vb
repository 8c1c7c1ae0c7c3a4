' Loads a stored dataview row into the editor's field list, table views, permission checklist and
' icon rules, and writes the editor's state back either as a new row or as an insert-or-update of
' the selected row. Loading parses the row's comma- and pipe-delimited text columns, adds hidden
' entries for the ID and link columns, and builds one field item per field with subitems in a
' fixed order. It then rebuilds the table list through addTable and reapplies join details parsed
' from SQLBody. Both save handlers pack the checked permissions into two 64-bit masks, take list
' properties and link columns from getDataView, create a folder row when none is selected, and
' build the INSERT text column by column. The SQL runs only after a Yes answer; otherwise it is
' copied to the clipboard.
Imports System.Text.RegularExpressions
Imports EvvaLin.Interfaces

Partial Public Class frmDataviewCreator
    Inherits System.Windows.Forms.Form

#Region "Private Fields"

#End Region 'Private Fields

#Region "Private Methods"

    ''' <summary>
    ''' Loads dataview from database
    ''' </summary>   
    Private Sub buttonLoadDataview_Click(sender As Object, e As EventArgs) Handles buttonLoadDataview.Click
        ' Records whether BeginUpdate is still pending on both list views. The normal path ends
        ' the update midway and clears this flag, so the Finally block calls EndUpdate only if an
        ' exception came first, and never twice.
        Dim listsUpdating As Boolean = False
        Try
            Cursor = Cursors.WaitCursor
            listViewFields.BeginUpdate()
            listViewTables.BeginUpdate()
            listsUpdating = True
            ' The row is chosen by the ID of the dataview selected in cbxDataviews, and Limit 1
            ' means the For Each below runs at most once. The selected column names must match the
            ' names read through dr(...) below.
            Dim dataviewdr As DataSet = objdbfrm.ExecuteDataTable("Select `DataViewID`, `Name`, `FieldList`, `ColumnList`, `HiddenList`, `SQLBody`, `IDColumn`, `SQLWhere`, `ClientLink`, `ComputerLink`, `SortField`, `GroupField`, `SortOrder`,FilterControl,FormatControl,LocationLink,IconControl,FolderID,SystemPermission,UserClassName,SystemPermissionHigh From DataViews Where DataViewID=" & GetIDFromCombo(cbxDataviews).ToString & " Limit 1")
            ' A Nothing result or an empty table leaves every control as it was and goes straight
            ' to resetting the cursor and hiding the column detail panel.
            If Not dataviewdr Is Nothing Then

                If dataviewdr.Tables(0).Rows.Count > 0 Then
                    For Each dr As DataRow In dataviewdr.Tables(0).Rows
                        textBoxDataviewName.Text = dr("Name").ToString
                        Dim clientlink As String
                        Dim clientlist As String
                        Dim hideclientlist As String
                        Dim computerlink As String
                        Dim locationlink As String
                        Dim FormatControl As Hashtable
                        Dim FilterControl As Hashtable
                        Dim FilteredComputerlist As List(Of String)
                        Dim ColumnListArray As List(Of String)
                        Dim SplitStringList As String()
                        Dim tmpColumn As String
                        Dim ColumnList As String
                        Dim TableArray As New ArrayList
                        Dim tmpRegex As String
                        ' The trailing comma is trimmed so that the appends below do not create an
                        ' empty entry. Link columns lose their backticks so they can be compared
                        ' with plain field names.
                        clientlist = dr("FieldList").ToString.Trim().TrimEnd(",")
                        hideclientlist = dr("HiddenList").ToString.Trim().TrimEnd(",")
                        clientlink = dr("ClientLink").ToString.Replace("`", "").Trim()
                        computerlink = dr("ComputerLink").ToString.Replace("`", "").Trim()
                        locationlink = dr("LocationLink").ToString.Replace("`", "").Trim()
                        ' Any ID or link column missing from the field list is appended to both
                        ' the field list and the hidden list, so it still gets a field item. The
                        ' test is a case-insensitive substring check, so "id" counts as present
                        ' when "clientid" is already listed.
                        If Not clientlist.ToLowerInvariant.Contains(dr("IDColumn").ToString.ToLowerInvariant.Trim()) Then
                            clientlist &= "," & dr("IDColumn").ToString.Trim()
                            hideclientlist &= "," & dr("IDColumn").ToString.Trim()
                        End If
                        ' The link is looked for both as stored, possibly with backticks, and
                        ' stripped. An empty ClientLink always counts as present, because
                        ' Contains("") is True, so nothing is appended for it.
                        If Not (clientlist.ToLowerInvariant.Contains(dr("ClientLink").ToString.ToLowerInvariant.Trim()) Or clientlist.ToLowerInvariant.Contains(clientlink.ToLowerInvariant)) Then
                            clientlist &= "," & clientlink
                            hideclientlist &= "," & clientlink
                        End If
                        If Not (clientlist.ToLowerInvariant.Contains(dr("ComputerLink").ToString.ToLowerInvariant.Trim()) Or clientlist.ToLowerInvariant.Contains(computerlink.ToLowerInvariant)) Then
                            clientlist &= "," & computerlink
                            hideclientlist &= "," & computerlink
                        End If
                        If Not (clientlist.ToLowerInvariant.Contains(dr("LocationLink").ToString.ToLowerInvariant.Trim()) Or clientlist.ToLowerInvariant.Contains(locationlink.ToLowerInvariant)) Then
                            clientlist &= "," & locationlink
                            hideclientlist &= "," & locationlink
                        End If
                        ColumnList = dr("ColumnList").ToString.Trim()
                        ' The visible columns in their display order. A field's index here is
                        ' stored as the Tag of its "True" visible subitem.
                        ColumnListArray = New List(Of String)(ColumnList.Split(","))
                        ' Lower-cased hidden fields. TrimStart removes the leading comma left when
                        ' HiddenList was empty before a link was appended, so ",clientid" becomes
                        ' "clientid".
                        FilteredComputerlist = New List(Of String)(hideclientlist.TrimStart(",").ToLowerInvariant.Split(","))
                        FormatControl = New Hashtable
                        ' Stored as "field,format|field,format". Each entry is split at its first
                        ' comma only, so the format text may itself contain commas, and the key is
                        ' lower-cased. Entries without a comma are skipped, and a repeated field
                        ' name makes Hashtable.Add throw, which ends up in the Catch below.
                        For Each strSplit As String In New ArrayList(dr("FormatControl").ToString().Trim.Split("|"))
                            If strSplit.Contains(",") Then
                                FormatControl.Add(strSplit.Substring(0, strSplit.IndexOf(","c)).ToLowerInvariant(), strSplit.Substring(strSplit.IndexOf(","c) + 1))
                            End If
                        Next
                        FilterControl = New Hashtable
                        ' Parsed the same way as FormatControl: the text before the first comma is
                        ' the lower-cased field key, and the rest is the filter setting.
                        For Each strSplit As String In New ArrayList(dr("FilterControl").ToString().Trim.Split("|"))
                            If strSplit.Contains(",") Then
                                FilterControl.Add(strSplit.Substring(0, strSplit.IndexOf(","c)).ToLowerInvariant(), strSplit.Substring(strSplit.IndexOf(","c) + 1))
                            End If
                        Next

                        ' Hidden fields not yet in the field list are appended, so each of them
                        ' also gets an item. This uses the same case-insensitive substring test as
                        ' above.
                        For Each fieldname As String In FilteredComputerlist
                            If Not clientlist.ToLowerInvariant.Contains(fieldname.ToLowerInvariant) Then
                                clientlist &= "," & fieldname
                            End If
                        Next
                        Dim clientlistArray As List(Of String) = New List(Of String)(clientlist.Split(","))
                        listViewFields.Items.Clear()
                        ' Each non-blank field gives one item with subitems in this order: column
                        ' expression, visible, link type, sort field, sort order, group field,
                        ' hidden, ID column, two empty slots, table, filter, format.
                        For Each fieldname As String In clientlistArray

                            ' SystemTag aliased names lookup table
                            If fieldname.Trim <> "" Then

                                tmpColumn = fieldname
                                tmpRegex = fieldname
                                ' Check to see whether or not the clientlist was already aliased
                                SplitStringList = Split(fieldname, " as ")
                                If SplitStringList.Length > 1 Then
                                    tmpColumn = SplitStringList(0).Trim.Replace(";;", ",")
                                    tmpRegex = SplitStringList(1).Trim.Trim("`").Replace(";;", ",")
                                ElseIf SplitStringList(0).Contains(".") Then
                                    ' Without an alias, a qualified name shows only the part after
                                    ' its first dot, so "clients.`name`" becomes "name".
                                    tmpRegex = fieldname.Substring(fieldname.IndexOf(".") + 1).Trim.Replace(";;", ",").Trim("`")
                                End If

                                ' The item text is the display name wrapped in backticks; the
                                ' first subitem holds the underlying expression.
                                Dim lvi As ListViewItem = listViewFields.Items.Add("`" & tmpRegex & "`")
                                lvi.SubItems.Add(tmpColumn)
                                ' This lookup is case-sensitive and uses only the display name,
                                ' unlike the lower-cased checks that follow.
                                If ColumnListArray.Contains(tmpRegex) Then
                                    lvi.SubItems.Add("True").Tag = ColumnListArray.IndexOf(tmpRegex)
                                Else
                                    lvi.SubItems.Add("False")
                                End If
                                ' The first match wins, in the order client, computer, location.
                                ' Each check accepts either the expression or the display name.
                                If clientlink.ToLowerInvariant = tmpColumn.ToLowerInvariant Or clientlink.ToLowerInvariant = tmpRegex.ToLowerInvariant Then
                                    lvi.SubItems.Add("Client Link")
                                ElseIf computerlink.ToLowerInvariant = tmpColumn.ToLowerInvariant Or computerlink.ToLowerInvariant = tmpRegex.ToLowerInvariant Then
                                    lvi.SubItems.Add("Computer Link")
                                ElseIf locationlink.ToLowerInvariant = tmpColumn.ToLowerInvariant Or locationlink.ToLowerInvariant = tmpRegex.ToLowerInvariant Then
                                    lvi.SubItems.Add("Location Link")
                                Else
                                    lvi.SubItems.Add("No Linking")
                                End If
                                If dr("SortField").ToString.ToLowerInvariant.Trim = tmpRegex.ToLowerInvariant Or dr("SortField").ToString.ToLowerInvariant.Trim = tmpColumn.ToLowerInvariant Then
                                    lvi.SubItems.Add("True")
                                Else
                                    lvi.SubItems.Add("False")
                                End If
                                ' The stored sort order is written to every item, not just to the
                                ' sort field; "1" gives Descending and any other value gives
                                ' Ascending.
                                If dr("SortOrder").ToString.Trim = "1" Then
                                    lvi.SubItems.Add("Descending")
                                Else
                                    lvi.SubItems.Add("Ascending")
                                End If
                                If dr("GroupField").ToString.Trim.ToLowerInvariant = tmpRegex.ToLowerInvariant Or dr("GroupField").ToString.Trim.ToLowerInvariant = tmpColumn.ToLowerInvariant Then
                                    lvi.SubItems.Add("True")
                                Else
                                    lvi.SubItems.Add("False")
                                End If
                                ' Only the first occurrence is removed, so if the same field
                                ' appears twice, only its first item is marked hidden.
                                If FilteredComputerlist.Contains(tmpRegex.ToLowerInvariant) Or FilteredComputerlist.Contains(tmpColumn.ToLowerInvariant) Then
                                    lvi.SubItems.Add("True")
                                    FilteredComputerlist.Remove(tmpRegex.ToLowerInvariant)
                                    FilteredComputerlist.Remove(tmpColumn.ToLowerInvariant)
                                Else
                                    lvi.SubItems.Add("False")
                                End If
                                If dr("IDColumn").ToString.ToLowerInvariant.Trim = tmpColumn.ToLowerInvariant Or dr("IDColumn").ToString.ToLowerInvariant.Trim = tmpRegex.ToLowerInvariant Then
                                    lvi.SubItems.Add("True")
                                Else
                                    lvi.SubItems.Add("False")
                                End If
                                lvi.SubItems.Add("") 'Not yet used
                                lvi.SubItems.Add("") 'Not yet used

                                'Find the name of the table
                                Dim tmpMatch As Match = Regex.Match(tmpColumn, "([A-Za-z0-9_]+)\.`?[A-Za-z0-9_]+`?")
                                ' Captures the word before a dot, so "computers.`name`" gives
                                ' "computers". Each table name is added to TableArray once, in
                                ' lower case; an expression with no qualified name leaves the
                                ' table subitem empty.
                                If tmpMatch.Success Then
                                    If Not TableArray.Contains(tmpMatch.Groups(1).Value.ToLower) Then TableArray.Add(tmpMatch.Groups(1).Value.ToLower)
                                    lvi.SubItems.Add(tmpMatch.Groups(1).Value.ToLower)
                                Else
                                    lvi.SubItems.Add("")
                                End If

                                'Deal with filter control
                                If FilterControl.ContainsKey(tmpRegex.ToLowerInvariant) Or FilterControl.ContainsKey(tmpColumn.ToLowerInvariant) Then
                                    If FilterControl.ContainsKey(tmpRegex.ToLowerInvariant) Then
                                        lvi.SubItems.Add(FilterControl(tmpRegex.ToLowerInvariant).ToString)
                                    Else
                                        lvi.SubItems.Add(FilterControl(tmpColumn.ToLowerInvariant).ToString)
                                    End If

                                Else
                                    lvi.SubItems.Add("")
                                End If
                                ' Deal with format control
                                If FormatControl.ContainsKey(tmpRegex.ToLowerInvariant) Or FormatControl.ContainsKey(tmpColumn.ToLowerInvariant) Then
                                    If FormatControl.ContainsKey(tmpRegex.ToLowerInvariant) Then
                                        lvi.SubItems.Add(FormatControl(tmpRegex.ToLowerInvariant).ToString)
                                    Else
                                        lvi.SubItems.Add(FormatControl(tmpColumn.ToLowerInvariant).ToString)
                                    End If

                                Else
                                    lvi.SubItems.Add("")
                                End If
                            End If
                        Next
                        textBoxAdditionalWhere.Text = dr("SQLWhere").ToString.Trim

                        ' Clears all earlier checks before the stored masks are applied.
                        For Each indexer As Integer In PermissionsCheckedListBox.CheckedIndices
                            PermissionsCheckedListBox.SetItemCheckState(indexer, CheckState.Unchecked)
                        Next
                        ' Each part is one 64-bit mask. A DBNull value makes Convert.ToInt64
                        ' throw, which ends up in the Catch.
                        Dim colCompleteLowerPart As Int64 = Convert.ToInt64(dr("SystemPermission"))
                        Dim colCompleteHigherPart As Int64 = Convert.ToInt64(dr("SystemPermissionHigh"))

                        ' If both parts are zero, nothing is checked. The save handlers write -1
                        ' when only the permission with value 0 is checked, and here -1 in the low
                        ' part with zero in the high part maps back to the entry for key 0.
                        If colCompleteLowerPart <> 0 OrElse colCompleteHigherPart <> 0 Then
                            ' check if all were selected, so return value is -1 <Int64>
                            If colCompleteLowerPart = -1 AndAlso colCompleteHigherPart = 0 Then
                                PermissionsCheckedListBox.SetItemChecked(_indexEnumDictionary(0), True)
                            Else
                                Dim tmpPermissionIndex As New List(Of Integer)
                                ' Each set bit n in the low part yields index n, and each set bit
                                ' n in the high part yields n+64. For example, low = 5 and high =
                                ' 2 give indexes 0, 2 and 65.
                                For bitpos As Integer = 0 To 62
                                    ' Extract the lower 64 bits of the aggregate value
                                    If ((1L << bitpos And colCompleteLowerPart) = (1L << bitpos)) Then
                                        tmpPermissionIndex.Add(bitpos)
                                    End If
                                    ' Extract the upper 64 bits of the aggregate value
                                    If ((1L << bitpos And colCompleteHigherPart) = (1L << bitpos)) Then
                                        tmpPermissionIndex.Add(bitpos + 64)
                                    End If
                                Next

                                ' Indexes with no entry in _indexEnumDictionary are skipped. The
                                ' dictionary gives the list box position to check for each
                                ' permission value.
                                For Each Value As Integer In tmpPermissionIndex
                                    If _indexEnumDictionary.ContainsKey(Value) Then
                                        PermissionsCheckedListBox.SetItemCheckState(_indexEnumDictionary(Value), CheckState.Checked)
                                    End If
                                Next

                            End If
                        End If

                        ' A DBNull FolderID makes CType throw, which ends up in the Catch.
                        comboBoxFolder.SelectedIndex = FindInCombo(comboBoxFolder.ComboBox, CType(dr("FolderID"), Integer), 0)
                        listViewIconControl.Items.Clear()
                        ' Stored as "image|column|comparor,value,image|...". Element 0 is the
                        ' toolbar button image, element 1 the column every rule applies to, and
                        ' each later element one rule. For "3|status|1,Offline,5" the button shows
                        ' image 3, with one rule on `status`: comparor 1 (Equals), value Offline,
                        ' image 5. A comma inside the value is stored as ";;".
                        Dim IconControlArray As String() = dr("IconControl").ToString.Trim.Split("|")
                        ' An empty first element means the dataview has no toolbar icon. Otherwise
                        ' it is an index into objFrmMain.imgListNav, and a non-numeric value makes
                        ' CInt throw.
                        If Not IconControlArray(0) = "" Then
                            toolStripDropDownButtonIcon.Image = objFrmMain.imgListNav.Images(CInt(IconControlArray(0)))
                            toolStripDropDownButtonIcon.Tag = CInt(IconControlArray(0))
                        Else
                            toolStripDropDownButtonIcon.Image = Nothing
                            toolStripDropDownButtonIcon.Tag = Nothing
                        End If
                        ' Rules start at element 2. Elements without a comma are skipped, and each
                        ' rule needs three comma-separated parts or indexing SplitArray(2) throws.
                        For idx1 As Integer = 2 To IconControlArray.Length - 1
                            If IconControlArray(idx1).Contains(",") Then
                                Dim SplitArray As String() = IconControlArray(idx1).Split(",")

                                With listViewIconControl.Items.Add("`" & IconControlArray(1) & "`")
                                    ' The comparor's name is shown and its numeric value is kept
                                    ' in Tag. [Enum].GetName returns Nothing for a number that is
                                    ' not defined in Comparors.
                                    .SubItems.Add([Enum].GetName(GetType(Comparors), CInt(SplitArray(0)))).Tag = CInt(SplitArray(0))
                                    .SubItems.Add(SplitArray(1).Replace(";;", ","))
                                    .SubItems.Add(SplitArray(2))
                                    ' The image index string is converted to an Integer
                                    ' implicitly.
                                    .ImageIndex = SplitArray(2)
                                End With

                            End If
                        Next
                        ' Ends the list updates and clears the flag here, so the Finally block
                        ' does not end them a second time.
                        listViewFields.EndUpdate()
                        listViewTables.EndUpdate()
                        listsUpdating = False
                        treeViewAvailableTables.Nodes.Clear()
                        treeViewAvailableTables.BeginUpdate()

                        ' Every known table is added with its name as the node key, which lets
                        ' Nodes(item2) below look it up by name.
                        For Each tablename As String In _tableList
                            treeViewAvailableTables.Nodes.Add(tablename, tablename)
                        Next
                        treeViewAvailableTables.EndUpdate()
                        treeViewFields.Nodes.Clear()
                        listViewTables.Items.Clear()
                        ' Each table used by a field is made the selected node before addTable,
                        ' which takes no arguments, is called. A name with no matching node sets
                        ' SelectedNode to Nothing.
                        For Each item2 As String In TableArray
                            treeViewAvailableTables.SelectedNode = treeViewAvailableTables.Nodes(item2)
                            addTable()
                        Next
                        Dim MatchArraylist As New ArrayList
                        ' Parses each single-condition join. For "left JOIN computers on
                        ' computers.clientid = clients.clientid", the groups are "left ",
                        ' "computers", "computers", "clientid", "clients", "clientid". The match
                        ' ignores case, but backticked names and extra ON conditions are not
                        ' matched.
                        Dim matches As MatchCollection = Regex.Matches(dr("SQLBody").ToString.Trim(), "(left |right |straight |inner |outer )?JOIN ([A-Za-z0-9_]+) on ([A-Za-z0-9_]+)\.([A-Za-z0-9_]+) ?\= ?([A-Za-z0-9_]+)\.([A-Za-z0-9_]+)", RegexOptions.IgnoreCase)
                        If matches.Count > 0 Then
                            For Each m As Match In matches
                                For Each item As ListViewItem In listViewTables.Items
                                    ' The item text must equal the lower-cased joined table name
                                    ' exactly.
                                    If item.Text = m.Groups(2).Value.ToLower Then
                                        MatchArraylist.Add(item)
                                        If m.Groups(1).Value = "" Then
                                            item.SubItems(1).Text = "Join"
                                        Else
                                            ' Capitalises the join keyword and appends "Join", so
                                            ' "left " becomes "Left Join". A bare JOIN with no
                                            ' keyword gives "Join".
                                            item.SubItems(1).Text = m.Groups(1).Value.Substring(0, 1).ToUpper & m.Groups(1).Value.Substring(1).ToLower & "Join"
                                        End If
                                        ' Subitem 3 is the joined table's own column, subitem 2
                                        ' the other table and subitem 4 the other table's column,
                                        ' whichever side of the "=" the joined table is on. With
                                        ' the example above, the values are "clientid", "clients"
                                        ' and "clientid".
                                        If m.Groups(3).Value.ToLower = m.Groups(2).Value.ToLower Then
                                            item.SubItems(3).Text = m.Groups(4).Value.ToLower
                                            item.SubItems(2).Text = m.Groups(5).Value.ToLower
                                            item.SubItems(4).Text = m.Groups(6).Value.ToLower
                                        Else
                                            item.SubItems(3).Text = m.Groups(6).Value.ToLower
                                            item.SubItems(2).Text = m.Groups(3).Value.ToLower
                                            item.SubItems(4).Text = m.Groups(4).Value.ToLower
                                        End If
                                    End If
                                Next

                            Next
                            ' Moves each joined table to the end of the list in the order its join
                            ' appears in SQLBody, so joined tables follow the tables that are not
                            ' joined.
                            For i1 As Integer = 0 To MatchArraylist.Count - 1
                                listViewTables.Items.Remove(DirectCast(MatchArraylist(i1), ListViewItem))
                                listViewTables.Items.Add(DirectCast(MatchArraylist(i1), ListViewItem))
                            Next
                        End If

                    Next
                End If
            End If
            Cursor = Cursors.Default
            ' Leaves no field selected and hides the detail panel, so it does not show data from a
            ' previous selection.
            listViewFields.SelectedItems.Clear()
            panelColumnDetails.Visible = False

        Catch e1 As Exception
            ' Shows the message and stack trace. The Finally block still ends any pending list
            ' update and restores the cursor.
            MessageBox.Show("Unable to load dataview:" & Environment.NewLine & e1.Message & Environment.NewLine & e1.StackTrace)
        Finally
            If listsUpdating Then
                listViewFields.EndUpdate()
                listViewTables.EndUpdate()
            End If
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Saves new dataview
    ''' </summary>
    Private Sub btnSaveNew_Click(sender As Object, e As EventArgs) Handles buttonSaveNew.Click
        ' The link variables start empty and are passed to getDataView before they are written
        ' into the INSERT.
        Dim clientLink As String = ""
        Dim folderId As Integer
        Dim locationLink As String = ""
        Dim computerLink As String = ""
        Dim FinalPermission64 As Int64
        Dim FinalPermissionHigh As Int64

        Dim sql As String
        ' A permission value below 64 sets that bit in the low mask, and a higher value sets bit
        ' value-64 in the high mask. For example, 3 adds 8 to the low mask and 66 adds 4 to the
        ' high mask.
        For Each permissionName As PermissionNameValue In PermissionsCheckedListBox.CheckedItems
            If permissionName.Value < 64 Then
                FinalPermission64 = FinalPermission64 Or (1L << permissionName.Value)
            Else
                FinalPermissionHigh = FinalPermissionHigh Or (1L << (permissionName.Value - 64))
            End If
        Next
        ' When only the permission with value 0 is checked, the low mask becomes -1. The load
        ' handler reads that value back as the single key-0 entry.
        If FinalPermission64 = 1 And FinalPermissionHigh = 0 Then
            FinalPermission64 = -1
        End If

        Dim myLVproperties As EvvaLin.Interfaces.ILabListView.LabListViewProperties = getDataView(computerLink, locationLink, clientLink)
        folderId = GetIDFromCombo(comboBoxFolder)
        ' A folder ID of 0 means no existing folder is selected. The typed folder text is then
        ' inserted as a new folder, and the value returned by ExecuteSQLL becomes the folder ID.
        If folderId = 0 Then
            folderId = objdbCMD.ExecuteSQLL("insert into dataviewfolders (`Name`) VALUES(" & CheckString(CType(comboBoxFolder, ToolStripControlHost).Text, ");", True))
        End If

        ' The column list must stay in the same order as the values appended below.
        sql = "INSERT INTO Dataviews (`Name`, `FieldList`, `ColumnList`, `HiddenList`, `SQLBody`, `IDColumn`, `SQLWhere`, `FolderID`, `ClientLink`, "
        sql &= "`ComputerLink`, `SortField`, `GroupField`, `SortOrder`, `FilterControl`, `FormatControl`, `LocationLink`, `IconControl`, `SystemPermission`, `SystemPermissionHigh`, `UserClassName`, `GUID`) VALUES ("
        sql &= CheckString(CType(textBoxDataviewName, ToolStripControlHost).Text, ",", True)
        sql &= CheckString(myLVproperties.fieldlist, ",", True)
        sql &= CheckString(myLVproperties.columnlist, ",", True)
        sql &= CheckString(myLVproperties.hiddenlist, ",", True)
        sql &= CheckString(myLVproperties.body, ",", True)
        sql &= CheckString(myLVproperties.idColumn, ",", True)
        sql &= CheckString(myLVproperties.where, ",", True)
        sql &= CheckString(folderId, ",", True)
        ' Values are positional against the column list above. Keep both lists in step when
        ' adding a column.
        sql &= CheckString(clientLink, ",", True)
        sql &= CheckString(computerLink, ",", True)
        sql &= CheckString(myLVproperties.sortField, ",", True)
        sql &= CheckString(myLVproperties.groupField, ",", True)
        sql &= CheckString(myLVproperties.sortOrder.ToString(), ",", True)
        sql &= CheckString(myLVproperties.FilterControl, ",", True)
        sql &= CheckString(myLVproperties.FormatControl, ",", True)
        sql &= CheckString(locationLink, ",", True)
        sql &= CheckString(myLVproperties.iconControl, ",", True)
        ' The masks are written as bare numbers, UserClassName as an empty string, and GUID as a
        ' newly generated GUID in its hyphenated "D" format.
        sql &= FinalPermission64.ToString & ","
        sql &= FinalPermissionHigh.ToString & ","
        sql &= "'',"
        sql &= String.Format("'{0}'", Guid.NewGuid().ToString("D"))
        sql &= ");"

        ' The whole statement is shown for confirmation. Answering No copies it to the clipboard
        ' without running it.
        If MsgBox("Execute " & sql, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            objdbCMD.Execute(sql)
            ' After the insert, the tree is refreshed and the folders are reloaded with the folder
            ' ID just used.
            FullTreeRefresh()
            LoadDataviewFolders(folderId)
        Else
            Clipboard.SetText(sql)
        End If
        sql = Nothing
        folderId = Nothing
        locationLink = Nothing
        computerLink = Nothing
        clientLink = Nothing
        myLVproperties = Nothing
    End Sub

    ''' <summary>
    ''' Saves loaded dataview
    ''' </summary>
    Private Sub btnSaveDataview_Click(sender As Object, e As EventArgs) Handles buttonSaveDataview.Click
        Dim clientLink As String = ""
        Dim dataviewid As Integer
        Dim folderId As Integer
        Dim locationLink As String = ""
        Dim computerLink As String = ""
        Dim FinalPermission64 As Int64
        Dim FinalPermissionHigh As Int64

        Dim sql As String
        ' The masks are built the same way as in btnSaveNew_Click, including the -1 case for the
        ' value-0 permission alone.
        For Each permissionName As PermissionNameValue In PermissionsCheckedListBox.CheckedItems

            If permissionName.Value < 64 Then
                FinalPermission64 = FinalPermission64 Or (1L << permissionName.Value)
            Else
                FinalPermissionHigh = FinalPermissionHigh Or (1L << (permissionName.Value - 64))
            End If
        Next
        If FinalPermission64 = 1 And FinalPermissionHigh = 0 Then
            FinalPermission64 = -1
        End If

        Dim myLVproperties As EvvaLin.Interfaces.ILabListView.LabListViewProperties = getDataView(computerLink, locationLink, clientLink)

        ' With an ID above 0, DataViewID is included, so an existing row with that ID is rewritten
        ' by the ON DUPLICATE KEY UPDATE clause. With 0, the column is left out and a new row is
        ' inserted.
        dataviewid = GetIDFromCombo(Me.cbxDataviews)
        folderId = GetIDFromCombo(comboBoxFolder)
        If folderId = 0 Then
            folderId = objdbCMD.ExecuteSQLL("insert into dataviewfolders (`Name`) VALUES(" & CheckString(CType(comboBoxFolder, ToolStripControlHost).Text, ");", True))
        End If
        ' DataViewID goes first in both the column list and the value list whenever it is
        ' included, so the two lists stay aligned.
        sql = "INSERT INTO Dataviews ("
        If dataviewid > 0 Then sql &= "`DataViewID`, "
        sql &= "`Name`, `FieldList`, `ColumnList`, `HiddenList`, `SQLBody`, `IDColumn`, `SQLWhere`, "
        sql &= "`FolderID`, `ClientLink`, `ComputerLink`, `SortField`, `GroupField`, `SortOrder`, "
        sql &= "`FilterControl`, `FormatControl`, `LocationLink`, `IconControl`, `SystemPermission`, `SystemPermissionHigh`, `UserClassName`, `GUID`) VALUES ("
        If dataviewid > 0 Then
            sql &= CheckString(dataviewid, ",", True)
        End If
        sql &= CheckString(CType(textBoxDataviewName, ToolStripControlHost).Text, ",", True)
        sql &= CheckString(myLVproperties.fieldlist, ",", True)
        sql &= CheckString(myLVproperties.columnlist, ",", True)
        sql &= CheckString(myLVproperties.hiddenlist, ",", True)
        sql &= CheckString(myLVproperties.body, ",", True)
        sql &= CheckString(myLVproperties.idColumn, ",", True)
        sql &= CheckString(myLVproperties.where, ",", True)
        sql &= CheckString(folderId, ",", True)
        ' Values are positional against the column list above.
        sql &= CheckString(clientLink, ",", True)
        sql &= CheckString(computerLink, ",", True)
        sql &= CheckString(myLVproperties.sortField, ",", True)
        sql &= CheckString(myLVproperties.groupField, ",", True)
        sql &= CheckString(myLVproperties.sortOrder.ToString(), ",", True)
        sql &= CheckString(myLVproperties.FilterControl, ",", True)
        sql &= CheckString(myLVproperties.FormatControl, ",", True)
        sql &= CheckString(locationLink, ",", True)
        sql &= CheckString(myLVproperties.iconControl, ",", True)
        sql &= FinalPermission64.ToString & ","
        sql &= FinalPermissionHigh.ToString & ","
        sql &= "'',"
        sql &= String.Format("'{0}'", Guid.NewGuid().ToString("D"))
        sql &= ")"
        ' GUID is not in the update list, so an existing row keeps its GUID; the new GUID is
        ' stored only when a new row is inserted.
        sql &= " on duplicate key update "
        If dataviewid > 0 Then
            sql &= "`DataViewID`=VALUES(`DataViewID`),"
        End If
        sql &= "`Name`=VALUES(`Name`),`FieldList`=VALUES(`FieldList`),`ColumnList`=VALUES(`ColumnList`),`HiddenList`=VALUES(`HiddenList`),"
        sql &= "`SQLBody`=VALUES(`SQLBody`),`IDColumn`=VALUES(`IDColumn`),`SQLWhere`=VALUES(`SQLWhere`),`FolderID`=VALUES(`FolderID`),"
        sql &= "`ClientLink`=VALUES(`ClientLink`),`ComputerLink`=VALUES(`ComputerLink`),`SortField`=VALUES(`SortField`),`GroupField`=VALUES(`GroupField`),"
        sql &= "`SortOrder`=VALUES(`SortOrder`),`FilterControl`=VALUES(`FilterControl`),`FormatControl`=VALUES(`FormatControl`),`LocationLink`=VALUES(`LocationLink`),"
        sql &= "`IconControl`=VALUES(`IconControl`),`SystemPermission`=VALUES(`SystemPermission`),`SystemPermissionHigh`=VALUES(`SystemPermissionHigh`),`UserClassName`=VALUES(`UserClassName`)"
        ' Unlike Save New, this prompt names the dataview instead of showing the SQL. Answering No
        ' still copies the statement to the clipboard.
        If MsgBox("Are you sure you want to save the " & CType(textBoxDataviewName, ToolStripControlHost).Text & " dataview?", MsgBoxStyle.YesNo, "Save this dataview?") = MsgBoxResult.Yes Then
            objdbCMD.Execute(sql)
            FullTreeRefresh()
            LoadDataviewFolders(folderId)
        Else
            Clipboard.SetText(sql)
        End If
        folderId = Nothing
        sql = Nothing
        dataviewid = Nothing
        myLVproperties = Nothing
        locationLink = Nothing
        computerLink = Nothing
        clientLink = Nothing
    End Sub

#End Region 'Private Methods

End Class
