' Handles network-probe checks, probe subnet registration and three computer action commands for
' the computer screen view model. CheckForProbeAtLocation queries the database for probe-flagged
' computers at the current computer's location and warns the user when any exist.
' AddProbeLocalSubnet reads a computer's local address and netmask from network-card inventory and
' passes the derived network to AddProbeSubnetAsync, which posts it to the web API. The tunnel
' info, maintenance mode and master mode handlers are Async Subs that wait on _infoLock before
' touching GeneralComputerInfo and release it in Finally, so only one of them runs at a time and
' early Returns still free the lock.
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Services
Imports EvvaLinCommon.ManagedEnums
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Interfaces
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.Controls
Imports System.Net.Http

Namespace ComputerScreen.ViewModels
    Partial Public NotInheritable Class ComputerScreenViewModel
        Inherits ViewModelBase
        Implements IDisposable

#Region "Other Standard ViewModel Actions"

#Region "Probe Actions"

        ''' <summary>
        ''' Determines if there is currently a network probe configured at the current computer's location.
        ''' </summary>
        ''' <returns>True if there is a network probe at the current location, false otherwise.</returns>
        Private Async Function CheckForProbeAtLocation() As Task(Of Boolean)
            ' Rows come back only for computers whose flags include the ProbeFlag bit, at the
            ' current location, and only when that location has a nonzero ProbeID; each row
            ' carries the location's ProbeID so the several-row branch can tell the location's own
            ' probe apart.
            Using dbData = _
                    Await _
                        AsyncHelpers.GetDataSetAsync(
                            "SELECT `computers`.`ComputerID` AS `ComputerId`, `computers`.`Name`, `computers`.`flags` AS `Flags`, `locations`.`ProbeID` AS `LocationProbeId` FROM `computers` INNER JOIN `locations` ON `computers`.`LocationID` = `locations`.`LocationID` WHERE `Flags` & {0} > 0 AND `locations`.`ProbeID` > 0 AND `locations`.`LocationID` = {1};",
                            ProbeFlag, GeneralComputerInfo.ComputerLocationId)

                ' No matching rows means there is no probe to conflict with, so the caller gets
                ' False and no dialog is shown.
                If Not SqlHelper.IsDataSetPopulated(dbData) Then _
                    Return False

                ' Build a string of the other computer ids at the current location that have the probe flag set.
                Dim otherProbeComputerIds As String = Nothing

                Dim probeRows = dbData.Tables(0).AsEnumerable
                Dim probeCount = dbData.Tables(0).Rows.Count
                Dim otherProbeId As Integer = 0
                Dim otherProbeName As String = Nothing
                Dim locationProbeRow As DataRow = Nothing

                ' A single flagged computer takes this branch and is named in the dialog; Single
                ' throws if the table holds any other number of rows.
                If Not probeCount > 1 Then

                    locationProbeRow = probeRows.Single

                    ' Get the id of the single probe.
                    otherProbeId = locationProbeRow.Field(Of Integer)("ComputerId")
                    otherProbeName = locationProbeRow.Field(Of String)("Name")

                    ' Show a dialog that says there is already a probe this location.
                    DialogService.ShowDialog(String.Format(
                        "A probe is currently running on {0}. Please disable the probe before proceeding.",
                        otherProbeName),
                                             Localization.LocalizationService.Instance.GetString("ComputerScreen",
                                                                                                 "NetworkProbeSettings",
                                                                                                 True),
                                             IDialogService.DialogButtons.Ok,
                                             Nothing)
                Else

                    ' With several flagged computers, one of them is normally the location's own probe
                    ' (ComputerId equal to LocationProbeId); when present, that row is the one excluded
                    ' from the list below.
                    locationProbeRow = probeRows.FirstOrDefault(Function(r) r.Field(Of Integer)("ComputerId") = r.Field(Of Integer)(
                        "LocationProbeId"))

                    ' Get the id of the location's probe.
                    If locationProbeRow IsNot Nothing Then
                        ' Example: flagged rows with ComputerId 5, 7 and 9 and LocationProbeId 7
                        ' give otherProbeId 7 and the list "5,9". If no row matches, otherProbeId
                        ' stays 0 and every nonzero flagged id is listed.
                        otherProbeId = locationProbeRow.Field(Of Integer)("ComputerId")
                        otherProbeName = locationProbeRow.Field(Of String)("Name")
                    End If

                    ' Get the ids of the other probes at the location.
                    otherProbeComputerIds = String.Join(",", probeRows.Where(Function(r) r.Field(Of Integer)("ComputerId") _
                        <> otherProbeId). _
                        Select(Function(r) r.Field(Of Integer)("ComputerId")))

                    ' Show a dialog that says there are currently probes at the location.
                    DialogService.ShowDialog(String.Format(
                        "Probes are currently running on computers {0}. Please disable these probes before proceeding.",
                        otherProbeComputerIds),
                                             Localization.LocalizationService.Instance.GetString("ComputerScreen",
                                                                                                    "NetworkProbeSettings",
                                                                                                    True),
                                             IDialogService.DialogButtons.Ok,
                                             Nothing)
                    ' Only the several-probe case is logged; the single-probe case just shows its
                    ' dialog.
                    Log("ToggleNetworkProbeAction: Enable: There were multiple computers with the probe flag ({0}) at location {1}.", _
                        otherProbeComputerIds, GeneralComputerInfo.ComputerLocationId)

                End If

                ' True is returned after either dialog, telling the caller a probe already exists
                ' at this location.
                Return True
            End Using
        End Function

        ''' <summary>
        ''' Registers the subnet a computer sits on with a probe configuration, and silently does
        ''' nothing unless the inventory query yields exactly one row with a non-empty local
        ''' address.
        ''' </summary>
        Private Async Function AddProbeLocalSubnet(computerId As Integer, probeConfigurationId As Integer) As Task

            'query the database for the Local Ip's Netmask and use this with the ComputerID'S LoalIP for registering the subnet
            Dim query As New ParameterizedQuery3 With _
                    {
                        .Query =
                            "SELECT c.LocalAddress
								, inc.NetMask
								FROM inv_networkcard inc 
								INNER JOIN Computers c ON inc.ComputerId = c.ComputerId
														AND inc.MAC = c.MAC
								WHERE c.ComputerId = @ProbeId;", _
                        .Parameters =
                            {
                                New QueryParameter("@ProbeId",
                                                   CStr(computerId))
                            },
                        .Timeout = 30
                    }

            ' The join on both ComputerId and MAC keeps only the network card whose MAC matches
            ' the one stored on the computer record, so a computer with several cards normally
            ' yields one row.
            Dim dbData = objdbMain.ParameterizedQuery(query)

            ' Zero rows (no card with a matching MAC) and several rows both end here without
            ' registering anything.
            If dbData Is Nothing OrElse _
               dbData.Tables Is Nothing OrElse _
               dbData.Tables.Count = 0 OrElse _
               dbData.Tables(0).Rows.Count <> 1 Then _
                Return

            Dim local = dbData.Tables(0).Rows(0)("LocalAddress").ToString
            If String.IsNullOrEmpty(local) Then Return

            Dim mask = dbData.Tables(0).Rows(0)("NetMask").ToString
            Dim newmask = If(String.IsNullOrWhiteSpace(mask), "255.255.255.0", mask)
            ' The network string sent to the API is GetNetworkAddress's result for this address
            ' and mask, paired with the same mask that was used to compute it.
            Dim netw = GetNetworkAddress(local, newmask).ToString
            Await AddProbeSubnetAsync(probeConfigurationId, netw, newmask)

        End Function

        Private Async Function AddProbeSubnetAsync(probeConfigurationId As Integer, network As String, subnetMask As String) As Task
            ' The doubled braces are String.Format escapes for literal braces; the unquoted keys
            ' and single-quoted values are accepted by JToken.Parse, which turns this text into
            ' the JSON object posted below.
            Dim body = String.Format("{{ ProbeConfigurationId: {0}, Network: '{1}', SubnetMask: '{2}'  }}", _
                                     probeConfigurationId, network, subnetMask)
            Dim httpClient As HttpClients.IHttpClient = IoC.Instance.GetInstance(Of HttpClients.IHttpClient)()
            Dim uri = $"{httpClient.BaseAddress}/ProbeConfiguration/{probeConfigurationId}/Subnets"
            ' The probe configuration id appears both in the route and in the body.
            Dim response = Await httpClient.PostAsync(uri, Newtonsoft.Json.Linq.JToken.Parse(body), Nothing, Nothing)
            ' A failed status is only written to the event log; the returned Task still completes
            ' normally and nothing is retried.
            If Not response.IsSuccessStatusCode Then
                modUtil.LogEvent("AddProbeSubnetAsync() : API call was not successful.")
            End If
        End Function

#End Region

#Region "Computer Action Commands"

        ''' <summary>
        ''' Shows the status text of the current computer's tunnel, or an error dialog when no
        ''' tunnel is registered under its tag or new tunnels are not in use.
        ''' </summary>
        Private Async Sub ShowTunnelInfoAction(Param As Object)
            Try
                ' Waiting inside Try means the Finally release runs for every exit below,
                ' including the early Returns after the error dialogs.
                Await _infoLock.WaitAsync()
                Dim tunnelTag = GetTunnelTag(GeneralComputerInfo)

                If Not Tunnels.ContainsKey(tunnelTag) Then
                    DialogService.ShowDialog(Localize("ComputerScreen", "NoTunnelError"),
                                             String.Empty,
                                             IDialogService.DialogButtons.Ok,
                                             Nothing)
                    Return
                End If

                ' The missing-tunnel check comes first, so a computer with no tunnel gets that
                ' error even when old tunnels are in use.
                If Not UsingNewTunnels Then
                    DialogService.ShowDialog(Localize("ComputerScreen", "OldTunnelsError"),
                                             String.Empty,
                                             IDialogService.DialogButtons.Ok,
                                             Nothing)
                    Return
                End If

                ' The Tunnels entry is cast to clsTunnel to read its TunnelStatus, which becomes
                ' the dialog's message text.
                DialogService.ShowDialog(DirectCast(Tunnels(tunnelTag), clsTunnel).TunnelStatus,
                                         Localize("ComputerScreen", "TunnelStatus"),
                                         IDialogService.DialogButtons.Ok,
                                         Nothing)

            Finally
                _infoLock.Release()
            End Try
        End Sub

        ''' <summary>
        ''' Opens the maintenance settings window for the current computer unless one is already
        ''' registered as open or the user lacks view access to this computer.
        ''' </summary>
        Private Async Sub MaintenanceModeAction(param As Object)
            Try
                Await _infoLock.WaitAsync()
                If g_OpenWindows.List.ContainsKey("ComputerScreen\Maintenance Mode") Then _
                    Return
                If Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.View, _computerId) Then _
                    Return
                ' Maintenance windows are loaded once, from the maintenance queue filtered to this
                ' computer, and cached on GeneralComputerInfo, which the modal's view model also
                ' receives.
                If GeneralComputerInfo.ComputerMaintenanceWindows Is Nothing Then
                    GeneralComputerInfo.ComputerMaintenanceWindows =
                        (From c In GetUnitOfWork.ComputerMaintenanceQueue.GetAll Where _
                            c.ComputerID = GeneralComputerInfo.ComputerId).ToList()
                End If

                Dim vm = New MaintenanceSettingsModalViewModel(_computerId, GeneralComputerInfo, _
                                                               _unitOfWorkFactory)
                Dim maintenanceSettings = New ComputerScreen.Controls.MaintenanceSettingsModal With _
                    {
                        .DataContext = vm,
                        .ResizeMode = Windows.ResizeMode.NoResize
                    }
                ' Show returns immediately, so _infoLock is released as soon as the window appears
                ' rather than when it closes.
                maintenanceSettings.Show()

            Catch ex As Exception
                Log("MaintenanceModeAction: {0}", _
                    ex.Message)
            Finally
                _infoLock.Release()
            End Try
        End Sub

        ''' <summary>
        ''' Advances the agent's master mode one step, stores it in agentcomputerdata and then
        ''' mirrors it onto both mode fields of GeneralComputerInfo.
        ''' </summary>
        Private Async Sub ToggleMasterModeAction(param As Object)
            Try
                Await _infoLock.WaitAsync()
                'Don't let them switch to something else
                Dim compute =
                        Function(m As AgentMasterMode) As AgentMasterMode
                            Select Case m
                                Case AgentMasterMode.Active
                                    Return AgentMasterMode.Master
                                Case AgentMasterMode.Master
                                    Return AgentMasterMode.Standby
                                Case AgentMasterMode.Standby
                                    Return AgentMasterMode.Active
                            End Select
                        End Function
                ' The cycle is Active to Master to Standby and back to Active; any other mode
                ' falls through the Select and the lambda returns the enum's default (zero) value.
                Dim result = compute(GeneralComputerInfo.ActualAgentMasterMode)
                Await _
                AsyncHelpers.ExecuteNonQueryAsync("UPDATE `agentcomputerdata` SET `Master` = {0} WHERE `ComputerID` = {1};", _
                                                  CInt(result), GeneralComputerInfo.ComputerId)
                ' Both fields are set only after the update succeeds; if it throws, the Catch logs
                ' the message and the in-memory modes keep their old values.
                GeneralComputerInfo.ActualAgentMasterMode = result
                GeneralComputerInfo.ServerAgentMasterMode = result
            Catch ex As Exception
                Log("ToggleMasterModeAction: {0}", _
                    ex.Message)
            Finally
                _infoLock.Release()
            End Try
        End Sub
#End Region

#End Region

    End Class
End Namespace
