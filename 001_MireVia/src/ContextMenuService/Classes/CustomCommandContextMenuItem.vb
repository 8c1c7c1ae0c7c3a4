' Defines a context menu item that pairs a header with a custom-command wrapper, hands both to the
' base ContextMenuItem, and marks the item as ICustomCommandContextMenuItem.
Imports MireVia.Commands.CustomCommands

Namespace ContextMenuService.Classes

Public Class CustomCommandContextMenuItem
    Inherits IxbeDor.Classes.ContextMenuItem
    Implements Interfaces.ICustomCommandContextMenuItem

    Public Sub New(header As String, command As CustomCommandCommandWrapper)
        MyBase.New(header, command)
    End Sub
End Class
End Namespace
