Imports System.ComponentModel
Imports System.Windows.Input

Namespace Interfaces
    ''' <summary>
    ''' One entry of a context menu: a header, the command it runs with its parameter, and nested
    ''' entries. Separators and headers are entries too (IContextMenuSeparator, IContextMenuHeader).
    ''' </summary>
    Public Interface IContextMenuItem
        Inherits INamedItem, IParent(Of IContextMenuItem), INotifyPropertyChanged

        ''' <summary>
        ''' How the nested entries are offered: as a plain submenu, listed in place of this entry,
        ''' or with a check box on this entry.
        ''' </summary>
        Enum SubItemSelectionMode
            None
            OpenAsListItems
            Checkbox
        End Enum

        ReadOnly Property Command As ICommand
        Property CommandParameter As Object
        Property Parent As IContextMenuItem
        ''' <summary>
        ''' The entry's own type; menus pick the template an entry is drawn with by it.
        ''' </summary>
        ReadOnly Property Type As System.Type
    End Interface
End Namespace
