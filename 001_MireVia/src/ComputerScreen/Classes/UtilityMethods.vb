' Shared helpers for the computer screen, kept in a module so callers can use them without
' qualification. They turn tile enum values and tile GUIDs into image resources and localized help
' text, and format elapsed time and exception chains as readable strings. Other helpers add,
' replace or remove dictionary entries without duplicate-key or missing-key exceptions, and log
' errors with an optional message box. The permission check, the inventory-date lookup and the
' search launcher only pass their input on to other objects. None of the shown members keeps state
' between calls.
Imports System.Linq.Expressions
Imports System.Web
Imports EvvaLinCommon.PermissionsManager
Imports IxbeDor.Classes.Constants
Imports MireVia.Constants
Imports MireVia.ComputerScreen.Interfaces

Namespace ComputerScreen.Classes
    Module UtilityMethods
#Region "Methods"
        'Returns a resource for the corresponding TileGlyphs Enum.
        Public Function TileGlyphEnumToObject(TileGlyph As Constants.TileGlyphs) As Object
            ' The result is typed Object, so callers cast it to the resource type they need; None
            ' and any unlisted value both give Nothing. Some glyphs share an image: AntiVirus and
            ' DTAntiVirus both return sub_antivirus, and DTNetwork and DTSelfCollection both
            ' return sub_network.
            Select Case TileGlyph
                Case TileGlyphs.None
                    Return Nothing
                Case TileGlyphs.Glyph1
                    Return My.Resources.Windows_Card_Space
                Case TileGlyphs.Glyph2
                    Return My.Resources.Windows_Live_Language_Setting
                Case TileGlyphs.Glyph3
                    Return My.Resources.Windows_Media_Center
                Case TileGlyphs.Master
                    Return My.Resources.cs__0000_Master
                Case TileGlyphs.LocalUser
                    Return My.Resources.cs__0001_LocalUser
                Case TileGlyphs.NetworkProbe
                    Return My.Resources.cs__0002_NetworkProbe
                Case TileGlyphs.FastTalk
                    Return My.Resources.cs__0003_Fastalk
                Case TileGlyphs.RebootNeeded
                    Return My.Resources.cs__0004_reboot_needed
                Case TileGlyphs.Locked
                    Return My.Resources.cs__0005_locked
                Case TileGlyphs.VirtualMachine
                    Return My.Resources.cs__0006_VM
                Case TileGlyphs.Run
                    Return My.Resources.cs__0007_Run
                Case TileGlyphs.CMD
                    Return My.Resources.cs__0008_CMD
                Case TileGlyphs.Inventory
                    Return My.Resources.cs__0009_Inventory
                Case TileGlyphs.Network
                    Return My.Resources.cs__0010_Network
                Case TileGlyphs.Telnet
                    Return My.Resources.cs__0011_Telnet
                Case TileGlyphs.History
                    Return My.Resources.cs__0012_history
                Case TileGlyphs.Gear
                    Return My.Resources.cs__0013_Gear
                Case TileGlyphs.Maintenance
                    Return My.Resources.cs__0014_Maintenance
                Case TileGlyphs.Screenshot
                    Return My.Resources.cs__0015_Screenshot2
                Case TileGlyphs.Automation
                    Return My.Resources.CS_workspaces_Automation
                Case TileGlyphs.Dashboard
                    Return My.Resources.CS_workspaces_Dashboard
                Case TileGlyphs.Device
                    Return My.Resources.CS_workspaces_Device
                Case TileGlyphs.Plugins
                    Return My.Resources.CS_workspaces_Plugins
                Case TileGlyphs.Security
                    Return My.Resources.CS_workspaces_security
                Case TileGlyphs.Patching
                    Return My.Resources.CS_workspaces_patching
                Case TileGlyphs.Exchange
                    Return My.Resources.CS_workspaces_Exchange
                Case TileGlyphs.NewWorkspace
                    Return My.Resources.CS_workspaces_AddWorkspace
                Case TileGlyphs.AntiVirus
                    Return My.Resources.sub_antivirus
                Case TileGlyphs.Software
                    Return My.Resources.tile_Software
                Case TileGlyphs.Processes
                    Return My.Resources.tile_Processes
                Case TileGlyphs.Users
                    Return My.Resources.tiles_Users
                Case TileGlyphs.Tasks
                    Return My.Resources.tiles_Tasks
                Case TileGlyphs.System
                    Return My.Resources.tiles_System
                Case TileGlyphs.Printers
                    Return My.Resources.tiles_Printers
                Case TileGlyphs.DTAgentStatus
                    Return My.Resources.sub_info
                Case TileGlyphs.DTAlerts
                    Return My.Resources.sub_alerts
                Case TileGlyphs.DTAntiVirus
                    Return My.Resources.sub_antivirus
                Case TileGlyphs.DTCommands
                    Return My.Resources.sub_commands
                Case TileGlyphs.DTDetectedRoles
                    Return My.Resources.sub_detectedroles
                Case TileGlyphs.DTEffectivePolicy
                    Return My.Resources.sub_effectivepolicy
                Case TileGlyphs.DTLogs
                    Return My.Resources.sub_logs
                Case TileGlyphs.DTMonitors
                    Return My.Resources.sub_monitors
                Case TileGlyphs.DTNetwork
                    Return My.Resources.sub_network
                Case TileGlyphs.DTNetworkProbe
                    Return My.Resources.sub_networkprobe
                Case TileGlyphs.DTOSBios
                    Return My.Resources.sub_system
                Case TileGlyphs.DTPatching
                    Return My.Resources.sub_patching
                Case TileGlyphs.DTProcesses
                    Return My.Resources.sub_processes
                Case TileGlyphs.DTScripts
                    Return My.Resources.sub_scripts
                Case TileGlyphs.DTSelfCollection
                    Return My.Resources.sub_network
                Case TileGlyphs.DTServices
                    Return My.Resources.sub_services
                Case TileGlyphs.DTSoftware
                    Return My.Resources.sub_software
                Case TileGlyphs.DTStartup
                    Return My.Resources.sub_startup
                Case TileGlyphs.DTTickets
                    Return My.Resources.sub_tickets
                Case TileGlyphs.ANWS1
                    Return My.Resources.ws_security_48
                Case TileGlyphs.ANWS2
                    Return My.Resources.ws_patching_48
                Case TileGlyphs.ANWS3
                    Return My.Resources.ws_exchange_48
                Case TileGlyphs.ANWS4
                    Return My.Resources.ws_addworkspace_48
                Case TileGlyphs.DUCK
                    Return My.Resources.duck
                Case Else
                    Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' Reports only the largest whole unit and drops the remainder: 1440 or more minutes gives
        ''' days, 60 or more gives hours, otherwise minutes. For example, 150 minutes gives 150 \
        ''' 1440 = 0 days, then 150 \ 60 = 2, so "2 hours"; 2879 minutes, just under two days, gives
        ''' "1 day".
        ''' </summary>
        Public Function TimeDifferenceInMinsHoursDays(start As DateTime, [end] As DateTime) As String
            ' Subtract plus Abs makes argument order irrelevant, and Floor drops partial minutes,
            ' so 59.9 minutes counts as 59. Convert.ToInt32 throws OverflowException if the span
            ' exceeds Int32.MaxValue minutes, about 4,083 years.
            Dim _minDif As Integer = Convert.ToInt32(Math.Floor(Math.Abs(start.Subtract([end]).TotalMinutes)))
            Dim dif As Integer = _minDif \ 1440
            If dif > 0 Then
                If dif = 1 Then Return "1 day"
                Return $"{dif} days"
            End If
            dif = _minDif \ 60
            If dif > 0 Then
                If dif = 1 Then Return "1 hour"
                Return $"{dif} hours"
            End If
            ' Under one full minute the floored value is 0, so a 30-second gap reads "< 1 minute"
            ' rather than "0 minutes".
            Select Case _minDif
                Case 0
                    Return "< 1 minute"
                Case 1
                    Return "1 minute"
                Case Else
                    Return $"{_minDif} minutes"
            End Select
        End Function

        Public Sub OpenSearchEngineForItem(item As ISearchEngineItem)
            ' The value objConfig.Prop gives for CCSearchURL must end where a query term can
            ' follow, because the encoded search string is appended directly. UrlEncode turns
            ' spaces into plus signs, so "disk full" becomes "disk+full". The finished URL goes to
            ' modUtil.RunProcess with an empty second argument.
            Call modUtil.RunProcess(objConfig.Prop("CCSearchURL", "http://www.google.com/search?hl=en&q=") + HttpUtility.UrlEncode(item.SearchString), "")
        End Sub

        Public Function CheckComputerPermission(Permission As ComputerPermissions, ComputerId As Integer) As Boolean
            ' Only forwards the same permission and computer id to g_Permissions.ComputerAccess.
            Return g_Permissions.ComputerAccess(Permission, ComputerId)
        End Function

        Public Function GetFullExceptionText(ByRef ex As Exception) As String
            ' A missing exception gives Nothing. ex is passed ByRef but never reassigned, so the
            ' caller's variable stays as it was.
            If ex Is Nothing Then _
                Return Nothing

            Dim msg As String = $"Exception: {ex.Message}"

            Dim _exCurrent As Exception = ex
            ' Walks the whole InnerException chain, adding one line per level with messages only
            ' (no types or stack traces). For A wrapping B wrapping C, the result is "Exception:
            ' A", "Inner exception: B" and "Inner exception: C" on three lines.
            Do Until _exCurrent.InnerException Is Nothing
                msg += $"{Environment.NewLine}Inner exception: {_exCurrent.InnerException.Message}"
                _exCurrent = _exCurrent.InnerException
            Loop

            Return msg
        End Function

        Public Function TryRemove(Of TKey, TVal)(ByRef dict As IDictionary(Of TKey, TVal), key As TKey) As Boolean
            ' Checking first means a missing key returns False without calling Remove. The
            ' caller's dictionary itself is changed; the ByRef parameter is never reassigned.
            If dict.ContainsKey(key) Then
                dict.Remove(key)
                Return True
            End If

            Return False
        End Function

        Public Function TryRemove(ByRef dict As IDictionary, key As Object) As Boolean
            ' Non-generic counterpart for IDictionary, where Contains tests keys. It returns True
            ' or False on the same terms as the generic overload.
            If dict.Contains(key) Then
                dict.Remove(key)
                Return True
            End If

            Return False
        End Function

        Public Sub AddReplace(Of TKey, TCollValue)(dictionary As IDictionary(Of TKey, ObjectModel.ObservableCollection(Of TCollValue)), key As TKey, value As ObjectModel.ObservableCollection(Of TCollValue))
            ' For dictionaries whose values are ObservableCollections. An existing key gets the
            ' new collection reference; the old collection is neither merged nor changed, only
            ' detached from the key.
            If dictionary.ContainsKey(key) Then
                dictionary.Item(key) = value
            Else
                dictionary.Add(key, value)
            End If
        End Sub

        <Runtime.CompilerServices.Extension> Public Sub AddReplace(Of TKey, TValue)(dictionary As IDictionary(Of TKey, TValue), key As TKey, value As TValue)
            ' As an extension it can be called as dict.AddReplace(key, value). An existing key
            ' goes through the indexer and a new one through Add, so a duplicate key overwrites
            ' its value instead of throwing ArgumentException.
            If dictionary.ContainsKey(key) Then
                dictionary.Item(key) = value
            Else
                dictionary.Add(key, value)
            End If
        End Sub

        'Gets the Info Panel help text based off tile GUID
        Public Function GetInfoPanelText(guid As Guid) As String
            Dim id As String = Nothing
            ' Select Case compares the GUID by value with each constant. The chosen string is the
            ' first argument to GetString below, with key "InfoPanelText". It need not match the
            ' tile's name: StorageTileGUID uses "HardDrivesTile" and ExtraDataFieldsTileGUID uses
            ' "ExtraDataFieldTile".
            Select Case guid
                Case AgentStatusTileGUID
                    id = "AgentStatusTile"
                Case AlertsTileGUID
                    id = "AlertsTile"
                ' Antivirus returns an empty string without calling the localization service.
                Case AntivirusTileGUID
                    'Special Case
                    Return String.Empty
                Case CommandsTileGUID
                    id = "CommandsTile"
                Case EffectivePolicyTileGUID
                    id = "EffectivePolicyTile"
                Case ExtraDataFieldsTileGUID
                    id = "ExtraDataFieldTile"
                Case StorageTileGUID
                    id = "HardDrivesTile"
                Case HardwareTileGUID
                    id = "HardwareTile"
                Case LogsTileGUID
                    id = "LogsTile"
                Case MonitorsTileGUID
                    id = "MonitorsTile"
                Case NetworkTileGUID
                    id = "NetworkTile"
                Case NetworkProbeTileGUID
                    id = "NetworkProbeTile"
                Case PatchingTileGUID
                    id = "PatchingTile"
                Case ProcessesTileGUID
                    id = "ProcessesTile"
                Case RemoteBackupTileGUID
                    id = "RemoteBackupTile"
                Case RolesTileGUID
                    id = "RolesTile"
                ' Scripts builds its text from four localized strings, InfoPanelText1 to
                ' InfoPanelText4, with a blank line (two newlines) between each, instead of the
                ' single InfoPanelText key.
                Case ScriptsTileGUID
                    'Special Case
                    Return _
                        $"{Localization.LocalizationService.Instance.GetString("ScriptsTile", "InfoPanelText1", True)}{Environment.NewLine}{Environment.NewLine}{Localization.LocalizationService.Instance.GetString("ScriptsTile", "InfoPanelText2", True)}{Environment.NewLine}{Environment.NewLine}" _
                        + $"{Localization.LocalizationService.Instance.GetString("ScriptsTile", "InfoPanelText3", True)}{Environment.NewLine}{Environment.NewLine}{Localization.LocalizationService.Instance.GetString("ScriptsTile", "InfoPanelText4", True)}"
                Case SelfCollectionTileGUID
                    id = "SelfCollectionTile"
                Case ServicesTileGUID
                    id = "ServicesTile"
                Case SoftwareTileGUID
                    id = "SoftwareTile"
                Case StartupTileGUID
                    id = "StartupTile"
                Case SystemTileGUID
                    id = "SystemTile"
                Case TicketsTileGUID
                    id = "TicketsTile"
            End Select

            ' A GUID that matches no case leaves id as Nothing, and Nothing is then passed to
            ' GetString as the first argument.
            Return Localization.LocalizationService.Instance.GetString(id, "InfoPanelText", True)
        End Function

        'Used for grabbing a property name for string usage
        Public Function GetPropertyName(Of T)(propertyFunc As Expression(Of Func(Of T))) As String
            ' The lambda body must be a direct member access: GetPropertyName(Function()
            ' Me.IsActive) returns "IsActive". Any other body, such as a method call, fails the
            ' DirectCast with InvalidCastException. Only the member name comes back, with no owner
            ' or path.
            Return DirectCast(propertyFunc.Body, MemberExpression).Member.Name
        End Function

        Public Sub LogException(functionName As String, ex As Exception, Optional showMessage As Boolean = False)
            ' Two texts are built. logMsg, sent to LogEvent, carries up to two levels of
            ' inner-exception messages; msg, for the user, only gains the hint to view the logs
            ' when an inner exception exists. ex must not be Nothing, because its Message is read
            ' unconditionally.
            Dim msg As String = $"Error in {functionName}: {ex.Message}"
            Dim logMsg As String = $"ComputerScreen Error in {functionName}: {ex.Message}"
            If ex.InnerException IsNot Nothing Then 'Not required, but good for debugging
                logMsg += $" INNER: {ex.InnerException.Message}"
                If ex.InnerException.InnerException IsNot Nothing Then _
                    logMsg += $" INNER-INNER: {ex.InnerException.InnerException.Message}"

                msg += $"{Environment.NewLine}View logs for more information."
            End If

            ' The log entry is always written first; the message box follows only when showMessage
            ' is True.
            LogEvent(logMsg)
            If showMessage Then _
                MessageBox.Show(msg)
        End Sub

        Public Async Function GetLastInventoryRunDate(computerID As Integer, commandNumber As EvvaLinCommon.ManagedEnums.RemoteCommandIDs) As Task(Of DateTime?)
            ' Only awaits GetInventoryDateByCommandId and returns its nullable result, so Nothing
            ' reaches the caller unchanged.
            Return Await GetInventoryDateByCommandId(computerID, commandNumber)
        End Function
#End Region
    End Module
End Namespace
