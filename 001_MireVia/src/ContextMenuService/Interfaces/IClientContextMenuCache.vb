' Generic cache of context menu items of type T built from providers of type P. It can load all
' providers or invalidate one provider at a time.
Imports IxbeDor.Integrations.Interfaces

Namespace ContextMenuService.Interfaces
Public Interface IClientContextMenuCache(Of T As IContextMenuItem, P As IContextMenuItemProvider)

#Region " Methods "
    Function GetItems() As IEnumerable(Of T)
    Sub LoadAllProviders()
    Sub InvalidateProvider(provider As P)
    ''' <summary>
    ''' Boolean variant of InvalidateProvider, reporting whether the invalidation took place.
    ''' </summary>
    Function TryInvalidateProvider(provider As P) As Boolean
#End Region
End Interface
End Namespace
