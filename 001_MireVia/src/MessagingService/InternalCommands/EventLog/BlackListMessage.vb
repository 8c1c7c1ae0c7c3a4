Namespace MessagingService.InternalCommands.EventLog
  ''' <summary>
  ''' Queues a BlacklistEvent command. The 4000 and 255 character limits named in the constructor
  ''' docs are not enforced here, so longer text passes through.
  ''' </summary>
  Public Class BlackListMessage
    Inherits EventLogInternalCommandMessageBase
    Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
      Get
        Return EvvaLinCommon.ManagedEnums.InternalCommandIDs.BlacklistEvent
      End Get
    End Property

    ''' <summary>
    ''' Creates an instance of BlackListMessage which will send a blacklist event message to the Queue if it is used.
    ''' </summary>
    ''' <param name="EventId">The Event's ID</param>
    ''' <param name="Source">The Event's Source</param>
    ''' <param name="LogName">The Event's Log Name</param>
    ''' <param name="EventType">The Event type (Application, System, Security, etc)</param>
    ''' <param name="Message">The Event's Message. Character limit is 4000</param>
    ''' <param name="Category">The Event's Category. Character limit is 255</param>
    Public Sub New(EventId As Integer, Source As String, LogName As String, EventType As Integer, Message As String, Category As String)
      ' Event identity goes to the base. Only Message and Category are set here.
      MyBase.New(EventId, Source, LogName, EventType)
      Me.Message = Message
      Me.Category = Category
    End Sub
  End Class
End Namespace
