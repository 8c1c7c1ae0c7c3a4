' Child menu item cache that adds a lookup of the children filed under a given parent Guid.
Imports IxbeDor.Integrations.Interfaces

Namespace ContextMenuService.Interfaces
Public Interface IClientChildContextMenuItemCache
    Inherits IClientContextMenuCache(Of IChildContextMenuItem, IChildContextMenuItemProvider)

#Region " Methods "
    Function GetChildContextMenuItems(parentGuid As Guid) As IEnumerable(Of IChildContextMenuItem)
#End Region
End Interface
End Namespace
