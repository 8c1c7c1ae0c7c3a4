' Builds the list control's setup and restores it from a per-list registry key under the current
' user. SetupListView maps each display name to its SQL expression, builds the filter, arrange-by,
' group-by and field-chooser menus for every field, then adds the chosen columns with their stored
' widths, alignment and filter values. It runs once unless asked to reload, and while it runs
' m_Loading is set and the ColumnWidthChanged handler is detached, so widths set by code leave
' column tags alone. Column tags are bitmasks: the width and align handlers clear bits, and a
' stored alignment is applied only when the stored tag's 2 bit is clear. The header context menu
' stores the clicked column's index in cmsColumnMenu.Tag, which the best-fit and align handlers
' read.
Imports System.ServiceProcess
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Management
Imports System.Text.RegularExpressions
Imports EvvaLin.Data
Imports EvvaLin.Interfaces
Imports System.Drawing.Drawing2D
Imports MySql.Data.MySqlClient
Imports EvvaLin.Extensions
Imports System.ComponentModel.Design
Imports ZedGraph
Imports EvvaLin.NetworkInfo

Partial Public Class LabListView
    Inherits System.Windows.Forms.UserControl
    Implements ILabListView


    ''' <summary>
    ''' Builds every menu and column from m_FieldList, m_FilterControl and the registry. Without
    ''' reload it does nothing once a run has finished, because m_SetupRun is then True.
    ''' ProgressChanged is raised as (done, total) for each of three passes: fields, menus and
    ''' columns.
    ''' </summary>
    Private Sub SetupListView(Optional ByVal reload As Boolean = False)

        ' Declared outside the Try so the Finally block can close the key when an exception is
        ' thrown partway through.
        Dim key As Microsoft.Win32.RegistryKey = Nothing
        ' Records whether BeginUpdate has run, so the Catch block calls EndUpdate only to match a
        ' BeginUpdate that really happened.
        Dim updating As Boolean = False
        Try

            If m_objdb Is Nothing Then
                ' This early return, and the one below, still pass through Finally, which raises
                ' ProgressChanged(0, 0) and restores the default cursor.
                Return
            End If

            If m_SetupRun = True And reload = False Then Exit Sub

            m_Loading = True
            Me.Cursor = Cursors.WaitCursor
            ' Detached so that the widths set below do not change column tags. It is attached
            ' again near the end of the run.
            RemoveHandler lstMain.ColumnWidthChanged, AddressOf lstMain_ColumnWidthChanged
            ' These three lookups are created on first use only, so values filled in before setup
            ' are kept.
            If m_FormatControl Is Nothing Then
                m_FormatControl = New Hashtable()
            End If

            If m_IconControl Is Nothing Then
                m_IconControl = New IconSelector("")
            End If

            If m_FilterControl Is Nothing Then
                m_FilterControl = New Hashtable()
            End If

            ' With an empty list, a placeholder row and column are added so GetItemRect(0) has a
            ' row to measure. Both are cleared a few lines below.
            If lstMain.Items.Count = 0 Then
                lstMain.Items.Add("....")
                lstMain.Columns.Add("_")
            End If

            lstMain.Height = Math.Max(m_ListHeight, pnlMain.Height - 43)

            If lstMain.GetItemRect(0).Height > 0 Then
                ' Page size is the number of whole rows that fit, less 3, and never below 10.
                ' Example: a height of 400 and rows of 17 give 400 \ 17 = 23, so 20.
                m_PageSize = Math.Max(10, (lstMain.Bounds.Height \ lstMain.GetItemRect(0).Height) - 3)
            End If
            m_FilterList = ""
            ' m_Fields is rebuilt on every run. It maps a display name (key2) to the SQL
            ' expression (key1) that later goes into the DISTINCT queries for filter values.
            m_Fields = New Hashtable()
            lstMain.Columns.Clear()
            lstMain.Items.Clear()
            lstMain.BeginUpdate()
            updating = True

            ' Set before the registry read so that index 1 is the default when no RefreshTime
            ' value is stored.
            cbxRefreshTime.SelectedIndex = 1

            ' CreateSubKey opens the key, or creates it if missing. Each GetValue below falls back
            ' to the field's current value, so a new key keeps the defaults.
            key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Evvalin\Client\Lists\" & m_SettingsName)

            m_SortField = key.GetValue("SortField", m_SortField).ToString()
            m_GroupField = key.GetValue("GroupField", m_GroupField).ToString()

            ' A stored page size is used only when it is larger than the one worked out from the
            ' row height.
            If m_PageSize < CType(key.GetValue("PageSize", m_PageSize), Integer) Then m_PageSize = CType(key.GetValue("PageSize", m_PageSize), Integer)
            m_SortOrder = CType(key.GetValue("SortOrder", m_SortOrder), Integer)
            ' The stored Filter flag sets only the button caption here. Filter values are restored
            ' per field further down.
            If CType(key.GetValue("Filter", False), Boolean) Then
                btnFilter.Text = "Filtered"
            Else : btnFilter.Text = "No Filter"
            End If

            m_SearchAll = CType(key.GetValue("SearchAll", m_SearchAll), Boolean)
            Me.SearchVisibleColumnsToolStripMenuItem.Checked = m_SearchAll
            m_WildSearch = CType(key.GetValue("WildSearch", m_WildSearch), Boolean)
            Me.WildCardSearchToolStripMenuItem.Checked = m_WildSearch
            m_ClearSearch = CType(key.GetValue("ClearSearch", m_ClearSearch), Boolean)
            ClearSearchToolStripMenuItem.Checked = m_ClearSearch

            m_SaveSearch = CType(key.GetValue("SaveSearch", m_SaveSearch), Boolean)
            SaveSettingsOnExitToolStripMenuItem.Checked = m_SaveSearch

            m_RestoreDefault = False
            RestoreDefaultSettingsToolStripMenuItem.Checked = m_RestoreDefault

            ' m_RestoreDefault was just set to False, so AutoRefresh is off when no value is
            ' stored.
            m_AutoRefresh = CType(key.GetValue("AutoRefresh", m_RestoreDefault), Boolean)
            mnuEnableAutoRefresh.Checked = m_AutoRefresh
            cbxRefreshTime.SelectedIndex = CType(key.GetValue("RefreshTime", cbxRefreshTime.SelectedIndex), Integer)


            ' The Columns value holds the visible columns in display order. A missing or empty
            ' value keeps m_ColumnList as it is.
            Dim colList() As String = CType(key.GetValue("Columns"), String())

            If colList IsNot Nothing Then
                If colList.Length > 0 Then
                    m_ColumnList.Clear()
                    m_ColumnList.AddRange(colList)
                End If
            End If

            Dim ProgMin As Integer = 0
            Dim ProgVal As Integer = 0

            If m_FieldList IsNot Nothing Then
                ProgMin += m_FieldList.Count()
            Else : ProgMin = 0
            End If

            If m_FieldList IsNot Nothing Then
                For Each col As String In m_FieldList
                    RaiseEvent ProgressChanged(ProgVal, ProgMin)

                    If col.Trim() <> "" Then

                        Dim key1 As String = col
                        Dim key2 As String = col

                        ' Split here is case-sensitive, so only a lowercase " as " separates the
                        ' expression from its alias.
                        Dim ColonLoc() As String = Split(col, " as ")


                        If ColonLoc.Length > 1 Then
                            ' Example: "t.name as `Client Name`" gives key1 "t.name" and key2
                            ' "Client Name". A ";;" in either part becomes a comma, so commas can
                            ' appear inside a single field entry.
                            key1 = ColonLoc(0).Trim.Replace(";;", ",")
                            key2 = ColonLoc(1).Trim.Trim("`"c).Replace(";;", ",").Trim("'"c).Trim("`"c)
                        ElseIf ColonLoc(0).Contains(".") Then
                            ' With no alias, "t.name" is shown as "name" but still queried as
                            ' "t.name". An entry with no dot keeps its own text, with backticks
                            ' trimmed, as the name.
                            key2 = col.Substring(col.IndexOf(".") + 1).Trim().Replace(";;", ",").Trim("'"c).Trim("`"c)
                        Else : key2 = col.Trim("`"c)
                        End If

                        ' If two entries resolve to the same display name, the first one wins and
                        ' later ones are dropped.
                        If (m_Fields.ContainsKey(key2) = False) Then
                            m_Fields.Add(key2, key1)
                        End If

                    End If

                    ProgVal += 1

                Next col
            End If

            ' Menus are built in the sorted order of the display names. Columns are added later in
            ' m_ColumnList order.
            Dim _sortedList As New System.Collections.ArrayList(m_Fields.Keys)
            _sortedList.Sort()
            SuspendLayout()

            btnFilter.DropDownItems.Clear()
            mnuArrangeBy.DropDownItems.Clear()
            mnuGroupBy.DropDownItems.Clear()
            mnuFieldChooser.DropDownItems.Clear()

            Dim filterList As New System.Collections.ArrayList
            Dim SortList As New System.Collections.ArrayList
            Dim groupList As New System.Collections.ArrayList
            Dim columnList As New System.Collections.ArrayList

            If m_Fields IsNot Nothing Then
                ProgMin = m_Fields.Keys().Count
            Else : ProgMin = 0
            End If

            ProgVal = 0
            For Each col As String In _sortedList
                RaiseEvent ProgressChanged(ProgVal, ProgMin)

                Try
                    ' One loop pass makes four items for the same field: a filter menu, a sort
                    ' item, a group item and a field-chooser item.
                    Dim newMenu As New ToolStripMenuItem(col)
                    newMenu.Name = "mnu" & col.Replace(" ", "")
                    ' These hold the condition box and the value box, so the saved filter index
                    ' and text can be put back after the controls are built.
                    Dim filterDateDrop As ToolStripComboBox = Nothing
                    Dim filterComboDrop As ToolStripItem = Nothing
                    If m_FilterControl.ContainsKey(col) Then
                        ' have to create a filter box
                        Dim fObj As Filtering = CType(m_FilterControl.Item(col), Filtering)

                        ' ImageSelect filters get no condition combo. Every other Filtering type
                        ' gets one, filled from the date, like or plain condition list that
                        ' CompareListMode picks.
                        If fObj.FilterType <> FilterTypes.ImageSelect Then ' image
                            Dim Conditions As New ToolStripComboBox()
                            Conditions.Name = "tsi" & col.Replace(" ", "") & "Conditions"
                            If fObj.CompareListMode = compareMode.CompareDateList Then
                                Conditions.Items.AddRange(m_ConditionDateList)
                            ElseIf fObj.CompareListMode = compareMode.CompareLikeList Then
                                Conditions.Items.AddRange(m_ConditionLikeList)
                            Else : Conditions.Items.AddRange(m_ConditionList)
                            End If

                            Conditions.SelectedIndex = 0
                            Conditions.DropDownStyle = ComboBoxStyle.DropDownList
                            AddHandler Conditions.SelectedIndexChanged, AddressOf FilterHandler
                            AddHandler Conditions.KeyUp, AddressOf Control_KeyUp
                            newMenu.DropDownItems.Add(Conditions)
                            filterDateDrop = Conditions
                        End If

                        ' This test depends on the numeric order of the FilterTypes members: the
                        ' types after Numeric, up to and including ImageSelect, get a value combo;
                        ' the rest get a text box.
                        If fObj.FilterType > FilterTypes.Numeric And fObj.FilterType <= FilterTypes.ImageSelect Then ' contains either combo or list select
                            Dim cbxFilterText As New ToolStripComboBox()
                            cbxFilterText.Name = "tsi" & col.Replace(" ", "")
                            ' "Not Selected" plus a null char is always the first entry, ahead of
                            ' the values from the database.
                            cbxFilterText.Items.Add("Not Selected" + vbNullChar)


                            ' A numeric FillInfo is a row limit for a DISTINCT query over this
                            ' field's expression, which skips values matching ''. Any other
                            ' FillInfo is run as the query itself.
                            If IsNumeric(fObj.FillInfo) Then
                                cbxFilterText.Items.AddRange(m_objdb.GetValues("Select DISTINCT " & m_Fields.Item(col).ToString() & " as Value1 " & _
                                                                               m_SQLBody & " Where NOT " & m_Fields.Item(col).ToString() & _
                                                                               " Like '' Order by Value1 Limit " & fObj.FillInfo).ToArray())
                            Else
                                cbxFilterText.Items.AddRange(m_objdb.GetValues(fObj.FillInfo).ToArray())
                            End If
                            ' Only ListSelectableCombo lets the user type a value. The other combo
                            ' types are pick-only.
                            If fObj.FilterType = FilterTypes.ListSelectableCombo Then
                                cbxFilterText.DropDownStyle = ComboBoxStyle.DropDown
                            Else : cbxFilterText.DropDownStyle = ComboBoxStyle.DropDownList
                            End If

                            AddHandler cbxFilterText.SelectedIndexChanged, AddressOf FilterHandler
                            AddHandler cbxFilterText.KeyUp, AddressOf Control_KeyUp
                            newMenu.DropDownItems.Add(cbxFilterText)
                            filterComboDrop = cbxFilterText
                            cbxFilterText = Nothing
                        Else
                            Dim FilterText As New ToolStripTextBox()
                            FilterText.Name = "tsi" & col.Replace(" ", "")
                            ' Date filters start at the current time and numeric filters at "0";
                            ' other text filters start empty.
                            If fObj.FilterType = FilterTypes.DateTime Then
                                FilterText.Text = Now.ToString()
                            ElseIf fObj.FilterType = FilterTypes.Numeric Then
                                FilterText.Text = "0"
                            End If

                            AddHandler FilterText.TextChanged, AddressOf FilterHandler
                            AddHandler FilterText.KeyUp, AddressOf Control_KeyUp
                            newMenu.DropDownItems.Add(FilterText)
                            filterComboDrop = FilterText
                            FilterText = Nothing
                        End If


                    Else
                        ' Fields with no Filtering entry fall back to their name, compared without
                        ' case. The four id fields get a value combo from objCache. If that cache
                        ' list is Nothing, the field gets no filter controls.
                        Select Case col.ToLower
                            Case "userid"
                                If objCache.Userslist IsNot Nothing Then
                                    Dim cbxFilterText As New ToolStripComboBox()
                                    cbxFilterText.Name = "tsi" & col.Replace(" ", "")
                                    cbxFilterText.Items.Add("Not Selected" + vbNullChar)
                                    cbxFilterText.Items.AddRange(objCache.Userslist.ToArray())
                                    cbxFilterText.DropDownStyle = ComboBoxStyle.DropDown
                                    AddHandler cbxFilterText.SelectedIndexChanged, AddressOf FilterHandler
                                    AddHandler cbxFilterText.KeyUp, AddressOf Control_KeyUp
                                    newMenu.DropDownItems.Add(cbxFilterText)
                                    filterComboDrop = cbxFilterText
                                    cbxFilterText = Nothing
                                End If

                            Case "clientid"
                                If objCache.ClientList IsNot Nothing Then
                                    Dim cbxFilterText As New ToolStripComboBox()
                                    cbxFilterText.Name = "tsi" & col.Replace(" ", "")
                                    cbxFilterText.Items.Add("Not Selected" + vbNullChar)
                                    cbxFilterText.Items.AddRange(objCache.ClientList.ToArray())
                                    cbxFilterText.DropDownStyle = ComboBoxStyle.DropDown
                                    AddHandler cbxFilterText.SelectedIndexChanged, AddressOf FilterHandler
                                    AddHandler cbxFilterText.KeyUp, AddressOf Control_KeyUp
                                    newMenu.DropDownItems.Add(cbxFilterText)
                                    filterComboDrop = cbxFilterText
                                    cbxFilterText = Nothing
                                End If

                            Case "computerid"
                                If objCache.ComputersList IsNot Nothing Then
                                    Dim cbxFilterText As New ToolStripComboBox()
                                    cbxFilterText.Name = "tsi" & col.Replace(" ", "")
                                    cbxFilterText.Items.Add("Not Selected" + vbNullChar)
                                    cbxFilterText.Items.AddRange(objCache.ComputersList.ToArray())
                                    cbxFilterText.DropDownStyle = ComboBoxStyle.DropDown
                                    AddHandler cbxFilterText.SelectedIndexChanged, AddressOf FilterHandler
                                    AddHandler cbxFilterText.KeyUp, AddressOf Control_KeyUp
                                    newMenu.DropDownItems.Add(cbxFilterText)
                                    filterComboDrop = cbxFilterText
                                    cbxFilterText = Nothing
                                End If

                            Case "locationid"
                                If objCache.LocationsList IsNot Nothing Then
                                    Dim cbxFilterText As New ToolStripComboBox()
                                    cbxFilterText.Name = "tsi" & col.Replace(" ", "")
                                    cbxFilterText.Items.Add("Not Selected" + vbNullChar)
                                    cbxFilterText.Items.AddRange(objCache.LocationsList.ToArray())
                                    cbxFilterText.DropDownStyle = ComboBoxStyle.DropDown
                                    AddHandler cbxFilterText.SelectedIndexChanged, AddressOf FilterHandler
                                    AddHandler cbxFilterText.KeyUp, AddressOf Control_KeyUp
                                    newMenu.DropDownItems.Add(cbxFilterText)
                                    filterComboDrop = cbxFilterText
                                    cbxFilterText = Nothing
                                End If


                            Case Else

                                ' Any other field whose name contains "date" gets the date
                                ' conditions and a text box prefilled with the current time. All
                                ' other fields get the plain conditions and an empty text box.
                                If col.ToLower().Contains("date") Then
                                    Dim cbxConditions As New ToolStripComboBox()
                                    cbxConditions.Items.AddRange(m_ConditionDateList)
                                    cbxConditions.SelectedIndex = 0
                                    cbxConditions.DropDownStyle = ComboBoxStyle.DropDownList
                                    AddHandler cbxConditions.SelectedIndexChanged, AddressOf FilterHandler
                                    AddHandler cbxConditions.KeyUp, AddressOf Control_KeyUp
                                    filterDateDrop = cbxConditions
                                    newMenu.DropDownItems.Add(cbxConditions)
                                    cbxConditions = Nothing

                                    Dim FilterText As New ToolStripTextBox()
                                    FilterText.Name = "tsi" & col.Replace(" ", "")
                                    FilterText.Text = Now.ToString()
                                    AddHandler FilterText.TextChanged, AddressOf FilterHandler
                                    AddHandler FilterText.KeyUp, AddressOf Control_KeyUp
                                    newMenu.DropDownItems.Add(FilterText)
                                    filterComboDrop = FilterText
                                    FilterText = Nothing
                                Else
                                    Dim cbxConditions As New ToolStripComboBox()
                                    cbxConditions.Items.AddRange(m_ConditionList)
                                    cbxConditions.SelectedIndex = 0
                                    cbxConditions.DropDownStyle = ComboBoxStyle.DropDownList
                                    AddHandler cbxConditions.SelectedIndexChanged, AddressOf FilterHandler
                                    AddHandler cbxConditions.KeyUp, AddressOf Control_KeyUp
                                    filterDateDrop = cbxConditions
                                    newMenu.DropDownItems.Add(cbxConditions)
                                    cbxConditions = Nothing

                                    Dim FilterText As New ToolStripTextBox()
                                    FilterText.Name = "tsi" & col.Replace(" ", "")

                                    AddHandler FilterText.TextChanged, AddressOf FilterHandler
                                    AddHandler FilterText.KeyUp, AddressOf Control_KeyUp
                                    newMenu.DropDownItems.Add(FilterText)
                                    filterComboDrop = FilterText
                                    FilterText = Nothing
                                End If

                        End Select

                    End If


                    ' "-1" means nothing was stored. A stored index that does not fit the combo
                    ' throws, and that error is swallowed so the rest of the setup goes on. The id
                    ' fields have no condition combo, so their stored index is ignored.
                    If CType(key.GetValue(col & "_FilterIndex", "-1"), Integer) <> -1 Then
                        If filterDateDrop IsNot Nothing Then
                            Try
                                filterDateDrop.SelectedIndex = CType(key.GetValue(col & "_FilterIndex", "-1"), Integer)
                                newMenu.Checked = True
                            Catch : End Try
                        End If
                    End If

                    ' A restored value, like a restored condition, marks the field's filter menu
                    ' item as checked.
                    If key.GetValue(col & "_FilterText", "-1").ToString() <> "-1" Then
                        If filterComboDrop IsNot Nothing Then
                            Try
                                filterComboDrop.Text = key.GetValue(col & "_FilterText", "-1").ToString()
                                newMenu.Checked = True
                            Catch : End Try
                        End If
                    End If
                    filterDateDrop = Nothing
                    filterComboDrop = Nothing

                    Try
                        AddHandler newMenu.Click, AddressOf FilterHandler
                        filterList.Add(newMenu)
                    Catch ex As Exception
                        g_Logger.LogEvent("Setup List - Menu Handler" & ex.Message, EventLogEntryType.Information, 1, False)
                    End Try


                    'Add Sort Drop down
                    newMenu = New ToolStripMenuItem(col)
                    ' Only the current sort field gets an arrow image, and its direction comes
                    ' from m_SortOrder.
                    If col = m_SortField Then
                        If m_SortOrder = ListSortOrder.Ascending Then
                            newMenu.Image = My.Resources.view_sort_ascending
                        Else : newMenu.Image = My.Resources.view_sort_descending
                        End If
                    End If

                    AddHandler newMenu.Click, AddressOf SortHandler
                    SortList.Add(newMenu)

                    'Add Group By 
                    newMenu = New ToolStripMenuItem(col)
                    If col = m_GroupField Then newMenu.Checked = True
                    AddHandler newMenu.Click, AddressOf GroupHandler
                    groupList.Add(newMenu)

                    'Add Columns
                    newMenu = New ToolStripMenuItem(col)
                    If m_ColumnList.Contains(col) Then newMenu.Checked = True
                    AddHandler newMenu.Click, AddressOf AddColumnHandler
                    columnList.Add(newMenu)
                    newMenu = Nothing
                Catch ex As Exception
                    g_Logger.LogEvent("Setup List " & ex.Message, EventLogEntryType.Information, 1, False)
                End Try
                ProgVal += 1
            Next


            ' for each item in the filtered list create a new item in the menu.


            Dim MenuArray(filterList.Count - 1) As ToolStripItem
            filterList.ToArray.CopyTo(MenuArray, 0)
            ' When a list is empty, the array has length zero, so AddRange adds nothing and the
            ' menus stay empty.
            btnFilter.DropDownItems.AddRange(MenuArray)
            filterList.Clear()
            filterList = Nothing

            ReDim MenuArray(SortList.Count - 1)
            SortList.ToArray.CopyTo(MenuArray, 0)
            mnuArrangeBy.DropDownItems.AddRange(MenuArray)
            SortList.Clear()
            SortList = Nothing

            ReDim MenuArray(groupList.Count - 1)
            groupList.ToArray.CopyTo(MenuArray, 0)
            mnuGroupBy.DropDownItems.AddRange(MenuArray)
            groupList.Clear()
            groupList = Nothing

            ReDim MenuArray(columnList.Count - 1)
            columnList.ToArray.CopyTo(MenuArray, 0)
            mnuFieldChooser.DropDownItems.AddRange(MenuArray)
            columnList.Clear()
            columnList = Nothing
            MenuArray = Nothing

            If m_ColumnList IsNot Nothing Then
                ProgMin = m_ColumnList.Count()
            Else : ProgMin = 0
            End If

            ProgVal = 0
            If m_ColumnList IsNot Nothing Then
                For Each col As String In m_ColumnList
                    RaiseEvent ProgressChanged(ProgVal, ProgMin)

                    ' Stored columns that no longer match a field name are skipped, so old
                    ' registry entries cannot add empty columns.
                    If _sortedList.Contains(col) Then
                        Try
                            lstMain.Columns.Add(col, col, 70)
                        Catch ex As Exception
                            g_Logger.LogEvent("Setup List - Add Column" & ex.Message, EventLogEntryType.Information, 1, False)
                        End Try
                        With lstMain.Columns(lstMain.Columns.Count - 1)
                            .Width = 70
                            ' The tag defaults to 3, which has both the 1 and 2 bits set.
                            Dim tag As Integer = CType(key.GetValue(col & "_Tag", 3), Integer)
                            ' The stored width wins. Without one, the width is the measured text
                            ' plus 10 plus the 10 added by getStringWidth; a measure of 45 gives
                            ' 65.
                            .Width = CInt(key.GetValue(col & "_Width", getStringWidth(col, lstMain.Font) + 10))


                            ' The stored _Align value is applied only when the tag's 2 bit is
                            ' clear. mnuAlignLeft_Click clears that bit. With the default tag of
                            ' 3, the alignment stays as it was.
                            If ((tag And 2) = 0) Then
                                .TextAlign = CType(CInt(key.GetValue(col & "_Align", HorizontalAlignment.Left)), HorizontalAlignment)
                            End If

                            .Tag = tag
                            ' The order and group column ids are positions in lstMain.Columns, so
                            ' they point at the new columns built in this run.
                            If col = m_SortField Then m_OrderColumnID = .Index
                            If col = m_GroupField Then m_GroupColumnID = .Index
                            tag = 0
                        End With

                    End If

                    ProgVal += 1

                Next
            End If

            _sortedList = Nothing

            System.Windows.Forms.Application.DoEvents()
            ProgMin = 0
            ProgVal = 0

            key.Close()
            key = Nothing
            lstMain.EndUpdate()
            updating = False
            Me.ResumeLayout()

            ' the column width was firing when we programatically set it, so add it at the end of this routine
            AddHandler lstMain.ColumnWidthChanged, AddressOf lstMain_ColumnWidthChanged

            ' This read only happen 1 time.... the reinit routine is leaving things broken and if we call it again 
            ' the little tweak we did to get graphs looking decent gets lost at the cost of reading the registry again
            m_SetupRun = True
            m_Loading = False
            ' With no fields, the filter button has no items and is disabled.
            btnFilter.Enabled = btnFilter.HasDropDownItems
        Catch ex As Exception
            g_Logger.LogEvent("Setup List " & ex.Message, EventLogEntryType.Information, 1, False)
            ' Detaching before attaching leaves exactly one subscription. RemoveHandler does
            ' nothing if the handler is not attached.
            If updating Then lstMain.EndUpdate()
            Me.ResumeLayout()
            RemoveHandler lstMain.ColumnWidthChanged, AddressOf lstMain_ColumnWidthChanged
            AddHandler lstMain.ColumnWidthChanged, AddressOf lstMain_ColumnWidthChanged
        Finally
            ' After a successful run, key is already Nothing, so this closes the key only when an
            ' exception came before the normal Close.
            If key IsNot Nothing Then key.Close()
            ' The (0, 0) call tells listeners that progress has ended, whether the run returned
            ' early, failed or finished.
            RaiseEvent ProgressChanged(0, 0)
            Me.Cursor = Cursors.Default
            m_Loading = False
        End Try
    End Sub


#Region "Context Menu Routines - Taken from DV.vb"

    ''' <summary>
    ''' A right-click in the top 19 pixels of the list counts as a header click and opens the column
    ''' menu. Anywhere else, that menu is cancelled and the list menu is shown at the mouse
    ''' position.
    ''' </summary>
    Private Sub cmsListMenu_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsColumnMenu.Opening
        Try
            If Me.lstMain.PointToClient(Control.MousePosition).Y < 19 Then
                ' The scroll position is added to the mouse X, so X is measured from the left edge
                ' of the first column even after the list has been scrolled.
                Dim xScroll As Integer = LibWrap.GetScrollPos(Me.lstMain.Handle, 0)
                Dim _curWidth As Integer = 0
                Dim _Xcoord As Integer = lstMain.PointToClient(Control.MousePosition).X
                _Xcoord += xScroll
                ' Columns go into an array by DisplayIndex, so the widths are added up in
                ' on-screen order, which can differ from Index after the user drags columns.
                Dim _sortedCol(Me.lstMain.Columns.Count - 1) As Windows.Forms.ColumnHeader
                For Each h As ColumnHeader In Me.lstMain.Columns

                    _sortedCol(h.DisplayIndex) = h
                Next
                ' The first column whose running width passes X is the one clicked. Example:
                ' widths 70 and 100 with X = 120 give 70, then 170, so the second column is
                ' chosen. A click right of the last column leaves Tag as it was.
                For Each x As ColumnHeader In _sortedCol
                    _curWidth += x.Width
                    If _curWidth > _Xcoord Then
                        cmsColumnMenu.Tag = x.Index
                        Exit For
                    End If
                Next
            Else
                e.Cancel = True
                cmsListMenu.Show(lstMain, lstMain.PointToClient(Control.MousePosition))
            End If
        Catch ex As Exception
            g_Logger.LogEvent("Menu Open " & ex.Message, EventLogEntryType.Information, 1, False)
        End Try
    End Sub

    ''' <summary>
    ''' Measures at most the first 200 characters and adds 10 pixels. If anything fails, it returns
    ''' 100.
    ''' </summary>
    Public Function getStringWidth(ByVal s As String, ByVal f As Font) As Integer
        Try
            Dim g As Graphics = Me.CreateGraphics()
            Dim w As Integer = CInt(g.MeasureString(s.Substring(0, System.Math.Min(s.Length, 200)), f).Width)
            g.Dispose()
            Return w + 10
        Catch
            Return 100
        End Try
    End Function

    ''' <summary>
    ''' Lets code holding the ILabListView interface reach the form that hosts the list.
    ''' </summary>
    Public Function LabListFindForm() As Form Implements ILabListView.LabListFindForm
        Return Me.lstMain.FindForm()
    End Function

#End Region

    ''' <summary>
    ''' Ignored while loading. After a width change by the user, the 1 bit and any bits from 128 up
    ''' are cleared; a tag of 3 becomes 2.
    ''' </summary>
    Private Sub lstMain_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangedEventArgs)
        If m_Loading = False Then lstMain.Columns(e.ColumnIndex).Tag = (CInt(lstMain.Columns(e.ColumnIndex).Tag)) And 126
    End Sub

    ' Column menu: autofit the column.
    Private Sub mnuBestFit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuBestFit.Click
        ' Tag is Nothing until the header menu has recorded a column.
        If cmsColumnMenu.Tag Is Nothing Then Return
        Dim l As ListViewItem
        ' Widens the column to fit the widest text in that column, but never narrows it below its
        ' current width and caps it at 300. A column already wider than 300 is set back to 300. A
        ' row with no cell at that index throws, and the row is skipped.
        For Each l In lstMain.Items
            Try
                lstMain.Columns(CInt(cmsColumnMenu.Tag)).Width = Math.Min(300, Math.Max(lstMain.Columns(CInt(cmsColumnMenu.Tag)).Width, getStringWidth(l.SubItems(CInt(cmsColumnMenu.Tag)).Text, l.Font)))
            Catch ex As Exception

            End Try

        Next


        ' Clears the same 1 bit that a manual width change clears.
        lstMain.Columns(CInt(cmsColumnMenu.Tag)).Tag = (CInt(lstMain.Columns(CInt(cmsColumnMenu.Tag)).Tag)) And 126
    End Sub

    ''' <summary>
    ''' Sets the clicked column to left alignment.
    ''' </summary>
    Private Sub mnuAlignLeft_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAlignLeft.Click
        If cmsColumnMenu.Tag Is Nothing Then Return

        lstMain.Columns(CInt(cmsColumnMenu.Tag)).TextAlign = HorizontalAlignment.Left
        ' And 125 clears the 2 bit, so SetupListView will apply a stored _Align value when it
        ' reads this tag back. A tag of 3 becomes 1.
        lstMain.Columns(CInt(cmsColumnMenu.Tag)).Tag = (CInt(lstMain.Columns(CInt(cmsColumnMenu.Tag)).Tag)) And 125
    End Sub
End Class
