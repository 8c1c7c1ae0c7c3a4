' Code-behind that adds no members of its own.
Namespace ComputerScreen.Controls
    Public Class WorkspaceEditorModal

    End Class
End Namespace
