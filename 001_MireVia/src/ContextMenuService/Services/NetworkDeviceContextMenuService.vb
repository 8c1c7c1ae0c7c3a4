' Builds the right-click menu for one or more network devices as five groups: an Open item;
' Commands, Monitors and (with script permission) Scripts submenus plus plugin items; a Send To
' group; plugin object-settings items; and Ignore and Delete. The public overloads turn a single
' device, a device sequence or a numeric id into a device sequence. They pass that sequence to the
' private builder, which calls the category builders in order and places a separator after each
' non-empty one. Every item gets the same device sequence as its command parameter, so the
' can-execute checks below receive that sequence and enable single-device items only when it has
' one element.
Imports MireVia.ContextMenuService.Interfaces
Imports MireVia.ContextMenuService.Services.ContextMenuServiceHelper
Imports EvvaLin.Interfaces
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.Models
Imports EvvaLin.Repositories
Imports EvvaLin.RepositoryAccess
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Interfaces
Imports MireVia.Commands
Imports MireVia.Commands.Redirectors
Imports MireVia.Localization

Namespace ContextMenuService.Services
    Public Class NetworkDeviceContextMenuService
        Implements IContextMenuService

        ''' <summary>
        ''' Data access layer handed in by the constructor; within this class it is used only to
        ''' look up the script menus for the selected devices.
        ''' </summary>
        Private _dal As IControlCenterDAL
        Private FileName As String = "ComputerContextMenuService"

        ''' <summary>
        ''' Taken from the shared localization instance when the service is created; every
        ''' translated caption below is looked up through it by section and key.
        ''' </summary>
        Private _localizationService As ILocalizationService = Global.MireVia.Localization.LocalizationService.Instance
        Private ReadOnly Property LocalizationService As ILocalizationService
            Get
                Return _localizationService
            End Get
        End Property

        Public Sub New(Dal As IControlCenterDAL)
            _dal = Dal
        End Sub


#Region "Cached Permissions Commands"

        Private _backingRedirectorCommand As RunRedirectorCommand
        Public ReadOnly Property BackingRedirectorCommand As RunRedirectorCommand
            Get
                ' Fetched on first read and kept; if the command is missing or is not a
                ' RunRedirectorCommand the cast yields Nothing, so the lookup runs again on later
                ' reads and RedirectorMenuCanExecute keeps returning False.
                If _backingRedirectorCommand Is Nothing Then _backingRedirectorCommand = TryCast(CommandHelpers.GetPermissionCommand(Constants.RunRedirectorCommandGuid), RunRedirectorCommand)

                Return _backingRedirectorCommand
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Accepts any selection object: a single device is wrapped into a one-element array, a
        ''' device sequence is passed through, and anything else, including Nothing, yields an empty
        ''' menu rather than an error.
        ''' </summary>
        Public Function BuildContextMenuItems(ByVal model As Object) As System.Collections.Generic.List(Of IxbeDor.Interfaces.IContextMenuItem) Implements IContextMenuService.BuildContextMenuItems
            If TypeOf model Is NetworkDevice Then
                Return BuildContextMenuItems(New NetworkDevice() {model})
            ElseIf TypeOf model Is IEnumerable(Of NetworkDevice) Then
                Return BuildContextMenuItems(CType(model, IEnumerable(Of NetworkDevice)))
            Else
                Return New List(Of IContextMenuItem)
            End If
        End Function

        ''' <summary>
        ''' Builds a device holding only the id as text and the name looked up for it, so commands
        ''' see no other device fields; when no id is given the Integer default 0 is used.
        ''' </summary>
        Public Function BuildContextMenuItems(Optional deviceId As Integer = Nothing) As System.Collections.Generic.List(Of IxbeDor.Interfaces.IContextMenuItem) Implements IContextMenuService.BuildContextMenuItems
            Dim selectedDevice = New NetworkDevice() With {.Id = deviceId.ToString(), .Name = modDBaseHelper.getNetworkDeviceName(deviceId)}
            Return BuildContextMenuItems(New NetworkDevice() {selectedDevice})
        End Function

        ''' <summary>
        ''' Joins the five categories in fixed order and adds a separator after each of the first
        ''' four only when it produced items, so empty categories leave no gaps. Example: with
        ''' categories three and four empty, the result is Open, separator, second-category items,
        ''' separator, Ignore, Delete.
        ''' </summary>
        Private Function BuildContextMenuItems(ByVal devices As IEnumerable(Of NetworkDevice)) As List(Of IContextMenuItem)
            Dim contextMenuItems = New List(Of IContextMenuItem)

            Try
                Dim firstCategory = BuildPrimaryContextMenuCategory(devices)
                contextMenuItems.AddRange(firstCategory)
                If firstCategory.Count > 0 Then contextMenuItems.Add(New ContextMenuSeparator)

                Dim secondCategory = BuildSecondaryContextMenuCategory(devices)
                contextMenuItems.AddRange(secondCategory)
                If secondCategory.Count > 0 Then contextMenuItems.Add(New ContextMenuSeparator)

                Dim thirdCategory = BuildTransferCommandsContexttMenuCategory(devices)
                contextMenuItems.AddRange(thirdCategory)
                If thirdCategory.Count > 0 Then contextMenuItems.Add(New ContextMenuSeparator)

                Dim fourthCategory = BuildObjectSettingsContextMenuCategory(devices)
                contextMenuItems.AddRange(fourthCategory)
                If fourthCategory.Count > 0 Then contextMenuItems.Add(New ContextMenuSeparator)

                Dim fifthCategory = BuildObjectCommandsContextMenuCategory(devices)
                contextMenuItems.AddRange(fifthCategory)

                'Check if the final object is a context menu separator
                If (TryCast(contextMenuItems.Last, ContextMenuSeparator) IsNot Nothing) Then contextMenuItems.RemoveAt(contextMenuItems.IndexOf(contextMenuItems.Last))


            Catch ex As Exception
                ' A failure in any category builder is logged and the items gathered up to that
                ' point are returned, so the caller gets a partial menu instead of an exception.
                g_Logger.LogEvent(String.Format("Error building Network Device Context Menu. Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
                Return contextMenuItems
            End Try

            Return contextMenuItems
        End Function

        ''' <summary>
        ''' Holds a single Open item bound to the open-device permission command; because this
        ''' category always has one item, the combined menu is never empty when its last item is
        ''' checked.
        ''' </summary>
        Private Function BuildPrimaryContextMenuCategory(ByVal devices As IEnumerable(Of NetworkDevice)) As IEnumerable(Of IContextMenuItem)
            Dim categoryMenuItems = New List(Of IContextMenuItem)
            'Primary Category: Highest level commands (e.g. Delete, Edit, Connect) 

            categoryMenuItems.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Open"), CommandHelpers.GetPermissionCommand(Constants.OpenNetworkDeviceCommandGuid), devices))

            Return categoryMenuItems
        End Function

        ''' <summary>
        ''' Second group: a Commands submenu filled by the redirector helper, a Monitors submenu, a
        ''' Scripts submenu only when the user may run scripts, then any cached plugin items for
        ''' this category.
        ''' </summary>
        Private Function BuildSecondaryContextMenuCategory(ByVal devices As IEnumerable(Of NetworkDevice)) As IEnumerable(Of IContextMenuItem)
            Dim categoryMenuItems As New List(Of IContextMenuItem)

            ' The parent item carries RedirectorMenuCommand, so its enabled state follows
            ' RedirectorMenuCanExecute for the device sequence.
            Dim commandsMenu As New ContextMenuItem(LocalizationService.GetString("Global", "Commands"), RedirectorMenuCommand, devices)
            commandsMenu.Children.AddRange(GetRedirectorContextMenu(ManagedType.NetworkDevice, devices), False)
            categoryMenuItems.Add(commandsMenu)

            ' The Monitors parent does nothing when invoked; its command exists so the submenu is
            ' enabled only when exactly one device is selected.
            Dim monitorsMenu As New ContextMenuItem(LocalizationService.GetString("Global", "Monitors"), New RelayCommand(AddressOf DoNothing, AddressOf IsOneItemSelected), devices)
            ' View Monitors opens the selected device's form on its Monitors tab, guarded by the
            ' same single-selection check.
            monitorsMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("frmMain", "ViewMonitors"), New RelayCommand(AddressOf ViewMonitorsAction, AddressOf IsOneItemSelected), devices), False)
            monitorsMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("Global", "CreateMonitor"), CommandHelpers.GetPermissionCommand(Constants.AddCustomMonitorCommandGuid), devices), False)
            categoryMenuItems.Add(monitorsMenu)

            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.PerformScripts) Then
                Dim scriptsMenu As New ContextMenuItem(LocalizationService.GetString("Global", "Scripts"))
                ' Change notifications are switched off while script items are added one at a time
                ' and switched back on once the loop ends.
                scriptsMenu.Children.SuppressCollectionChanged = True
                ' Device ids are stored as text, so each is converted with CInt into the integer
                ' ids the script lookup takes.
                For Each scriptMenu In GetScriptContextMenus(_dal, (From x In devices Select CInt(x.Id)), ManagedType.NetworkDevice)
                    scriptsMenu.Children.Add(scriptMenu, False)
                Next
                scriptsMenu.Children.SuppressCollectionChanged = False
                categoryMenuItems.Add(scriptsMenu)
            End If

            'Plugin Loader Code
            Dim pluginMenuItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(ManagedType.NetworkDevice, Constants.ClientContextMenuSecondaryCategory, devices)
            ' Plugin items cached for the network-device type and the secondary category are
            ' appended last; a Nothing or empty result adds nothing.
            If pluginMenuItems IsNot Nothing AndAlso pluginMenuItems.Count > 0 Then categoryMenuItems.AddRange(pluginMenuItems)

            Return categoryMenuItems
        End Function

        ''' <summary>
        ''' Third group: a Send To submenu with one Group target bound to the send-to-group
        ''' permission command, then plugin items for the transfer category; the Send To item means
        ''' this group is never empty.
        ''' </summary>
        Private Function BuildTransferCommandsContexttMenuCategory(ByVal devices As IEnumerable(Of NetworkDevice)) As IEnumerable(Of IContextMenuItem)
            Dim categoryMenuItems As New List(Of IContextMenuItem)

            Dim sendToItem = New ContextMenuItem("Send To")
            sendToItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Group"), CommandHelpers.GetPermissionCommand(Constants.SendToGroup), devices), False)
            categoryMenuItems.Add(sendToItem)

            'plugin loader code
            Dim pluginMenuItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(ManagedType.NetworkDevice, Constants.ClientContextMenuTransferCommandCategory, devices)
            If pluginMenuItems IsNot Nothing AndAlso pluginMenuItems.Count > 0 Then categoryMenuItems.AddRange(pluginMenuItems)

            Return categoryMenuItems
        End Function

        ''' <summary>
        ''' Consists only of plugin items for the object-settings category, so it is empty, and gets
        ''' no separator, when none are cached.
        ''' </summary>
        Private Function BuildObjectSettingsContextMenuCategory(ByVal devices As IEnumerable(Of NetworkDevice)) As IEnumerable(Of IContextMenuItem)
            Dim categoryMenuItems As New List(Of IContextMenuItem)

            'plugin loader code
            Dim pluginMenuItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(ManagedType.NetworkDevice, Constants.ClientContextMenuObjectSettingsCategory, devices)
            If pluginMenuItems IsNot Nothing AndAlso pluginMenuItems.Count > 0 Then categoryMenuItems.AddRange(pluginMenuItems)

            Return categoryMenuItems
        End Function

        ''' <summary>
        ''' Last group, Ignore and Delete, each bound to its permission command with the device
        ''' sequence as parameter; no separator follows it.
        ''' </summary>
        Private Function BuildObjectCommandsContextMenuCategory(ByVal devices As IEnumerable(Of NetworkDevice)) As IEnumerable(Of IContextMenuItem)
            Dim categoryMenuItems As New List(Of IContextMenuItem)

            categoryMenuItems.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Ignore"), CommandHelpers.GetPermissionCommand(Constants.IgnoreNetworkDeviceCommandGuid), devices))
            categoryMenuItems.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Delete"), CommandHelpers.GetPermissionCommand(Constants.DeleteNetworkDeviceCommandGuid), devices))

            Return categoryMenuItems
        End Function

        ''' <summary>
        ''' Exposes the single relay command created with the service, which the Commands parent
        ''' item uses.
        ''' </summary>
        Public ReadOnly Property RedirectorMenuCommand() As IPermissionCommand
            Get
                Return _redirectorMenuCommand
            End Get
        End Property

        ''' <summary>
        ''' Relay command built from three delegates: the action, a can-execute check on the
        ''' selection, and a may-execute check that the tunnel manager exists.
        ''' </summary>
        Private ReadOnly _redirectorMenuCommand As IPermissionCommand = New RelayCommand(AddressOf RedirectorMenuAction, AddressOf RedirectorMenuCanExecute, AddressOf RedirectorMenuMayExecute)
        Private Sub RedirectorMenuAction(param As Object)
            objConfig.TunnelManager.SetTunnelEnabledCommputers()
        End Sub

        Private Function RedirectorMenuCanExecute(param As Object) As Boolean
            ' Returns False unless the parameter is a sequence of exactly one device and the
            ' redirector command was found.
            If param Is Nothing OrElse Not TypeOf (param) Is IEnumerable(Of NetworkDevice) OrElse Not CType(param, IEnumerable(Of NetworkDevice)).Count = 1 OrElse BackingRedirectorCommand Is Nothing Then Return False

            Dim selectedNetworkDevice = CType(param, IEnumerable(Of NetworkDevice)).ElementAt(0)
            Dim clientId = -1
            ' The device's client id must then parse to a positive integer. Example: a Client.Id
            ' of "0" or "abc" returns False here, while "12" goes on to the permission check.
            If selectedNetworkDevice.Client Is Nothing OrElse Not Integer.TryParse(selectedNetworkDevice.Client.Id, clientId) OrElse clientId < 1 Then Return False


            ' The final answer is whether the current user may use tunnels on that client.
            Return g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.AllowTunnels, clientId)

        End Function

        Private Function RedirectorMenuMayExecute(param As Object) As Boolean
            Return objConfig IsNot Nothing AndAlso objConfig.TunnelManager IsNot Nothing
        End Function

        ''' <summary>
        ''' Used by the Monitors items: True only for a non-null device sequence with exactly one
        ''' element; a bare NetworkDevice would fail, but the public overloads always wrap one into
        ''' an array.
        ''' </summary>
        Private Function IsOneItemSelected(ByVal param As Object) As Boolean
            Return param IsNot Nothing AndAlso TypeOf (param) Is IEnumerable(Of NetworkDevice) AndAlso CType(param, IEnumerable(Of NetworkDevice)).Count = 1
        End Function

        ''' <summary>
        ''' Placeholder action for the Monitors parent, whose command is used only for its
        ''' can-execute check.
        ''' </summary>
        Private Sub DoNothing(ByVal param As Object)
            Return
        End Sub

        Private Sub ViewMonitorsAction(param As Object)
            ' Runs only after IsOneItemSelected has enabled the item, so the parameter is a
            ' one-element device sequence whose text id converts to the integer the form opener
            ' takes.
            g_WindowOpener.NetworkDeviceForm(Convert.ToInt32(CType(param, IEnumerable(Of NetworkDevice)).FirstOrDefault.Id), 0, frmNetDevice.NetworkDeviceTabPages.Monitors)
        End Sub
    End Class
End Namespace
