' Builds the messages for creating, changing and removing a workspace, all sharing a base that
' holds the workspace id and a sequence of data tile GUIDs. Each subclass fills only what its
' operation needs: creating sets a name, an icon id and tiles but no workspace id, changing sets
' all four, and removing sets just the id. Values are stored as given, with no checks on the name,
' icon or tile sequence.
Imports EvvaLinCommon

Namespace MessagingService.InternalCommands.Workspace
    Public MustInherit Class WorkspaceInternalCommandMessageBase
        Inherits InternalCommandMessage

        Private _WorkspaceId As Integer
        ''' <summary>
        ''' Holds the caller's sequence reference as given, so a deferred LINQ query passed in runs
        ''' again each time the property is enumerated.
        ''' </summary>
        Private _DataTileGUIDS As IEnumerable(Of Guid)

        ''' <summary>
        ''' Protected, so only subclasses can construct it; it passes Nothing as the base
        ''' constructor's argument.
        ''' </summary>
        Protected Sub New()
            MyBase.New(Nothing)
        End Sub

        Public Property WorkspaceId() As Integer
            Get
                Return _WorkspaceId
            End Get
            Set(ByVal value As Integer)
                _WorkspaceId = value
            End Set
        End Property
        Public Property DataTileGUIDS() As IEnumerable(Of Guid)
            Get
                Return _DataTileGUIDS
            End Get
            Set(value As IEnumerable(Of Guid))
                _DataTileGUIDS = value
            End Set
        End Property
    End Class

    Public Class Create
        Inherits WorkspaceInternalCommandMessageBase

        Private _Name As String
        Private _IconId As Integer

        Public Overrides ReadOnly Property InternalCommandId() As ManagedEnums.InternalCommandIDs
            Get
            End Get
        End Property

        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                _Name = value
            End Set
        End Property
        Public Property IconId() As Integer
            Get
                Return _IconId
            End Get
            Set(ByVal value As Integer)
                _IconId = value
            End Set
        End Property

        ''' <summary>
        ''' No workspace id is taken, so WorkspaceId keeps its default of zero on a create message.
        ''' </summary>
        Public Sub New(Name As String, IconId As Integer, DataTileGUIDS As IEnumerable(Of Guid))
            MyBase.New()
            Me.Name = Name
            Me.IconId = IconId
            Me.DataTileGUIDS = DataTileGUIDS
        End Sub
    End Class
    Public Class Modify
        Inherits WorkspaceInternalCommandMessageBase

        Private _Name As String
        Private _IconId As Integer

        Public Overrides ReadOnly Property InternalCommandId() As ManagedEnums.InternalCommandIDs
            Get
            End Get
        End Property

        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                _Name = value
            End Set
        End Property
        Public Property IconId() As Integer
            Get
                Return _IconId
            End Get
            Set(ByVal value As Integer)
                _IconId = value
            End Set
        End Property

        ''' <summary>
        ''' Takes the same values as Create plus the id of the workspace being changed; each is
        ''' assigned as given.
        ''' </summary>
        Public Sub New(WorkspaceId As Integer, Name As String, IconId As Integer, DataTileGUIDS As IEnumerable(Of Guid))
            MyBase.New()
            Me.WorkspaceId = WorkspaceId
            Me.Name = Name
            Me.IconId = IconId
            Me.DataTileGUIDS = DataTileGUIDS
        End Sub
    End Class
    Public Class Delete
        Inherits WorkspaceInternalCommandMessageBase

        Public Overrides ReadOnly Property InternalCommandId() As ManagedEnums.InternalCommandIDs
            Get
            End Get
        End Property

        ''' <summary>
        ''' DataTileGUIDS stays Nothing here, so code reading a delete message must not enumerate
        ''' it.
        ''' </summary>
        Public Sub New(WorkspaceId As Integer)
            MyBase.New()
            Me.WorkspaceId = WorkspaceId
        End Sub
    End Class
End Namespace
