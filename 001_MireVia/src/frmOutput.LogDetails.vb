''' <summary>
''' A double-click on an entry of one of the event log lists shows the whole entry (every column,
''' one a line) in a read-only text window.
''' </summary>
Partial Public Class frmOutput

    Private Sub LogList_DoubleClickListItem(ByVal li As ListViewItem) Handles llvApplicationLog.DoubleClickListItem, llvSecurityLog.DoubleClickListItem, llvSystemLog.DoubleClickListItem,
            llvOtherLogs.DoubleClickListItem, llvWUpdateLog.DoubleClickListItem, llvSyslogLog.DoubleClickListItem
        If li Is Nothing OrElse li.ListView Is Nothing Then Exit Sub
        Dim lines As New List(Of String)
        For i As Integer = 0 To Math.Min(li.SubItems.Count, li.ListView.Columns.Count) - 1
            lines.Add(li.ListView.Columns(i).Text & ": " & li.SubItems(i).Text)
        Next
        Using viewer As New frmTextEdit("Log Entry", String.Join(Environment.NewLine, lines), 0, Nothing, True)
            viewer.ShowDialog(Me)
        End Using
    End Sub

End Class
