' Extends the base context-menu entry with an ICommand property, making it an actionable item.
Imports System.Windows.Input
Namespace Classes.ContextMenuHelper.Interfaces
    Public Interface IContextMenuItem
        Inherits IContextMenuBaseItem
        Property Command As ICommand
    End Interface
End Namespace
