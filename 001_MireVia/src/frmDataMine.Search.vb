' The heading rows of the simple search list: one bold heading row per category, the category's
' result rows below it (psFillArea inserts them after the heading's index).
Partial Public Class frmDataMine

    ' The categories in the order their headings are listed.
    Private Shared ReadOnly psCategories As String() = {"Clients", "Contacts", "Computers", "Computers Fast", "Network Devices", "Passwords", "Product Keys", "Tickets", "Locations"}

    ' Heading rows carry this Tag prefix and the category in upper case; result rows carry "ID-...".
    Private Const psHeaderTag As String = "HEADER|"

    ''' <summary>
    ''' Sets up the list after lvMain.Clear: one column and the heading row of every category.
    ''' </summary>
    Sub psFillHeaders()
        If lvMain.Columns.Count = 0 Then lvMain.Columns.Add("Name", 200)
        lvMain.View = View.Details
        For Each category As String In psCategories
            Dim heading As ListViewItem = lvMain.Items.Add(category)
            heading.Tag = psHeaderTag & category.ToUpper
            heading.Font = New Font(lvMain.Font, FontStyle.Bold)
            heading.BackColor = SystemColors.ControlLight
        Next
    End Sub

    ''' <summary>
    ''' The index of the heading row of a category (upper-case name), or -1.
    ''' </summary>
    Function psGetHeaderIndex(ByVal category As String) As Integer
        ' By position: under Mono an item's Index is not moved on by rows inserted above it.
        For n As Integer = 0 To lvMain.Items.Count - 1
            Dim item As ListViewItem = lvMain.Items(n)
            If item.Tag IsNot Nothing AndAlso item.Tag.ToString = psHeaderTag & category.ToUpper Then Return n
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Removes the result rows below the heading at index i, up to the next heading.
    ''' </summary>
    Sub psRemoveRows(ByVal i As Integer)
        While i + 1 < lvMain.Items.Count
            Dim item As ListViewItem = lvMain.Items(i + 1)
            If item.Tag IsNot Nothing AndAlso item.Tag.ToString.StartsWith(psHeaderTag) Then Exit While
            lvMain.Items.RemoveAt(i + 1)
        End While
    End Sub

    ''' <summary>
    ''' Makes sure the list has at least count columns for the rows about to be inserted.
    ''' </summary>
    Sub psCheckColumns(ByVal count As Integer)
        While lvMain.Columns.Count < count
            lvMain.Columns.Add("", 100)
        End While
    End Sub

End Class
