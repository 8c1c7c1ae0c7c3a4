' Carries an event log entry description and the id of the computer it applies to, tagged with the
' CreateEventMonitor command id. The constructor copies each argument into the property of the
' same name and passes Nothing to the base constructor.
Imports EvvaLinCommon

Namespace MessagingService.InternalCommands.Monitor
    Public Class CreateEventMonitorMessage
        Inherits MonitorInternalCommandMessageBase

        Public Overrides ReadOnly Property InternalCommandId As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.CreateEventMonitor
            End Get
        End Property
        Public Property LogName As String
        Public Property LogSource As String
        Public Property LogEventID As Integer
        Public Property LogMessage As String
        Public Property LogEventType As Integer
        Public Property ComputerId As Integer
        ''' <summary>
        ''' Arguments run name, source, event id, message, event type, computer id; the three
        ''' Integer arguments can be swapped without a compile error.
        ''' </summary>
        Public Sub New(ByVal LogName As String, ByVal LogSource As String, ByVal LogEventID As Integer, ByVal LogMessage As String, ByVal LogEventType As Integer, ByVal ComputerId As Integer)
            MyBase.New(Nothing)
            Me.LogName = LogName
            Me.LogSource = LogSource
            Me.LogEventID = LogEventID
            Me.LogMessage = LogMessage
            Me.LogEventType = LogEventType
            Me.ComputerId = ComputerId
        End Sub
    End Class
End Namespace
