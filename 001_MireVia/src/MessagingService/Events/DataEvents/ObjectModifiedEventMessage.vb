' Generic message carrying the modified object as Item through IObjectModifiedEventMessage(Of T).
' The object is stored as given, and any tags are passed to the base constructor.
Imports System.Collections.Generic
Imports MireVia.MessagingService.Interfaces

Namespace MessagingService.Events.DataEvents
  Public Class ObjectModifiedEventMessage(Of T)
    Inherits EventMessageBase
    Implements IObjectModifiedEventMessage(Of T)

    Public Sub New(modifiedItem As T, Optional tags As IEnumerable(Of String) = Nothing)
      MyBase.New(tags)
      _item = modifiedItem
    End Sub

    Private _item As T

    Public ReadOnly Property Item As T Implements IObjectModifiedEventMessage(Of T).Item
      Get
        Return _item
      End Get
    End Property
  End Class
End Namespace
