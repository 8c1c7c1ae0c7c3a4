Imports System.Threading.Tasks
Imports EvvaLin.Interfaces
Imports EvvaLin.Models
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.MessagingService.Interfaces
Imports IxbeDor.Services.WindowService.Interfaces
Imports IxbeDor.Services.WindowService
Imports IxbeDor.Services.WindowService.Enums
Imports EvvaLinCommon.PermissionsManager
Imports JaldeVan

Namespace Commands.NetworkDevices
    Partial Public Class DeleteNetworkDeviceCommandBase
        Inherits CommandBase

        ''' <summary>
        ''' The messaging service always comes from the shared singleton; only the data layer is
        ''' supplied by the caller.
        ''' </summary>
        Public Sub New(dal As IControlCenterDAL)
            _messagingService = MessagingService.MessagingService.Instance
            _dal = dal
        End Sub

#Region "Properties"
        Public ReadOnly Property WindowService() As IWindowService
            Get
                ' The window service is created on first use, so a dialog-free run never builds
                ' one.
                If _windowService Is Nothing Then
                    _windowService = New IxbeDor.Services.WindowService.WindowService()
                End If
                Return _windowService
            End Get
        End Property

        Private ReadOnly Property MessageService() As IMessagingService
            Get
                Return _messagingService
            End Get
        End Property

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Delete Network Device"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.DeleteNetworkDeviceCommandGuid
            End Get
        End Property
#End Region

#Region "Methods"


#Region "Virtual Methods"
        ''' <summary>
        ''' This checks only the user's permission. Whether the parameter holds valid ids is decided
        ''' separately in CanExecute.
        ''' </summary>
        Public Overrides Function MayExecute(parameter As Object) As Boolean
            Return g_Permissions.SystemAccess(UserPermissions.NetworkDevice_Delete)
        End Function


        ''' <summary>
        ''' A single device needs an Id that parses to a positive integer. For a collection, the
        ''' loop returns on the first item either way, so only that item is checked. An empty
        ''' collection falls through to False.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            If parameter Is Nothing Then
                Return False
            ElseIf TypeOf parameter Is NetworkDevice Then
                Dim result = -1
                Return Int32.TryParse(DirectCast(parameter, NetworkDevice).Id, result) AndAlso result > 0

            ElseIf TypeOf parameter Is IEnumerable(Of NetworkDevice) Then
                Dim targetItems = DirectCast(parameter, IEnumerable(Of NetworkDevice))

                Dim result = -1
                For Each t In targetItems
                    If Not Int32.TryParse(t.Id, result) OrElse result < 1 Then
                        Return False
                    End If
                    Return True
                Next

            End If

            Return False
        End Function
#End Region

        Public Overrides Async Sub Execute(parameter As Object)
            If TypeOf parameter Is NetworkDevice Then
                ' A single device is wrapped in a one-element array so both cases share the same
                ' delete loop.
                Await DeleteNetworkDevices(New NetworkDevice() {DirectCast(parameter, NetworkDevice)})
            ElseIf TypeOf parameter Is IEnumerable(Of NetworkDevice) Then
                Await DeleteNetworkDevices(DirectCast(parameter, IEnumerable(Of NetworkDevice)))
            End If

        End Sub

        Private Async Function DeleteNetworkDevices(devices As IEnumerable(Of NetworkDevice)) As Task(Of Boolean)
            Dim errors = New Text.StringBuilder()
            Dim successfullyDeleted = New List(Of NetworkDevice)
            For Each c As NetworkDevice In devices
                Dim id = Convert.ToInt32(c.Id)
                Dim name = $" {c.Name} ({c.Id})"
                ' The backup is taken before the delete so its name can go into the audit entry.
                ' It is made even when the delete then fails.
                Dim backupName = GenerateBackup("NetworkDevices", id, "DeviceId", objdbCMD)

                Try
                    ' Each device is deleted in its own call, so one failure is reported for that
                    ' device and the rest still go ahead.
                    Await _dal.DeleteNetworkDevicesAsync({id})
                    successfullyDeleted.Add(c)
                    ' An audit entry is written only after the delete succeeds.
                    _dal.AuditAction("Deleted Network Device " & name, AuditActions.Delete, id, backupName)
                Catch ex As Exception
                    ' Every entry ends in a comma, which is trimmed once the loop is done.
                    errors.Append($"{name},")
                    g_Logger.LogEvent($"Unable to delete Network Device {name} using REST. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
                End Try
            Next

            ' Any failure adds at least " (x)," to the builder, so a length over 1 means at least
            ' one device failed. For example, " Router (12), Switch (15)," has its last comma
            ' removed and becomes " Router (12), Switch (15)" in the dialog.
            If errors.Length > 1 Then
                errors.Remove(errors.Length - 1, 1)
                WindowService.ShowDialog($"Unable to delete the following devices:{errors.ToString}. Please see logs for more details", "Failed to Delete Devices", DialogButtons.OK)
            End If

            ' Refresh the tree since the delete happens separately from everything else.
            If successfullyDeleted.Count > 0 Then
                ' The tree is refreshed once for the whole batch, not once per device.
                FullTreeRefresh(Nothing)

                ' Alert the system of the object deletion.
                For Each device In successfullyDeleted
                    ' Each publish has its own Try, so a listener that throws does not stop
                    ' notices for the remaining devices.
                    Try
                        MessageService.Publish(New ObjectDeletedEventMessage(Of NetworkDevice)(device, Nothing))
                    Catch ex As Exception
                        g_Logger.LogEvent($"Listener of Network Device deleted event message incurred an error without catching the exception for device id '{device.Id}'.Some grids may contain stale data. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
                    End Try
                Next
            Else
                ' False is returned only when nothing was deleted. A partial success still returns
                ' True.
                Return False
            End If

            Return True
        End Function

#End Region

    End Class
End Namespace
