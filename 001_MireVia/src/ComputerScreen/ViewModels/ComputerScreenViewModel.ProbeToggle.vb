' Switches the network-probe role of the computer shown on this screen on or off. The toggle
' action holds _infoLock for its whole run, refuses computers at location 1 and users without the
' discover-networks permission, then either disables the probe or enables it. Disabling runs a
' fixed sequence: confirmation, database updates, a remote command, deleting a generation 2
' configuration, and an audit entry. Both REST helpers read the location's ProbeConfiguration
' endpoint and treat a literal "null" body as meaning no configuration exists.
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Services

Namespace ComputerScreen.ViewModels

  Partial Public NotInheritable Class ComputerScreenViewModel
    Inherits ViewModelBase
    Implements IDisposable

#Region " Property "

    ''' <summary>
    ''' Runs as a fire-and-forget command handler, so any exception is only logged and never reaches
    ''' the caller.
    ''' </summary>
    Private Async Sub ToggleNetworkProbeAction(ByVal param As Object)

      Try

        ' Serializes toggles with other users of _infoLock so GeneralComputerInfo cannot change
        ' while this decision is being made.
        Await _infoLock.WaitAsync

        ' A computer at location 1 cannot be made a probe, and this is reported before permissions
        ' are checked.
        If Me.GeneralComputerInfo.ComputerLocationId = 1 Then
          DialogService.ShowDialog(MireVia.Localization.LocalizationService.Instance.GetString("ComputerScreen", "ProbeAtFirstLocationError", True), String.Empty, IDialogService.DialogButtons.OK, Nothing)
        Else

          If Not modMain.g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.DiscoverNetworksView, Me.GeneralComputerInfo.ComputerId) Then
            Me.DialogService.ShowDialog(MireVia.Localization.LocalizationService.Instance.GetString("Global", "InsufficientPrivilegesMessage", True), MireVia.Localization.LocalizationService.Instance.GetString("Global", "PermissionDenied", True), IDialogService.DialogButtons.OK, Nothing)
          Else

            ' An existing probe is always disabled. A non-probe is enabled only when its location
            ' has no probe yet; otherwise nothing happens and no message is shown.
            If Me.GeneralComputerInfo.IsNetworkProbe Then
              'Run the check to see if it is gen 2
              Dim isGen2Probe As Boolean = Await Me.NewProbeCheck()

              Await Me.DisableNetworkProbeAsync(isGen2Probe)
            Else
              Dim currentLocationHasProbe As Boolean = Await Me.CheckForProbeAtLocation()
              If Not currentLocationHasProbe Then
                Await Me.EnableNetworkProbeAsync()
              End If
            End If
          End If

        End If

      Catch ex As Exception
        ' Only the message is logged; the stack trace is dropped.
        Log("ToggleNetworkProbeAction:  {0}", ex.Message)
      Finally
        ' Releases the lock on every path, including early returns from dialogs and failures in
        ' the awaited calls.
        _infoLock.Release()
      End Try

    End Sub

    ''' <summary>
    ''' Returns True when the location has a generation 2 probe configuration, i.e. the endpoint
    ''' answered successfully with a body other than "null". A failed call also yields False, so the
    ''' disable path then skips the configuration delete.
    ''' </summary>
    Private Async Function NewProbeCheck() As Task(Of Boolean)

      Dim success As Boolean
      Dim httpClient As HttpClients.IHttpClient = IoC.Instance.GetInstance(Of HttpClients.IHttpClient)()
      Dim LocationUri As String = String.Format("{0}/locations/{1}/ProbeConfiguration", httpClient.BaseAddress, Me.GeneralComputerInfo.ComputerLocationId)

      Using response As Net.Http.HttpResponseMessage = Await httpClient.GetAsync(LocationUri, Nothing, Nothing)
      Dim content = response.Content

      If Not response.IsSuccessStatusCode Then
        LogEvent("NewProbeCheck() : API call was not successful.")
        Return False
      End If

      Dim probeConfigurationIdValue = Await content.ReadAsStringAsync()

      ' The comparison is on the raw text, so a body such as "null " with a trailing space would
      ' count as a configuration.
      success = probeConfigurationIdValue <> "null"

      Return success
      End Using

    End Function

    ''' <summary>
    ''' Unlike NewProbeCheck, a failed call is surfaced as an exception instead of a default value.
    ''' </summary>
    Private Async Function GetProbeConfigurationId() As Task(Of Integer)

      Dim probeConfigurationId As Integer
      Dim probeConfigurationIdValue As String

      Dim httpClient As HttpClients.IHttpClient = IoC.Instance.GetInstance(Of HttpClients.IHttpClient)()
      Dim configurationUri As String = String.Format("{0}/locations/{1}/ProbeConfiguration?includefields=probeconfigurationid", httpClient.BaseAddress, Me.GeneralComputerInfo.ComputerLocationId)

      Dim response As Net.Http.HttpResponseMessage = Await httpClient.GetAsync(configurationUri, Nothing, Nothing)
      Dim content = response.Content

      If Not response.IsSuccessStatusCode Then
        LogEvent("GetProbeConfigurationId() : API call was not successful.")
        ' On a non-success status this throws, so the lines below run only for successful
        ' responses.
        response.EnsureSuccessStatusCode()
      End If

      probeConfigurationIdValue = Await content.ReadAsStringAsync()

      ' A "null" body maps to 0. Otherwise the JSON field is read, so a body of
      ' {"ProbeConfigurationId":7} returns 7.
      If probeConfigurationIdValue = "null" Then
        Return 0
      Else
        Dim jsonObject As Newtonsoft.Json.Linq.JObject = Newtonsoft.Json.Linq.JObject.Parse(probeConfigurationIdValue)
        probeConfigurationId = jsonObject.Value(Of Integer)("ProbeConfigurationId")
      End If

      Return probeConfigurationId
    End Function

    ''' <summary>
    ''' Each stage runs only while disableMessage is empty. The first failure's reason is kept, and
    ''' every later stage is skipped.
    ''' </summary>
    Private Async Function DisableNetworkProbeAsync(ByVal isGen2Probe As Boolean) As Task
      Dim disableMessage = String.Empty
      ' The same action code is passed to both the success and failure audit entries.
      Dim action As Integer = 188

      ' No is the default button, so dismissing the dialog keeps the probe and is audited as a
      ' failure with the user's reason.
      If Me.DialogService.ShowDialog(MireVia.Localization.LocalizationService.Instance.GetString("ComputerScreen", "DisableProbeMessage", True), MireVia.Localization.LocalizationService.Instance.GetString("ComputerScreen", "DisableNetworkProbe", True),
                                      IDialogService.DialogButtons.YesNo, IDialogService.DialogResult.No, Nothing) = IDialogService.DialogResult.No Then
        ' The user didn't want to disable the probe.
        disableMessage = "User chose to not disable probe."
      End If

      ' The three updates run in order without a shared transaction, so a failure partway through
      ' leaves the earlier updates applied.
      If String.IsNullOrEmpty(disableMessage) Then
        Try
          'We no longer delete locations
          'OK, it wasn't deleted, instead we should clear any references in it
          'Update Locations
          Await AsyncHelpers.ExecuteNonQueryAsync(ClearProbeFromLocationFormat, Me.GeneralComputerInfo.ComputerLocationId)
          'Update NetworkDevices
          Await AsyncHelpers.ExecuteNonQueryAsync(ClearProbeFromNetworkDevicesForLocationFormat, Me.GeneralComputerInfo.ComputerLocationId)
          'Update computers
          Await AsyncHelpers.ExecuteNonQueryAsync(ClearProbeFlagFromComputersFormat, ProbeFlag, Me.GeneralComputerInfo.ComputerId)
        Catch ex As Exception
          Me.DialogService.ShowDialog("There was an error while updating the tables. Please check the logs.", String.Empty, IDialogService.DialogButtons.OK, Nothing)
          Log("ToggleNetworkProbeAction: Disable: Exception while updating tables: {0}", ex.Message)
          disableMessage = "Tables could not be updated."
        End Try
      End If

      ' The remote command is sent only after the database no longer marks the computer as a
      ' probe.
      If String.IsNullOrEmpty(disableMessage) Then
        Try
          Me.MessagingService.Publish(MireVia.MessagingService.RemoteCommands.RemoteCommandMessageEncoder.CreateDisabledNetworkProbeRemoteCommandMessage(Me.GeneralComputerInfo.ComputerId, MireVia.MessagingService.Constants.TargetTypes.Computer))
        Catch ex As Exception
          Me.DialogService.ShowDialog("There was an error while sending the remote command. Please check the logs.", String.Empty, IDialogService.DialogButtons.OK, Nothing)
          Log("ToggleNetworkProbeAction: Disable: Exception while sending out ToggleProbe command: {0}", ex.Message)
          disableMessage = "Toggle Probe Message could not be published."
        End Try
      End If

      ' Only a generation 2 probe has a REST configuration to delete.
      If String.IsNullOrEmpty(disableMessage) AndAlso isGen2Probe Then
        ' Try to delete the gen 2 probe configuration.
        Dim httpClient As HttpClients.IHttpClient = IoC.Instance.GetInstance(Of HttpClients.IHttpClient)()
        If Await Me.DeleteProbeConfiguration(httpClient) = False Then
          ' Didn't delete the probe.
          disableMessage = "Generation 2 probe configuration was not properly deleted."
        End If
      End If

      ' Exactly one audit entry is written per disable attempt, including a cancelled one.
      If String.IsNullOrEmpty(disableMessage) Then
        modMain.g_Audit.AuditAction("The probe role was removed from agent.", action, Me.GeneralComputerInfo.ComputerId, Nothing, "", "Success", "Network Probe Removed")
      Else
        modMain.g_Audit.AuditAction("The probe role was not removed from agent.", action, Me.GeneralComputerInfo.ComputerId, Nothing, "", "Failure", disableMessage)
      End If
    End Function


#End Region

  End Class

End Namespace
