' Asks for the workspace with the given guid to be deleted, under the DeleteWorkspace command id.
Imports EvvaLinCommon

Namespace MessagingService.InternalCommands.Workspace
    Public Class DeleteWorkspaceMessage
        Inherits WorkspaceInternalCommandMessageBase
        Public Overrides ReadOnly Property InternalCommandId() As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.DeleteWorkspace
            End Get
        End Property

        Public Sub New(ByVal WorkspaceGuid As Guid)
            ' Only the guid is set; tiles, name and icon are Nothing and both flags are False.
            MyBase.New(WorkspaceGuid, Nothing, Nothing, Nothing, False, False)
        End Sub
    End Class
End Namespace
