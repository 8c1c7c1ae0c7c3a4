' Describes an existing workspace by guid, with its name, icon, tile guids and default and global
' flags, under the ModifyWorkspace command id.
Imports EvvaLinCommon

Namespace MessagingService.InternalCommands.Workspace
    Public Class ModifyWorkspaceMessage
        Inherits WorkspaceInternalCommandMessageBase

        Public Overrides ReadOnly Property InternalCommandId() As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.ModifyWorkspace
            End Get
        End Property

        Public Property IsDefault As Boolean
        Public Property IsGlobal As Boolean
        Public Sub New(ByVal WorkspaceGuid As Guid, ByVal Name As String, ByVal IconId As IxbeDor.Classes.Constants.Icons, ByVal DataTileGUIDS As IEnumerable(Of Guid), ByVal IsDefault As Boolean, ByVal IsGlobal As Boolean)
            ' Every argument goes to the base in its own position; IsDefault and IsGlobal are also
            ' copied into this class's own properties.
            MyBase.New(WorkspaceGuid, DataTileGUIDS, Name, IconId, IsDefault, IsGlobal)
            Me.IsDefault = IsDefault
            Me.IsGlobal = IsGlobal
        End Sub
    End Class
End Namespace
