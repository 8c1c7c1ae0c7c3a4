Imports EvvaLin.Interfaces
Imports EvvaLin.Models
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.Commands.MessagingServiceEnpoints
Imports IxbeDor.Classes
Imports EvvaLinCommon.PermissionsManager

Namespace Commands.NetworkDevices
    Partial Public Class IgnoreNetworkDeviceCommandBase
        Inherits CommandBase

        Public Sub New(dal As IControlCenterDAL)
            _dal = dal
        End Sub

#Region "Properties"
        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Ignore Network Device"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.IgnoreNetworkDeviceCommandGuid
            End Get
        End Property
#End Region

#Region "Methods"

#Region "Virtual Overrides"
        ''' <summary>
        ''' Ignoring is gated by the same NetworkDevice_Delete permission as deleting.
        ''' </summary>
        Public Overrides Function MayExecute(parameter As Object) As Boolean
            Return g_Permissions.SystemAccess(UserPermissions.NetworkDevice_Delete)
        End Function
        ''' <summary>
        ''' Collection types are tested before single types. Anything unmatched, including Nothing,
        ''' reaches the Object overload and gives False.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            If TypeOf parameter Is IEnumerable(Of TargetedObject) Then
                Return CanIgnoreNetworkDevicesExecute(DirectCast(parameter, IEnumerable(Of TargetedObject)))
            ElseIf TypeOf parameter Is TargetedObject Then
                Return CanIgnoreNetworkDevicesExecute(DirectCast(parameter, TargetedObject))
            ElseIf TypeOf parameter Is NetworkDevice Then
                Return CanIgnoreNetworkDevicesExecute(DirectCast(parameter, NetworkDevice))
            ElseIf TypeOf parameter Is IEnumerable(Of NetworkDevice) Then
                Return CanIgnoreNetworkDevicesExecute(DirectCast(parameter, IEnumerable(Of NetworkDevice)))
            Else
                Return CanIgnoreNetworkDevicesExecute(parameter)
            End If
        End Function
#End Region

        ''' <summary>
        ''' A target passes only if all of these hold: its type is NetworkDevice; AdditionalInfo is
        ''' a KeyValuePair(Of Integer, String) with Key &gt;= 1 and a non-blank Value; and TargetId
        ''' is an Integer &gt;= 1 that objCache accepts.
        ''' </summary>
        Private Function CanIgnoreNetworkDevicesExecute(target As TargetedObject) As Boolean
            If target.TargetType <> ManagedType.NetworkDevice Then Return False
            If target.AdditionalInfo Is Nothing OrElse Not TypeOf target.AdditionalInfo Is KeyValuePair(Of Integer, String) Then Return False
            If Not TypeOf target.TargetId Is Integer OrElse DirectCast(target.TargetId, Integer) < 1 OrElse Not objCache(DirectCast(target.TargetId, Integer), Nothing, False) Then Return False


            Dim info = DirectCast(target.AdditionalInfo, KeyValuePair(Of Integer, String))
            If info.Key < 1 Then Return False
            If info.Value Is Nothing OrElse String.IsNullOrWhiteSpace(info.Value) Then Return False

            Return True
        End Function

        Private Function CanIgnoreNetworkDevicesExecute(targets As IEnumerable(Of TargetedObject)) As Boolean
            ' An empty collection is refused. Otherwise every target must pass.
            If targets Is Nothing OrElse targets.Count < 1 Then Return False

            For Each target In targets
                If Not CanIgnoreNetworkDevicesExecute(target) Then Return False
            Next

            Return True
        End Function

        ''' <summary>
        ''' The Id must parse to an integer, but its sign is not checked here. The MACAddress must
        ''' not be blank.
        ''' </summary>
        Private Function CanIgnoreNetworkDevicesExecute(device As NetworkDevice) As Boolean
            Dim deviceId = 0
            If Not Int32.TryParse(device.Id, deviceId) Then Return False

            If device.MACAddress Is Nothing OrElse String.IsNullOrWhiteSpace(device.MACAddress) Then Return False

            ' The probe id must be greater than 1, so a probe id of 1 is refused.
            Return GetProbeIDFromNetworkDevice(deviceId) > 1
        End Function

        Private Function CanIgnoreNetworkDevicesExecute(devices As IEnumerable(Of NetworkDevice)) As Boolean
            If devices Is Nothing OrElse devices.Count < 1 Then Return False

            For Each machine In devices
                If Not CanIgnoreNetworkDevicesExecute(machine) Then Return False
            Next

            Return True
        End Function

        ''' <summary>
        ''' This is the fallback for every parameter type not handled above.
        ''' </summary>
        Private Function CanIgnoreNetworkDevicesExecute(devices As Object) As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Dispatch follows the same type order as CanExecute, so unmatched types reach the logging
        ''' overload.
        ''' </summary>
        Public Overrides Sub Execute(parameter As Object)
            If TypeOf parameter Is IEnumerable(Of TargetedObject) Then
                IgnoreNetworkDevicesAction(DirectCast(parameter, IEnumerable(Of TargetedObject)))
            ElseIf TypeOf parameter Is TargetedObject Then
                IgnoreNetworkDevicesAction(DirectCast(parameter, TargetedObject))
            ElseIf TypeOf parameter Is NetworkDevice Then
                IgnoreNetworkDevicesAction(DirectCast(parameter, NetworkDevice))
            ElseIf TypeOf parameter Is IEnumerable(Of NetworkDevice) Then
                IgnoreNetworkDevicesAction(DirectCast(parameter, IEnumerable(Of NetworkDevice)))
            Else
                IgnoreNetworkDevicesAction(parameter)
            End If
        End Sub

        Private Sub IgnoreNetworkDevicesAction(target As TargetedObject)
            Dim info = DirectCast(target.AdditionalInfo, KeyValuePair(Of Integer, String))
            ' The arguments are passed in the order Key, TargetId, Value.
            MessagingServiceEndpoints.IgnoreNetworkDevice(info.Key, Convert.ToInt32(target.TargetId), info.Value)

            ' The ignore is published as a deletion, so open views drop the device just as they do
            ' after a delete.
            PublishIgnoreNetworkDevice(target.TargetId.ToString())
        End Sub

        Private Sub IgnoreNetworkDevicesAction(targets As IEnumerable(Of TargetedObject))
            ' ToList takes a copy up front, so the loop does not depend on the source collection
            ' staying unchanged.
            For Each target As TargetedObject In targets.ToList
                IgnoreNetworkDevicesAction(target)
            Next
        End Sub

        ''' <summary>
        ''' An invalid parameter is only logged; the user sees no dialog.
        ''' </summary>
        Private Sub IgnoreNetworkDevicesAction(obj As Object)
            If obj Is Nothing Then
                g_Logger.LogEvent($"{CommandName} recieved an invalid parameter type: Nothing", EventLogEntryType.Error, 1, False)
            Else
                g_Logger.LogEvent($"{CommandName} recieved an invalid parameter type: {obj.GetType().Name}", EventLogEntryType.Error, 1, False)
            End If
        End Sub

        Private Sub IgnoreNetworkDevicesAction(device As NetworkDevice)
            ' The probe id is looked up again here rather than reused from CanExecute.
            MessagingServiceEndpoints.IgnoreNetworkDevice(Convert.ToInt32(device.Id), GetProbeIDFromNetworkDevice(Convert.ToInt32(device.Id)), device.MACAddress)

            PublishIgnoreNetworkDevice(device.Id)
        End Sub

        Private Sub IgnoreNetworkDevicesAction(devices As IEnumerable(Of NetworkDevice))
            For Each device As NetworkDevice In devices.ToList()
                IgnoreNetworkDevicesAction(device)
            Next
        End Sub

        ''' <summary>
        ''' The published device carries only its Id. Listener errors are logged, not rethrown, so
        ''' the rest of a batch is still processed.
        ''' </summary>
        Private Sub PublishIgnoreNetworkDevice(id As String)
            Try
                MessagingService.MessagingService.Instance.Publish(New ObjectDeletedEventMessage(Of NetworkDevice)(New NetworkDevice() With {.Id = id}, Nothing))
            Catch ex As Exception
                g_Logger.LogEvent($"Listener of Ignore Network Device message published from Ignore Network Device Command threw an error and was not handled by the listener. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
            End Try
        End Sub


#End Region

    End Class
End Namespace
