' Describes a disposable workspace: its name, Guid, icon, command, menu items and the tiles it
' contains, plus settable active and enabled flags.
Imports IxbeDor.Classes.Constants
Imports System.Windows.Input
Imports System.Collections.ObjectModel
Imports MireVia.ComputerScreen.Classes

Namespace ComputerScreen.Interfaces
Public Interface IWorkspace
    Inherits IDisposable

    Overloads ReadOnly Property Name As String

    ReadOnly Property Guid As Guid

    ReadOnly Property MenuItems As ObservableCollection(Of WorkspaceMenuItem)

    ReadOnly Property Icon As Icons

    ReadOnly Property Command As ICommand

    ''' <summary>
    ''' Tiles are referred to by Guid here, not held as objects.
    ''' </summary>
    ReadOnly Property TileGuids As IList(Of Guid)

    Overloads ReadOnly Property IsDefault As Boolean

    Overloads Property IsActive As Boolean

    Overloads Property IsEnabled As Boolean

#Region " Methods "
#End Region

End Interface
End Namespace
