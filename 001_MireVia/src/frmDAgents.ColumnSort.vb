''' <summary>
''' A click on a column header sorts the list by that column (SetListViewSorter), as in the
''' other lists of the program.
''' </summary>
Partial Public Class frmDAgents

    Private Sub List_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles lstHistory.ColumnClick, lstResults.ColumnClick
        SetListViewSorter(sender, e)
    End Sub

End Class
