' Describes a sensor monitor to create on a computer: the sensor id and name, the check action
' with its display text, and an optional maximum, all tagged CreateSensorMonitor.
Imports EvvaLinCommon

Namespace MessagingService.InternalCommands.Monitor
    Public Class CreateSensorMonitorMessage
        Inherits MonitorInternalCommandMessageBase

        Public Overrides ReadOnly Property InternalCommandId As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.CreateSensorMonitor
            End Get
        End Property
        Property SensorId As Integer
        Property SensorName As String
        Property ComputerId As Integer
        Property DeviceType As ManagedEnums.AgentSensorCheckAction
        Property DeviceTypeName As String
        ''' <summary>
        ''' Nullable, so a monitor can be described without a maximum; the constructor's optional
        ''' argument leaves it Nothing when omitted.
        ''' </summary>
        Property MaxValue As Decimal?
        Public Sub New(ByVal ComputerId As Integer, ByVal SensorId As Integer, ByVal SensorName As String, ByVal DeviceType As ManagedEnums.AgentSensorCheckAction, Optional ByVal MaxValue As Decimal? = Nothing)
            MyBase.New(Nothing)
            Me.ComputerId = ComputerId
            Me.SensorId = SensorId
            Me.SensorName = SensorName
            Me.DeviceType = DeviceType
            ' DeviceTypeName is worked out once here from the enum's display text attribute, so
            ' setting DeviceType later does not update it.
            Me.DeviceTypeName = AttributeHelpers.GetDisplayTextAttribute(Of ManagedEnums.AgentSensorCheckAction)(DeviceType)
            Me.MaxValue = MaxValue
        End Sub
    End Class
End Namespace
