Imports EvvaLinCommon
Imports EvvaLinCommon.EvvaLinXpress.Control

''' <summary>
''' Members of the search window that its code calls: switching between
''' the search table and the advanced search control, the drive search, the ticket menu and
''' reading pane, the field lists of the network device and contact searches, and the pieces of
''' the computer search SQL (field names, operators, related fields).
''' </summary>
Partial Public Class frmDataMine

#Region "Search controls"

    ''' <summary>
    ''' Shows the search table (and the plain result list) instead of the advanced search control.
    ''' </summary>
    Private Sub SwitchToLegacyControl(ByVal sender As Object, ByVal e As EventArgs)
        If _IsASCLoaded Then _advSearchControl.Visible = False
        table.Visible = True
        resultsLabListView.Visible = False
        resultsLabListView.Enabled = False
        lvMain.Visible = True
        lvMain.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows the advanced search control (made on first use, for the kind of search chosen) in
    ''' the place of the search table, with the results in the lab list.
    ''' </summary>
    Private Sub SwitchToAdvancedSearchControl(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not _IsASCLoaded Then
                Dim context As SearchControl.eControlContext = SearchControl.eControlContext.Computers
                Select Case advancedSearchType
                    Case SearchTypes.AdvancedNetDevices : context = SearchControl.eControlContext.NetworkDevices
                    Case SearchTypes.AdvancedContacts : context = SearchControl.eControlContext.Contacts
                    Case SearchTypes.AdvancedMobileDevices : context = SearchControl.eControlContext.MobileDevices
                End Select
                _advSearchControl = New SearchControl(New ManagedSqlContext(New ManagedSQLConnection(objConfig)), context) With {.Dock = DockStyle.Fill}
                TableLayoutPanel1.Controls.Add(_advSearchControl, 0, 1)
                TableLayoutPanel1.SetColumnSpan(_advSearchControl, 2)
                _IsASCLoaded = True
            End If
            _advSearchControl.Visible = True
            table.Visible = False
            lvMain.Visible = False
            lvMain.Enabled = False
            resultsLabListView.Visible = True
            resultsLabListView.Enabled = True
        Catch ex As Exception
            LogException(ex, "Error in SwitchToAdvancedSearchControl: ")
        End Try
    End Sub

    ''' <summary>
    ''' Results of a query that the advanced search control gave as plain SQL (no information
    ''' holder): shown in the plain list, column 0 being the row id.
    ''' </summary>
    Private Sub DisplayData_Advanced(ByVal sql As String)
        If String.IsNullOrEmpty(sql) Then Exit Sub
        DisplayData(sql)
    End Sub

    ''' <summary>
    ''' The lab list shows each field's value; a hidden field keeps its value in the Tag.
    ''' </summary>
    Private Function PrepareSubItem(ByRef li As ListViewItem, ByVal name As String, ByVal value As String, ByVal shown As Boolean) As ListViewItem.ListViewSubItem
        If shown Then Return New ListViewItem.ListViewSubItem With {.Text = value}
        Return New ListViewItem.ListViewSubItem With {.Text = name, .Tag = value}
    End Function

#End Region

#Region "Drive search"

    ''' <summary>
    ''' Drives with less free space (MB) than cbxFree, larger than cbxSize (MB), whose model
    ''' contains cbxModel, or (from the defragmentation data) more fragmented than cbxFrag percent
    ''' or with more MFT fragments than cbxMFT; the criteria given are all applied.
    ''' </summary>
    Private Sub btnDriveSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDriveSearch.Click
        Try
            Cursor = Cursors.WaitCursor
            Dim conditions As New List(Of String)
            Dim number As Double
            If Double.TryParse(cbxFree.Text, number) Then conditions.Add("Drives.Free < " & number.ToString(Globalization.CultureInfo.InvariantCulture))
            If Double.TryParse(cbxSize.Text, number) Then conditions.Add("Drives.Size > " & number.ToString(Globalization.CultureInfo.InvariantCulture))
            If cbxModel.Text.Trim.Length > 0 Then conditions.Add("Drives.Model LIKE '%" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(cbxModel.Text.Trim) & "%'")
            Dim useDefrag As Boolean = False
            If Double.TryParse(cbxFrag.Text, number) Then
                conditions.Add("defragmentation.FileFrag > " & number.ToString(Globalization.CultureInfo.InvariantCulture))
                useDefrag = True
            End If
            If Double.TryParse(cbxMFT.Text, number) Then
                conditions.Add("defragmentation.MFTFrag > " & number.ToString(Globalization.CultureInfo.InvariantCulture))
                useDefrag = True
            End If
            Dim sql As String = "SELECT Drives.DriveID, Computers.Name AS `Computer`, Drives.Letter, Drives.VolumeName AS `Volume`, Drives.Model, Drives.Size AS `Size MB`, Drives.Free AS `Free MB`, Drives.FileSystem, Drives.SmartStatus AS `SMART` FROM Drives JOIN Computers ON Computers.ComputerID=Drives.ComputerID"
            If useDefrag Then sql &= " JOIN defragmentation ON defragmentation.driveid=Drives.DriveID"
            conditions.Add("Drives.Missing=0")
            If g_Permissions IsNot Nothing AndAlso Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.All_Computers) Then
                conditions.Add("Computers.ComputerID IN (" & g_Permissions.ComputerList & ")")
            End If
            sql &= " WHERE " & String.Join(" AND ", conditions) & " ORDER BY Computers.Name, Drives.Letter"
            If chkLimit.Checked Then sql &= " LIMIT 250"
            DisplayData(sql)
            lblResults.Text = "Search Totals: " & lvMain.Items.Count
            lblResults.Visible = True
        Catch ex As Exception
            LogException(ex, "Error in btnDriveSearch_Click: ")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Tickets"

    ''' <summary>
    ''' The ticket menu of the results: Reply, Comment, View Ticket or Print for the selected
    ''' ticket (the row id of the list).
    ''' </summary>
    Private Sub TicketItemClick(ByVal menu As MenuItem, ByVal list As ListView, ByVal db As db, ByVal userID As Integer, ByVal tag As Object)
        If list.SelectedItems.Count = 0 OrElse list.SelectedItems(0).Tag Is Nothing Then Exit Sub
        Dim ticketID As Integer = CInt(list.SelectedItems(0).Tag)
        Select Case menu.Text
            Case "Reply"
                Dim key As String = "Respond" & ticketID
                If g_OpenWindows.List.ContainsKey(key) Then
                    BringFormToFront(CType(g_OpenWindows.List(key), Form))
                Else
                    Dim email As String = db.ParameterizedScalar(ComputerScreen.AsyncHelpers.FormattedStringToParameterizedQuery("Select RequestorEmail from Tickets where TicketID={0}", ticketID), "-9999")
                    Dim quoted As String = db.ParameterizedScalar(ComputerScreen.AsyncHelpers.FormattedStringToParameterizedQuery("Select if(instr(data,'<-Message')>0,SUBSTRING(data,1,instr(data,'<-Message')-1),data) from TicketData where (DataType=1 or DataType=2) and TicketID={0} ORDER BY TicketDataDate DESC Limit 1;", ticketID), "-9999")
                    Dim reply As New frmTicketData(vbNewLine & vbNewLine & "->" & quoted.Replace(vbNewLine, vbNewLine & "->") & vbNewLine, "Ticket #" & ticketID & " - Reply to " & email, ticketID, 2, userID, True, email, "", False)
                    g_OpenWindows.List.Add(key, reply)
                    reply.Show()
                    SetupWindow(reply, key)
                End If
            Case "Comment"
                Dim key As String = "Comment" & ticketID
                If g_OpenWindows.List.ContainsKey(key) Then
                    BringFormToFront(CType(g_OpenWindows.List(key), Form))
                Else
                    Dim comment As New frmTicketData("", "Add Comment For #" & ticketID & " - " & db.ParameterizedScalar(ComputerScreen.AsyncHelpers.FormattedStringToParameterizedQuery("Select Subject from Tickets where TicketID={0}", ticketID), "-9999"), ticketID, 3, userID, True, "", "", False)
                    g_OpenWindows.List.Add(key, comment)
                    comment.Show()
                    SetupWindow(comment, key)
                End If
            Case "View Ticket"
                Dim ticket As New frmTicket(ticketID, userID)
                ticket.Show()
            Case "Print"
                Dim printer As New WebBrowser With {.ScriptErrorsSuppressed = True}
                AddHandler printer.DocumentCompleted, Sub(s As Object, args As WebBrowserDocumentCompletedEventArgs)
                                                          CType(s, WebBrowser).ShowPrintDialog()
                                                      End Sub
                printer.DocumentText = ReadingView(ticketID, db.Conn)
        End Select
    End Sub

    ''' <summary>
    ''' With the reading pane on, the selected ticket's messages show in it.
    ''' </summary>
    Private Sub lvMain_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not chkReading.Checked OrElse lvMain.SelectedItems.Count = 0 OrElse lvMain.SelectedItems(0).Tag Is Nothing Then Exit Sub
            pnlReading.Visible = True
            wbReading.DocumentText = ReadingView(CInt(lvMain.SelectedItems(0).Tag), objDB.Conn)
        Catch ex As Exception
            LogException(ex, "Error in lvMain_SelectedIndexChanged: ")
        End Try
    End Sub

#End Region

#Region "Search fields"

    ''' <summary>
    ''' The fields the network device and contact searches offer: each column of the main table
    ''' (networkdevices, contacts) by its name, "Related Field" (a row whose related cell names one),
    ''' and the columns of the tables related to network devices as "column (table)"; each maps to
    ''' its SQL column. searchTableRelations holds the ON clause that joins each related table
    ''' BuildNetDevicesSql does not join itself (locations and the probe computer it always joins).
    ''' </summary>
    Private Sub GenerateNetDeviceFields()
        If netDeviceFieldItems IsNot Nothing AndAlso netDeviceFieldItems.Count > 0 Then Exit Sub
        netDeviceFieldItems = TableFields("networkdevices")
        netDeviceFieldItems("Related Field") = ""
        contactFieldItems = TableFields("contacts")
        searchTableRelations = New Dictionary(Of String, String) From {
            {"clients", "clients.clientid = locations.clientid"},
            {"probeconfig", "probeconfig.probeid = locations.probeid"}}
        netDeviceRelatedFieldItems = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each related As String In {"locations", "clients", "probeconfig"}
            For Each pair As KeyValuePair(Of String, String) In TableFields(related)
                Dim key As String = pair.Key & " (" & related & ")"
                If Not netDeviceRelatedFieldItems.ContainsKey(key) Then netDeviceRelatedFieldItems.Add(key, pair.Value)
            Next
        Next
    End Sub

    Private Function TableFields(ByVal tableName As String) As Dictionary(Of String, String)
        Dim fields As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Try
            Dim columns As ArrayList = objDB.GetValues("SHOW COLUMNS FROM " & tableName)
            If columns IsNot Nothing Then
                For Each column As Object In columns
                    Dim name As String = column.ToString()
                    If Not fields.ContainsKey(name) Then fields.Add(name, tableName & ".`" & name & "`")
                Next
            End If
        Catch ex As Exception
            LogException(ex, "Error reading the columns of " & tableName & ": ")
        End Try
        Return fields
    End Function

    ''' <summary>
    ''' "column (table)" -> {"column ", "table)"} (callers trim both); any other text one part.
    ''' </summary>
    Private Function splitTableFromRelated(ByVal related As String) As String()
        If String.IsNullOrEmpty(related) Then Return New String() {}
        Return related.Split(New Char() {"("c}, 2)
    End Function

    ''' <summary>
    ''' The computers column of a field name of the search table: "Client" is the client's name,
    ''' "Computer Name"/"Name" the computer's, other names their column with the spaces removed
    ''' (e.g. "Last Contact" -> LastContact).
    ''' </summary>
    Private Function pfTranslate(ByVal field As String) As String
        Select Case field.Trim.ToUpperInvariant
            Case "CLIENT", "CLIENT NAME", "COMPUTER NAME", "NAME" : Return "Name"
            Case "USER", "USER NAME" : Return "UserName"
            Case "OS", "OPERATING SYSTEM" : Return "OS"
            Case "IP", "IP ADDRESS", "LOCAL ADDRESS" : Return "LocalAddress"
            Case Else : Return field.Trim.Replace(" ", "")
        End Select
    End Function

    ''' <summary>
    ''' True when some row of the search table has a value in the given cell (a second or third
    ''' value column, which makes the search use OR groups).
    ''' </summary>
    Private Function pfCheckIfOr(ByVal cell As Integer) As Boolean
        For Each searchRow As XPTable.Models.Row In table.TableModel.Rows
            If searchRow.Cells.Count > cell AndAlso Not String.IsNullOrWhiteSpace(searchRow.Cells.Item(cell).Text) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' The SQL condition of an operator of the search table on a column, with the value escaped:
    ''' Equals, Not Equals, Greater/Less Than, Contains, Does Not Contain, Starts/Ends With, Is
    ''' Empty / Is Not Empty (anything else compares equal).
    ''' </summary>
    Private Function pfGetOp(ByVal op As String, ByVal value As String, ByVal column As String) As String
        Dim v As String = MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(value, ""))
        Select Case If(op, "").Trim.ToUpperInvariant
            Case "NOT EQUALS", "NOT EQUAL", "<>", "!=" : Return " " & column & " <> '" & v & "' "
            Case "GREATER THAN", ">" : Return " " & column & " > '" & v & "' "
            Case "LESS THAN", "<" : Return " " & column & " < '" & v & "' "
            Case "GREATER OR EQUAL", ">=" : Return " " & column & " >= '" & v & "' "
            Case "LESS OR EQUAL", "<=" : Return " " & column & " <= '" & v & "' "
            Case "CONTAINS", "LIKE" : Return " " & column & " LIKE '%" & v & "%' "
            Case "DOES NOT CONTAIN", "NOT CONTAINS", "NOT LIKE" : Return " " & column & " NOT LIKE '%" & v & "%' "
            Case "STARTS WITH" : Return " " & column & " LIKE '" & v & "%' "
            Case "ENDS WITH" : Return " " & column & " LIKE '%" & v & "' "
            Case "IS EMPTY" : Return " IFNULL(" & column & ",'') = '' "
            Case "IS NOT EMPTY" : Return " IFNULL(" & column & ",'') <> '' "
            Case Else : Return " " & column & " = '" & v & "' "
        End Select
    End Function

#End Region

End Class
