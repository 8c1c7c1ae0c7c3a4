Imports System.Windows
Imports System.Windows.Data

Namespace ControlCenter.Views.GridControls.ColumnViews.Converters
    ''' <summary>
    ''' Turns a ComputerModel's SystemUptime, read as minutes, into text such as "2d 3h 15m". The
    ''' binding has no path, so it reruns only when the row object is replaced, not when
    ''' SystemUptime changes.
    ''' </summary>
    Public Class AgentUptimeToStringConverter
        Implements IValueConverter
        Private Property LocalizationService As EvvaLin.Interfaces.Localization.ILocalizationService = MireVia.Localization.LocalizationService.Instance
        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            ' Expects the whole model; anything else leaves the cell unset.
            If value Is Nothing OrElse Not TypeOf value Is MireVia.ControlCenter.ViewModels.Dataviews.ComputerModel Then Return DependencyProperty.UnsetValue
            Dim minutes As Integer = 0
            Dim uptimeMinutes As Long = 0
            Try
                ' A null uptime counts as 0 and shows "0m".
                uptimeMinutes = CType(value, MireVia.ControlCenter.ViewModels.Dataviews.ComputerModel).SystemUptime.GetValueOrDefault()
                minutes = System.Convert.ToInt32(uptimeMinutes)
            Catch ex As OverflowException
                g_Logger.LogException(ex, $"MINUTES={uptimeMinutes}")
                minutes = Integer.MaxValue
            Catch ex As Exception
                g_Logger.LogException(ex, $"MINUTES={uptimeMinutes}")
            End Try
            If minutes = 0 Then Return "0m"
            Dim Output As String = ""
            Dim t As New TimeSpan(0, minutes, 0)
            ' Zero parts are dropped, e.g. 1440 gives "1d " and 61 gives "1h 1m". A negative count
            ' passes no check and yields an empty string.
            If t.Days > 0 Then Output += CType(t.Days, String) + "d "
            If t.Hours > 0 Then Output += CType(t.Hours, String) + "h "
            If t.Minutes > 0 Then Output += CType(t.Minutes, String) + "m"
            Return Output
        End Function

        ''' <summary>
        ''' One-way only; edits are never written back.
        ''' </summary>
        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            Return DependencyProperty.UnsetValue
        End Function
    End Class
    ''' <summary>
    ''' Builds the icon list for the flags cell. The binding has no path, so a flag change shows
    ''' only when the row object is replaced.
    ''' </summary>
    Public Class AgentFlagsToIconsConverter
        Implements IValueConverter
        ''' <summary>
        ''' Must stay above the name dictionaries, whose initializers call it; initializers run in
        ''' declaration order.
        ''' </summary>
        Private Property LocalizationService As EvvaLin.Interfaces.Localization.ILocalizationService = MireVia.Localization.LocalizationService.Instance
        Private ReadOnly _agentFlagMappings As New Dictionary(Of EvvaLinCommon.ManagedEnums.AgentFlags, IxbeDor.Classes.Constants.Icons) From {
                {EvvaLinCommon.ManagedEnums.AgentFlags.FasTalk, IxbeDor.Classes.Constants.Icons.FasTalk},
                {EvvaLinCommon.ManagedEnums.AgentFlags.LockedDown, IxbeDor.Classes.Constants.Icons.ProfessionalLockdown},
                {EvvaLinCommon.ManagedEnums.AgentFlags.Master, IxbeDor.Classes.Constants.Icons.AutomateMaster},
                {EvvaLinCommon.ManagedEnums.AgentFlags.NetworkProbe, IxbeDor.Classes.Constants.Icons.NetworkProbe},
                {EvvaLinCommon.ManagedEnums.AgentFlags.RebootRequired, IxbeDor.Classes.Constants.Icons.RebootRequired},
                {EvvaLinCommon.ManagedEnums.AgentFlags.VirtualMachine, IxbeDor.Classes.Constants.Icons.VirtualMachine},
                {EvvaLinCommon.ManagedEnums.AgentFlags.VirtualMachineHost, IxbeDor.Classes.Constants.Icons.VirtualMachineHost},
                {EvvaLinCommon.ManagedEnums.AgentFlags.HasReverseTunnels, IxbeDor.Classes.Constants.Icons.AgentHasTunnel}
                              }
        Private ReadOnly _featureFlagMappings As New Dictionary(Of EvvaLinCommon.ManagedEnums.FeatureFlags, IxbeDor.Classes.Constants.Icons) From {
                {EvvaLinCommon.ManagedEnums.FeatureFlags.Heartbeat, IxbeDor.Classes.Constants.Icons.HeartBeatEnabled},
                {EvvaLinCommon.ManagedEnums.FeatureFlags.vProEnabled, IxbeDor.Classes.Constants.Icons.VPro},
                {EvvaLinCommon.ManagedEnums.FeatureFlags.IntelAMTEnabled, IxbeDor.Classes.Constants.Icons.IntelAmt},
                {EvvaLinCommon.ManagedEnums.FeatureFlags.HPiLOEnabled, IxbeDor.Classes.Constants.Icons.HpIlo}
                                 }
        ''' <summary>
        ''' Tooltip texts are resolved once, when the converter is created. Later language changes
        ''' are not picked up by this instance.
        ''' </summary>
        Private ReadOnly _agentFlagNames As New Dictionary(Of EvvaLinCommon.ManagedEnums.AgentFlags, String) From {
                {EvvaLinCommon.ManagedEnums.AgentFlags.FasTalk, LocalizationService.GetString("Global", "FasTalk", True)},
                {EvvaLinCommon.ManagedEnums.AgentFlags.LockedDown, LocalizationService.GetString("ComputerScreen", "LockedDown", True)},
                {EvvaLinCommon.ManagedEnums.AgentFlags.Master, LocalizationService.GetString("Global", "Master", True)},
                {EvvaLinCommon.ManagedEnums.AgentFlags.NetworkProbe, LocalizationService.GetString("NetworkTile", "NetworkProbe", True)},
                {EvvaLinCommon.ManagedEnums.AgentFlags.RebootRequired, LocalizationService.GetString("Global", "RebootRequired", True)},
                {EvvaLinCommon.ManagedEnums.AgentFlags.VirtualMachine, LocalizationService.GetString("ComputerScreen", "VirtualMachine", True)},
                {EvvaLinCommon.ManagedEnums.AgentFlags.VirtualMachineHost, LocalizationService.GetString("ComputerScreen", "VirtualMachineHost", True)},
                {EvvaLinCommon.ManagedEnums.AgentFlags.HasReverseTunnels, LocalizationService.GetString("Global", "Tunnels", True)}
                               }
        Private ReadOnly _featureFlagNames As New Dictionary(Of EvvaLinCommon.ManagedEnums.FeatureFlags, String) From {
                {EvvaLinCommon.ManagedEnums.FeatureFlags.Heartbeat, LocalizationService.GetString("Global", "Heartbeat", True)},
                {EvvaLinCommon.ManagedEnums.FeatureFlags.vProEnabled, LocalizationService.GetString("ComputerScreen", "vProEnabled", True)},
                {EvvaLinCommon.ManagedEnums.FeatureFlags.IntelAMTEnabled, LocalizationService.GetString("ComputerScreen", "IntelAMTEnabled", True)},
                {EvvaLinCommon.ManagedEnums.FeatureFlags.HPiLOEnabled, LocalizationService.GetString("ComputerScreen", "HPiLOEnabled", True)}
                                 }
        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            If value Is Nothing OrElse Not TypeOf value Is MireVia.ControlCenter.ViewModels.Dataviews.ComputerModel Then Return DependencyProperty.UnsetValue

            Dim model As MireVia.ControlCenter.ViewModels.Dataviews.ComputerModel = CType(value, MireVia.ControlCenter.ViewModels.Dataviews.ComputerModel)
            Dim icons As New List(Of IxbeDor.Classes.IconItem)

            ' The order of the Add calls is the display order. Every key looked up here must stay
            ' in the maps or the indexer throws. An unknown lockdown state shows as locked down;
            ' other unknown flags show as off.
            icons.Add(New AgentFlagToolTipItem(_agentFlagMappings(EvvaLinCommon.ManagedEnums.AgentFlags.LockedDown), Me._agentFlagNames(EvvaLinCommon.ManagedEnums.AgentFlags.LockedDown), If(model.IsLockedDown.HasValue, model.IsLockedDown.Value, True)))

            ' The status is online only when Status equals the localized "Online" text. Status
            ' must therefore arrive in the current UI language; any other value shows the offline
            ' icon.
            Dim statusIcon As IxbeDor.Classes.Constants.Icons = If(model.Status = MireVia.Localization.LocalizationService.Instance.GetString("Global", "Online", True), IxbeDor.Classes.Constants.Icons.AgentOnline, IxbeDor.Classes.Constants.Icons.AgentOffline)
            Dim statusText As String = model.Status
            ' The status item is always enabled; only its icon and text vary.
            icons.Add(New AgentFlagToolTipItem(statusIcon, statusText, True))

            icons.Add(New AgentFlagToolTipItem(_featureFlagMappings(EvvaLinCommon.ManagedEnums.FeatureFlags.Heartbeat), _featureFlagNames(EvvaLinCommon.ManagedEnums.FeatureFlags.Heartbeat), If(model.IsHeartbeatEnabled.HasValue, model.IsHeartbeatEnabled.Value, False)))
            icons.Add(New AgentFlagToolTipItem(IxbeDor.Classes.Constants.Icons.MaintenanceMode, LocalizationService.GetString("Global", "MaintenanceMode", True), If(model.IsMaintenanceModeEnabled.HasValue, model.IsMaintenanceModeEnabled.Value, False)))
            icons.Add(New AgentFlagToolTipItem(IxbeDor.Classes.Constants.Icons.AutomateMaster, LocalizationService.GetString("Global", "Master", True), If(model.IsMaster.HasValue, model.IsMaster.Value, False)))
            ' Enabled only when IsSystemAccount is known and False.
            icons.Add(New AgentFlagToolTipItem(IxbeDor.Classes.Constants.Icons.LocalUser, "Local User", If(model.IsSystemAccount.HasValue, Not model.IsSystemAccount.Value, False)))
            icons.Add(New AgentFlagToolTipItem(_agentFlagMappings(EvvaLinCommon.ManagedEnums.AgentFlags.NetworkProbe), _agentFlagNames(EvvaLinCommon.ManagedEnums.AgentFlags.NetworkProbe), If(model.IsNetworkProbe.HasValue, model.IsNetworkProbe.Value, False)))
            icons.Add(New AgentFlagToolTipItem(_agentFlagMappings(EvvaLinCommon.ManagedEnums.AgentFlags.FasTalk), _agentFlagNames(EvvaLinCommon.ManagedEnums.AgentFlags.FasTalk), If(model.IsFasTalk.HasValue, model.IsFasTalk.Value, False)))
            icons.Add(New AgentFlagToolTipItem(_agentFlagMappings(EvvaLinCommon.ManagedEnums.AgentFlags.RebootRequired), _agentFlagNames(EvvaLinCommon.ManagedEnums.AgentFlags.RebootRequired), If(model.IsRebootNeeded.HasValue, model.IsRebootNeeded.Value, False)))
            icons.Add(New AgentFlagToolTipItem(_agentFlagMappings(EvvaLinCommon.ManagedEnums.AgentFlags.HasReverseTunnels), _agentFlagNames(EvvaLinCommon.ManagedEnums.AgentFlags.HasReverseTunnels), If(model.IsTunnelSupported.HasValue, model.IsTunnelSupported.Value, False)))

            ' A virtual machine wins over a host, so at most one of the two appears. These items
            ' and the feature items below are added only when set, so the list length varies per
            ' row.
            If model.IsVirtualMachine.HasValue AndAlso model.IsVirtualMachine.Value Then
                icons.Add(New AgentFlagToolTipItem(_agentFlagMappings(EvvaLinCommon.ManagedEnums.AgentFlags.VirtualMachine), _agentFlagNames(EvvaLinCommon.ManagedEnums.AgentFlags.VirtualMachine), True))
            ElseIf model.IsVirtualHost.HasValue AndAlso model.IsVirtualHost.Value Then
                icons.Add(New AgentFlagToolTipItem(_agentFlagMappings(EvvaLinCommon.ManagedEnums.AgentFlags.VirtualMachineHost), _agentFlagNames(EvvaLinCommon.ManagedEnums.AgentFlags.VirtualMachineHost), True))
            End If

            If model.HasIntelVPRO.HasValue AndAlso model.HasIntelVPRO.Value Then
                icons.Add(New AgentFlagToolTipItem(_featureFlagMappings(EvvaLinCommon.ManagedEnums.FeatureFlags.vProEnabled), _featureFlagNames(EvvaLinCommon.ManagedEnums.FeatureFlags.vProEnabled), True))
            End If
            If model.HasIntelAMT.HasValue AndAlso model.HasIntelAMT.Value Then
                icons.Add(New AgentFlagToolTipItem(_featureFlagMappings(EvvaLinCommon.ManagedEnums.FeatureFlags.IntelAMTEnabled), _featureFlagNames(EvvaLinCommon.ManagedEnums.FeatureFlags.IntelAMTEnabled), True))
            End If
            If model.HasHPiLO.HasValue AndAlso model.HasHPiLO.Value Then
                icons.Add(New AgentFlagToolTipItem(_featureFlagMappings(EvvaLinCommon.ManagedEnums.FeatureFlags.HPiLOEnabled), _featureFlagNames(EvvaLinCommon.ManagedEnums.FeatureFlags.HPiLOEnabled), True))
            End If

            Return icons
        End Function

        ''' <summary>
        ''' One-way only; edits are never written back.
        ''' </summary>
        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            Return DependencyProperty.UnsetValue
        End Function
    End Class
End Namespace
