' Message naming which of four window kinds committed changes, with an optional id. Both values
' are fixed at construction.
Namespace MessagingService.Events.DataEvents
  Public Class LegacyChangesCommittedEventMessage
    Inherits EventMessageBase
    Private _type As WindowType
    Private _id As Integer
    Public Enum WindowType
      CustomCommands
      Schedules
      AgentTemplates
      Huds
    End Enum

    ''' <summary>
    ''' An omitted id reads back as 0, which cannot be told apart from an explicitly passed 0.
    ''' </summary>
    Public Sub New(type As WindowType, Optional id As Integer = 0)
      MyBase.New()
      _type = type
      _id = id
    End Sub

    Public ReadOnly Property Type() As WindowType
      Get
        Return _type
      End Get
    End Property

    Public ReadOnly Property Id() As Integer
      Get
        Return _id
      End Get
    End Property
  End Class
End Namespace
