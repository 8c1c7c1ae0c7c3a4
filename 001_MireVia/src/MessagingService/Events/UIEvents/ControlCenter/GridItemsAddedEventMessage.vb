' Generic message carrying an added grid item of type T as Item. The item is stored as given, and
' any tags are passed to the base constructor.
Imports System.Collections.Generic

Namespace MessagingService.Events.UIEvents.ControlCenter
  Public Class GridItemsAddedEventMessage(Of T)
    Inherits EventMessageBase
    Private _item As T

    Public Sub New(addedItem As T, Optional Tags As IEnumerable(Of String) = Nothing)
      MyBase.New(Tags)
      _item = addedItem
    End Sub

    Public ReadOnly Property Item As T
      Get
        Return _item
      End Get
    End Property
  End Class
End Namespace
