Namespace ContextMenuService.Interfaces
''' <summary>
''' A context menu item that runs a custom command (CustomCommandContextMenuItem); the grids tell
''' these items apart from the built-in commands by this interface.
''' </summary>
Public Interface ICustomCommandContextMenuItem
    Inherits IxbeDor.Interfaces.IContextMenuItem
End Interface
End Namespace
