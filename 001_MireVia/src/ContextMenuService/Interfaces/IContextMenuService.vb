' Builds context menu items from an id, which defaults to 0, or from any model object.
Namespace ContextMenuService.Interfaces
Public Interface IContextMenuService
    Function BuildContextMenuItems(Optional id As Integer = 0) As List(Of IxbeDor.Interfaces.IContextMenuItem)
    Function BuildContextMenuItems(model As Object) As List(Of IxbeDor.Interfaces.IContextMenuItem)
End Interface
End Namespace
