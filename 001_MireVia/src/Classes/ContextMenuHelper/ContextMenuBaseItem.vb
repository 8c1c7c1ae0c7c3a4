' Abstract view-model base for context menu items; only subclasses can construct it.
Namespace Classes.ContextMenuHelper
    Public MustInherit Class ContextMenuBaseItem : Inherits IxbeDor.ViewModelBase

        Protected Sub New()
        End Sub
    End Class
End Namespace
