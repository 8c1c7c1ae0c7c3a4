' Generic message carrying the deleted object as Item through IObjectDeletedEventMessage(Of T).
' The object is stored as given, and any tags are passed to the base constructor.
Imports System.Collections.Generic
Imports MireVia.MessagingService.Interfaces

Namespace MessagingService.Events.DataEvents
  Public Class ObjectDeletedEventMessage(Of T)
      Inherits EventMessageBase
      Implements IObjectDeletedEventMessage(Of T)

    Public Sub New(deletedItem As T, Optional tags As IEnumerable(Of String) = Nothing)
      MyBase.New(tags)
      _item = deletedItem
    End Sub

    Private _item As T


    Public ReadOnly Property Item As T Implements IObjectDeletedEventMessage(Of T).Item
      Get
        Return _item
      End Get
    End Property
  End Class
End Namespace
