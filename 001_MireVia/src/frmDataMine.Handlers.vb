Imports EvvaLin.Interfaces

''' <summary>
''' Handlers of the search window: the rows of the search table, the saved
''' searches (save, delete, export, choose), the client / location / contact / computer search,
''' the information base search, opening a keyword result, the reading pane and the page size.
''' </summary>
Partial Public Class frmDataMine

#Region "Search table"

    ''' <summary>
    ''' A new empty row: field, related field and three operator / value pairs (cells 0 to 13).
    ''' </summary>
    Private Sub AddRowToSearchTableMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddRowToSearchTableMenuItem.Click
        table.TableModel.Rows.Add(New XPTable.Models.Row(Enumerable.Repeat("", 14).ToArray()))
        table.Enabled = True
    End Sub

    Private Sub DeleteSelectedRowsMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteSelectedRowsMenuItem.Click
        For Each row As XPTable.Models.Row In table.SelectedItems
            table.TableModel.Rows.Remove(row)
        Next
    End Sub

    ''' <summary>
    ''' An item chosen in the table's item list goes into the edited cell at once.
    ''' </summary>
    Private Sub cboItems_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboItems.SelectedIndexChanged
        table.StopEditing()
    End Sub

#End Region

#Region "Saved searches"

    ''' <summary>
    ''' The saved searches of the kind chosen (sensorchecks of its QueryType), Name shown, SensID
    ''' as value.
    ''' </summary>
    Private Sub LoadSavedSearches(ByVal sender As Object, ByVal e As EventArgs) Handles TypeOfSearchComboBox.SelectedIndexChanged
        If objDB Is Nothing Then objDB = objdbfrm
        Dim query As New ParameterizedQuery With {.Query = "SELECT SensID, Name FROM sensorchecks WHERE QueryType=@type ORDER BY Name"}
        query.Parameters.Add(New QueryParameter("@type", CInt(If(advancedSearchType = 0, SearchTypes.AdvancedComputers, advancedSearchType)).ToString()))
        Dim ds As DataSet = objDB.ParameterizedQuery(query)
        If ds Is Nothing OrElse ds.Tables.Count = 0 Then Exit Sub
        SavedSearchesComboBox.DataSource = Nothing
        SavedSearchesComboBox.DisplayMember = "Name"
        SavedSearchesComboBox.ValueMember = "SensID"
        SavedSearchesComboBox.DataSource = ds.Tables(0)
        SavedSearchesComboBox.SelectedIndex = -1
        SavedSearchesComboBox.Text = ""
    End Sub

    ''' <summary>
    ''' The id of the saved search whose name is in the box (0: a new name).
    ''' </summary>
    Private Function SelectedSavedSearchID() As Integer
        For Each entry As Object In SavedSearchesComboBox.Items
            Dim row As DataRowView = TryCast(entry, DataRowView)
            If row IsNot Nothing AndAlso String.Equals(row("Name").ToString(), SavedSearchesComboBox.Text.Trim, StringComparison.OrdinalIgnoreCase) Then Return CInt(row("SensID"))
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Choosing a saved search runs its stored SQL instead of the table's (the table is
    ''' disabled); a new name gives the table back.
    ''' </summary>
    Private Sub SavedSearchesComboBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SavedSearchesComboBox.TextChanged, SavedSearchesComboBox.SelectedIndexChanged
        Dim searchID As Integer = SelectedSavedSearchID()
        btnSave.Enabled = SavedSearchesComboBox.Text.Trim.Length > 0
        btnDel.Enabled = searchID > 0
        btnExportSearch.Enabled = searchID > 0
        If searchID > 0 Then
            Dim query As New ParameterizedQuery With {.Query = "SELECT `SQL` FROM sensorchecks WHERE SensID=@id"}
            query.Parameters.Add(New QueryParameter("@id", searchID.ToString()))
            table.Tag = objDB.ParameterizedScalar(query, "")
            table.Enabled = False
        Else
            table.Tag = Nothing
            table.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Saves the current search under the name in the box (a new row, or the saved one of that
    ''' name); the main window's tree then shows it under Searches.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Dim name As String = SavedSearchesComboBox.Text.Trim
        If name.Length = 0 Then Exit Sub
        Dim sql As String
        Dim xml As String = ""
        If IsAdvSearchActive Then
            sql = _advSearchControl.GetSQL(True)
            xml = _advSearchControl.GetXML()
        ElseIf Not table.Enabled AndAlso table.Tag IsNot Nothing Then
            sql = table.Tag.ToString()
        Else
            sql = BuildSearchSql()
        End If
        If String.IsNullOrEmpty(sql) Then
            MsgBox("There is no search to save.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim searchID As Integer = SelectedSavedSearchID()
        Dim query As New ParameterizedQuery
        If searchID > 0 Then
            query.Query = "UPDATE sensorchecks SET `SQL`=@sql, SearchXML=@xml WHERE SensID=@id"
            query.Parameters.Add(New QueryParameter("@id", searchID.ToString()))
        Else
            query.Query = "INSERT INTO sensorchecks (Name, `SQL`, SearchXML, QueryType) VALUES (@name, @sql, @xml, @type)"
            query.Parameters.Add(New QueryParameter("@name", name))
            query.Parameters.Add(New QueryParameter("@type", CInt(If(advancedSearchType = 0, SearchTypes.AdvancedComputers, advancedSearchType)).ToString()))
        End If
        query.Parameters.Add(New QueryParameter("@sql", sql))
        query.Parameters.Add(New QueryParameter("@xml", xml))
        If objDB.ParameterizedNonQuery(query) Then
            g_Audit.AuditAction("Saved Search " & name, 29, searchID, objDB, "")
            LoadSavedSearches(Me, EventArgs.Empty)
            SavedSearchesComboBox.Text = name
            FullTreeRefresh()
        End If
    End Sub

    Private Sub btnDel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDel.Click
        Dim searchID As Integer = SelectedSavedSearchID()
        If searchID <= 0 Then Exit Sub
        If MsgBox("Delete the saved search '" & SavedSearchesComboBox.Text & "'?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        Dim query As New ParameterizedQuery With {.Query = "DELETE FROM sensorchecks WHERE SensID=@id"}
        query.Parameters.Add(New QueryParameter("@id", searchID.ToString()))
        If objDB.ParameterizedNonQuery(query) Then
            LoadSavedSearches(Me, EventArgs.Empty)
            FullTreeRefresh()
        End If
    End Sub

    ''' <summary>
    ''' Writes the saved search's row to an SQL file.
    ''' </summary>
    Private Sub btnExportSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExportSearch.Click
        Dim searchID As Integer = SelectedSavedSearchID()
        If searchID <= 0 Then Exit Sub
        Dim fileName As String = saveFile("SQL File|*.sql", SavedSearchesComboBox.Text & ".sql")
        If fileName.Length = 0 Then Exit Sub
        objDB.ExportTable("sensorchecks", "SensID", searchID.ToString(), True, fileName, False, "", "", "", "")
        MessageBox.Show("Export successful", "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

#End Region

#Region "Client, location, contact and computer search"

    ''' <summary>
    ''' Support minutes belong to clients only.
    ''' </summary>
    Private Sub cbxWhat_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxWhat.SelectedIndexChanged
        txtSupportmin.Enabled = (cbxWhat.Text = "Clients")
        If Not txtSupportmin.Enabled Then txtSupportmin.Text = ""
    End Sub

    ''' <summary>
    ''' Finds the computers, clients, locations or contacts whose fields contain what was typed
    ''' (all typed fields must match); a computer matches through its location.
    ''' </summary>
    Private Sub btnClientSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClientSearch.Click
        Dim select_ As String
        Dim columns As String()
        Select Case cbxWhat.Text
            Case "Clients"
                select_ = "SELECT clients.ClientID, clients.Name AS `Client`, clients.Address1 AS `Address`, clients.City, clients.State, clients.Zip, clients.Phone, clients.Fax, clients.SupportMins AS `Support Minutes` FROM clients"
                columns = {"clients.Name", "clients.Address1", "clients.City", "clients.State", "clients.Zip", "clients.Phone", "clients.Fax"}
            Case "Locations"
                select_ = "SELECT locations.LocationID, locations.Name AS `Location`, clients.Name AS `Client`, locations.Address, locations.City, locations.State, locations.Zip, locations.Phone, locations.Fax FROM locations LEFT JOIN clients ON clients.ClientID=locations.ClientID"
                columns = {"locations.Name", "locations.Address", "locations.City", "locations.State", "locations.Zip", "locations.Phone", "locations.Fax"}
            Case "Contacts"
                select_ = "SELECT contacts.ContactID, CONCAT(contacts.FirstName, ' ', contacts.LastName) AS `Contact`, clients.Name AS `Client`, contacts.Address1 AS `Address`, contacts.City, contacts.State, contacts.Zip, contacts.Phone, contacts.Fax FROM contacts LEFT JOIN clients ON clients.ClientID=contacts.ClientID"
                columns = {"CONCAT(contacts.FirstName, ' ', contacts.LastName)", "contacts.Address1", "contacts.City", "contacts.State", "contacts.Zip", "contacts.Phone", "contacts.Fax"}
            Case Else
                select_ = "SELECT computers.ComputerID, computers.Name AS `Computer`, clients.Name AS `Client`, locations.Name AS `Location`, locations.Address, locations.City, locations.State, locations.Zip FROM computers LEFT JOIN locations ON locations.LocationID=computers.LocationID LEFT JOIN clients ON clients.ClientID=computers.ClientID"
                columns = {"computers.Name", "locations.Address", "locations.City", "locations.State", "locations.Zip", "locations.Phone", "locations.Fax"}
        End Select
        Dim typed As TextBox() = {txtName, txtAddress, txtCity, txtState, txtZip, txtPhone, txtFax}
        Dim conditions As New List(Of String)
        For i As Integer = 0 To typed.Length - 1
            If typed(i).Text.Trim.Length > 0 Then conditions.Add(columns(i) & " LIKE '%" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(typed(i).Text.Trim) & "%'")
        Next
        Dim minutes As Integer
        If cbxWhat.Text = "Clients" AndAlso Integer.TryParse(txtSupportmin.Text, minutes) Then conditions.Add("clients.SupportMins >= " & minutes)
        Dim sql As String = select_ & If(conditions.Count > 0, " WHERE " & String.Join(" AND ", conditions), "") & " ORDER BY 2"
        If chkLimit.Checked Then sql &= " LIMIT 250"
        DisplayData(sql)
        lblResults.Text = "Search Totals: " & lvMain.Items.Count
        lblResults.Visible = True
    End Sub

    ''' <summary>
    ''' Empties the fields of the search tab and the results.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.Click
        If TabControl1.SelectedTab IsNot Nothing Then ClearSearchInputs(TabControl1.SelectedTab)
        SavedSearchesComboBox.Text = ""
        table.TableModel.Rows.Clear()
        lvMain.Items.Clear()
        lblResults.Visible = False
    End Sub

#End Region

#Region "Information base"

    ''' <summary>
    ''' Finds the information base entries (published tickets: an entry's ID is its ticket's) that
    ''' match the tab's fields: the keyword in the title, keywords or text, the ticket number, the
    ''' author, the client, category and subcategory chosen, the update date within From and To.
    ''' </summary>
    Private Sub btnISearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnISearch.Click
        Try
            Cursor = Cursors.WaitCursor
            Dim query As New ParameterizedQuery
            Dim conditions As New List(Of String)
            If txtIKeyword.Text.Trim.Length > 0 Then
                conditions.Add("(Title LIKE @word OR Keywords LIKE @word OR Data LIKE @word)")
                query.Parameters.Add(New QueryParameter("@word", "%" & txtIKeyword.Text.Trim & "%"))
            End If
            If txtITicketID.Text.Trim.Length > 0 Then
                Dim ticketNumber As Integer
                Integer.TryParse(txtITicketID.Text.Trim, ticketNumber)
                conditions.Add("ID=@ticket")
                query.Parameters.Add(New QueryParameter("@ticket", ticketNumber.ToString()))
            End If
            If cbxIAuthor.Text.Trim.Length > 0 Then
                conditions.Add("Author=@author")
                query.Parameters.Add(New QueryParameter("@author", cbxIAuthor.Text.Trim))
            End If
            Dim chosen As New Dictionary(Of String, ComboBox) From {{"ClientLimited", cbxIClient}, {"Category", cbxICat}, {"SubCategory", cbxISubCat}}
            For Each column As String In chosen.Keys
                If chosen(column).SelectedIndex > 0 Then
                    conditions.Add(column & "=@" & column)
                    query.Parameters.Add(New QueryParameter("@" & column, GetIDFromCombo(chosen(column)).ToString()))
                End If
            Next
            If chkIDateLimit.Checked Then
                conditions.Add("DateUpdated BETWEEN @from AND @to")
                query.Parameters.Add(New QueryParameter("@from", dtpIFrom.Value.ToString("yyyy-MM-dd") & " 00:00:00"))
                query.Parameters.Add(New QueryParameter("@to", dtpITo.Value.ToString("yyyy-MM-dd") & " 23:59:59"))
            End If
            query.Query = "SELECT ID FROM informationbase" & If(conditions.Count > 0, " WHERE " & String.Join(" AND ", conditions), "") & " ORDER BY Title" & If(chkILimit.Checked, " LIMIT 250", "")
            Dim ids As New List(Of String)
            Dim ds As DataSet = objDB.ParameterizedQuery(query)
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                For Each row As DataRow In ds.Tables(0).Rows
                    ids.Add(CInt(row(0)).ToString())
                Next
            End If
            ' The entries found are listed with their category; the ticket menu acts on their ticket.
            DisplayData("SELECT informationbase.ID, informationbase.Title, informationbase.Author, infocategory.CategoryName AS `Category`, informationbase.Keywords, informationbase.DateUpdated AS `Updated` " &
                        "FROM informationbase LEFT JOIN infocategory ON infocategory.ID=informationbase.Category WHERE informationbase.ID IN (" & If(ids.Count > 0, String.Join(",", ids), "NULL") & ") ORDER BY informationbase.Title")
            lvMain.ContextMenu = mnuTickets
            lblResults.Text = "Search Totals: " & lvMain.Items.Count
            lblResults.Visible = True
        Catch ex As Exception
            LogException(ex, "Error in btnISearch_Click: ")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Results"

    ''' <summary>
    ''' Opens the selected keyword result in its window (by the category of its heading).
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem14.Click
        Dim heading As ListViewItem = SelectedResultHeading()
        If heading Is Nothing OrElse lvMain.SelectedItems(0) Is heading Then Exit Sub
        Dim tag As String = If(lvMain.SelectedItems(0).Tag, "").ToString()
        If Not tag.StartsWith("ID-") OrElse Not IsNumeric(tag.Substring(3)) Then Exit Sub
        Dim id As Integer = CInt(tag.Substring(3))
        Select Case heading.Tag.ToString.Substring(psHeaderTag.Length).ToUpperInvariant
            Case "CONTACTS" : objFrmMain.OpenWindow_ContactsToSection(lvMain, e, id)
            Case "CLIENTS", "PRODUCT KEYS", "PASSWORDS" : objFrmMain.OpenWindow_Clients(lvMain, e, id)
            Case "TICKETS" : objFrmMain.OpenWindow_Ticket(lvMain, e, id)
            Case "LOCATIONS" : objFrmMain.OpenWindow_Location(lvMain, e, id)
            Case "NETWORK DEVICES" : objFrmMain.OpenWindow_NetDevice(lvMain, e, id)
            Case Else : objFrmMain.OpenWindow_Computer(lvMain, e, id)
        End Select
    End Sub

    ''' <summary>
    ''' The reading pane keeps at most two thirds of the window, so the results stay visible.
    ''' </summary>
    Private Sub pnlReading_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles pnlReading.Resize
        Dim most As Integer = CInt(Me.ClientSize.Height * 2 / 3)
        If most > 50 AndAlso pnlReading.Height > most Then pnlReading.Height = most
    End Sub

    ''' <summary>
    ''' A new page size takes effect from the first page.
    ''' </summary>
    Private Sub txtPageSize_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtPageSize.TextChanged
        Dim size As Integer
        If Integer.TryParse(txtPageSize.Text, size) AndAlso size > 0 Then psResetPages()
    End Sub

#End Region

End Class
