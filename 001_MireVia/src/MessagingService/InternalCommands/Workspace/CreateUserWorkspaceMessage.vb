' Asks for a workspace belonging to the user given by UserId, with a name, icon, tile guids and a
' default flag, under the CreateUserWorkspace command id.
Imports EvvaLinCommon

Namespace MessagingService.InternalCommands.Workspace
    Public Class CreateUserWorkspaceMessage
        Inherits WorkspaceInternalCommandMessageBase

        Public Overrides ReadOnly Property InternalCommandId() As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.CreateUserWorkspace
            End Get
        End Property

        Public Property UserId As Integer
        Public Property IsDefault As Boolean
        Public Sub New(ByVal UserId As Integer, ByVal Name As String, ByVal IconId As IxbeDor.Classes.Constants.Icons, ByVal DataTileGuids As IEnumerable(Of Guid), ByVal IsDefault As Boolean)
            ' Same base call as the user class variant: Nothing for the guid, IsDefault passed
            ' through and global forced to False; UserId is kept only here.
            MyBase.New(Nothing, DataTileGuids, Name, IconId, IsDefault, False)
            Me.UserId = UserId
            Me.IsDefault = IsDefault
        End Sub
    End Class
End Namespace
