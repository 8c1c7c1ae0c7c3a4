' A context-menu entry for a workspace, adding a GUID, a mode and a visibility flag to the base
' ContextMenuItem; the GUID and mode cannot change after construction.
Imports MireVia.ComputerScreen.Interfaces
Imports IxbeDor.Interfaces

Namespace ComputerScreen.Classes
    Public Class WorkspaceMenuItem
        Inherits IxbeDor.Classes.ContextMenuItem
        Private _guid As Guid
        Private _mode As IWorkspaceMenuItem.MenuItemMode
        Private _IsVisible As Boolean

        Sub New(header As String, guid As Guid, mode As IWorkspaceMenuItem.MenuItemMode, command As IxbeDor.RelayCommand)
            MyBase.New(header, command, Nothing, False, IContextMenuItem.SubItemSelectionMode.None)
            _guid = guid
            _mode = mode
        End Sub

        Public ReadOnly Property Guid As Guid
            Get
                Return _guid
            End Get
        End Property

        Public ReadOnly Property Mode As IWorkspaceMenuItem.MenuItemMode
            Get
                Return _mode
            End Get
        End Property

        Public Property IsVisible As Boolean
            Get
                Return _IsVisible
            End Get
            Set(value As Boolean)
                ' The setter only stores the value and raises no property-change notification of
                ' its own.
                _IsVisible = value
            End Set
        End Property
    End Class

End Namespace
