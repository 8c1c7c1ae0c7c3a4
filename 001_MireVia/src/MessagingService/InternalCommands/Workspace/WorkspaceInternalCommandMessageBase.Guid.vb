Namespace MessagingService.InternalCommands.Workspace
    ''' <summary>
    ''' The workspace commands that name a workspace by its GUID: the workspace (Guid.Empty for a new
    ''' one), its tiles, name, icon and whether it is the default or a global workspace.
    ''' </summary>
    Partial Public MustInherit Class WorkspaceInternalCommandMessageBase

        Protected Sub New(WorkspaceGuid As Guid, DataTileGuids As IEnumerable(Of Guid), Name As String, IconId As IxbeDor.Classes.Constants.Icons, IsDefault As Boolean, IsGlobal As Boolean)
            MyBase.New(Nothing)
            Me.WorkspaceGuid = WorkspaceGuid
            Me.DataTileGUIDS = DataTileGuids
            Me.WorkspaceName = Name
            Me.WorkspaceIcon = IconId
            Me.WorkspaceIsDefault = IsDefault
            Me.WorkspaceIsGlobal = IsGlobal
        End Sub

        Public Property WorkspaceGuid As Guid
        Public Property WorkspaceName As String
        Public Property WorkspaceIcon As IxbeDor.Classes.Constants.Icons
        Public Property WorkspaceIsDefault As Boolean
        Public Property WorkspaceIsGlobal As Boolean
    End Class
End Namespace
