' Partial view-model logic for a network probe's maximized tile: context-menu commands that delete
' monitored devices, open agent windows, and delete or manually add found devices, plus page
' switching and parsers for the probe's delimited configuration strings. Each command handler asks
' for confirmation through DialogService, publishes one message per affected device, and then
' removes the matching view-models from NetworkDevices or FoundDevices. ChangePage is the single
' place that derives every page visibility flag, the documentation link and the embedded browser
' address from the chosen page and IsGenTwoProbe. Edits are tracked through MarkDirty, which keeps
' the HasPendingChanges backing field and its change notification together.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Text
Imports System.Web
Imports System.Windows.Input
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Repositories.REST
Imports EvvaLin.Repositories.REST.GenTwo
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Controls
Imports IxbeDor.Interfaces
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.Localization
Imports MireVia.MessagingService.InternalCommands.NetworkDevice

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized
    Partial Public Class NetworkProbeMaximizedDataTileViewModel
        Inherits ComputerScreenMaximizedDataTileViewModelBase
        Implements IGridControlMenuProvider



#Region "Commands"

#Region "Part of Context menu"

        ''' <summary>
        ''' Returns the stored command instance; unlike the two commands below it is typed as
        ''' RelayCommand rather than ICommand.
        ''' </summary>
        Public ReadOnly Property AddNewDeviceMonitorCommand As RelayCommand
            Get
                Return _addNewDeviceMonitorCommand
            End Get
        End Property

        Public ReadOnly Property DeleteFoundDeviceCommand As ICommand
            Get
                Return _deleteFoundDeviceCommand
            End Get
        End Property

        Public ReadOnly Property AddFoundDeviceManuallyCommand As ICommand
            Get
                Return _addFoundDeviceManuallyCommand
            End Get
        End Property

#End Region

#End Region

        Private Sub DeleteNetworkDeviceAction(ByVal param As Object)
            ' Acts only on the network devices page with something selected; a nonzero
            ' SelectedObjects.Count converts to True in the condition.
            If IsNetworkDevicesVisible AndAlso IsNetworkDevices_NetworkDevicesSelected AndAlso SelectedObjects.Count Then

                Dim reply = DialogService.ShowDialog(LocalizationService.Instance.GetString("NetworkDevice", "DeleteDeviceConfirmation", True), String.Empty, IDialogService.DialogButtons.YesNo, Nothing)
                ' Any reply other than No counts as confirmation.
                If reply <> IDialogService.DialogResult.No Then
                    ' Ids are gathered while publishing and the view-models are removed in a
                    ' second pass, so NetworkDevices is not changed while the selection is still
                    ' being enumerated.
                    Dim deletedListOfDevices = New List(Of Integer)
                    For Each selectedNetworkDevice As NetworkDeviceViewModel In SelectedObjects.Select(Function(n) (DirectCast(n, NetworkDeviceViewModel)))
                        MessagingService.Publish(New DeleteDeviceMessage(selectedNetworkDevice.TargetId))
                        deletedListOfDevices.Add(selectedNetworkDevice.TargetId)
                    Next
                    ' remove deleted selectedNetworkDevice VMs
                    For Each id In deletedListOfDevices
                        ' First throws if no device has the id, so each selected device must still
                        ' be present in NetworkDevices.
                        Dim foundDevice = NetworkDevices.First(Function(device) device.TargetId = id)
                        NetworkDevices.Remove(foundDevice)
                    Next
                End If
            End If
        End Sub

        Private Function CanDeleteDevice(sender As Object) As Boolean
            ' The sender is ignored; deleting depends only on the system-wide CreateDevices
            ' permission, not on this computer.
            Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CreateDevices)
        End Function


        Private Sub AddNewDeviceMonitorAction(ByVal param As Object)
            If IsNetworkDevicesVisible AndAlso IsNetworkDevices_NetworkDevicesSelected Then
                For Each selectedNetworkDevice As NetworkDeviceViewModel In SelectedObjects.Select(Function(n) (DirectCast(n, NetworkDeviceViewModel)))
                    ' Opens one agent window per selected device and passes the negated TargetId
                    ' as the object argument.
                    objFrmMain.OpenWindow_Agent(CObj(- selectedNetworkDevice.TargetId), Nothing)
                Next
            End If
        End Sub

        Private Function CanAddNewDeviceMonitor(sender As Object) As Boolean
            ' Unlike CanDeleteDevice, this checks the CreateAgents permission scoped to this
            ' computer's ObjectId.
            Return g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.CreateAgents, ObjectId)
        End Function

        Private Sub DeleteFoundDeviceAction(ByVal sender As Object)
            ' The command parameter is the list of selected found devices; a Nothing parameter
            ' makes the command do nothing.
            If sender IsNot Nothing Then
                Dim message = LocalizationService.Instance.GetString("NetworkDevice", "DeleteDeviceConfirmation", True)
                Dim caption = LocalizationService.Instance.GetString("NetworkDevice", "RemoveFoundDevice", True)
                Dim reply = DialogService.ShowDialog(message, caption, IDialogService.DialogButtons.YesNo, Nothing)

                If reply <> IDialogService.DialogResult.No Then
                    ' Every element must be a FoundDeviceViewModel, otherwise the For Each cast
                    ' throws.
                    Dim devices As IList = DirectCast(sender, IList)
                    Dim deletedListOfDevices = New List(Of Integer)
                    For Each selectedDevice As FoundDeviceViewModel In devices
                        MessagingService.Publish(New DeleteFoundDeviceMessage(selectedDevice.Id))
                        deletedListOfDevices.Add(selectedDevice.Id)
                    Next
                    ' remove deleted foundDevice VMs
                    For Each id In deletedListOfDevices
                        ' Removal is keyed by Id after all delete messages are published; an Id
                        ' missing from FoundDevices makes First throw.
                        Dim foundDevice = FoundDevices.First(Function(device) device.Id = id)
                        FoundDevices.Remove(foundDevice)
                    Next
                End If
            End If
        End Sub

        Private Sub AddFoundDeviceManuallyAction(ByVal sender As Object)
            If sender IsNot Nothing Then
                Dim message = LocalizationService.Instance.GetString("NetworkDevice", "AddFoundDeviceManuallyPrompt", True)
                Dim caption = LocalizationService.Instance.GetString("NetworkDevice", "AddFoundDeviceManually", True)
                Dim reply = DialogService.ShowDialog(message, caption, IDialogService.DialogButtons.OkCancel, Nothing)

                ' Any reply other than Cancel is treated as OK.
                If reply <> IDialogService.DialogResult.Cancel Then
                    ' The selection and its ids are copied into new lists, so the sequences being
                    ' iterated stay fixed even if the sender list follows FoundDevices while items
                    ' are removed.
                    Dim devices As IEnumerable(Of FoundDeviceViewModel) = (DirectCast(sender, IList).Cast(Of FoundDeviceViewModel)()).ToList()
                    Dim deviceIds As IEnumerable(Of Integer) = (From d In devices Select d.Id).ToList()

                    For Each selectedDevice As FoundDeviceViewModel In devices
                        ' One add message is published per device, and every device is then
                        ' dropped from FoundDevices, since it is no longer an unhandled found
                        ' device.
                        MessagingService.Publish(New AddFoundDeviceManuallyMessage(selectedDevice.Id))
                    Next
                    For Each id In deviceIds
                        Dim foundDevice = FoundDevices.First(Function(device) device.Id = id)
                        FoundDevices.Remove(foundDevice)
                    Next
                End If
            End If
        End Sub


        Public Property DocumentationLink As String
            Get
                Return _documentationLink
            End Get
            Set(value As String)
                SetProperty(Of String)(_documentationLink, value, "DocumentationLink")
            End Set
        End Property

        Private Function GetDocumentationLink(index As Object) As String
            ' The page enum is boxed when passed as index, so the dictionary must hold the same
            ' boxed enum values as keys; unknown or Nothing keys give an empty link.
            If index IsNot Nothing AndAlso DocumentationLinkDictionary.ContainsKey(index) Then
                Return DocumentationLinkDictionary(index)
            Else
                Return String.Empty
            End If
        End Function

        Private Sub NotifyAndMarkDirty(<CallerMemberName> Optional ByVal propertyName As String = "")
            ' CallerMemberName fills propertyName with the calling property's name, so a setter
            ' can call this with no argument, notify, and mark the tile dirty.
            NotifyPropertyChanged(propertyName)
            MarkDirty(True)
        End Sub

        Private Sub MarkForEdfChange()
            ' The dirty state follows whether PendingExtraFieldChanges has entries, so emptying it
            ' resets HasPendingChanges to False.
            MarkDirty(PendingExtraFieldChanges.Count > 0)
        End Sub

        Private Sub MarkDirty(state As Boolean)
            ' The backing field is written before the notification, so listeners that read
            ' HasPendingChanges see the new state.
            _hasPendingChanges = state
            NotifyPropertyChanged("HasPendingChanges")
        End Sub

        Private Sub ProbeModelModifiedHandler(message As MireVia.MessagingService.Events.DataEvents.ModelModifiedEventMessage(Of ProbeConfig))
            ' Messages for other probes are ignored.
            If message.ObjectId = ObjectId Then
                For Each d In DepotDependentFields
                    ' Entries for this object are removed from each DepotDependentFields
                    ' collection before the base handler processes the modified configuration.
                    MireVia.ComputerScreen.Classes.UtilityMethods.TryRemove(d, message.ObjectId)
                Next
                MyBase.HandleProbeConfigModifiedMessage(message)
            End If
        End Sub

#Region "SELECTION LOGIC"
        ' Property Backers

        ' Do not call ChangePage from the property, otherwise we will get a SO exception
        Public Sub ChangePage(ByVal page As NetworkProbePage, Optional quiet As Boolean = False)
            ' Quiet mode writes only the backing field, skipping the Page setter; every flag below
            ' is still recomputed.
            If quiet Then
                _page = page
            Else
                Me.Page = page
            End If

            DocumentationLink = GetDocumentationLink(page)

            ' Settings splits by probe generation: for a GenTwo probe IsSettingsVisible is False
            ' and IsGenTwoSettingsVisible is True, and both are False on any other page.
            IsSettingsVisible = page = NetworkProbePage.Settings AndAlso Not IsGenTwoProbe
            IsGenTwoSettingsVisible = page = NetworkProbePage.Settings AndAlso IsGenTwoProbe

            IsSettingsSelected = IsSettingsVisible OrElse IsGenTwoSettingsVisible
            ' Overview is marked selected only for GenTwo probes, so on other probes the Overview
            ' page leaves the browser hidden.
            IsOverviewSelected = (page = NetworkProbePage.Overview AndAlso IsGenTwoProbe)

            ' The browser shows for GenTwo settings or the GenTwo overview; for example Settings
            ' with IsGenTwoProbe True gives IsSettingsSelected True, IsBrowserVisible True and the
            ' settings address below.
            IsBrowserVisible = IsGenTwoSettingsVisible OrElse IsOverviewSelected

            IsNetworkDevicesVisible = page = NetworkProbePage.NetworkDevices
            IsSnmpVisible = page = NetworkProbePage.Snmp
            IsSyslogsVisible = page = NetworkProbePage.Syslogs
            IsTftpVisible = page = NetworkProbePage.Tftp
            IsProbeCommandsVisible = page = NetworkProbePage.ProbeCommands
            IsProbeEventsVisible = page = NetworkProbePage.ProbeEvents
            IsEdfVisible = page = NetworkProbePage.Edf
            IsCommentsVisible = page = NetworkProbePage.Comments

            ' Raised on every page change so bindings on APIClients re-read the property.
            NotifyPropertyChanged("APIClients")

            If IsGenTwoSettingsVisible Then
                ' GetLeftPart(UriPartial.Authority) keeps only the scheme, host and port of the
                ' HTTP client's base address, dropping any path, before the probe route with the
                ' computer's location id is appended.
                SettingAddress = $"{IoC.Instance.GetInstance(Of HttpClients.IHttpClient).BaseAddress.GetLeftPart(UriPartial.Authority)}/automate/network-probe/{GeneralComputerInfo.ComputerLocationId}/settings"
            End If

            If IsOverviewSelected Then
                ' The two address assignments are exclusive, because IsGenTwoSettingsVisible needs
                ' the Settings page and IsOverviewSelected needs the Overview page; on other pages
                ' SettingAddress keeps its previous value.
                SettingAddress = $"{IoC.Instance.GetInstance(Of HttpClients.IHttpClient).BaseAddress.GetLeftPart(UriPartial.Authority)}/automate/network-probe-overview/{GeneralComputerInfo.ComputerLocationId}"
            End If
        End Sub

#End Region

        ''' <summary>
        ''' Parses "start,offset" entries separated by "|" into two-element {start, start + offset}
        ''' ranges; a null or empty string gives an empty collection.
        ''' </summary>
        Private Function GetIpRanges(subnetsString As String) As ObservableCollection(Of IEnumerable(Of MireVia.Classes.IpAddress))
            Dim result As New ObservableCollection(Of IEnumerable(Of MireVia.Classes.IpAddress))
            If (String.IsNullOrEmpty(subnetsString)) Then
                Return result
            End If

            Dim startIp As MireVia.Classes.IpAddress

            ' Empty segments from leading, trailing or doubled "|" are skipped.
            For Each subnet In subnetsString.Split("|").Where(Function(s) Not String.IsNullOrEmpty(s))
                Dim subnetItem = subnet.Split(",")
                Dim offsetNum As UInteger

                ' First and Last pick the address and the offset; an entry with no comma has the
                ' address in both, the offset parse fails, and the entry is skipped.
                If MireVia.Classes.IpAddress.TryParse(subnetItem.First, startIp) AndAlso
                    UInteger.TryParse(subnetItem.Last, offsetNum) Then

                    ' An entry with start address A and offset 255 yields the range {A, A + 255}.
                    Dim endIp = startIp + offsetNum
                    result.Add({startIp, endIp})
                End If

            Next

            Return result
        End Function

        ''' <summary>
        ''' Gets a list of ports to be scanned
        ''' </summary>
        ''' <param name="portList">Comma seperated list of ports to be scanned</param>
        ''' <returns>ObservableCollection(Of Integer)</returns>
        ''' <remarks></remarks>
        Private Function GetScanningPorts(portList As String) As ObservableCollection(Of Integer)
            Try
                ' The collection constructor enumerates the query inside the Try, so a single
                ' non-numeric entry, or a Nothing portList, is caught and the whole list falls
                ' back to empty.
                Return New ObservableCollection(Of Integer)(portList.Split(",").Where(Function(p) Not String.IsNullOrEmpty(p)).Select(Function(p) Integer.Parse(p)))
            Catch ex As Exception
                modUtil.LogEvent($"Computer Screen: Network Probe (Maximized): Couldn't get scanning ports from {portList} for computer {ObjectId}")
            End Try
            ' Reached only when parsing failed.
            Return New ObservableCollection(Of Integer)
        End Function

        ''' <summary>
        ''' Get probe passwords
        ''' </summary>
        ''' <returns>ObservableCollection(Of PasswordViewModel)</returns>
        ''' <remarks></remarks>
        Private Function GetPasswords() As ObservableCollection(Of PasswordViewModel)
            ' Returning Nothing when the lookup gives Nothing lets callers tell a missing lookup
            ' from an empty password list.
            Dim passwords = Depot.GetClientLocationPasswords(GeneralComputerInfo.ComputerClientId, GeneralComputerInfo.ComputerLocationId)
            If passwords Is Nothing Then
                Return Nothing
            End If

            ' The collection is ordered by Title and carries only the id and title of each
            ' password.
            Return New ObservableCollection(Of PasswordViewModel)(
                        passwords.OrderBy(Function(p) p.Title).Select(Function(p) (New PasswordViewModel With {
                                                                                .PasswordId = p.PasswordID,
                                                                                .Title = p.Title
                                                                                })))
        End Function

        Private Function GetProbePasswords(usernamesString As String) As ObservableCollection(Of PasswordViewModel)
            Dim passwords = Depot.GetClientLocationPasswords(GeneralComputerInfo.ComputerClientId, GeneralComputerInfo.ComputerLocationId)
            If passwords Is Nothing Then
                Return Nothing
            End If

            ' usernamesString holds comma-separated password ids; ids is a deferred query, so it
            ' is split and parsed again for each password tested, and a non-numeric id throws when
            ' the collection below is built.
            Dim ids = usernamesString.Split(",").Where(Function(s) Not String.IsNullOrEmpty(s)).Select(Function(s) Integer.Parse(s))

            ' Passwords keep their lookup order, and ids with no matching password are ignored.
            Return New ObservableCollection(Of PasswordViewModel)(passwords.Where(Function(p) ids.Contains(p.PasswordID)).
                                                                            Select(Function(p) (New PasswordViewModel With
                                                                                                {.PasswordId = p.PasswordID,
                                                                                                 .Title = p.Title})))
        End Function

        ''' <summary>
        ''' Get uptime
        ''' </summary>
        ''' <param name="elapsed">elapsed minutes</param>
        ''' <returns>String (uptime)</returns>
        ''' <remarks></remarks>
        Private Function GetDisplayUptime(ByRef elapsed As String) As String
            Dim uptime As String
            Dim days As Double
            Dim hours As Double
            Dim minutes As Double

            ' elapsed is a count of minutes; CLng throws on non-numeric text.
            If CLng(elapsed) >= 0 Then
                days = Math.Floor(CLng(elapsed) / 1440)
                ' Division binds tighter than Mod, so 1505 minutes gives days = 1, hours =
                ' Floor(25.08 Mod 24) = 1, minutes = 5, shown as "1d 1h 5m".
                hours = Math.Floor(CLng(elapsed) / 60 Mod 24)
                minutes = Math.Floor(CDec(CLng(elapsed) Mod 60))
            End If

            If days > 0 Then
                uptime = String.Format("{0}d {1}h {2}m", days, hours, minutes)
            ElseIf hours > 0 Then
                uptime = String.Format("{0}h {1}m", hours, minutes)
            ElseIf minutes > 0 Then
                uptime = String.Format("{0}m", minutes)
            ElseIf minutes = 0 Then
                ' Zero elapsed minutes is shown as "0m".
                uptime = "0m"
            End If

            Return uptime
        End Function


        Private Function GetProbeFiles(fileString As String) As ObservableCollection(Of Classes.ElnoLinFileTargetObject)
            Dim files As New ObservableCollection(Of Classes.ElnoLinFileTargetObject)

            ' Entries are separated by ";" and each holds URL-encoded name, size and URL-encoded
            ' time, separated by commas.
            Dim filesInfo = fileString.Split(";").Where(Function(s) Not String.IsNullOrEmpty(s))
            For Each fileInfo In filesInfo
                Dim fileFields = fileInfo.Split(",").Where(Function(s) Not String.IsNullOrEmpty(s))
                ' Empty fields are dropped before counting, so an entry with a blank field is
                ' logged and skipped along with malformed ones.
                If fileFields.Count <> 3 Then
                    modUtil.LogEvent($"Computer Screen: Network Probe: Probe Files: Couldn't parse file info ({fileInfo}) on computer id {ObjectId}")
                    Continue For
                End If

                Dim fileName = Web.HttpUtility.UrlDecode(fileFields.ElementAt(0))

                Dim size As Long = 0
                ' A size that fails to parse stays 0.
                Long.TryParse(fileFields.ElementAt(1), size)

                Dim modifiedTime As DateTime = Nothing
                ' A time that fails to parse keeps the default DateTime value.
                DateTime.TryParse(Web.HttpUtility.UrlDecode(fileFields.ElementAt(2)), modifiedTime)

                files.Add(New Classes.ElnoLinFileTargetObject With {
                          .Name = fileName,
                          .Size = size,
                          .LastModified = modifiedTime})
            Next

            Return files
        End Function

        ''' <summary>
        ''' The Structure and Class constraints let both overloads share a name; this one unwraps a
        ''' Nullable.
        ''' </summary>
        Private Function ValueOrDefault(Of T As Structure)(ByVal obj As Nullable(Of T), defaultValue As T) As T
            If obj.HasValue Then
                Return obj.Value
            Else
                Return defaultValue
            End If
        End Function

        Private Function ValueOrDefault(Of T As Class)(ByVal obj As T, defaultValue As T) As T
            If obj IsNot Nothing Then
                Return obj
            Else
                Return defaultValue
            End If
        End Function
        ''' <summary>
        ''' Clears depth-first: nested submenus are emptied before their parent's Children list, and
        ''' items that are not submenus are left untouched.
        ''' </summary>
        Private Sub ClearContextItem(item As MireVia.Classes.ContextMenuHelper.Interfaces.IContextMenuBaseItem)
            If TypeOf item Is MireVia.Classes.ContextMenuHelper.Interfaces.IContextSubMenu Then
                For Each i In CType(item, MireVia.Classes.ContextMenuHelper.Interfaces.IContextSubMenu).Children
                    ClearContextItem(i)
                Next
                CType(item, MireVia.Classes.ContextMenuHelper.Interfaces.IContextSubMenu).Children.Clear()
            End If
        End Sub

        Private Function CreateMenuItem(category As String, key As String, command As RelayCommand) As IContextMenuItem
            ' Only when all three arguments are Nothing is a separator returned; any other mix
            ' builds a localized item.
            If category Is Nothing AndAlso key Is Nothing AndAlso command Is Nothing Then
                Return New ContextMenuSeparator
            Else
                Return New ContextMenuItem(LocalizationService.Instance.GetString(category, key, True), command, Nothing, False, IContextMenuItem.SubItemSelectionMode.None)
            End If
        End Function
    End Class
End Namespace
