''' <summary>
''' A click on a column header sorts the list by that column (SetListViewSorter), as in the
''' other lists of the program.
''' </summary>
Partial Public Class frmAgents

    Private Sub List_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles objListView.ColumnClick
        SetListViewSorter(sender, e)
    End Sub

End Class
