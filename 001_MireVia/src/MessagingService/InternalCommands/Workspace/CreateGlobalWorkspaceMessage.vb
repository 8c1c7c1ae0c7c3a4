' Asks for a global workspace built from a name, an icon and tile guids, under the
' CreateGlobalWorkspace command id.
Imports EvvaLinCommon

Namespace MessagingService.InternalCommands.Workspace
    Public Class CreateGlobalWorkspaceMessage
        Inherits WorkspaceInternalCommandMessageBase
        Public Overrides ReadOnly Property InternalCommandId() As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.CreateGlobalWorkspace
            End Get
        End Property

        Public Sub New(ByVal Name As String, ByVal IconId As IxbeDor.Classes.Constants.Icons, ByVal DataTileGuids As IEnumerable(Of Guid))
            ' Nothing fills the workspace guid position; False and True sit where
            ' ModifyWorkspaceMessage passes IsDefault and IsGlobal.
            MyBase.New(Nothing, DataTileGuids, Name, IconId, False, True)
        End Sub
    End Class
End Namespace
