Namespace MessagingService.InternalCommands.EventLog
  ''' <summary>
  ''' Holds the event identity shared by event-log commands.
  ''' </summary>
  Public MustInherit Class EventLogInternalCommandMessageBase
    Inherits InternalCommandMessage

    'Data holders
    Public Property EventID As Integer
    Public Property Source As String
    Public Property LogName As String
    Public Property EventType As Integer
    Public Property Message As String
    Public Property Category As String

    ''' <summary>Creates an instance of EventLogInternalCommandMessageBase which can be used as a template for Event Log Internal Command Messages</summary>
    ''' <param name="EventId">The Event's ID</param>
    ''' <param name="Source">The Event's Source</param>
    ''' <param name="LogName">The Event's Log Name</param>
    ''' <param name="EventType">The Event's Type</param>
    Public Sub New(EventId As Integer, Source As String, LogName As String, EventType As Integer)
      ' Event-log commands target no single computer, so the base receives Nothing. Message and
      ' Category are not set here; subclasses fill them.
      MyBase.New(Nothing)
      Me.EventID = EventId
      Me.Source = Source
      Me.LogName = LogName
      Me.EventType = EventType
    End Sub
  End Class
End Namespace
