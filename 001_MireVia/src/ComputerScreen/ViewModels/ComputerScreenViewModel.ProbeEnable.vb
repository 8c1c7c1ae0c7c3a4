' Enables the selected computer as its location's network probe. EnableNetworkProbeAsync drives
' the flow: it asks the REST API whether the .NET 4.0 role is present, shows the setup wizard in a
' modal embedded browser, adds the local subnet, writes the probe rows to the database, publishes
' the enable command, clears probe marks on other shortcuts at the same location and announces the
' change with an event. A failed step returns False so later steps do not run. The HTTP helpers
' build their URLs from the client's base address and the computer and location ids in
' GeneralComputerInfo.
Imports System.Data.SqlClient
Imports Automate.HttpClients
Imports EmbeddedBrowser.WinForms
Imports IxbeDor
Imports IxbeDor.Services
Imports MireVia.CommonConstants
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.Views
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.MessagingService.RemoteCommands
Imports MireVia.XmlHelper
Imports Microsoft.VisualBasic.CompilerServices

Namespace ComputerScreen.ViewModels
    Partial Public NotInheritable Class ComputerScreenViewModel
        Inherits ViewModelBase
        Implements IDisposable

        ''' <summary>
        ''' Returns True only when the role check passes, the wizard reports completion, and the
        ''' database updates and command publish succeed. Exceptions from the subnet step are
        ''' outside the Try block, so they reach the caller without the error dialog.
        ''' </summary>
        Private Async Function EnableNetworkProbeAsync() As Task(Of Boolean)

            Dim HttpClient = IoC.Instance.GetInstance(Of IHttpClient)

            ' Stays False when the role is missing, so the check below returns False in either
            ' failure case.
            Dim bolWizardCompleted As Boolean
            Dim bolNet40Installed = Await Me.IsNet40Installed(HttpClient)

            'Show Wizard
            If bolNet40Installed Then
                bolWizardCompleted = Await ShowNetworkProbeWizard(HttpClient)
            Else
                Me.ShowNet40NotInstalled()
            End If

            If Not bolWizardCompleted OrElse Not bolNet40Installed Then Return False


            'Set up the Local Subnet & Enable Probe
            Dim intProbeCommandID = Await GetProbeConfigurationId()

            Await Me.AddProbeLocalSubnet(Me.GeneralComputerInfo.ComputerId, intProbeCommandID)

            'Set subnet ID When Done
            Try
                ' INSERT IGNORE keeps an existing probeconfig row instead of failing on a
                ' duplicate key.
                Await AsyncHelpers.ExecuteNonQueryAsync("INSERT IGNORE INTO `probeconfig` (`ProbeID` ) Values ('{0}');", Me.GeneralComputerInfo.ComputerId)
                ' Both updates are keyed on the location id, so the location and every network
                ' device at it are pointed at this computer.
                Await AsyncHelpers.ExecuteNonQueryAsync("UPDATE `locations` SET `ProbeID` = {0} WHERE `LocationID` = {1};", Me.GeneralComputerInfo.ComputerId, Me.GeneralComputerInfo.ComputerLocationId)
                Await AsyncHelpers.ExecuteNonQueryAsync("UPDATE `networkdevices` SET `ComputerID` = {0} WHERE `LocationID` = {1};", Me.GeneralComputerInfo.ComputerId, Me.GeneralComputerInfo.ComputerLocationId)

                'Send Toggle Probe
                Me.MessagingService.Publish(Of IRemoteCommandMessage)(RemoteCommandMessageEncoder.CreateEnableNetworkProbeRemoteCommandMessage(Me.GeneralComputerInfo.ComputerId, Global.MireVia.MessagingService.Constants.TargetTypes.Computer))
            Catch ex As Exception
                ' Only ex.Message is logged, not the stack trace.
                Me.DialogService.ShowDialog("There was an error while updating tables and sending the toggle command. Please check the logs.", String.Empty, IDialogService.DialogButtons.OK, Nothing)
                Me.Log("Toggle Network Probe: Enable: Exception while updating tables and sending ToggleProbe command: {0}", ex.Message)
                Return False
            End Try

            ' Because the locations table holds a single ProbeID, any shortcut at the same
            ' location still marked as a probe is unmarked here. Xor flips ProbeFlag, so the bit
            ' is cleared only when it was set.
            For Each gci In Me.ComputerShortcutList
                If gci.IsNetworkProbe AndAlso gci.ComputerLocationId = Me.GeneralComputerInfo.ComputerLocationId Then
                    gci.IsNetworkProbe = False
                    gci.AgentFlags = gci.AgentFlags Xor ComputerFlag.ProbeFlag
                End If
            Next

            ' Published after the remote command, with this view model as the third argument.
            Me.MessagingService.Publish(Of EnableNetworkProbeEventMessage)(
                    New EnableNetworkProbeEventMessage(Me.GeneralComputerInfo.ComputerId,
                                                       Me.GeneralComputerInfo.ComputerLocationId,
                                                       Me))
            Return True
        End Function

        Private Async Function ShowNetworkProbeWizard(HttpClient As IHttpClient) As Task(Of Boolean)
            ' GetLeftPart(Authority) keeps only the scheme, host and port. A base address ending
            ' in /api/v1 loses that path before the wizard path is appended.
            Dim strLocalUrl = $"{HttpClient.BaseAddress.GetLeftPart(UriPartial.Authority)}/automate/network-probe-wizard/{Me.GeneralComputerInfo.ComputerLocationId}"

            Dim title As String = $"Network Probe Setup [Location {Me.GeneralComputerInfo.ComputerLocationId}]"


            ' The location-specific title identifies an already open wizard, using a
            ' case-sensitive match. Returning False stops the enable flow while the existing
            ' window gets focus.
            Dim existingBrowser = Application.OpenForms.OfType(Of ApiSimpleBrowser)().
                FirstOrDefault(Function(w) w.Text.Equals(title))
            If existingBrowser IsNot Nothing Then
                existingBrowser.Activate()
                Return False
            End If

            Dim brwBrowser As New ApiSimpleBrowser(HttpClient, strLocalUrl) With {
                 .ControlBox = False,
                 .FormBorderStyle = Windows.Forms.FormBorderStyle.None,
                 .Height = 824,
                 .Width = 1040,
                 .StartPosition = FormStartPosition.CenterScreen
            }
            brwBrowser.Text = title

            brwBrowser.Browser.Address = strLocalUrl
            brwBrowser.Icon = objConfig.Branding(config.Branding.enmRegions.ProgramIcon)
            ' ShowDialog blocks until the wizard closes. The form is disposed before NewProbeCheck
            ' decides the result.
            brwBrowser.ShowDialog()
            brwBrowser.Dispose()


            Return Await Me.NewProbeCheck()

        End Function

        Private Async Function GetToggleProbeCommandId(httpClient As IHttpClient) As Task(Of Integer)
            ' Asks for only the newest "Toggle Probe" command with Parameters "1", one row, with
            ' just Id and DateExecuted.
            Dim requestUrl = $"{httpClient.BaseAddress}/computers/{Me.GeneralComputerInfo.ComputerId}/commandhistory?condition=Command=""Toggle Probe"" and Parameters=""1""&orderby=DateExecuted desc&page=1&pagesize=1&includefields=Id,DateExecuted"
            Dim response = Await httpClient.GetAsync(requestUrl)

            ' Any failed, empty or valueless response yields 0, the same value returned for a
            ' stale command.
            If Not response.IsSuccessStatusCode Then Return 0

            Dim content = response.Content
            If content Is Nothing Then Return 0

            Dim strJsonResult = Await content.ReadAsStringAsync
            If String.IsNullOrWhiteSpace(strJsonResult) Then Return 0

            Dim objJson = Newtonsoft.Json.Linq.JArray.Parse(strJsonResult)
            If objJson.Count = 0 Then Return 0

            'Grab the first one
            Dim token = objJson(0)
            If Not token.HasValues Then Return 0

            Dim intCommandId = token("Id").ToObject(Of Integer)()
            Dim dateExecuted = token("DateExecuted").ToObject(Of Date)()

            ' Local time is converted to server time before comparing. A command executed 12
            ' minutes ago gives 12 > 10 and returns 0. One executed 8 minutes ago returns its Id.
            If ToServerTZ(Date.Now).Subtract(dateExecuted).TotalMinutes > 10 Then Return 0

            Return intCommandId
        End Function

        Private Async Function IsNet40Installed(httpClient As IHttpClient) As Task(Of Boolean)
            Dim strLocalUrl = $"{httpClient.BaseAddress}/computers/{Me.GeneralComputerInfo.ComputerId}/Roledefinitions?condition=RoleDefinition.RoleName eq '.NET 4.0'"

            Dim response As Net.Http.HttpResponseMessage = Await httpClient.GetAsync(strLocalUrl)

            If Not response.IsSuccessStatusCode Then Return False
            If response.Headers.Contains("total-count") Then
                ' Headers.Contains ignores case, and the lookup lowercases keys to match. Only a
                ' total-count of exactly "1" means installed, so "0" or "2" return False.
                Return response.Headers.First(Function(kvp) kvp.Key.ToLowerInvariant() = "total-count").Value.ElementAtOrDefault(0).ToString = "1"
            End If
            Return False
        End Function

        Private Async Function DeleteProbeConfiguration(httpClient As IHttpClient) As Task(Of Boolean)
            Dim requestUrl = $"{httpClient.BaseAddress}/locations/{Me.GeneralComputerInfo.ComputerLocationId}/ProbeConfiguration"
            Dim response = Await httpClient.DeleteAsync(requestUrl)
            ' True for any 2xx status.
            Return response.IsSuccessStatusCode()
        End Function

    End Class
End Namespace
