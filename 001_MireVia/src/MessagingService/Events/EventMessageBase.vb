' Abstract base of the event messages. On top of MessageBase, it adds a constructor that copies
' optional tags into the inherited Tags collection.
Imports System.Collections.Generic
Imports MireVia.MessagingService.Bases
Imports MireVia.MessagingService.Interfaces

Namespace MessagingService.Events
  Public MustInherit Class EventMessageBase
    Inherits MessageBase
    Implements IEventMessage

    Public Sub New(Optional Tags As IEnumerable(Of String) = Nothing)
      If Tags IsNot Nothing Then
        For Each tag As String In Tags
          ' Me.Tags is needed because VB ignores case, so a bare Tags here would refer to the
          ' parameter.
          Me.Tags.Add(tag)
        Next
      End If
    End Sub
  End Class

End Namespace
