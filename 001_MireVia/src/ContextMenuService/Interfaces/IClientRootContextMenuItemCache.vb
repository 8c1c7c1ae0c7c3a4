' Root menu item cache that adds filtering by item type and by category Guid.
Imports IxbeDor.Integrations.Interfaces

Namespace ContextMenuService.Interfaces
Public Interface IClientRootContextMenuItemCache
    Inherits IClientContextMenuCache(Of IRootContextMenuItem, IRootContextMenuItemProvider)

#Region " Methods "
    Function GetRootContextMenuItems(type As IContextMenuItem.Type, category As Guid) As IEnumerable(Of IRootContextMenuItem)
#End Region
End Interface
End Namespace
