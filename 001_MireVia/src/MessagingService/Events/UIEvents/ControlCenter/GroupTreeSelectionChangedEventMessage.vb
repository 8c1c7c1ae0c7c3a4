' Carries the ISearchableTreeItem selected in the group tree, stored as given and exposed
' read-only. The constructor passes no tags to the base.
Imports IxbeDor.Controls.SearchableTree.Interfaces

Namespace MessagingService.Events.UIEvents.ControlCenter
  Public Class GroupTreeSelectionChangedEventMessage
    Inherits EventMessageBase
    Private _item As ISearchableTreeItem

    Public Sub New(item As ISearchableTreeItem)
      MyBase.new()
      _item = item
    End Sub

    Public ReadOnly Property Item As ISearchableTreeItem
      Get
        Return _item
      End Get
    End Property
  End Class
End Namespace
