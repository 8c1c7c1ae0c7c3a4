' Describes one workspace menu entry whose Children are entries of the same type, so entries form
' a tree.
Imports System.Collections.ObjectModel
Imports System.Windows.Input

Namespace ComputerScreen.Interfaces
Public Interface IWorkspaceMenuItem

    ReadOnly Property Guid As Guid
    ReadOnly Property Header As String
    ReadOnly Property Children As ObservableCollection(Of IWorkspaceMenuItem)
    ''' <summary>
    ''' Tells whether the entry stands for a workspace or a data tile.
    ''' </summary>
    ReadOnly Property Mode As MenuItemMode
    ReadOnly Property Command As ICommand

#Region " Methods "
#End Region

#Region " Enums "
    Enum MenuItemMode
        Workspace
        DataTile
    End Enum

#End Region

End Interface
End Namespace
