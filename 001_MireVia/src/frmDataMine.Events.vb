''' <summary>
''' Handlers of the search window: the keyword search button, showing the SQL
''' of the advanced search, and the group filter menu.
''' </summary>
Partial Public Class frmDataMine
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Search button searches as Enter in the keyword box does.
    ''' </summary>
    Private Sub cmdGlobalSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGlobalSearch.Click
        txtKeyword_KeyUp(txtKeyword, New KeyEventArgs(Keys.Enter))
    End Sub

    ''' <summary>
    ''' The heading row (Tag "HEADER|" and the category) of the selected row of the keyword
    ''' results, or Nothing.
    ''' </summary>
    Private Function SelectedResultHeading() As ListViewItem
        If lvMain.SelectedItems.Count = 0 Then Return Nothing
        For i As Integer = lvMain.SelectedItems(0).Index To 0 Step -1
            Dim item As ListViewItem = lvMain.Items(i)
            If item.Tag IsNot Nothing AndAlso item.Tag.ToString.StartsWith(psHeaderTag) Then Return item
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Shows the previous or next page of the selected row's category (its page counter, as
    ''' psFillArea reads it), below its heading.
    ''' </summary>
    Private Sub ChangeResultPage(ByVal steps As Integer)
        Try
            Dim heading As ListViewItem = SelectedResultHeading()
            If heading Is Nothing Then Exit Sub
            Dim category As String = heading.Tag.ToString.Substring(psHeaderTag.Length)
            Select Case category
                Case "CONTACTS" : If g_ContactsPage + steps < 1 Then Exit Sub Else g_ContactsPage += steps
                Case "CLIENTS" : If g_ClientsPage + steps < 1 Then Exit Sub Else g_ClientsPage += steps
                Case "TICKETS" : If g_TicketsPage + steps < 1 Then Exit Sub Else g_TicketsPage += steps
                Case "COMPUTERS", "COMPUTERS FAST" : If g_ComputersPage + steps < 1 Then Exit Sub Else g_ComputersPage += steps
                Case "LOCATIONS" : If g_LocationsPage + steps < 1 Then Exit Sub Else g_LocationsPage += steps
                Case "PRODUCT KEYS" : If g_ProductKeysPage + steps < 1 Then Exit Sub Else g_ProductKeysPage += steps
                Case "PASSWORDS" : If g_PasswordsPage + steps < 1 Then Exit Sub Else g_PasswordsPage += steps
                Case "NETWORK DEVICES" : If g_NetworkDevicesPage + steps < 1 Then Exit Sub Else g_NetworkDevicesPage += steps
                Case Else : Exit Sub
            End Select
            ' The keyword is prepared as psSearch prepares it.
            psFillArea(heading.Index, category, Trim(txtKeyword.Text).Replace("'", "''"))
        Catch ex As Exception
            LogEvent("Error at 'frmDataMine -> ChangeResultPage'.  Message: " & ex.Message)
        End Try
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem4.Click
        ChangeResultPage(-1)
    End Sub

    Private Sub MenuItem13_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem13.Click
        ChangeResultPage(1)
    End Sub

    ''' <summary>
    ''' Shows the SQL that the advanced search runs for the rows of the search table.
    ''' </summary>
    Private Sub cmdSQL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSQL.Click
        Try
            MessageBox.Show(BuildSearchSql(), "Search SQL", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            LogEvent("Error at 'frmDataMine -> cmdSQL'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The type of the advanced search decides what a double-clicked result opens
    ''' (resultsLabListView_DoubleClick); results of the former type are cleared.
    ''' </summary>
    Private Sub TypeOfSearchComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TypeOfSearchComboBox.SelectedIndexChanged
        Select Case TypeOfSearchComboBox.Text
            Case "Network Devices"
                advancedSearchType = SearchTypes.AdvancedNetDevices
            Case "Contacts"
                advancedSearchType = SearchTypes.AdvancedContacts
            Case "Mobile Devices"
                advancedSearchType = SearchTypes.AdvancedMobileDevices
            Case Else
                advancedSearchType = SearchTypes.AdvancedComputers
        End Select
        ResetLabListView()
    End Sub

    ''' <summary>
    ''' The reading pane (the text of the selected ticket) shows while Reading View is ticked.
    ''' </summary>
    Private Sub chkReading_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkReading.CheckedChanged
        pnlReading.Visible = chkReading.Checked
    End Sub

    ''' <summary>
    ''' Empties the text boxes and lists of a search tab (recursively) and the results.
    ''' </summary>
    Private Sub ClearSearchInputs(ByVal parent As Control)
        For Each ctl As Control In parent.Controls
            If TypeOf ctl Is TextBox Then
                ctl.Text = ""
            ElseIf TypeOf ctl Is ComboBox Then
                Dim combo As ComboBox = CType(ctl, ComboBox)
                combo.SelectedIndex = -1
                If combo.DropDownStyle <> ComboBoxStyle.DropDownList Then combo.Text = ""
            Else
                ClearSearchInputs(ctl)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The Clear buttons of the drive and ticket searches empty their tab's criteria and the results.
    ''' </summary>
    Private Sub ClearTab_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click, Button2.Click
        Dim page As Control = CType(sender, Control).Parent
        While page IsNot Nothing AndAlso Not TypeOf page Is TabPage
            page = page.Parent
        End While
        If page Is Nothing Then Exit Sub
        ClearSearchInputs(page)
        lvMain.Items.Clear()
    End Sub

    ''' <summary>
    ''' Offers the groups (objCache.GroupList: "Name" NUL id) under the button; GroupMenuClicked
    ''' sets or clears the filter and searches again.
    ''' </summary>
    Private Sub btnGroupFilter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGroupFilter.Click
        If mnuGroupFilter.MenuItems.Count = 0 AndAlso objCache IsNot Nothing AndAlso objCache.GroupList IsNot Nothing Then
            For Each entry As String In objCache.GroupList
                Dim pos As Integer = entry.IndexOf(vbNullChar)
                If pos < 0 Then Continue For
                Dim item As New MenuItem(entry.Substring(0, pos), AddressOf GroupMenuClicked)
                item.Tag = entry.Substring(pos + 1)
                item.Checked = (CInt(Val(item.Tag)) = mFilterGroupID AndAlso mFilterGroupID <> 0)
                mnuGroupFilter.MenuItems.Add(item)
            Next
        End If
        mnuGroupFilter.Show(btnGroupFilter, New Point(0, btnGroupFilter.Height))
    End Sub

End Class
