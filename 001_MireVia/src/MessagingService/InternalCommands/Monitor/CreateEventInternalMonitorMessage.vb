' Packs the details of an event log entry (log name, source, event id, event type and message
' text) into a monitor command tagged CreateEventInternalMonitor. Unlike
' CreateEventMonitorMessage, it carries no computer id and passes 0 to the base constructor.
Imports EvvaLinCommon

Namespace MessagingService.InternalCommands.Monitor
    Public Class CreateEventInternalMonitorMessage
        Inherits MonitorInternalCommandMessageBase

        Public Overrides ReadOnly Property InternalCommandId() As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.CreateEventInternalMonitor
            End Get
        End Property
        Public Property LogName As String
        Public Property LogSource As String
        Public Property LogEventID As Integer
        Public Property LogEventType As Integer
        Public Property LogMessage As String
        ''' <summary>
        ''' LogMessage comes before LogEventType in the argument list, unlike the property order
        ''' above, so callers must follow the constructor's order.
        ''' </summary>
        Public Sub New(ByVal LogName As String, _
                       ByVal LogSource As String, _
                       ByVal LogEventID As Integer, _
                       ByVal LogMessage As String, _
                       ByVal LogEventType As Integer)
            MyBase.New(0)
            Me.LogName = LogName
            Me.LogSource = LogSource
            Me.LogEventID = LogEventID
            Me.LogMessage = LogMessage
            Me.LogEventType = LogEventType
        End Sub
    End Class
End Namespace
