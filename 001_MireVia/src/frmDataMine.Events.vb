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
