' Defines the monitor command messages: an abstract base that holds a monitor id and name, and two
' concrete messages that each return a fixed InternalCommandId. Every constructor here reaches
' InternalCommandMessage with Nothing as its tags argument. The concrete classes differ only in
' the extra data they carry and the id they report.
Namespace MessagingService.InternalCommands.Monitor

    #Region " Base Classes "

    Public MustInherit Class MonitorInternalCommandMessageBase
        Inherits InternalCommandMessage

        Public Sub New(MonitorId As Integer)
            MyBase.New(Nothing)
            Me.MonitorId = MonitorId
        End Sub

        Public Property MonitorId As Integer
        ''' <summary>
        ''' No constructor sets MonitorName, so it stays Nothing unless a caller assigns it after
        ''' construction.
        ''' </summary>
        Public Property MonitorName As String

    End Class

    #End Region

    #Region " MonitorInternalCommandMessageBase Classes "

    Public Class DeleteMessage
        Inherits MonitorInternalCommandMessageBase

        Public Sub New(MonitorId As Integer)
            MyBase.New(MonitorId)
        End Sub

        Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
            Get
                Return 49
            End Get
        End Property

    End Class

    Public Class CreateServiceMonitorMessage
        Inherits MonitorInternalCommandMessageBase

        Public Sub New(ServiceName As String, ComputerId As Integer)
            ' The constructor takes no monitor id, so MonitorId is 0. ServiceName and ComputerId
            ' are the only identifying data this message carries.
            MyBase.New(0)

            Me.ServiceName = ServiceName
            Me.ComputerId = ComputerId
        End Sub

        Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
            Get
                Return 19
            End Get
        End Property
        Public Property ServiceName As String
        Public Property ComputerId As Integer
    End Class

    #End Region

End Namespace
