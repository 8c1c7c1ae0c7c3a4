Imports EvvaLinCommon

Namespace MessagingService.InternalCommands.Alert
    ''' <summary>
    ''' Shared base for the commands on one alert of a computer.
    ''' </summary>
    Public MustInherit Class AlertInternalCommandMessageBase
        Inherits InternalCommandMessage

        Public Sub New(AlertId As Integer)
            MyBase.New(Nothing)
            Me.AlertId = AlertId
        End Sub

        Public Property AlertId As Integer
    End Class

    ''' <summary>
    ''' Deletes the alert.
    ''' </summary>
    Public Class DeleteMessage
        Inherits AlertInternalCommandMessageBase

        Public Sub New(AlertId As Integer)
            MyBase.New(AlertId)
        End Sub

        Public Overrides ReadOnly Property InternalCommandId As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.AlertDelete
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Ignores the alert: the alert, its monitor, where it was raised (client, location,
    ''' computer, device) and the alert itself (date, severity, source, message), with the reason.
    ''' </summary>
    Public Class IgnoreAlert
        Inherits AlertInternalCommandMessageBase

        Public Sub New(AlertId As Integer, MonitorId As Integer, ClientId As Integer, LocationId As Integer, ComputerId As Integer, DeviceId As Integer,
                       AlertDate As Date, Severity As Integer, Source As String, Message As String, Reason As String)
            MyBase.New(AlertId)
            Me.MonitorId = MonitorId
            Me.ClientId = ClientId
            Me.LocationId = LocationId
            Me.ComputerId = ComputerId
            Me.DeviceId = DeviceId
            Me.AlertDate = AlertDate
            Me.Severity = Severity
            Me.Source = Source
            Me.Message = Message
            Me.Reason = Reason
        End Sub

        Public Overrides ReadOnly Property InternalCommandId As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.AlertIgnore
            End Get
        End Property

        Public Property MonitorId As Integer
        Public Property ClientId As Integer
        Public Property LocationId As Integer
        Public Property ComputerId As Integer
        Public Property DeviceId As Integer
        Public Property AlertDate As Date
        Public Property Severity As Integer
        Public Property Source As String
        Public Property Message As String
        Public Property Reason As String
    End Class
End Namespace
