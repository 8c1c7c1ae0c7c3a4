' Backs the maximized network tile of a computer screen. It shows a computer's addresses, network
' cards, shares, open ports, DNS servers and network neighborhood, and it sends share, unshare,
' drive-mapping, inventory and management-address requests as published messages. One instance
' serves whichever computer ObjectId names, so most loaded or edited values are cached in
' dictionaries keyed by computer id, and each getter reads the entry for the current id.
' SetProperties refreshes the depot and fills the card, netmask and inventory-date caches in
' parallel, while the list getters parse the depot's Computer the first time they are read. When a
' ResendInventorySummary command completes, the handler registered in the constructor drops that
' computer's list caches and reloads; a completed share or unshare command triggers such a resend.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows.Input
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports EvvaLinCommon
Imports EvvaLinCommon.ManagedEnums
Imports EvvaLinCommon.PermissionsManager
Imports IxbeDor
Imports IxbeDor.Services
Imports MireVia.Classes
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.Controls
Imports MireVia.ComputerScreen.Interfaces
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.Localization
Imports MireVia.MessagingService.Constants
Imports MireVia.MessagingService.RemoteCommands
Imports MireVia.MessagingService.InternalCommands.Computer
Imports MireVia.MessagingService.InternalCommands.RemoteCommand
Imports MireVia.MessagingService.Interfaces

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized
    ''' <summary>
    ''' Every lookup below uses ObjectId at the moment it is read, so switching the tile to another
    ''' computer shows that computer's cached entries without clearing the entries of the others.
    ''' </summary>
    Public Class NetworkMaximizedDataTileViewModel
        Inherits ComputerScreenMaximizedDataTileViewModelBase

        '################################################################################
        '##############################   NETWORK TILE   ################################
        '################################################################################

        #Region "Variables"

        Private _selectedNetworkCard As NetworkCardViewModel
        Private _selectedShare As String
        ''' <summary>
        ''' Three selection flags bound by the view, with the network cards view selected at start.
        ''' </summary>
        Private _isNetworkCardsSelected As Boolean = True
        Private _isLocalSharesSelected As Boolean = False
        Private _isGeneralNetworkSelected As Boolean = False

        #End Region

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
            ' Subscribes to remote command status messages so that share, unshare and inventory
            ' completions can invalidate caches; the handler receives messages for any target id,
            ' not only for ObjectId.
            MessagingService.Register(Of ModifiedMessage)(Me, Nothing, AddressOf ModifiedRemoteCommandHandler)
        End Sub

        #Region "Properties"

        Public Property SelectedNetworkCard As NetworkCardViewModel
            Get
                Return _selectedNetworkCard
            End Get
            Set(value As NetworkCardViewModel)
                SetProperty(_selectedNetworkCard, value)
            End Set
        End Property

        ''' <summary>
        ''' Name of the share chosen in the local shares list; UnshareAction sends it as it stands,
        ''' which is Nothing until a share has been chosen.
        ''' </summary>
        Public Property SelectedShare As String
            Get
                Return _selectedShare
            End Get
            Set(value As String)
                SetProperty(_selectedShare, value)
            End Set
        End Property


#End Region

#Region "Properties Bound to View"

#Region "From DTD"
        Public Property IsNetworkCardsSelected As Boolean
            Get
                Return _isNetworkCardsSelected
            End Get
            Set(value As Boolean)
                SetProperty(_isNetworkCardsSelected, value)
            End Set
        End Property
        Public Property IsLocalSharesSelected As Boolean
            Get
                Return _isLocalSharesSelected
            End Get
            Set(value As Boolean)
                SetProperty(_isLocalSharesSelected, value)
            End Set
        End Property

        Public Property IsGeneralNetworkSelected As Boolean
            Get
                Return _isGeneralNetworkSelected
            End Get
            Set(value As Boolean)
                SetProperty(_isGeneralNetworkSelected, value)
            End Set
        End Property

        ''' <summary>
        ''' Evaluated against the current ObjectId on every read, so the answer follows the computer
        ''' shown.
        ''' </summary>
        Public ReadOnly Property ComputerHasSniffNetworkTrafficPermission As Boolean
            Get
                Return g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.SniffNetworkTraffic, ObjectId)
            End Get
        End Property

#End Region

#Region "From DeviceModel"

        ''' <summary>
        ''' These address properties read the depot on every access rather than caching, so they
        ''' follow each depot refresh, and they return Nothing while the computer is missing from
        ''' Depot.Computers.
        ''' </summary>
        <DataboundViewProperty(GetType(Computer))>
        Public ReadOnly Property LocalIp As String
            Get
                Dim model As Computer = Nothing
                Return If(Depot.Computers.TryGetValue(ObjectId, model), model.LocalAddress, Nothing)
            End Get
        End Property

        <DataboundViewProperty(GetType(Computer))>
        Public ReadOnly Property RouterAddress As String
            Get
                Dim model As Computer = Nothing
                Return If(Depot.Computers.TryGetValue(ObjectId, model), model.RouterAddress, Nothing)
            End Get
        End Property

        <DataboundViewProperty(GetType(Computer))>
        Public ReadOnly Property MacAddress As String
            Get
                Dim model As Computer = Nothing
                Return If(Depot.Computers.TryGetValue(ObjectId, model), model.MAC, Nothing)
            End Get
        End Property

        ''' <summary>
        ''' Filled only by SetProperties through GetNetMask; until then NetMask returns Nothing
        ''' rather than the "--" that GetNetMask gives when no matching card exists.
        ''' </summary>
        <DataTileBackingField>
        Private _netMasks As IDictionary(Of Integer, String) = New Dictionary(Of Integer, String)

        <DataboundViewProperty()>
        Public ReadOnly Property NetMask As String
            Get
                If _netMasks.ContainsKey(ObjectId) Then
                    Return _netMasks.Item(ObjectId)
                Else
                    Return Nothing
                End If
            End Get
        End Property


        ''' <summary>
        ''' Filled by SetProperties; NetworkCards stays Nothing for an id until that load has
        ''' completed for it.
        ''' </summary>
        <DataTileBackingField>
        Private _networkCards As IDictionary(Of Integer, ObservableCollection(Of NetworkCardViewModel)) =
                New Dictionary(Of Integer, ObservableCollection(Of NetworkCardViewModel))

        <DataboundViewProperty()>
        Public ReadOnly Property NetworkCards As ObservableCollection(Of NetworkCardViewModel)
            Get
                If _networkCards.ContainsKey(ObjectId) Then
                    Return _networkCards.Item(ObjectId)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        <DataTileBackingField>
        Private _localShares As IDictionary(Of Integer, ObservableCollection(Of String)) =
        New Dictionary(Of Integer, ObservableCollection(Of String))

        ''' <summary>
        ''' Built lazily from the depot model on first read and kept until a completed inventory
        ''' resend removes it, so later depot refreshes alone do not change the list.
        ''' </summary>
        <DataboundViewProperty(GetType(Computer))>
        Public ReadOnly Property LocalShares As ObservableCollection(Of String)
            Get
                If _localShares.ContainsKey(ObjectId) Then
                    Return _localShares.Item(ObjectId)
                Else
                    Dim model As Computer = Nothing
                    If Not Depot.Computers.TryGetValue(ObjectId, model) Then Return Nothing
                    _localShares.Add(ObjectId, GetLocalShares(model))
                    Return _localShares.Item(ObjectId)
                End If
            End Get
        End Property

        <DataTileBackingField>
        Private _managementIps As IDictionary(Of Integer, String) = New Dictionary(Of Integer, String)

        ''' <summary>
        ''' The getter seeds the cache from the model on first read. After that, setter edits stay
        ''' here until SaveChangesAction publishes them or CancelChangesAction removes the entry,
        ''' which sends the next read back to the model.
        ''' </summary>
        <DataboundViewProperty(GetType(Computer))>
        Public Property ManagementIp As String
            Get
                Dim model As Computer = Nothing

                If _managementIps.ContainsKey(ObjectId) Then
                    Return _managementIps.Item(ObjectId)

                ElseIf Depot.Computers.TryGetValue(ObjectId, model) Then
                    _managementIps.Add(ObjectId, model.ManagementIP)
                    Return _managementIps.Item(ObjectId)

                Else
                    Return Nothing
                End If
            End Get
            Set(value As String)
                If _managementIps.ContainsKey(ObjectId) Then
                    _managementIps(ObjectId) = value
                Else
                    _managementIps.Add(ObjectId, value)
                End If
                ' Flags the tile as holding unsaved edits, which Save and Cancel later clear.
                MarkPendingChangesAction(True)
            End Set
        End Property

        <DataTileBackingField>
        Private _managementPorts As IDictionary(Of Integer, Decimal) = New Dictionary(Of Integer, Decimal)

        <DataboundViewProperty(GetType(Computer))>
        Public Property ManagementPort As Decimal
            Get
                Dim model As Computer = Nothing
                If _managementPorts.ContainsKey(ObjectId) Then
                    Return _managementPorts.Item(ObjectId)

                ElseIf Depot.Computers.TryGetValue(ObjectId, model) Then
                    _managementPorts.Add(ObjectId, model.ManagementPort)
                    Return _managementPorts.Item(ObjectId)

                Else
                    ' Nothing for a Decimal is 0, so the port reads as 0 while the computer is
                    ' missing from the depot.
                    Return Nothing
                End If
            End Get
            Set(value As Decimal)
                If _managementPorts.ContainsKey(ObjectId) Then
                    _managementPorts(ObjectId) = value
                Else
                    _managementPorts.Add(ObjectId, value)
                End If
                MarkPendingChangesAction(True)
            End Set
        End Property

        <DataTileBackingField>
        Private _openPorts As IDictionary(Of Integer, ObservableCollection(Of String)) = New Dictionary(Of Integer, ObservableCollection(Of String))

        ''' <summary>
        ''' Same lazy pattern as LocalShares: parsed once from model.Ports and reused until an
        ''' inventory resend clears it.
        ''' </summary>
        <DataboundViewProperty(GetType(Computer))>
        Public ReadOnly Property OpenPorts As ObservableCollection(Of String)
            Get
                If _openPorts.ContainsKey(ObjectId) Then
                    Return _openPorts.Item(ObjectId)
                Else
                    Dim model As Computer = Nothing
                    If Not Depot.Computers.TryGetValue(ObjectId, model) Then Return Nothing
                    _openPorts.Add(ObjectId, GetOpenPorts(model))
                    Return _openPorts.Item(ObjectId)
                End If
            End Get
        End Property

        <DataTileBackingField>
        Private _dnsLists As IDictionary(Of Integer, ObservableCollection(Of String)) = New Dictionary(Of Integer, ObservableCollection(Of String))

        ''' <summary>
        ''' Parsed once by GetDnsList and reused until a completed inventory resend removes the
        ''' entry.
        ''' </summary>
        <DataboundViewProperty(GetType(Computer))>
        Public ReadOnly Property DnsList As ObservableCollection(Of String)
            Get
                If _dnsLists.ContainsKey(ObjectId) Then
                    Return _dnsLists.Item(ObjectId)
                Else
                    Dim model As Computer = Nothing
                    If Not Depot.Computers.TryGetValue(ObjectId, model) Then Return Nothing
                    _dnsLists.Add(ObjectId, GetDnsList(model))
                    Return _dnsLists.Item(ObjectId)
                End If
            End Get
        End Property

        <DataTileBackingField>
        Private _networkNeighborhoods As IDictionary(Of Integer, ObservableCollection(Of NetworkNeighborhoodDevice)) =
            New Dictionary(Of Integer, ObservableCollection(Of NetworkNeighborhoodDevice))

        ''' <summary>
        ''' Parsed once by GetNetworkNeighborhood; the cached tree is the one MapNetworkDriveAction
        ''' receives its items from.
        ''' </summary>
        <DataboundViewProperty(GetType(Computer))>
        Public ReadOnly Property NetworkNeighborhood As ObservableCollection(Of NetworkNeighborhoodDevice)
            Get
                If _networkNeighborhoods.ContainsKey(ObjectId) Then
                    Return _networkNeighborhoods.Item(ObjectId)
                Else
                    Dim model As Computer = Nothing
                    If Not Depot.Computers.TryGetValue(ObjectId, model) Then Return Nothing
                    _networkNeighborhoods.Add(ObjectId, GetNetworkNeighborhood(model))
                    Return _networkNeighborhoods.Item(ObjectId)
                End If
            End Get
        End Property

        <DataboundViewProperty(GetType(Computer))>
        Public ReadOnly Property IsNeighborhoodVisible As Boolean
            Get
                ' Reading NetworkNeighborhood here can itself build and cache the list; a blank
                ' browse list gives an empty collection and so hides the section.
                Return NetworkNeighborhood IsNot Nothing AndAlso NetworkNeighborhood.Count > 0
            End Get

        End Property

        <DataboundViewProperty(GetType(Computer))>
        Public ReadOnly Property IsLocalSharesVisible As Boolean
            Get
                ' Visibility depends only on the operating system flag, not on whether any shares
                ' exist.
                Return GeneralComputerInfo.IsWindows
            End Get
        End Property

        <DataboundViewProperty(GetType(Computer))>
        Public ReadOnly Property NetworkNeighborhoodName As String
            Get
                Dim model As Computer = Nothing
                Return If(Depot.Computers.TryGetValue(ObjectId, model), model.NetworkNeighborhoodName, Nothing)
            End Get
        End Property



        <DataTileBackingField>
        Private _inventoryDates As IDictionary(Of Integer, Date?) = New Dictionary(Of Integer, Date?)

        <DataboundViewProperty()>
        Public ReadOnly Property InventoryDate As String
            Get
                If _inventoryDates.ContainsKey(ObjectId) Then
                    Dim dateResult As Date? = _inventoryDates.Item(ObjectId)
                    ' A missing date and Date.MinValue both show as "--"; otherwise the text is
                    ' the elapsed time between now and the last run, as formatted by
                    ' TimeDifferenceInMinsHoursDays.
                    If Not dateResult.HasValue OrElse dateResult.Value = Date.MinValue Then Return "--"
                    Return UtilityMethods.TimeDifferenceInMinsHoursDays(LTNow(True), dateResult.Value)
                Else
                    Return "--"
                End If
            End Get
        End Property

#End Region

#Region "Edit Commands"

        Public Overrides ReadOnly Property SaveChangesCommand As ICommand
            Get
                Return _saveChangesCommand
            End Get
        End Property

        Private _saveChangesCommand As ICommand = New RelayCommand(AddressOf SaveChangesAction)

        Private Sub SaveChangesAction(sender As Object)
            ' Nothing is turned into an empty string before validation. An empty address passes
            ' and is published; any other text must be a valid IPv4 address, or the save stops and
            ' the edits stay pending.
            If ManagementIp Is Nothing Then
                ManagementIp = ""
            End If
            If Not ManagementIp = "" AndAlso Not IpAddress.IsValidIpV4Address(ManagementIp) Then
                DialogService.ShowDialog(LocalizationService.Instance.GetString("NetworkTile", "InvalidIPMessage", True),
                                        LocalizationService.Instance.GetString("Global", "Error", True))
                Exit Sub
            End If

            ' CType rounds the Decimal port to the nearest integer, with ties going to the even
            ' value, so 8080.5 becomes 8080. Pending changes are cleared only after the message is
            ' published.
            MessagingService.Publish(New ChangeNetworkManagementMessage(ObjectId, ManagementIp, CType(ManagementPort, Integer)))
            MarkPendingChangesAction(False)
        End Sub

        Public Overrides ReadOnly Property CancelChangesCommand As ICommand
            Get
                Return _cancelChangesCommand
            End Get
        End Property

        Private _cancelChangesCommand As ICommand = New RelayCommand(AddressOf CancelChangesAction)

        Private Async Sub CancelChangesAction(sender As Object)
            ' Removing both entries makes the ManagementIp and ManagementPort getters reseed from
            ' the model on their next read, before Load refreshes the tile.
            UtilityMethods.TryRemove(_managementIps, ObjectId)
            UtilityMethods.TryRemove(_managementPorts, ObjectId)
            MarkPendingChangesAction(False)
            Await Load()
        End Sub

        Public Overrides ReadOnly Property InventoryCommand As ICommand
            Get
                Return _inventoryCommand
            End Get
        End Property

        Private _inventoryCommand As ICommand = New RelayCommand(AddressOf InventoryAction)

        Private Sub InventoryAction(sender As Object)
            Dim targetId As Integer = ObjectId
            ' A boxed Integer sender targets another computer; ModifiedRemoteCommandHandler uses
            ' this to request a resend for a command's target. Without a parameter the current
            ' computer is used, and only network inventory is requested.
            If Not sender Is Nothing Then
                targetId = DirectCast(sender, Integer)

            End If
            MessagingService.Publish(RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(targetId, TargetTypes.Computer, InventoryTypes.Networks))
        End Sub

        Public ReadOnly Property AddShareCommand As ICommand
            Get
                Return _addShareCommand
            End Get
        End Property

        Private _addShareCommand As ICommand = New RelayCommand(AddressOf AddShareAction)

        Private Sub AddShareAction(sender As Object)
            Dim addShareVM = New AddShareFolderModalViewModel
            Dim dlgCmd As DevExpress.Mvvm.UICommand = DialogService.ShowDialog(LocalizationService.Instance.GetString("NetworkTile", "NewLocalShareTitle", True),
                                                               addShareVM)

            ' A closed or cancelled dialog sends nothing.
            If dlgCmd Is Nothing OrElse dlgCmd.IsCancel Then
                Exit Sub
            End If

            ' The duplicate check runs before the empty check and compares the new name exactly
            ' against the shares currently listed for this computer.
            If LocalShares.Contains(addShareVM.FolderName) Then
                DialogService.ShowDialog(LocalizationService.Instance.GetString("NetworkTile", "LocalShareNameError", True),
                                        LocalizationService.Instance.GetString("Global", "Error", True))
                Exit Sub
            End If
            If String.IsNullOrEmpty(addShareVM.FolderName) OrElse
               String.IsNullOrEmpty(addShareVM.FolderPath) Then
                DialogService.ShowDialog(LocalizationService.Instance.GetString("NetworkTile", "LocalShareInfoError", True),
                                        LocalizationService.Instance.GetString("Global", "Error", True))
                Exit Sub
            End If

            ' This only requests the share. The list changes after the command completes: the
            ' handler then requests an inventory resend, and that resend's completion clears the
            ' cached lists.
            Dim remoteCommand As IRemoteCommandMessage =
                    RemoteCommandMessageEncoder.CreateShareDirectoryRemoteCommandMessage(ObjectId,
                                                                                         addShareVM.FolderName,
                                                                                         addShareVM.FolderPath)
            MessagingService.Publish(remoteCommand)
        End Sub

        Public ReadOnly Property UnshareCommand As ICommand
            Get
                Return _unshareCommand
            End Get
        End Property

        Private _unshareCommand As ICommand = New RelayCommand(AddressOf UnshareAction)

        Private Sub UnshareAction(sender As Object)
            ' Sends SelectedShare as the directory to unshare, with no confirmation step.
            Dim remoteCommand As IRemoteCommandMessage =
                RemoteCommandMessageEncoder.CreateUnshareDirectoryRemoteCommandMessage(ObjectId, SelectedShare)
            MessagingService.Publish(remoteCommand)
        End Sub

        Public ReadOnly Property MapNetworkDriveCommand As ICommand
            Get
                Return _mapNetworkDriveCommand
            End Get
        End Property

        Private _mapNetworkDriveCommand As ICommand = New RelayCommand(AddressOf MapNetworkDriveAction)

        Private Sub MapNetworkDriveAction(sender As Object)
            Try
                Dim networkNeighborhoodDevice As NetworkNeighborhoodDevice = CType(sender, NetworkNeighborhoodDevice)
                ' Container entries built by GetNetworkNeighborhood never get a ParentName, so
                ' only child devices can be mapped; a container is logged and ignored.
                If networkNeighborhoodDevice.ParentName Is Nothing Then
                    LogEvent($"Computer Screen: Network Tile: Map Network Drive: Command executed on item with no parent")
                    Exit Sub
                End If

                Dim netType As NetworkNeighborhoodDeviceType = networkNeighborhoodDevice.Type

                Dim mapNetworkDriveVM = New MapNetworkDriveModalViewModel(netType)
                ' Drive entries ask for a drive letter and every other device type asks for a
                ' printer port; the modal view model receives the same type.
                Dim promptText As String =
                        If(netType = NetworkNeighborhoodDeviceType.Drive,
                           LocalizationService.Instance.GetString("NetworkTile", "EnterDriveLetter", True),
                           LocalizationService.Instance.GetString("NetworkTile", "EnterPrinterPort", True))


                Dim dlgResult = DialogService.ShowDialog(promptText,
                                                         IDialogService.DialogButtons.OKCancel,
                                                         mapNetworkDriveVM)
                If dlgResult = IDialogService.DialogResult.Cancel Then
                    Exit Sub
                End If

                ' Blank or whitespace-only input is refused with an error dialog and nothing is
                ' sent.
                If String.IsNullOrWhiteSpace(mapNetworkDriveVM.Input) Then
                    DialogService.ShowDialog(LocalizationService.Instance.GetString("NetworkTile", "MissingValueMessage", True),
                                            LocalizationService.Instance.GetString("Global", "Error", True))
                    Exit Sub
                End If
                ' Input is upper-cased with invariant culture, so "z:" is sent as "Z:", together
                ' with the parent container name, the device name and the user's console id.
                Dim remoteCommand As IRemoteCommandMessage =
                        RemoteCommandMessageEncoder.CreateMapNetworkDriveRemoteCommandMessage(ObjectId,
                                                                                              TargetTypes.Computer,
                                                                                              networkNeighborhoodDevice.ParentName,
                                                                                              networkNeighborhoodDevice.Name,
                                                                                              mapNetworkDriveVM.Input.ToUpperInvariant(),
                                                                                              GeneralComputerInfo.User.ConsoleId)
                MessagingService.Publish(remoteCommand)
            Catch ex As Exception
                ' Any failure, including a sender that is not a NetworkNeighborhoodDevice, is only
                ' logged.
                LogEvent($"Computer Screen: Network Tile: Map Network Drive: {ex.Message}")
            End Try
        End Sub

        Public ReadOnly Property NetworkCardSearchCommand As ICommand
            Get
                Return _networkCardSearchCommand
            End Get
        End Property

        Private _networkCardSearchCommand As ICommand = New RelayCommand(AddressOf NetworkCardSearchAction)

        Private Sub NetworkCardSearchAction(sender As Object)
            ' Senders that are not search-engine items are ignored without any message.
            If TypeOf sender Is ISearchEngineItem Then
                UtilityMethods.OpenSearchEngineForItem(CType(sender, ISearchEngineItem))
            End If
        End Sub

#End Region

#End Region
#Region "Permissions"
        Public ReadOnly Property CanAddShare As Boolean
            Get
                ' Adding a share needs both the network-modify permission for this computer and
                ' permission to run the Share_Directory remote command.
                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Modify_Network_Computer, ObjectId) AndAlso g_CommandSec.CheckCommand(RemoteCommandIDs.Share_Directory) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        Public ReadOnly Property CanUnshare As Boolean
            Get
                ' Same network-modify permission as adding, paired with the Unshare_Directory
                ' command check.
                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Modify_Network_Computer, ObjectId) AndAlso g_CommandSec.CheckCommand(RemoteCommandIDs.Unshare_Directory) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        Public ReadOnly Property CanResendInventory As Boolean
            Get
                ' Uses the network-modify permission together with the ResendInventorySummary
                ' command check.
                Return g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Modify_Network_Computer,
                                                    ObjectId) AndAlso g_CommandSec.CheckCommand(RemoteCommandIDs.ResendInventorySummary)
            End Get
        End Property

#End Region
#Region "Methods"

        Private Function GetLocalShares(ByVal model As Computer) As ObservableCollection(Of String)
            ' Splits the colon-separated share string and drops empty pieces, so "A::B:" yields
            ' "A" and "B".
            Return New ObservableCollection(Of String)(
                        model.Shares.Split(":"c).Where(Function(s As String) Not String.IsNullOrEmpty(s)).ToList)
        End Function

        Private Function GetOpenPorts(ByVal model As Computer) As ObservableCollection(Of String)
            ' Same colon-separated format as the shares: "80:443:" yields "80" and "443".
            Return New ObservableCollection(Of String)(
                model.Ports.Split(":"c).Where(Function(s As String) Not String.IsNullOrEmpty(s)).
                    ToList)
        End Function

        Private Function GetDnsList(ByVal model As Computer) As ObservableCollection(Of String)
            Dim dnsList As New ObservableCollection(Of String)()
            Dim dnsInfo As IEnumerable(Of String) = model.DNSInfo.Split({";"}, StringSplitOptions.RemoveEmptyEntries)
            Try
                For Each item In dnsInfo
                    ' An entry containing a colon keeps only its third colon-separated field, so
                    ' "x:y:z" adds "z"; an entry without a colon is added whole.
                    If item.Contains(":") Then
                        dnsList.Add(item.Split(":"c)(2))
                    Else
                        dnsList.Add(item)
                    End If
                Next
            Catch ex As Exception
                ' An entry with a colon but fewer than three fields throws; the error is logged,
                ' and the entries added before it are still returned.
                LogEvent($"Computer Screen: Network: Maximized: GetDnsList: Error parsing {model.DNSInfo} for computer {ObjectId} ({ex.Message})")
            End Try
            Return dnsList
        End Function

        Private Function GetNetworkNeighborhood(ByVal model As Computer) As ObservableCollection(Of NetworkNeighborhoodDevice)
            Dim netNeighborhood As New ObservableCollection(Of NetworkNeighborhoodDevice)()
            ' The browse list alternates container names with comma-separated device lists, read
            ' in pairs; a blank list returns an empty collection.
            If String.IsNullOrWhiteSpace(model.BrowseList) Then Return netNeighborhood
            Dim neighborhoodInfo As IEnumerable(Of String) = model.BrowseList.Split({";"},
                                                                                    StringSplitOptions.RemoveEmptyEntries)
            Try
                ' For example, "G;0A,0B;H;xC" gives container G with children A and B, and
                ' container H with no children, because "xC" does not start with a digit.
                For i As Integer = 0 To neighborhoodInfo.Count - 1 Step 2
                    If String.IsNullOrEmpty(neighborhoodInfo.ElementAt(i)) Then Continue For
                    ' With an odd number of entries the last name has no device list, so ElementAt
                    ' throws and the catch returns the containers built so far.
                    Dim devices As IEnumerable(Of String) = neighborhoodInfo.ElementAt(i + 1).Split({","},
                                                                                                    StringSplitOptions.
                                                                                                        RemoveEmptyEntries)
                    Dim container As New NetworkNeighborhoodDevice()
                    container.Type = NetworkNeighborhoodDeviceType.Container
                    container.Name = neighborhoodInfo.ElementAt(i)
                    Dim deviceType As Integer
                    For Each device In devices
                        ' The first character is the device type digit and the rest is the name;
                        ' each child records its container's name for MapNetworkDriveAction.
                        If Integer.TryParse(device.Substring(0, 1), deviceType) Then
                            container.Children.Add(
                                                  New NetworkNeighborhoodDevice _
                                                  With {.Type = CType(deviceType, NetworkNeighborhoodDeviceType),
                                                   .Name = device.Substring(1),
                                                   .ParentName = container.Name})
                        End If
                    Next
                    netNeighborhood.Add(container)
                Next
                Return netNeighborhood
            Catch ex As Exception
                LogEvent(
                    $"Computer Screen: Network: Maximized: GetNetworkNeighborhood: Error parsing {model.BrowseList} for computer {ObjectId} ({ex.Message})")
                Return netNeighborhood
            End Try
        End Function

        Private Async Sub ModifiedRemoteCommandHandler(ByVal message As ModifiedMessage)
            ' Only completed commands are handled; other statuses are ignored.
            If message.RemoteCommandStatus = RemoteCommandStatus.Completed Then
                Select Case message.RemoteCommandId
                    Case RemoteCommandIDs.ResendInventorySummary
                        ' The four parsed lists are dropped for the command's target even when
                        ' another computer is shown, so they are rebuilt from the depot the next
                        ' time it is viewed; only the shown computer reloads now, with fresh data
                        ' and no throttle.
                        UtilityMethods.TryRemove(_localShares, message.TargetId)
                        UtilityMethods.TryRemove(_openPorts, message.TargetId)
                        UtilityMethods.TryRemove(_dnsLists, message.TargetId)
                        UtilityMethods.TryRemove(_networkNeighborhoods, message.TargetId)
                        If ObjectId = message.TargetId Then
                            Await Load(True, True)
                        End If
                    Case Else
                        ' A completed share or unshare does not edit the list directly. It
                        ' requests a network inventory resend for the target, and that resend's
                        ' completion leads back to the case above.
                        If {RemoteCommandIDs.Share_Directory, RemoteCommandIDs.Unshare_Directory}.Contains(
                                message.RemoteCommandId) Then
                            InventoryCommand.Execute(message.TargetId)
                        End If

                End Select
            End If
        End Sub

#Region "SetProperties"
        Protected Overrides Async Function SetProperties(Optional ByVal getNewData As Boolean = False,
                                                         Optional ByVal ignoreThrottle As Boolean = False) As Task

            ' Records when data was last requested, even if loading then fails.
            DataAccessDate = Date.Now
            Try
                Dim uow = GetUnitOfWork()
                Dim getTasks As New List(Of Task)
                ' The id is captured so continuations store results under the computer shown when
                ' loading started, even if ObjectId changes before they finish.
                Dim id As Integer = ObjectId
                ' Continuations run on the UI context when one exists, so the cache dictionaries
                ' and the collections they hold are changed on the thread the view uses; without a
                ' context they use the current scheduler.
                Dim uiScheduler As TaskScheduler =
                    If(System.Threading.SynchronizationContext.Current IsNot Nothing,
                       TaskScheduler.FromCurrentSynchronizationContext(), TaskScheduler.Current)
                ' Cards, netmask and inventory date are fetched only when missing for this id or
                ' when getNewData asks for fresh data.
                If Not _networkCards.ContainsKey(ObjectId) OrElse getNewData Then
                    getTasks.Add(
                        GetNetworkCards(uow) _
                        .ContinueWith(Sub(getTask) _
                            UtilityMethods.AddReplace(_networkCards, id, getTask.Result), uiScheduler))
                End If
                ' The depot refresh runs every time, and it bypasses its throttle only when
                ' getNewData and ignoreThrottle are both set.
                getTasks.Add(Depot.RefreshComputerAsync(ObjectId, getNewData AndAlso ignoreThrottle))
                If Not _netMasks.ContainsKey(ObjectId) OrElse getNewData Then
                    getTasks.Add(
                        GetNetMask(uow) _
                        .ContinueWith(Sub(getTask) _
                            UtilityMethods.AddReplace(_netMasks, id, getTask.Result), uiScheduler))
                End If
                If Not _inventoryDates.ContainsKey(ObjectId) OrElse getNewData Then
                    getTasks.Add(
                        UtilityMethods.GetLastInventoryRunDate(id, RemoteCommandIDs.ResendInventorySummary) _
                        .ContinueWith(Sub(getTask) _
                            UtilityMethods.AddReplace(_inventoryDates, id, getTask.Result), uiScheduler))
                End If

                ' If a fetch faults, reading getTask.Result in its continuation rethrows, WhenAll
                ' fails, and the error is logged while entries from other finished fetches stay
                ' stored.
                Await Task.WhenAll(getTasks.ToArray)
            Catch ex As Exception
                UtilityMethods.LogException("NetworkMaximizedTile.SetProperties", ex, False)
            Finally
                ' Notifications run in Finally so the view rereads its properties even after a
                ' failed load.
                Me.NotifyViewPropertiesChanged()
                Me.NotifyViewPropertiesChanged(Of Computer)()
            End Try

        End Function

        Private Async Function GetNetworkCards(ByVal uow As IUnitOfWork) As _
            Task(Of ObservableCollection(Of NetworkCardViewModel))
            Dim result As New ObservableCollection(Of NetworkCardViewModel)

            ' Loads the inventory cards whose ComputerId matches the current computer and wraps
            ' each one in a view model, in query order.
            Dim networkCards As IList(Of InventoryNetworkCard) =
                        Await uow.InventoryNetworkCards.GetAll() _
                        .Where(Function(n) n.ComputerId = ObjectId) _
                        .ToListAsync

            For Each networkCard As InventoryNetworkCard In networkCards
                Dim devices = Await uow.InventoryDevices.GetAll() _
                     .Where(Function(d) d.PNPDeviceId = networkCard.PnPDeviceId) _
                     .ToListAsync
                result.Add(New NetworkCardViewModel(networkCard))
            Next
            Return result
        End Function

        Private Async Function GetNetMask(ByVal uow As IUnitOfWork) As Task(Of String)
            Dim model As Computer = Nothing
            If Not Depot.Computers.TryGetValue(ObjectId, model) Then Return "--"

            Dim ipNetMask As System.Net.IPAddress = Nothing
            ' Only the first card with a matching MAC is used.
            Dim localAddress As InventoryNetworkCard =
                Await uow.InventoryNetworkCards.GetAll().Where(Function(n) n.MAC = model.MAC).
                    FirstOrDefaultAsync()

            If localAddress Is Nothing Then
                Return "--"
            End If

            Return If(System.Net.IPAddress.TryParse(localAddress.NetMask, ipNetMask), localAddress.NetMask, "--")
        End Function

#End Region

#End Region

    End Class
End Namespace
