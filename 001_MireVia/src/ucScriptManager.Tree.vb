''' <summary>
''' Selecting a script or folder in the tree: the buttons and menu items
''' follow the selection and the open tab reloads for it (tcMain_Click with the tree as sender
''' refreshes).
''' </summary>
Partial Public Class ucScriptManager

    Private Sub treeMain_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles treeMain.AfterSelect
        ToggleControls()
        tcMain_Click(treeMain, e)
    End Sub

End Class
