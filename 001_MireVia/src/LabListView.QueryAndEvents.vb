' Builds the MySQL queries that fill the list view, and handles the paging, search, filter,
' refresh, copy, export and mouse events around them. BuildSQL and BuildSQLPageSize share the FROM
' body m_SQLBody and the clause from BuildSQLWhere, so the row query and the count query filter
' the same way when built from the same state. BuildSQLWhere joins checked filter-menu items, the
' fixed m_SQLWhere and the search box text with AND, and keeps the bare condition in
' m_SqlWhereCurrent. The paging and search handlers adjust m_PageNo and m_PageSize before calling
' RefreshList, and bgwRefreshList_DoWork runs the count and page queries off the UI thread and
' returns page count, row count and data. Menu toggles flip their own check mark and copy it into
' the m_ flag the SQL builders read.
#Region " Imports "

Imports System.Collections.Generic
Imports System.IO.Stream
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Security
Imports System.Windows.Forms
Imports System.Xml.XPath

#End Region ' Imports

Partial Public Class LabListView
    Inherits UserControl
    Implements EvvaLin.Interfaces.ILabListView

#Region " Methods "

    ''' <summary>
    ''' Empties the filter combo, then passes it to setFilter and then to Filter_Leave, in that
    ''' order, so both see the empty value.
    ''' </summary>
    Private Sub resetFilterItem(sender As Object, e As EventArgs)
        CType(sender, ToolStripComboBox).Text = ""
        setFilter(CType(sender, ToolStripComboBox), Nothing)
        Filter_Leave(DirectCast(sender, ToolStripComboBox), Nothing)
    End Sub
    ''' <summary>
    ''' Enter commits the size through the LostFocus handler and then moves focus to the search box.
    ''' When a new size was stored, the real LostFocus raised by that focus change finds the size
    ''' unchanged and does not refresh again.
    ''' </summary>
    Private Sub txtPageSize_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtPageSize.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            txtPageSize_LostFocus(sender, Nothing)
            txtSearch.Focus()
            e.SuppressKeyPress = True
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Only digits and control keys such as Backspace get through. Pasted text is not filtered
    ''' here, and the LostFocus handler checks IsNumeric again.
    ''' </summary>
    Private Sub txtPageSize_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtPageSize.KeyPress
        If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then
            e.Handled = True
        End If

    End Sub
    Private Sub txtPageSize_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtPageSize.LostFocus
        ' A new size is considered only when the text is numeric, the current size is positive and
        ' the value differs. Sizes of 1 or less are not stored, but the list still refreshes with
        ' the old size. For example, with m_PageSize 30, typing 50 stores 50, returns to page 1
        ' and refreshes; typing 1 keeps 30 and refreshes.
        If IsNumeric(txtPageSize.Text) AndAlso m_PageSize > 0 AndAlso m_PageSize <> CType(txtPageSize.Text, Integer) Then
            If CType(txtPageSize.Text, Integer) > 1 Then
                m_PageSize = CType(txtPageSize.Text, Integer)
                ' The page resets to 1 because the old page number may lie past the last page
                ' under the new size.
                txtPageNumber.Text = "1"
                m_PageNo = 1
            End If
            RefreshList()
        ElseIf IsNumeric(txtPageSize.Text) = False Then
            ' Non-numeric text, including an empty box, only resets the box text; m_PageSize is
            ' not touched here.
            txtPageSize.Text = "30"

        End If

    End Sub
    Private Sub txtPageNumber_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtPageNumber.LostFocus
        ' Only a number from 1 to m_PageCount is stored in m_PageNo. For example, with 5 pages on
        ' page 2, typing 3 stores 3 and refreshes. A number outside that range is clamped in the
        ' box text only before the refresh.
        If IsNumeric(txtPageNumber.Text) AndAlso m_PageNo > 0 AndAlso m_PageNo <> CType(txtPageNumber.Text, Integer) Then
            If CType(txtPageNumber.Text, Integer) < 1 Then
                txtPageNumber.Text = "1"
            ElseIf CType(txtPageNumber.Text, Integer) <= m_PageCount Then
                m_PageNo = CType(txtPageNumber.Text, Integer)
            Else
                txtPageNumber.Text = m_PageCount.ToString
            End If
            RefreshList()
        Else
            ' Non-numeric text, an unchanged number, or a non-positive m_PageNo all put the
            ' current page number back in the box.
            txtPageNumber.Text = m_PageNo.ToString

        End If

    End Sub
    ''' <summary>
    ''' Enter commits the number the same way leaving the box does. The focus move then raises
    ''' LostFocus again, and with an in-range number already stored, that second pass finds no
    ''' change and only rewrites the box.
    ''' </summary>
    Private Sub txtPageNumber_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtPageNumber.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            txtPageNumber_LostFocus(sender, Nothing)
            Me.txtSearch.Focus()
            e.Handled = True
            e.SuppressKeyPress = True
        End If

    End Sub
    Private Sub txtPageNumber_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtPageNumber.KeyPress
        If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then
            e.Handled = True

        End If

    End Sub
    ''' <summary>
    ''' Stops at page 1, so a click on the first page runs no query.
    ''' </summary>
    Private Sub btnPagePrevious_Click(sender As Object, e As EventArgs) Handles btnPagePrevious.Click
        If m_PageNo > 1 Then
            m_PageNo = m_PageNo - 1
            RefreshList()
        End If
    End Sub
    Private Sub btnPageNext_Click(sender As Object, e As EventArgs) Handles btnPageNext.Click
        ' Stops at m_PageCount, so a click on the last page runs no query.
        If m_PageNo < m_PageCount Then
            m_PageNo = m_PageNo + 1
            RefreshList()
        End If
    End Sub
    ''' <summary>
    ''' Joins Select, the field list, m_SQLBody, the WHERE clause and ORDER BY with spaces. Nothing
    ''' else supplies FROM, so m_SQLBody has to carry it. No LIMIT is added here: the worker appends
    ''' one per page, and the Excel export uses this string as it is.
    ''' </summary>
    Private Function BuildSQL() As String
        Return "Select " & _
            BuildSQLFields() & " " & _
            m_SQLBody & _
            " " & BuildSQLWhere() & " " & _
            BuildSQLSort()
    End Function
    ''' <summary>
    ''' Counts the rows under the same body and WHERE clause as BuildSQL, without sort or paging,
    ''' since only the total of matching rows is needed. Calling it also resets m_SqlWhereCurrent
    ''' through BuildSQLWhere.
    ''' </summary>
    Private Function BuildSQLPageSize() As String
        Return "Select Count(*) " & _
               m_SQLBody & _
               " " & BuildSQLWhere()
    End Function
    ''' <summary>
    ''' The ID column always comes first. Each list column whose header, stripped of backticks, is a
    ''' key of m_Fields adds its mapped expression aliased to that header, so result columns match
    ''' list columns by name. Headers with no mapping are left out.
    ''' </summary>
    Private Function BuildSQLFields() As String
        Dim m_strSQL As String = ""
        Try
            m_strSQL = m_IDColumn & ","
            For Each m_ColumnHeader As ColumnHeader In lstMain.Columns
                If m_Fields.ContainsKey(m_ColumnHeader.Text.Trim("`"c)) Then
                    m_strSQL &= String.Format(" {0} as `{1}`,", _
                                              m_Fields(m_ColumnHeader.Text.Trim("`"c)).ToString, _
                                              m_ColumnHeader.Text.Trim("`"c))
                End If
            Next
            ' Hidden fields are fetched but not shown. A mapped name is aliased like a column. An
            ' unmapped entry is used as raw SQL with ;; turned into a comma, e.g. CONCAT(a;;b)
            ' becomes CONCAT(a,b).
            For Each m_Field As String In m_HiddenList
                If m_Field <> "" Then
                    If m_Fields.ContainsKey(m_Field) Then
                        m_strSQL &= String.Format(" {0} as `{1}`,", _
                                                  m_Fields(m_Field).ToString, _
                                                  m_Field.Trim("`"c))
                    Else
                        m_strSQL &= String.Format(" {0},", _
                                                  m_Field.Replace(";;", ","))
                    End If
                End If
            Next

        Catch ex As Exception
            g_Logger.LogEvent(ex.Message, EventLogEntryType.Information, 1, False)
        End Try
        ' Each entry ends in a comma, so the last one is trimmed. If an exception stops the loop
        ' partway, the fields built so far are still returned.
        Return m_strSQL.TrimEnd(","c)
    End Function
    Private Function BuildSQLWhere() As String
        Dim m_Where As String = ""
        ' Cleared first so a call that ends with no condition, or fails, does not leave the
        ' previous condition behind.
        m_SqlWhereCurrent = ""
        Try
            ' The caption No Filter means no filter item applies, and the whole menu is skipped.
            If btnFilter.Text <> "No Filter" Then
                For Each m_Item As ToolStripMenuItem In btnFilter.DropDownItems
                    If m_Item.Checked Then
                        ' With two or more sub-items, sub-item 0 supplies the operator and
                        ' sub-item 1 the value. A condition is added only when the value is
                        ' non-empty and GetFilterOperator returned an operator.
                        If m_Item.DropDownItems.Count > 1 Then
                            '- Date/Text
                            Dim m_Operator As String = GetFilterOperator(m_Item.DropDownItems(0))
                            If m_Item.DropDownItems(1).Text.Length > 0 AndAlso m_Operator IsNot Nothing Then
                                ' Checking Length > 1 works as a non-empty test, because any
                                ' condition already added is longer than one character.
                                If m_Where.Length > 1 Then
                                    m_Where &= " AND "
                                End If
                                ' Values that parse as dates are rewritten as yyyy-MM-dd HH:mm:ss,
                                ' so the comparison does not depend on the format the user typed.
                                If IsDate(m_Item.DropDownItems(1).Text) Then
                                    m_Where = m_Where & _
                                           " " & m_Fields(m_Item.Text).ToString & _
                                           " " & m_Operator & _
                                           " '" & modDBaseHelper.CheckString(CDate(m_Item.DropDownItems(1).Text).ToString("yyyy-MM-dd HH:mm:ss"), "", True) & "' "
                                Else
                                    m_Where = m_Where & _
                                           " " & m_Fields(m_Item.Text).ToString & _
                                           " " & m_Operator & _
                                           " '" & modDBaseHelper.CheckString(m_Item.DropDownItems(1).Text, "", True) & "' "
                                End If
                            End If
                        Else
                            '- Selection
                            If m_Item.DropDownItems(0).Text.Length > 0 Then
                                If m_Where.Length > 1 Then
                                    m_Where &= " AND "
                                End If
                                If (TypeOf (m_Item.DropDownItems(0)) Is ToolStripComboBox) Then
                                    m_Where = m_Where & _
                                           " " & m_Fields(m_Item.Text).ToString & _
                                           " =" & modUtil.GetIDFromCombo(CType(m_Item.DropDownItems(0), ToolStripComboBox)) & _
                                           " "
                                Else
                                    m_Where = m_Where & _
                                           " " & m_Fields(m_Item.Text).ToString & _
                                           " =" & modDBaseHelper.CheckString(m_Item.DropDownItems(0).Text, " ", True) & _
                                           " "
                                End If
                            End If
                        End If
                    End If
                Next
            End If
            ' The fixed m_SQLWhere, with ;; turned into commas, is ANDed after the filter
            ' conditions, or stands alone when no filter applied.
            If m_Where.Length > 0 AndAlso m_SQLWhere IsNot Nothing AndAlso m_SQLWhere.Length > 0 Then
                m_Where &= " AND " & m_SQLWhere.Replace(";;", ",")
            ElseIf m_SQLWhere IsNot Nothing AndAlso m_SQLWhere.Length > 0 Then
                m_Where = m_SQLWhere.Replace(";;", ",")
            End If
            ' The search text becomes one OR group. It covers every m_Fields key when m_SearchAll
            ' is set, otherwise only keys that match the Name of a current list column, since
            ' Columns(string) looks a column up by its key.
            If txtSearch.Text.Length > 0 Then
                Dim m_strSearch As String = "("
                For Each m_Field As String In m_Fields.Keys
                    If m_SearchAll OrElse lstMain.Columns(m_Field) IsNot Nothing Then
                        Dim m_FilterUseInSearch = False
                        ' Fields whose filter entry has UseInSearch = 1 are left out of the text
                        ' search.
                        If m_FilterControl.ContainsKey(m_Field) AndAlso DirectCast(m_FilterControl(m_Field), LabListView.Filtering).UseInSearch = 1 Then
                            m_FilterUseInSearch = True
                        End If
                        If Not m_FilterUseInSearch Then
                            ' In wildcard mode the term matches anywhere, so abc becomes %abc%.
                            ' Otherwise * is the wildcard: a*c becomes a%c, and a**c becomes a%%c
                            ' and then a*c, which lets a literal star through.
                            If m_WildSearch Then
                                m_strSearch = m_strSearch & _
                                              m_Fields(m_Field).ToString & _
                                              " like " & modDBaseHelper.CheckString("%" & txtSearch.Text & "%", " OR ", True)
                            Else
                                m_strSearch = m_strSearch & _
                                              m_Fields(m_Field).ToString & _
                                              " like " & modDBaseHelper.CheckString(txtSearch.Text.Replace("*", "%").Replace("%%", "*"), " OR ", True)
                            End If
                        End If
                    End If
                Next
                ' Drops the last three characters before closing the group. When no field
                ' qualified, the string is just "(", Substring throws, and the catch returns WHERE
                ' 1=0, which gives an empty list.
                m_strSearch = m_strSearch.Substring(0, m_strSearch.Length - 3) & ")"
                If m_Where.Length > 0 AndAlso m_strSearch IsNot Nothing AndAlso m_strSearch.Length > 0 Then
                    m_Where &= " AND " & m_strSearch
                ElseIf m_strSearch IsNot Nothing AndAlso m_strSearch.Length > 0 Then
                    m_Where = m_strSearch
                End If
                ' Setting Checked here raises CheckStateChanged, which stops the refresh timer
                ' while a search is active.
                mnuEnableAutoRefresh.Checked = False
                m_strSearch = Nothing
            End If
            If m_Where.Length > 0 Then
                ' m_SqlWhereCurrent keeps the condition without the WHERE keyword.
                m_SqlWhereCurrent = m_Where
                m_Where = " WHERE " & m_Where
            End If
        Catch ex As Exception
            g_Logger.LogEvent(ex.Message, EventLogEntryType.Information, 1, False)
            ' On any error the query matches no rows instead of running unfiltered.
            m_Where = " WHERE 1=0"
        End Try
        Return m_Where
    End Function
    Private Function BuildSQLSort() As String
        Dim m_strOrderBy As String = ""
        Try
            ' The group field sorts first so rows of one group stay together. GroupDescending
            ' flips only this part, so a group field alone under GroupDescending gives ORDER BY
            ' with its expression and DESC, after the trailing comma is trimmed.
            If m_GroupField IsNot Nothing AndAlso m_Fields.ContainsKey(m_GroupField) Then
                m_strOrderBy = m_Fields(m_GroupField).ToString & _
                               CType(IIf(m_SortOrder = ListSortOrder.GroupDescending, " DESC", ""), String) & ","
            End If
            If m_SortField IsNot Nothing AndAlso m_Fields.ContainsKey(m_SortField) Then
                Dim m_TempSortField As String = m_Fields(m_SortField).ToString
                ' The match is on the mapped expression, lowercased: it contains ipaddress,
                ' localaddress or routeraddress, or it equals router, ip or externalip. Such
                ' fields sort through MySQL INET_ATON, so dotted IPv4 addresses order by numeric
                ' value rather than as text.
                If m_TempSortField.ToLower.Contains("ipaddress") OrElse _
                m_TempSortField.ToLower.Contains("localaddress") OrElse _
                m_TempSortField.ToLower.Contains("routeraddress") OrElse _
                m_TempSortField.ToLower = "router" OrElse _
                m_TempSortField.ToLower = "ip" OrElse _
                m_TempSortField.ToLower = "externalip" Then
                    m_TempSortField = "INET_ATON(" & m_TempSortField & ")"
                End If
                ' Ascending adds ASC and Descending adds DESC. Any other order value, including
                ' GroupDescending, leaves the sort field without a direction.
                m_strOrderBy = m_strOrderBy & m_TempSortField & _
                               CType(IIf(m_SortOrder = ListSortOrder.Ascending, " ASC", IIf(m_SortOrder = ListSortOrder.Descending, " DESC", "")), String)
                m_TempSortField = Nothing
            End If
            ' Skips an empty clause, and trims the comma left when a group field has no sort field
            ' after it.
            If m_strOrderBy.Length > 1 Then
                m_strOrderBy = " ORDER BY " & m_strOrderBy.TrimEnd(","c)
            End If
        Catch ex As Exception
            g_Logger.LogEvent(ex.Message, EventLogEntryType.Information, 1, False)
        End Try
        Return m_strOrderBy
    End Function
    ''' <summary>
    ''' A plain item, or a combo with no options, gives its own text as the operator. A combo with
    ''' options gives the listed option that equals its text, trimmed and case-insensitive, so "
    ''' like" returns a listed "LIKE". Text that matches no option gives Nothing, and callers then
    ''' drop that filter.
    ''' </summary>
    Private Function GetFilterOperator(ByVal item As ToolStripItem) As String
        Dim m_Combo As ToolStripComboBox = TryCast(item, ToolStripComboBox)
        If m_Combo Is Nothing OrElse m_Combo.Items.Count = 0 Then
            Return item.Text
        End If
        For Each m_Option As Object In m_Combo.Items
            If m_Option IsNot Nothing AndAlso String.Equals(m_Option.ToString().Trim(), m_Combo.Text.Trim(), StringComparison.OrdinalIgnoreCase) Then
                Return m_Option.ToString()
            End If
        Next
        Return Nothing
    End Function

#End Region ' Methods

#Region " Event Handlers "

    Private Sub tsbRefresh_Click(sender As Object, e As EventArgs) Handles tsbRefresh.Click
        RefreshList()
    End Sub
    ''' <summary>
    ''' The timer follows the check state, including changes made in code such as the one in
    ''' BuildSQLWhere.
    ''' </summary>
    Private Sub mnuEnableAutoRefresh_CheckStateChanged(sender As Object, e As EventArgs) Handles mnuEnableAutoRefresh.CheckStateChanged
        If mnuEnableAutoRefresh.Checked = True Then
            tmrRefresh.Enabled = True
        Else
            tmrRefresh.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' The check is toggled here by hand; CheckStateChanged then starts or stops the timer, and
    ''' m_AutoRefresh records the choice.
    ''' </summary>
    Private Sub mnuEnableAutoRefresh_Click(sender As Object, e As EventArgs) Handles mnuEnableAutoRefresh.Click
        mnuEnableAutoRefresh.Checked = Not mnuEnableAutoRefresh.Checked
        m_AutoRefresh = mnuEnableAutoRefresh.Checked
    End Sub

    ''' <summary>
    ''' m_RefreshTicks counts ticks. For indexes 0 to 3 a refresh comes every index + 1 ticks, for
    ''' index 4 every 11 ticks and for index 5 every 21. Any other index never refreshes.
    ''' </summary>
    Private Sub tmrRefresh_Tick(sender As Object, e As EventArgs) Handles tmrRefresh.Tick
        Select Case cbxRefreshTime.SelectedIndex
            Case 0, 1, 2, 3
                If m_RefreshTicks > cbxRefreshTime.SelectedIndex Then
                    RefreshList()
                    m_RefreshTicks = 0
                End If
                Exit Select
            Case 4
                If m_RefreshTicks > 10 Then
                    RefreshList()
                    m_RefreshTicks = 0
                End If
                Exit Select
            Case 5
                If m_RefreshTicks > 20 Then
                    RefreshList()
                    m_RefreshTicks = 0
                End If
                Exit Select
        End Select
        ' The counter advances after the check, so a reset to 0 is already 1 by the next tick.
        m_RefreshTicks += 1

    End Sub

#Region " BGW "
    ''' <summary>
    ''' Runs on the worker thread and touches no controls: it reads only its arguments, the worker's
    ''' cancel flag and m_objdb. params holds page number, page size, count SQL and row SQL, in that
    ''' order, and the result is {page count, item count, data}.
    ''' </summary>
    Private Sub bgwRefreshList_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwRefreshList.DoWork
        Try
            ' Set to Nothing first, so any exception below leaves Nothing rather than a partial
            ' result.
            e.Result = Nothing
            Dim params() As Object = DirectCast(e.Argument, Object())
            Dim pageNum As Integer = CType(params(0), Integer)
            Dim pageSize As Integer = CType(params(1), Integer)
            Dim strCountSQL As String = CType(params(2), String)
            Dim strSQL As String = CType(params(3), String)
            Dim pageCount As Integer = 0
            Dim pageItemCount As Integer = 0
            Dim m_UIInfo() As Object
            ' Counts are queried only for page 1, and both stay 0 for any other page. Cancellation
            ' is checked before each slow step, so a cancel request stops the work before the next
            ' query runs.
            If pageNum = 1 Then
                If Me.bgwRefreshList.CancellationPending Then
                    e.Cancel = True
                    Exit Sub
                End If
                pageItemCount = m_objdb.GetValue(strCountSQL, "1")
                ' A count below 1 still yields one page and zero items.
                If pageItemCount < 1 Then
                    pageItemCount = 0
                    pageCount = 1
                Else
                    ' Rounds up: 61 rows at size 30 gives 61 \ 30 = 2, plus 1 for the remainder,
                    ' so 3 pages. A page size of 0 throws here, and the catch leaves e.Result
                    ' Nothing.
                    pageCount = pageItemCount \ pageSize + If(pageItemCount Mod pageSize > 0, 1, 0)
                End If
            End If
            ' MySQL LIMIT offset,count, so page 3 at size 30 reads 30 rows starting at offset 60.
            Dim strLimitSQL As String = " LIMIT " & ((pageNum - 1) * pageSize) & "," & pageSize
            If Me.bgwRefreshList.CancellationPending Then
                e.Cancel = True
                Exit Sub
            End If
            strSQL &= strLimitSQL
            Dim m_Data As DataSet = m_objdb.ExecuteDataTable(strSQL)
            If Me.bgwRefreshList.CancellationPending Then
                e.Cancel = True
                Exit Sub
            End If
            m_UIInfo = New Object() {pageCount, pageItemCount, m_Data}
            e.Result = m_UIInfo
        Catch ex As Exception
            ' Errors are only logged, and e.Result stays Nothing.
            g_Logger.LogEvent("Refresh List - bgwRefreshList_DoWork: " & ex.Message, EventLogEntryType.Information, 1, False)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Enter starts the search from page 1. The box is emptied only after RefreshList returns, and
    ''' only when m_ClearSearch is set.
    ''' </summary>
    Private Sub txtSearch_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtSearch.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter, Keys.Return
                e.SuppressKeyPress = True
                m_PageNo = 1
                RefreshList()
                If m_ClearSearch Then
                    txtSearch.Text = ""
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Each of these menu items toggles its own check by hand and copies it into a flag.
    ''' BuildSQLWhere reads m_WildSearch and m_SearchAll on the next build.
    ''' </summary>
    Private Sub WildCardSearchToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WildCardSearchToolStripMenuItem.Click
        WildCardSearchToolStripMenuItem.Checked = Not WildCardSearchToolStripMenuItem.Checked
        m_WildSearch = WildCardSearchToolStripMenuItem.Checked
    End Sub
    ''' <summary>
    ''' When checked, m_SearchAll makes the search cover every mapped field, not only the list's
    ''' columns.
    ''' </summary>
    Private Sub SearchVisibleColumnsToolStripMenuItem_CheckedChanged(sender As Object, e As EventArgs) Handles SearchVisibleColumnsToolStripMenuItem.Click
        SearchVisibleColumnsToolStripMenuItem.Checked = Not SearchVisibleColumnsToolStripMenuItem.Checked
        m_SearchAll = SearchVisibleColumnsToolStripMenuItem.Checked
    End Sub
    Private Sub ClearSearchToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearSearchToolStripMenuItem.Click
        ClearSearchToolStripMenuItem.Checked = Not ClearSearchToolStripMenuItem.Checked
        m_ClearSearch = ClearSearchToolStripMenuItem.Checked
    End Sub
    Private Sub SaveSettingsOnExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveSettingsOnExitToolStripMenuItem.Click
        SaveSettingsOnExitToolStripMenuItem.Checked = Not SaveSettingsOnExitToolStripMenuItem.Checked
        m_SaveSearch = SaveSettingsOnExitToolStripMenuItem.Checked
    End Sub
    Private Sub RestoreDefaultSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RestoreDefaultSettingsToolStripMenuItem.Click
        RestoreDefaultSettingsToolStripMenuItem.Checked = Not RestoreDefaultSettingsToolStripMenuItem.Checked
        m_RestoreDefault = RestoreDefaultSettingsToolStripMenuItem.Checked
    End Sub


    ''' <summary>
    ''' Searches for the text of the cell last pressed in the first selected row, as recorded by
    ''' lstMain_MouseDown. Nothing happens when no main form is set.
    ''' </summary>
    Private Sub mnuPerformSearch_Click(sender As Object, e As EventArgs) Handles mnuPerformSearch.Click
        If objFrmMain Is Nothing Then
            Exit Sub
        End If
        If lstMain.SelectedItems.Count > 0 Then
            objFrmMain.OpenWindow_Search(lstMain.SelectedItems(0).SubItems(m_ActiveColumnIndex).Text)
        End If
    End Sub
    Private Sub mnuExportAllExcel_Click(sender As Object, e As EventArgs) Handles mnuExportAllExcel.Click
        Try
            ' Exports the full result of the current query, not just the loaded page, since
            ' BuildSQL has no LIMIT.
            modDBaseHelper.SaveAsExcel(BuildSQL, "", m_objdb, False)
        Catch ex As Exception
            g_Logger.LogEvent("Export All Excel: " & ex.Message, EventLogEntryType.Information, 1, False)
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Hands lstMain itself to clsPrintListView, so this export works from the list view rather
    ''' than from the query.
    ''' </summary>
    Private Sub ExportToExcelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportToExcelToolStripMenuItem.Click
        Try
            Dim printClass As New clsPrintListView()
            printClass.Printer = objConfig.Printer
            printClass.psPrintListView(lstMain, True, Nothing, "")

        Catch ex As Exception
            g_Logger.LogEvent("Export To Excel: " & ex.Message, EventLogEntryType.Information, 1, False)
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Joins the active column's text from each selected row with single spaces, with none after
    ''' the last. It does nothing until a mouse press has set a column index.
    ''' </summary>
    Private Sub CopyTextToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyTextToolStripMenuItem.Click
        If m_ActiveColumnIndex > -1 Then
            Dim str As String = ""
            For Each item As ListViewItem In lstMain.SelectedItems
                str &= item.SubItems(m_ActiveColumnIndex).Text
                If lstMain.SelectedItems.IndexOf(item) < lstMain.SelectedItems.Count - 1 Then
                    str &= " "
                End If
            Next
            Clipboard.SetDataObject(str, True)
        End If
    End Sub
    ''' <summary>
    ''' Writes each cell of each selected row as "header : value" on its own line, with a blank line
    ''' between rows. Headers come from the ListView the context menu was opened on, and cells
    ''' beyond its column count are skipped.
    ''' </summary>
    Private Sub CopyRowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyRowToolStripMenuItem.Click
        If lstMain.SelectedItems.Count > 0 Then
            Dim str As String = ""
            Dim item2 As Integer = 0
            For Each item As ListViewItem In lstMain.SelectedItems
                item2 = 0
                For Each subItem As ListViewItem.ListViewSubItem In item.SubItems
                    If (CType(DirectCast(sender, MenuItem).GetContextMenu.SourceControl, ListView)).Columns.Count > item2 Then
                        str &= (CType(DirectCast(sender, MenuItem).GetContextMenu.SourceControl, ListView)).Columns(item2).Text & " : " & subItem.Text & ControlChars.NewLine
                    End If
                    item2 += 1
                Next
                If lstMain.SelectedItems.IndexOf(item) < lstMain.SelectedItems.Count - 1 Then
                    str &= ControlChars.NewLine
                End If
            Next
            If str.Length > 1 Then
                Clipboard.SetDataObject(str, True)
            End If
            item2 = 0
        End If

    End Sub
    Private Sub PrintSelectedListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintSelectedListToolStripMenuItem.Click
        Try
            Dim aListClass As ListView
            Dim printClass As clsPrintListView

            aListClass = lstMain
            printClass = New clsPrintListView()
            printClass.Printer = objConfig.Printer
            Dim shift As Boolean = False
            ' GetAsyncKeyState returns a negative value while the key is down. So with Shift held,
            ' the list goes to psPrintListView, the call the Excel export uses; otherwise
            ' pListView runs.
            shift = Not LibWrap.GetAsyncKeyState(CInt(Keys.ShiftKey)) >= 0
            If shift Then
                printClass.psPrintListView(aListClass, True, Nothing, "")
            Else
                printClass.pListView(aListClass)
            End If
        Catch ex As Exception

        End Try

    End Sub
    Private Sub lstMain_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles lstMain.ColumnClick
        ' The clicked column is stored in the menu's Tag before either sort handler is called.
        ' SortOrder None or Ascending leads to the ascending handler, any other value to the
        ' descending one.
        cmsColumnMenu.Tag = e.Column


        If SortOrder = Windows.Forms.SortOrder.Ascending OrElse SortOrder = Windows.Forms.SortOrder.None Then
            mnuSortAssending_Click(sender, e)
        Else
            mnuSortDescending_Click(sender, e)
        End If
    End Sub
    Private Sub lstMain_ColumnReordered(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnReorderedEventArgs) Handles lstMain.ColumnReordered
        If m_Loading = False Then
            ' BuildFilterBar is queued with BeginInvoke so it runs after the reorder has finished
            ' and the column order is final. It is skipped while m_Loading is set.
            Me.BeginInvoke(New MethodInvoker(AddressOf BuildFilterBar))
        End If
        System.Console.WriteLine("columnReorder")
    End Sub
    Private Sub lstMain_ColumnWidthChanged1(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangedEventArgs)
        If m_Loading = False Then
            ' The same deferred BuildFilterBar call as for a reorder, here for a width change.
            Me.BeginInvoke(New MethodInvoker(AddressOf BuildFilterBar))
        End If
        System.Console.WriteLine("columnchanged")
    End Sub
    Private Sub lstMain_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstMain.DoubleClick
        ' Double-clicks with nothing selected raise no event; otherwise the first selected row is
        ' passed on.
        If lstMain.SelectedItems.Count < 1 Then
            Exit Sub
        End If
        RaiseEvent DoubleClickListItem(CType(lstMain.SelectedItems(0), ListViewItem))
    End Sub
    Public Sub AddOptionsMenuItem(ByVal Menu As ToolStripMenuItem) Implements EvvaLin.Interfaces.ILabListView.AddOptionsMenuItem
        btnOptions.DropDownItems.Add(Menu)
    End Sub
    ''' <summary>
    ''' Builds the same filter-menu conditions as BuildSQLWhere, but without m_SQLWhere, the search
    ''' term, the WHERE keyword or m_SqlWhereCurrent. Here a selection item needs exactly one
    ''' sub-item, so an item with none is skipped.
    ''' </summary>
    Public Function GetFilterList() As String Implements EvvaLin.Interfaces.ILabListView.GetFilterList
        Dim m_Where As String = ""
        If btnFilter.Text <> "No Filter" Then
            For Each m_Item As ToolStripMenuItem In btnFilter.DropDownItems
                If m_Item.Checked Then
                    If m_Item.DropDownItems.Count > 1 Then
                        '- Date/Text
                        Dim m_Operator As String = GetFilterOperator(m_Item.DropDownItems(0))
                        If m_Item.DropDownItems(1).Text.Length > 0 AndAlso m_Operator IsNot Nothing Then
                            If m_Where.Length > 1 Then
                                m_Where &= " AND "
                            End If
                            If IsDate(m_Item.DropDownItems(1).Text) Then
                                m_Where = m_Where & _
                                       " " & m_Fields(m_Item.Text).ToString & _
                                       " " & m_Operator & _
                                       " '" & modDBaseHelper.CheckString(CDate(m_Item.DropDownItems(1).Text).ToString("yyyy-MM-dd HH:mm:ss"), "", True) & "' "
                            Else
                                m_Where = m_Where & _
                                       " " & m_Fields(m_Item.Text).ToString & _
                                       " " & m_Operator & _
                                       " '" & modDBaseHelper.CheckString(m_Item.DropDownItems(1).Text, "", True) & "' "
                            End If
                        End If
                    ElseIf m_Item.DropDownItems.Count = 1 Then
                        '- Selection
                        If m_Item.DropDownItems(0).Text.Length > 0 Then
                            If m_Where.Length > 1 Then
                                m_Where &= " AND "
                            End If
                            ' A combo selection is compared by its ID. Any other selection is
                            ' compared as text.
                            If (TypeOf (m_Item.DropDownItems(0)) Is ToolStripComboBox) Then
                                m_Where = m_Where & _
                                       " " & m_Fields(m_Item.Text).ToString & _
                                       " =" & modUtil.GetIDFromCombo(CType(m_Item.DropDownItems(0), ToolStripComboBox)) & _
                                       " "
                            Else
                                m_Where = m_Where & _
                                       " " & m_Fields(m_Item.Text).ToString & _
                                       " =" & modDBaseHelper.CheckString(m_Item.DropDownItems(0).Text, " ", True) & _
                                       " "
                            End If
                        End If
                    End If
                End If
            Next
        End If
        ' When SQLWhere already holds a condition, the result starts with AND so it can be
        ' appended to it.
        If m_Where.Length > 1 Then
            If Me.SQLWhere.Length > 1 Then
                m_Where = " AND " & m_Where
            End If
        End If
        Return m_Where
    End Function
    Private Sub lstMain_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles lstMain.GotFocus
        ' Each time the list gets focus, the panel scrolls so the filter strip is in view.
        pnlMain.ScrollControlIntoView(tsFilter)
    End Sub
    Private Sub lstMain_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lstMain.MouseDown
        Dim hti As ListViewHitTestInfo = lstMain.HitTest(e.Location)
        ' Presses on empty space keep the previous m_ActiveColumnIndex, which the copy and search
        ' menus read.
        If hti.Item IsNot Nothing Then
            m_ActiveColumnIndex = hti.Item.SubItems.IndexOf(hti.SubItem)
        End If
        hti = Nothing
    End Sub
    Private Sub lstMain_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lstMain.MouseUp
        ' The mouse back and forward buttons go through the pager buttons' clicks, so the same
        ' first-page and last-page limits apply.
        Select Case e.Button
            Case Windows.Forms.MouseButtons.XButton1
                btnPagePrevious.PerformClick()
            Case Windows.Forms.MouseButtons.XButton2
                btnPageNext.PerformClick()
        End Select
    End Sub
    Private Sub lstMain_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lstMain.MouseWheel
        ' The wheel scrolls the outer panel, not the list, by 18 per event in the wheel's
        ' direction, ignoring the size of Delta. The value is clamped, so a value of 10 scrolled
        ' up becomes 0.
        If e.Delta > 0 Then
            If pnlMain.VerticalScroll.Value < 18 Then
                pnlMain.VerticalScroll.Value = 0
            Else
                pnlMain.VerticalScroll.Value = pnlMain.VerticalScroll.Value - 18
            End If
        ElseIf e.Delta < 0 Then
            If pnlMain.VerticalScroll.Value > pnlMain.VerticalScroll.Maximum - 18 Then
                pnlMain.VerticalScroll.Value = pnlMain.VerticalScroll.Maximum
            Else
                pnlMain.VerticalScroll.Value = pnlMain.VerticalScroll.Value + 18
            End If

        End If

    End Sub
    Private Sub lstMain_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstMain.SelectedIndexChanged
        ' List actions are only enabled while a row is selected. SelectItemChanged is raised after
        ' they are updated.
        btnActions.Enabled = If(lstMain.SelectedItems.Count > 0, True, False)
        tsListActions.Enabled = If(lstMain.SelectedItems.Count > 0, True, False)
        tsListActionsExtra.Enabled = If(lstMain.SelectedItems.Count > 0, True, False)
        RaiseEvent SelectItemChanged(Me)
    End Sub

#End Region ' Event Handlers

End Class
