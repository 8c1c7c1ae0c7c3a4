''' <summary>
''' Connect (the menu item's handler; a double-click in the newer mode calls it): takes
''' the selected request (Status 2) and starts the Quick Connect tool with the default connection
''' (/r=4), like the double-click of the older mode.
''' </summary>
Partial Public Class frmQuickConnect

    ''' <summary>
    ''' Audit action ids of the Quick Connect window (after those of MireVia.AuditActions).
    ''' </summary>
    Private Enum AuditDescriptions
        OperatorRejectsQuickConnect = 212
    End Enum

    Private Sub ConnectToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ConnectToolStripMenuItem.Click
        Try
            If lstQuickConnect.SelectedItems.Count = 0 Then Exit Sub
            Dim item As ListViewItem = lstQuickConnect.SelectedItems(0)
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "UPDATE QuickConnect SET Status=2 WHERE FromID=@from"}
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@from", item.SubItems(1).Tag.ToString()))
            objdbfrm.ParameterizedNonQuery(query)
            Process.Start(Application.StartupPath & "\QC\QCTech.exe", item.Tag.ToString() & " /r=4")
        Catch ex As Exception
            LogEvent("Error at 'frmQuickConnect -> Connect'.  Message: " & ex.Message)
        End Try
    End Sub

End Class
