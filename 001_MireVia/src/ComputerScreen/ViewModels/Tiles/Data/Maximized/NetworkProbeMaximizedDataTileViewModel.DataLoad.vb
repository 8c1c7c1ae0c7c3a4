' Loads and caches the data shown by a maximized network-probe tile, and reacts to remote-command
' status messages for the same probe. SetProperties picks which per-probe lists to fetch from the
' current Page, runs the fetches in parallel and waits for all of them together with Depot
' refreshes of the computer and its probe config. Each fetched result is written into a dictionary
' keyed by ObjectId, and the page reads from these dictionaries. The private Get functions run SQL
' through AsyncHelpers and turn rows into view models, returning 0 or Nothing when they fail.
Imports System.Collections.ObjectModel
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.MessagingService
Imports MireVia.MessagingService.InternalCommands.RemoteCommand
Imports MireVia.MessagingService.RemoteCommands
Imports EvvaLinCommon
Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor.Classes
Imports IxbeDor.Controls

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized
    Partial Public Class NetworkProbeMaximizedDataTileViewModel
        Inherits ComputerScreenMaximizedDataTileViewModelBase
        Implements IGridControlMenuProvider

#Region " Data Access "

        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False,
                                                         Optional ignoreThrottle As Boolean = False) As Task
            ' The timestamp is set before any fetch starts, so it records when loading began
            ' rather than when it finished.
            DataAccessDate = DateTime.Now
            Try
                Using uow = GetUnitOfWork()
                    Dim tasksToWaitFor As New List(Of Task)
                    ' ObjectId is copied into a local so each continuation writes to the key that
                    ' was current when the load started, even if ObjectId changes before the task
                    ' completes.
                    Dim id As Integer = ObjectId
                    ' Cache check: data is queried only when this object has no entry yet or
                    ' getNewData forces a reload. For example, opening object 5 runs the query,
                    ' and a later call with getNewData False reuses _netMasks(5).
                    If Not _netMasks.ContainsKey(ObjectId) OrElse getNewData Then
                        ' If GetNetMask faults, reading p.Result throws inside the continuation,
                        ' which faults the continuation task; Task.WhenAll then passes that error
                        ' to the Catch below.
                        tasksToWaitFor.Add(GetNetMask(uow).ContinueWith(Sub(p) _netMasks(id) = p.Result))
                    End If

                    If Not _defaultGateway.ContainsKey(ObjectId) OrElse getNewData Then
                        tasksToWaitFor.Add(GetDefaultGateway(uow).ContinueWith(Sub(p) _defaultGateway(id) = p.Result))
                    End If
                    ' Only the active page's lists are fetched. The net mask and default gateway
                    ' above are fetched whatever the page.
                    Select Case Page
                        Case NetworkProbePage.Settings
                            ' The Settings page has no cache check, so disabled features are
                            ' queried again on every call.
                            tasksToWaitFor.Add(GetDisabledFeatures(uow).ContinueWith(Sub(p) DisabledFeatures = p.Result))
                        Case NetworkProbePage.NetworkDevices

                            If Not _networkDevices.ContainsKey(ObjectId) OrElse getNewData Then
                                tasksToWaitFor.Add(GetNetworkDevices(uow).ContinueWith(
                                    Sub(p) _networkDevices(id) = p.Result))
                            End If

                            If Not _foundDevices.ContainsKey(ObjectId) OrElse getNewData Then
                                tasksToWaitFor.Add(GetFoundDevices(uow).ContinueWith(
                                    Sub(p) _foundDevices(id) = p.Result))
                            End If
                        Case NetworkProbePage.Snmp

                            If Not _snmpTrapAcceptanceCriterias.ContainsKey(ObjectId) OrElse getNewData Then
                                tasksToWaitFor.Add(GetSnmpTrapAcceptanceCriterias(uow).ContinueWith(
                                    Sub(p) _snmpTrapAcceptanceCriterias(id) = p.Result))
                            End If

                            If Not _receivedSnmpTraps.ContainsKey(ObjectId) OrElse getNewData Then
                                tasksToWaitFor.Add(GetReceivedSnmpTraps(uow).ContinueWith(
                                    Sub(p) _receivedSnmpTraps(id) = p.Result))
                            End If
                        Case NetworkProbePage.Syslogs

                            If Not _syslogMonitors.ContainsKey(ObjectId) OrElse getNewData Then
                                tasksToWaitFor.Add(GetSyslogMonitors(uow).ContinueWith(
                                    Sub(p) _syslogMonitors(id) = p.Result))
                            End If

                            If Not _receivedSyslogs.ContainsKey(ObjectId) OrElse getNewData Then
                                tasksToWaitFor.Add(GetReceivedSyslogs(uow).ContinueWith(
                                    Sub(p) _receivedSyslogs(id) = p.Result))
                            End If
                        Case NetworkProbePage.ProbeCommands
                            If Not _probeCommands.ContainsKey(ObjectId) OrElse getNewData Then
                                tasksToWaitFor.Add(GetProbeCommands().ContinueWith(
                                    Sub(p) _probeCommands(id) = p.Result))
                            End If
                        Case NetworkProbePage.ProbeEvents
                            If Not _probeEvents.ContainsKey(ObjectId) OrElse getNewData Then
                                tasksToWaitFor.Add(GetProbeEvents(uow).ContinueWith(
                                    Sub(p) _probeEvents(id) = p.Result))
                            End If
                        Case NetworkProbePage.Edf
                            If Not _extraDataFields.ContainsKey(ObjectId) OrElse getNewData Then
                                tasksToWaitFor.Add(GetExtraFields(uow).ContinueWith(
                                    Sub(p) _extraDataFields(id) = p.Result))
                            End If

                        ' The Comments page fetches nothing of its own; only the shared computer
                        ' and probe-config refreshes below run.
                        Case NetworkProbePage.Comments

                    End Select
                    ' Depot is told to bypass its throttle only when getNewData is also True. For
                    ' example, getNewData False with ignoreThrottle True passes False.
                    tasksToWaitFor.Add(Depot.RefreshComputerAsync(ObjectId, getNewData AndAlso ignoreThrottle))
                    tasksToWaitFor.Add(Depot.RefreshProbeConfigAsync(ObjectId, getNewData AndAlso ignoreThrottle))

                    ' All fetches are awaited inside the Using block so the unit of work they were
                    ' handed is not disposed while queries are still pending.
                    Await Task.WhenAll(tasksToWaitFor.ToArray())
                End Using

            Catch ex As Exception
                ' Errors are logged and not rethrown, so the caller always gets a completed task.
                UtilityMethods.LogException("NetworkProbeMaximizedTile.SetProperties", ex, False)
            Finally
                ' The notifications run in Finally so the view refreshes even after a failure,
                ' showing whatever data is already cached.
                NotifyViewPropertiesChanged()
                NotifyViewPropertiesChanged(Of ProbeConfig)()
                NotifyViewPropertiesChanged(Of Computer)()
            End Try

        End Function

#End Region

#Region " Incoming Command Handlers from MainWindow "

        ''' <summary>
        ''' Because this is an Async Sub, an exception cannot reach the caller, so everything is
        ''' wrapped in Try and logged.
        ''' </summary>
        Private Async Sub HandleRemoteCommandModifiedMessage(message As ModifiedMessage)
            Try
                ' Only commands the server has already processed, and that target this tile's
                ' object, are handled.
                If message.RemoteCommandStatus = RemoteCommandStatus.ProcessedByServer Then
                    If message.TargetId = ObjectId Then
                        ' When an inventory-process command completes, a request is published to
                        ' resend this computer's computer-information inventory.
                        If {RemoteCommandIDs.cInventoryProcess_Attr_Name}.Contains(message.RemoteCommandId) Then
                            MessagingService.Publish(Of IRemoteCommandMessage)(
                                RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(ObjectId,
                                                                                                      MireVia.MessagingService.Constants.TargetTypes.Computer,
                                                                                                      InventoryTypes.ComputerInformation))

                        ElseIf message.RemoteCommandId = RemoteCommandIDs.cProbeCommand_AbortScan Then
                            ' After an aborted scan, the probe config is refreshed without
                            ' bypassing the throttle, and the cached probe-file entry for this
                            ' object is removed.
                            Await Depot.RefreshProbeConfigAsync(ObjectId, False)
                            If _probeFiles.ContainsKey(ObjectId) Then
                                _probeFiles.Remove(ObjectId)
                            End If
                        ElseIf message.RemoteCommandId = RemoteCommandIDs.cServer_Debug_Parameter AndAlso
                                message.Parameters = "1" Then
                            ' When the debug parameter is set to "1", the refresh forces past the
                            ' throttle. TargetId equals ObjectId here because of the check above.
                            Await Depot.RefreshProbeConfigAsync(message.TargetId, True)
                        End If
                    End If
                End If
            Catch ex As Exception
                UtilityMethods.LogException("NetworkProbeMaximizedTile.HandleRemoteCommandModifiedMessage", ex, False)
            End Try

        End Sub

#End Region
        ''' <summary>
        ''' Reads the DisabledFeatures value from the first row and first column of this probe's
        ''' ProbeConfig row. A missing row, a null value (CInt fails on DBNull) and any other error
        ''' all give 0, so a 0 result cannot be told apart from a failure.
        ''' </summary>
        Private Async Function GetDisabledFeatures(uow As IUnitOfWork) As Task(Of Integer)
            Try
                Dim networkDevices As New List(Of NetworkDeviceViewModel)
                Using ds As DataSet = Await AsyncHelpers.GetDataSetAsync(
                        $"select DisabledFeatures from ProbeConfig where ProbeId = {GeneralComputerInfo.ComputerId}")
                    If ds.ContainsData() Then
                        Return CInt(ds.Tables(0).Rows(0)(0))
                    End If
                End Using

            Catch ex As Exception
            End Try
            Return 0
        End Function

        Private Async Function GetNetworkDevices(uow As IUnitOfWork) As Task(Of ObservableCollection(Of NetworkDeviceViewModel))
            Try
                Dim networkDevices As New List(Of NetworkDeviceViewModel)
                ' Selects every network device whose LocationID matches the location of the
                ' current computer.
                Using ds As DataSet = Await AsyncHelpers.GetDataSetAsync(
                        $"select d.deviceid, d.locationid, d.ipaddress, d.name, d.LastContact, " &
                        "d.mac, d.`Status`, d.Uptime, d.deviceType, d.manufacturername from networkdevices d " &
                        $"WHERE d.LocationID={GeneralComputerInfo.ComputerLocationId}")
                    If ds.ContainsData() Then
                        For Each dr As DataRow In ds.Tables(0).Rows
                            ' Each row has its own Try, so one bad row is logged and skipped while
                            ' the rest are kept. For example, a null LastContact makes
                            ' Convert.ToDateTime throw.
                            Try
                                Dim uptimeString As String = dr("Uptime").ToString()
                                ' The raw Uptime text is formatted for display by GetDisplayUptime
                                ' before it is stored on the view model.
                                Dim displayuptime As String = GetDisplayUptime(uptimeString)
                                Dim dvm As New NetworkDeviceViewModel With {
                                    .TargetId = Convert.ToInt32(dr("DeviceId")),
                                    .Name = Convert.ToString(dr("Name")),
                                    .DeviceIpAddress = Convert.ToString(dr("IpAddress")),
                                    .LastContactAttempt = Convert.ToDateTime(dr("LastContact")),
                                    .DeviceMac = Convert.ToString(dr("MAC")),
                                    .DeviceStatus = DirectCast(dr("Status"), NetworkDeviceViewModel.DeviceStatusOptions),
                                    .Uptime = displayuptime,
                                    .Vendor = Convert.ToString(dr("ManufacturerName")),
                                    .Type = DirectCast(dr("DeviceType"), EvvaLinCommon.ManagedEnums.NetworkDeviceType)
                                    }
                                networkDevices.Add(dvm)
                            Catch ex As Exception
                                'Error processing a particular device.  Only skip it.
                                LogEvent("Error processing network device: " & ex.Message)
                            End Try
                        Next
                    End If
                End Using
                ' Returns an empty collection when the query finds no rows, and a filled one
                ' otherwise.
                Return New ObservableCollection(Of NetworkDeviceViewModel)(networkDevices)

            Catch ex As Exception
            End Try


            ' Reached only when the query or the DataSet handling fails. SetProperties then caches
            ' Nothing for this object.
            Return Nothing
        End Function

        ''' <summary>
        ''' Wraps each FoundDevice that GetFoundNetworkDevices returns in a FoundDeviceViewModel,
        ''' keeping their order.
        ''' </summary>
        Private Async Function GetFoundDevices(uow As IUnitOfWork) As Task(Of ObservableCollection(Of FoundDeviceViewModel))
            Try

                Dim foundDevices As List(Of FoundDevice) = Await GetFoundNetworkDevices(uow)
                Dim returnList As New List(Of FoundDeviceViewModel)
                ' If GetFoundNetworkDevices returns Nothing, For Each throws, and the Catch makes
                ' the function return Nothing.
                For Each d In foundDevices
                    Dim device As New FoundDeviceViewModel(d)
                    returnList.Add(device)
                Next

                Return New ObservableCollection(Of FoundDeviceViewModel)(returnList)


            Catch ex As Exception

            End Try

            ' Nothing signals failure, and SetProperties stores it in _foundDevices just as it
            ' stores a real result.
            Return Nothing
        End Function

    End Class
End Namespace
