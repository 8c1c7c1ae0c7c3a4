''' <summary>
''' Handlers of the search window that were missing: the keyword search button, showing the SQL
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
