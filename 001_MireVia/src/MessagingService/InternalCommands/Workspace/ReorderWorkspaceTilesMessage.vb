' Sends a workspace guid together with its tile guids under the ReorderWorkspaceTiles command id.
Imports EvvaLinCommon

Namespace MessagingService.InternalCommands.Workspace
    Public Class ReorderWorkspaceTilesMessage
        Inherits WorkspaceInternalCommandMessageBase
        Public Overrides ReadOnly Property InternalCommandId() As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.ReorderWorkspaceTiles
            End Get
        End Property

        Public Sub New(ByVal WorkspaceGuid As Guid, ByVal DataTileGuids As IEnumerable(Of Guid))
            ' The tile sequence is handed to the base as given, so its order carries through; name
            ' and icon are Nothing and both flags are False.
            MyBase.New(WorkspaceGuid, DataTileGuids, Nothing, Nothing, False, False)
        End Sub
    End Class
End Namespace
