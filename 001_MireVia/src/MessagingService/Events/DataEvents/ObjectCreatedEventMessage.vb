' Generic message carrying the created object as Item through IObjectCreatedEventMessage(Of T).
' The object is stored as given, and any tags are passed to the base constructor.
Imports System.Collections.Generic
Imports MireVia.MessagingService.Interfaces

Namespace MessagingService.Events.DataEvents
  Public Class ObjectCreatedEventMessage(Of T)
      Inherits EventMessageBase
      Implements IObjectCreatedEventMessage(Of T)

    Public Sub New(createdItem As T, Optional tags As IEnumerable(Of String) = Nothing)
      MyBase.New(tags)
      _item = createdItem
    End Sub

    Private _item As T

    Public ReadOnly Property Item As T Implements IObjectCreatedEventMessage(Of T).Item
      Get
        Return _item
      End Get
    End Property

  End Class
End Namespace
