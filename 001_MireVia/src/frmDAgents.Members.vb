Imports EvvaLin.Interfaces

''' <summary>
''' Members of the internal monitor window that its code calls: the
''' monitor's query, filling the status, history, results and exclusion tabs, and saving the
''' exclusion lists.
''' </summary>
Partial Public Class frmDAgents

    ''' <summary>
    ''' The query the database agent runs for this monitor: the field (What) and the id field
    ''' from the table (Where), limited by the extra condition (DataOut). With withCheck the
    ''' comparison of the field with the result (DataIn) is added, so the rows returned are the
    ''' ones that match the check (chkNot inverts it).
    ''' </summary>
    Private Function GetQuerySQL(ByVal withCheck As Boolean) As String
        Dim what As String = txtWhat.Text.Trim
        If what.Length = 0 Then what = "*"
        Dim sql As String = "SELECT " & what
        Dim idField As String = txtIDField.Text.Trim
        If idField.Length > 0 AndAlso idField <> "Reverse.Query" AndAlso what <> "*" Then sql &= "," & idField
        sql &= " FROM " & txtWhere.Text.Trim
        Dim conditions As New List(Of String)
        If txtDataOUT.Text.Trim.Length > 0 Then conditions.Add("(" & txtDataOUT.Text.Trim & ")")
        If withCheck AndAlso what <> "*" Then
            Dim check As String = ComparisonSQL(what, txtDataIN.Text)
            If check.Length > 0 Then conditions.Add(If(chkNot.Checked, "NOT ", "") & "(" & check & ")")
        End If
        If conditions.Count > 0 Then sql &= " WHERE " & String.Join(" AND ", conditions)
        Return sql
    End Function

    ''' <summary>
    ''' The SQL form of the selected comparison of field with value (the result may itself be
    ''' SQL, e.g. NOW()).
    ''' </summary>
    Private Function ComparisonSQL(ByVal field As String, ByVal value As String) As String
        Select Case CType(cbxComparor.SelectedIndex + 1, Comparors)
            Case Comparors.Equals : Return field & " = " & value
            Case Comparors.NotEquals : Return field & " <> " & value
            Case Comparors.GreaterThan : Return field & " > " & value
            Case Comparors.LessThan : Return field & " < " & value
            Case Comparors.Contains : Return field & " LIKE " & CheckString("%" & value.Trim("'"c) & "%")
            Case Comparors.NotContains : Return field & " NOT LIKE " & CheckString("%" & value.Trim("'"c) & "%")
            Case Comparors.InSet : Return field & " IN (" & value & ")"
            Case Comparors.RegexLike : Return field & " REGEXP " & CheckString(value.Trim("'"c))
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>
    ''' Fills the tabs of a saved monitor: the query text, the computers it alerts on, the results
    ''' it gives now, the history of its alerts and the exclusion lists. Without force only tabs not filled yet are read.
    ''' </summary>
    Private Sub RefreshTabs(ByVal force As Boolean)
        If m_AgentID <= 0 OrElse objDB Is Nothing Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Try
            txtSQL.Text = GetQuerySQL(True)
            If TabControl1.TabPages.Contains(tabStatus) AndAlso (force OrElse lstStatus.m_objdb Is Nothing) Then LoadStatusList()
            If TabControl1.TabPages.Contains(TabPage5) AndAlso (force OrElse lstResults.Items.Count = 0) Then
                FillList(lstResults, txtSQL.Text & " LIMIT 1000")
            End If
            If TabControl1.TabPages.Contains(TabPage4) AndAlso (force OrElse lstHistory.Items.Count = 0) Then
                FillList(lstHistory, "SELECT * FROM databasealerts WHERE AgentID=@agent LIMIT 1000", New QueryParameter("@agent", m_AgentID.ToString()))
            End If
            If TabControl1.TabPages.Contains(TabPage3) AndAlso (force OrElse Not exclusionsViewed) Then
                LoadDisableList("agentignore", lstAgentsDisable, tempAgentDisableIDList)
                LoadDisableList("autofixignore", lstAutoFixDisable, tempAutoFixDisableIDList)
                exclusionsViewed = True
            End If
        Catch ex As Exception
            LogEvent("frmDAgents RefreshTabs: " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Shows the rows of a query (with its parameters) in a list view, one column per result column.
    ''' </summary>
    Private Sub FillList(ByVal list As ListView, ByVal sql As String, ByVal ParamArray parameters() As QueryParameter)
        list.BeginUpdate()
        list.Items.Clear()
        list.Columns.Clear()
        Dim query As New ParameterizedQuery With {.Query = sql}
        For Each p As QueryParameter In parameters
            query.Parameters.Add(p)
        Next
        Dim ds As DataSet = objDB.ParameterizedQuery(query, False)
        If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
            For Each col As DataColumn In ds.Tables(0).Columns
                list.Columns.Add(col.ColumnName, 100, HorizontalAlignment.Left)
            Next
            For Each row As DataRow In ds.Tables(0).Rows
                Dim item As New ListViewItem(row(0).ToString())
                For i As Integer = 1 To ds.Tables(0).Columns.Count - 1
                    item.SubItems.Add(row(i).ToString())
                Next
                list.Items.Add(item)
            Next
            ds.Dispose()
        End If
        list.EndUpdate()
    End Sub

    ''' <summary>
    ''' The computers a monitor is disabled for (agentignore) or whose auto-fix is disabled
    ''' (autofixignore), as "name" NUL id items.
    ''' </summary>
    Private Sub LoadDisableList(ByVal table As String, ByVal list As ListBox, ByVal ids As ArrayList)
        list.Items.Clear()
        ids.Clear()
        Dim query As New ParameterizedQuery With {.Query = "SELECT i.ComputerID, CONCAT(IFNULL(c.Name, ''), CHAR(0), i.ComputerID) FROM " & table & " i LEFT JOIN computers c ON c.ComputerID=i.ComputerID WHERE i.AgentID=@agent ORDER BY c.Name"}
        query.Parameters.Add(New QueryParameter("@agent", m_AgentID.ToString()))
        Dim ds As DataSet = objDB.ParameterizedQuery(query)
        If ds Is Nothing OrElse ds.Tables.Count = 0 Then Exit Sub
        For Each row As DataRow In ds.Tables(0).Rows
            ids.Add(CInt(row(0)))
            list.Items.Add(row(1).ToString())
        Next
        ds.Dispose()
    End Sub

    ''' <summary>
    ''' Writes the two exclusion lists: the rows of this monitor are replaced by the computers
    ''' the lists hold now.
    ''' </summary>
    Private Sub SaveDisableList()
        SaveDisableList("agentignore", lstAgentsDisable, tempAgentDisableIDList)
        SaveDisableList("autofixignore", lstAutoFixDisable, tempAutoFixDisableIDList)
    End Sub

    Private Sub SaveDisableList(ByVal table As String, ByVal list As ListBox, ByVal ids As ArrayList)
        Dim clear As New ParameterizedQuery With {.Query = "DELETE FROM " & table & " WHERE AgentID=@agent"}
        clear.Parameters.Add(New QueryParameter("@agent", m_AgentID.ToString()))
        objDB.ParameterizedNonQuery(clear)
        ids.Clear()
        For Each item As Object In list.Items
            Dim text As String = item.ToString()
            Dim pos As Integer = text.IndexOf(ChrW(0))
            Dim computerID As Integer
            If pos < 0 OrElse Not Integer.TryParse(text.Substring(pos + 1), computerID) OrElse ids.Contains(computerID) Then Continue For
            Dim insert As New ParameterizedQuery With {.Query = "INSERT INTO " & table & " (AgentID, ComputerID) VALUES (@agent, @computer)"}
            insert.Parameters.Add(New QueryParameter("@agent", m_AgentID.ToString()))
            insert.Parameters.Add(New QueryParameter("@computer", computerID.ToString()))
            If objDB.ParameterizedNonQuery(insert) Then ids.Add(computerID)
        Next
    End Sub

End Class
