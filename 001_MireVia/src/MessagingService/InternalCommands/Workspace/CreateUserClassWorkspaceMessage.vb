' Asks for a workspace belonging to the user class given by ClassId, with a name, icon, tile guids
' and a default flag, under the CreateUserClassWorkspace command id.
Imports EvvaLinCommon

Namespace MessagingService.InternalCommands.Workspace
    Public Class CreateUserClassWorkspaceMessage
        Inherits WorkspaceInternalCommandMessageBase
        Public Overrides ReadOnly Property InternalCommandId() As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.CreateUserClassWorkspace
            End Get
        End Property

        Public Property ClassId As Integer
        Public Property IsDefault As Boolean
        Public Sub New(ByVal ClassId As Integer, ByVal Name As String, ByVal IconId As IxbeDor.Classes.Constants.Icons, ByVal DataTileGuids As IEnumerable(Of Guid), ByVal IsDefault As Boolean)
            ' IsDefault goes to the base and is also kept on this class; the workspace guid is
            ' Nothing and the global position is always False.
            MyBase.New(Nothing, DataTileGuids, Name, IconId, IsDefault, False)
            Me.ClassId = ClassId
            Me.IsDefault = IsDefault
        End Sub
    End Class
End Namespace
