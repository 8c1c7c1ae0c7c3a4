' Carries the integer id of a modified object. T appears only in the class type, and any tags are
' passed to the base constructor.
Imports System.Collections.Generic

Namespace MessagingService.Events.DataEvents
  Public Class ModelModifiedEventMessage(Of T)
    Inherits EventMessageBase

    Private _objectId As Integer

    Public Sub New(objectId As Integer, Optional tags As IEnumerable(Of String) = Nothing)
      MyBase.New(tags)
      _objectId = objectId
    End Sub

    Public ReadOnly Property ObjectId As Integer
      Get
        Return _objectId
      End Get
    End Property
  End Class
End Namespace
