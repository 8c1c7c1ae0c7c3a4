#Region " Imports "

Imports System.Diagnostics.CodeAnalysis
Imports System.Windows.Threading
Imports DevExpress.Xpf.Grid
Imports IxbeDor.Controls
Imports IxbeDor.Menus
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses

#End Region

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized

    Partial Public Class NetworkProbeMaximizedDataTileViewModel
        Inherits ComputerScreenMaximizedDataTileViewModelBase
        Implements IGridControlMenuProvider

#Region " Methods "

        ''' <summary>
        ''' Gets a value that indicates whether the location has a probe configuration
        ''' </summary>
        Private Async Function NewProbeCheck() As Task(Of Boolean)
            Dim httpClient = IoC.Instance.GetInstance(Of HttpClients.IHttpClient)
            Dim uri = String.Format("{0}/Locations/{1}/ProbeConfiguration", httpClient.BaseAddress, GeneralComputerInfo.ComputerLocationId)
            Dim response = Await httpClient.GetAsync(uri)
            Dim content = response.Content
            If response.IsSuccessStatusCode = False Then
                ' A failed request is logged with its numeric status code (404, say) and then
                ' reported as "no configuration".
                g_Logger.LogError(String.Format("User ({0}) could not get probe configuration for computer ({1}) - {2}", g_Permissions.User.UserID, ObjectId, CInt(response.StatusCode)))
                Return False
            End If
            'Added to ctm not throwing error if no probe
            Dim res = Await content.ReadAsStringAsync()
            ' The service answers with the literal body "null" when the location has no probe
            ' configuration. Any other body, even an empty one, counts as having one.
            Return (res <> "null")
        End Function
        ''' <summary>
        ''' Gets a value that indicates the result of the call to is probe
        ''' </summary>
        ''' <param name="httpClient">The http client to use to make the call</param>
        Private Async Function IsProbeCheck(httpClient As HttpClients.IHttpClient) As Task(Of Boolean)
            ' The condition names both the id and IsNetworkProbe, so the count is 1 only when this
            ' computer is a probe and 0 otherwise.
            Dim uri = String.Format("{0}/computers?includeFields=IsNetworkProbe&condition=id eq {1} And IsNetworkProbe eq True", httpClient.BaseAddress, GeneralComputerInfo.ComputerId)
            Dim response = Await httpClient.GetAsync(uri)
            If response.IsSuccessStatusCode = False Then
                Return False
            End If

            'Get the total count
            If response.Headers.Contains("total-count") = False Then
                Return False
            End If
            ' Contains matches header names without regard to case, but First compares a lowered
            ' key, so the lookup relies on the lowercase name. Only the first header value is
            ' read.
            Dim total = response.Headers.First(Function(kvp) kvp.Key.ToLowerInvariant() = "total-count").Value(0)
            Return (total.ToString() = "1")
        End Function

        ''' <summary>
        ''' Gets a value that indicates the result of installed
        ''' </summary>
        ''' <param name="httpClient">The http client to use to make the call</param>
        Private Async Function IsNet40Installed(httpClient As HttpClients.IHttpClient) As Task(Of Boolean)
            ' The role name is quoted, so the count is 1 only when the ".NET 4.0" role is present.
            Dim uri = String.Format("{0}/computers/{1}/Roledefinitions?condition=RoleDefinition.RoleName eq '{2}'",
                                    httpClient.BaseAddress,
                                    GeneralComputerInfo.ComputerId,
                                    ".NET 4.0")
            Dim response = Await httpClient.GetAsync(uri)
            If response.IsSuccessStatusCode = False Then
                Return False
            End If

            'Get the total count
            If response.Headers.Contains("total-count") = False Then
                Return False
            End If
            Dim total = response.Headers.First(Function(kvp) kvp.Key.ToLowerInvariant() = "total-count").Value(0)
            Return (total.ToString() = "1")
        End Function

        ''' <summary>
        ''' Gets a value that indicates whether the net map plugin is enabled
        ''' </summary>
        ''' <param name="httpClient">The http client to use to make the call</param>
        Private Async Function IsNetMapPluginEnabled(httpClient As HttpClients.IHttpClient) As Task(Of Boolean)
            Dim uri = String.Format("{0}/probes/{1}/IsNetMapPluginEnabled", httpClient.BaseAddress, GeneralComputerInfo.ComputerId)
            Dim response = Await httpClient.GetAsync(uri)
            Dim content = response.Content
            If response.IsSuccessStatusCode = False Then
                Return False
            End If
            Dim jsonval = Await content.ReadAsStringAsync()
            ' Any body containing "true" counts as enabled. A failed request counts as disabled.
            Return (jsonval.Contains("true"))
        End Function


        ''' <summary>
        ''' Upgrades the probe to gen 2
        ''' </summary>
        ''' <param name="httpClient">The http client to use to make the call</param>
        ''' <param name="window">The window service used to warn and display dialog</param>
        Private Async Function UpgradeProbe(httpClient As HttpClients.IHttpClient, window As IxbeDor.Services.WindowService.Interfaces.IWindowService) As Task(Of Boolean)
            If window.ShowDialog(String.Format("Upgrading this probe to Gen2 will initiate{0} a re-configuration of the existing probe.{0}{0}Please note: A restart of the CMS will{0}be required in order to see the new Gen2{0}probe configurations.{0}{0}Are you sure you want to upgrade?", Environment.NewLine),
                                "Upgrade Probe?",
                                IxbeDor.Services.WindowService.Enums.DialogButtons.Accept_Reject_Cancel) = IxbeDor.Services.WindowService.Enums.DialogResult.Accept Then
                Dim uri = String.Format("{0}/Locations/{1}/UpgradeProbe", httpClient.BaseAddress, GeneralComputerInfo.ComputerLocationId)
                ' The upgrade needs no fields, so an empty JSON object is posted.
                Dim response = Await httpClient.PostAsync(Of String)(uri, "{}")
                If response.IsSuccessStatusCode Then
                    ' The probe configuration is refreshed only after the upgrade succeeds.
                    Await Depot.RefreshProbeConfigAsync(ObjectId, True)
                End If
                Return response.IsSuccessStatusCode
            End If
            ' Declining or cancelling the dialog returns True, the same as a successful upgrade.
            ' Only a failed POST returns False.
            Return True
        End Function

#End Region

    End Class

End Namespace
