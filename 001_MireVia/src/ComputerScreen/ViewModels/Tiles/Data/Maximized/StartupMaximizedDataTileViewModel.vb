' Shows and acts on the auto-startup entries of one computer, the one identified by ObjectId, in a
' maximized data tile. SetProperties loads the entry list and the last inventory date into
' dictionaries keyed by ObjectId, so data for computers already shown stays cached until
' getNewData asks for a reload. Each command action loops over Selection and publishes one remote
' command message per item through MessagingService, or opens a cross-reference window per item.
' Nothing here changes the local lists after a command is sent. Instead, the constructor
' subscribes to ModifiedMessage, and a completed startup-info request for the current computer
' triggers a full reload.
Imports System.Collections.ObjectModel
Imports System.ServiceProcess
Imports System.Web.Services.Description
Imports System.Windows.Input
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Repositories.REST
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.ComputerScreen.Enums
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.Controls
Imports MireVia.ComputerScreen.Interfaces
Imports MireVia.ComputerScreen.Interfaces.ComputerScreen.Interfaces
Imports MireVia.Localization
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Constants
Imports MireVia.MessagingService.InternalCommands.RemoteCommand
Imports MireVia.MessagingService.Interfaces
Imports MireVia.MessagingService.RemoteCommands
Imports EvvaLinCommon
Imports EvvaLinCommon.PermissionsManager
Imports IxbeDor
Imports IxbeDor.Services
Imports EvvaLinCommon.ManagedEnums

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized

    Partial Public Class StartupMaximizedDataTileViewModel
        Inherits ComputerScreenMaximizedDataTileViewModelBase

        ''' <summary>
        ''' Holds the entries currently selected in the view. Every action and every Can property
        ''' below reads it when called, so an empty selection makes the actions send nothing and the
        ''' Can properties return False.
        ''' </summary>
        Private ReadOnly _selection As New ObservableCollection(Of AutoStartupViewModel)
        ''' <summary>
        ''' Keyed by ObjectId so one instance can keep lists for several computers. An entry is
        ''' added the first time SetProperties runs for an id and is replaced only when getNewData
        ''' is True.
        ''' </summary>
        <DataTileBackingField>
        Private ReadOnly _autoStartups As IDictionary(Of Int32, ObservableCollection(Of AutoStartupViewModel)) =
                New Dictionary(Of Int32, ObservableCollection(Of AutoStartupViewModel))
        ''' <summary>
        ''' Stores the last startup-info inventory run per ObjectId. A stored Nothing is kept as a
        ''' valid entry, and InventoryDate shows it as "--".
        ''' </summary>
        <DataTileBackingField>
        Private ReadOnly _inventoryDates As IDictionary(Of Int32, DateTime?) = New Dictionary(Of Int32, DateTime?)


        'Commands
        Private ReadOnly _editValueCommand As ICommand = New RelayCommand(AddressOf EditValueAction)
        ''' <summary>
        ''' Each RelayCommand wraps a private action. Only SearchStartupItemAction uses its
        ''' parameter; all other actions work from Selection and ObjectId alone.
        ''' </summary>
        Private ReadOnly _deleteValueCommand As ICommand = New RelayCommand(AddressOf DeleteValueAction)
        Private ReadOnly _deleteFileAndValueCommand As ICommand = New RelayCommand(AddressOf DeleteFileAndValueAction)
        Private ReadOnly _killAndDeleteCommand As ICommand = New RelayCommand(AddressOf KillAndDeleteAction)
        Private ReadOnly _killAndDeleteParentCommand As ICommand = New RelayCommand(AddressOf KillAndDeleteParentAction)
        Private ReadOnly _deleteOnBootCommand As ICommand = New RelayCommand(AddressOf DeleteOnBootAction)
        Private ReadOnly _crossReferenceLocationCommand As ICommand = New RelayCommand(AddressOf CrossReferenceLocationAction)
        Private ReadOnly _crossReferenceClientCommand As ICommand = New RelayCommand(AddressOf CrossReferenceClientAction)
        Private ReadOnly _crossReferenceAllClientsCommand As ICommand = New RelayCommand(AddressOf CrossReferenceAllClientsAction)
        Private ReadOnly _resendStartupCommand As ICommand = New RelayCommand(AddressOf ResendStartupAction)
        Private ReadOnly _searchStartupItemCommand As ICommand = New RelayCommand(AddressOf SearchStartupItemAction)


        Public Sub New(
                generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory,
                dialogService As IDialogService)
            ' The base constructor receives the computer info, the unit-of-work factory and the
            ' dialog service, which the actions later read as GeneralComputerInfo,
            ' UnitOfWorkFactory and DialogService.
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)

            ' Registering with a Nothing token routes every ModifiedMessage here.
            ' ReceivedModifiedCommand does its own filtering by target, command id and status.
            MessagingService.Register(Of ModifiedMessage)(Me, Nothing, AddressOf ReceivedModifiedCommand)
        End Sub

        Public ReadOnly Property Selection As ObservableCollection(Of AutoStartupViewModel)
            Get
                Return _selection
            End Get
        End Property

        Public ReadOnly Property CanEditValue As Boolean
            Get
                ' True when at least one selected entry is not a service. For example, a selection
                ' holding one service and one registry entry still returns True.
                Return Selection.Any(Function(s) s.LocationType <> AutoStartupLocationType.Services)
            End Get
        End Property

        Public ReadOnly Property CanDeleteValue As Boolean
            Get
                ' Needs both a non-service entry and an entry whose removal type is not
                ' CreateAndRenameValueAndDA. The two may be different items, because each Any is
                ' checked separately.
                Return CanEditValue AndAlso Selection.Any(Function(s) s.RemovalType <> AutoStartupRemovalType.CreateAndRenameValueAndDA)
            End Get
        End Property

        Public ReadOnly Property CanDeleteFileAndValue As Boolean
            Get
                ' True when any selected entry's removal type is neither CreateAndRenameValueAndDA
                ' nor RemoveValue. A selection made only of RemoveValue entries returns False;
                ' adding one DeleteFileAndValue entry makes it True.
                Return _
                    Selection.Any(
                        Function(s) _
                            Not ({AutoStartupRemovalType.CreateAndRenameValueAndDA _
                            , AutoStartupRemovalType.RemoveValue}.Contains(s.RemovalType)))
            End Get
        End Property

        Public ReadOnly Property CanKillAndDelete As Boolean
            Get
                ' Kill-and-delete uses exactly the same rule as delete file and value.
                Return CanDeleteFileAndValue
            End Get
        End Property

        Public ReadOnly Property CanKillAndDeleteParent As Boolean
            Get
                ' Only entries marked KillAllAndDeleteDirectory qualify, which matches the filter
                ' that KillAndDeleteParentAction applies.
                Return Selection.Any(Function(s) s.RemovalType = AutoStartupRemovalType.KillAllAndDeleteDirectory)
            End Get
        End Property

        Public ReadOnly Property CanDeleteOnBoot As Boolean
            Get
                ' Delete-on-boot also reuses the file-and-value rule.
                Return CanDeleteFileAndValue
            End Get
        End Property

        <DataboundViewProperty> Public ReadOnly Property AutoStartups As ObservableCollection(Of AutoStartupViewModel)
            Get
                ' Returns Nothing until SetProperties has stored a list for the current ObjectId,
                ' so a binding sees no collection before the first load.
                Return If(_autoStartups.ContainsKey(ObjectId), _autoStartups(ObjectId), Nothing)
            End Get
        End Property

        <DataboundViewProperty> Public ReadOnly Property InventoryDate As String
            Get
                If _inventoryDates.ContainsKey(ObjectId) Then
                    Dim lastInventoryDate = _inventoryDates(ObjectId)
                    ' Comparing the Date to Nothing tests for the default Date, so both a missing
                    ' value and an unset value fall back to "--".
                    If lastInventoryDate Is Nothing OrElse lastInventoryDate.Value = Nothing Then
                        Return "--"
                    Else
                        ' Otherwise shows the elapsed time between LTNow(True) and the stored run
                        ' date, formatted by TimeDifferenceInMinsHoursDays.
                        Return _
                            UtilityMethods _
                                .TimeDifferenceInMinsHoursDays(LTNow(True), lastInventoryDate.Value)
                    End If
                Else
                    Return "--"
                End If
            End Get
        End Property

        Public ReadOnly Property EditValueCommand As ICommand
            Get
                Return _editValueCommand
            End Get
        End Property

        Private Sub EditValueAction(Param As Object)
            ' Opens one dialog per selected entry, in order. Cancel ends the whole loop, but edits
            ' already published for earlier items stay sent.
            For Each item In Selection
                Dim vm = New EditValueModalViewModel(item.Value,
                                              "Enter Value:",
                                              False, Nothing, Nothing)
                If DialogService.ShowDialog(
                    LocalizationService.Instance.GetString("StartupTile", "EditValue", True),
                    IDialogService.DialogButtons.OkCancel, vm, Nothing) = IDialogService.DialogResult.Cancel Then
                    Return
                End If
                ' An unchanged value sends no command, so pressing OK without editing is a no-op
                ' for that item.
                If item.Value = vm.ReturnString Then Continue For

                ' An edit is encoded as a CreateAndRenameValueAndDA modification carrying the new
                ' text as a string-typed registry value.
                Dim editCommand As IMessage = _
                    RemoteCommandMessageEncoder.CreateRegistryModifcationRemoteCommandMessage(
                        ObjectId, TargetTypes.Computer, item, AutoStartupRemovalType.CreateAndRenameValueAndDA,
                        vm.ReturnString, RegistryDataTypes.rdtSTRING)
                MessagingService.Publish(editCommand)
            Next


        End Sub

        Public ReadOnly Property DeleteValueCommand As ICommand
            Get
                Return _deleteValueCommand
            End Get
        End Property

        Private Sub DeleteValueAction(Param As Object)
            ' Publishes one RemoveValue message per selected entry, with no new value and the
            ' string data type.
            For Each Item In Selection
                Dim removeCommand As IMessage =
                        RemoteCommandMessageEncoder.CreateRegistryModifcationRemoteCommandMessage(
                            ObjectId, TargetTypes.Computer, Item, AutoStartupRemovalType.RemoveValue, Nothing,
                            RegistryDataTypes.rdtSTRING)
                MessagingService.Publish(removeCommand)
            Next

        End Sub

        Public ReadOnly Property DeleteFileAndValueCommand As ICommand
            Get
                Return _deleteFileAndValueCommand
            End Get
        End Property

        Private Sub DeleteFileAndValueAction(Param As Object)
            ' Same loop as DeleteValueAction, but each message carries the DeleteFileAndValue
            ' removal type.
            For Each Item In Selection
                Dim removeCommand As IMessage =
                        RemoteCommandMessageEncoder.CreateRegistryModifcationRemoteCommandMessage(
                            ObjectId, TargetTypes.Computer, Item, AutoStartupRemovalType.DeleteFileAndValue, Nothing,
                            RegistryDataTypes.rdtSTRING)
                MessagingService.Publish(removeCommand)
            Next

        End Sub

        Public ReadOnly Property KillAndDeleteCommand As ICommand
            Get
                Return _killAndDeleteCommand
            End Get
        End Property

        Private Sub KillAndDeleteAction(Param As Object)
            ' Same loop, but with the KillAndDeleteFile removal type.
            For Each Item In Selection
                Dim removeCommand As IMessage =
                        RemoteCommandMessageEncoder.CreateRegistryModifcationRemoteCommandMessage(
                            ObjectId, TargetTypes.Computer, Item, AutoStartupRemovalType.KillAndDeleteFile, Nothing,
                            RegistryDataTypes.rdtSTRING)
                MessagingService.Publish(removeCommand)
            Next

        End Sub

        Public ReadOnly Property KillAndDeleteParentCommand As ICommand
            Get
                Return _killAndDeleteParentCommand
            End Get
        End Property

        Private Sub KillAndDeleteParentAction(sender As Object)
            ' Unlike the other delete actions, this filters the selection first. In a mixed
            ' selection, only the KillAllAndDeleteDirectory entries get a message.
            Dim items =
                    Selection.Where(Function(s) s.RemovalType = AutoStartupRemovalType.KillAllAndDeleteDirectory)
            For Each Item In items
                Dim removeCommand =
                        RemoteCommandMessageEncoder.CreateRegistryModifcationRemoteCommandMessage(
                            ObjectId, TargetTypes.Computer, Item, AutoStartupRemovalType.KillAllAndDeleteDirectory,
                            Nothing, RegistryDataTypes.rdtSTRING)
                MessagingService.Publish(removeCommand)
            Next
        End Sub

        Public ReadOnly Property DeleteOnBootCommand As ICommand
            Get
                Return _deleteOnBootCommand
            End Get
        End Property

        Private Sub DeleteOnBootAction(Param As Object)
            ' Same loop, but with the DeleteOnBoot removal type.
            For Each Item In Selection
                Dim removeCommand As IMessage =
                        RemoteCommandMessageEncoder.CreateRegistryModifcationRemoteCommandMessage(
                            ObjectId, TargetTypes.Computer, Item, AutoStartupRemovalType.DeleteOnBoot, Nothing,
                            RegistryDataTypes.rdtSTRING)
                MessagingService.Publish(removeCommand)
            Next

        End Sub

        Public ReadOnly Property CrossReferenceLocationCommand As ICommand
            Get
                Return _crossReferenceLocationCommand
            End Get
        End Property

        Private Sub CrossReferenceLocationAction(Param As Object)
            ' Each selected entry opens its own cross-reference window, scoped to the computer's
            ' location id. The location name is appended to the localized title.
            If Selection.Count = 0 Then Return
            For Each selected In Selection
                Dim nvm = New CrossReferenceModalViewModel(UnitOfWorkFactory, AutoStartupCrossReferenceType.Location,
                        selected.AutoDefId, GeneralComputerInfo.ComputerLocationId)
                DialogService.OpenWindow(
                    nvm, LocalizationService.Instance.GetString("StartupTile", "CrossReferenceTitle", True) & " " &
                        GeneralComputerInfo.ComputerLocation, False)
            Next
        End Sub

        Public ReadOnly Property CrossReferenceClientCommand As ICommand
            Get
                Return _crossReferenceClientCommand
            End Get
        End Property

        Private Sub CrossReferenceClientAction(Param As Object)
            ' Same as the location variant, but scoped to the computer's client id and titled with
            ' the client name.
            If Selection.Count = 0 Then Return
            For Each selected In Selection
                Dim nvm = New CrossReferenceModalViewModel(UnitOfWorkFactory, AutoStartupCrossReferenceType.Client,
                    selected.AutoDefId, GeneralComputerInfo.ComputerClientId)
                DialogService.OpenWindow(
                    nvm, LocalizationService.Instance.GetString("StartupTile", "CrossReferenceTitle", True) & " " &
                        GeneralComputerInfo.ComputerClient, False)
            Next
        End Sub

        Public ReadOnly Property CrossReferenceAllClientsCommand As ICommand
            Get
                Return _crossReferenceAllClientsCommand
            End Get
        End Property

        Private Sub CrossReferenceAllClientsAction(Param As Object)
            ' Uses the All scope and passes 0 as the scope id. The title suffix is the literal
            ' text " All Clients" rather than a computer property.
            If Selection.Count = 0 Then Return
            For Each selected In Selection
                Dim nvm = New CrossReferenceModalViewModel(UnitOfWorkFactory, AutoStartupCrossReferenceType.All,
                selected.AutoDefId, 0)
                DialogService.OpenWindow(
                    nvm, LocalizationService.Instance.GetString("StartupTile", "CrossReferenceTitle", True) & " All Clients",
                    False)
            Next
        End Sub

        Public ReadOnly Property ResendStartupCommand As ICommand
            Get
                Return _resendStartupCommand
            End Get
        End Property

        Private Sub ResendStartupAction(Param As Object)
            ' Stamps DataAccessDate, then asks the remote side to resend the AutoStartup
            ' inventory. The tile's data changes only when ReceivedModifiedCommand later sees a
            ' completed REQUEST_STARTUP_INFO for this ObjectId.
            DataAccessDate = Date.Now
            Dim resendMessage =
                     RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(
                         ObjectId, TargetTypes.Computer, EvvaLinCommon.ManagedEnums.InventoryTypes.AutoStartup)
            MessagingService.Publish(resendMessage)

        End Sub

        Public ReadOnly Property SearchStartupItemCommand As ICommand
            Get
                Return _searchStartupItemCommand
            End Get
        End Property

        Private Sub SearchStartupItemAction(sender As Object)
            ' The command parameter must implement ISearchEngineItem. Any other value, including
            ' Nothing, is ignored without error.
            If Not TypeOf sender Is ISearchEngineItem Then Return
            UtilityMethods.OpenSearchEngineForItem(CType(sender, ISearchEngineItem))
        End Sub

        Public ReadOnly Property CanEditValuePermission As Boolean
            Get
                ' Each permission property requires Edit access to this computer and a passing
                ' CheckCommand call. The four properties differ only in the number passed to
                ' CheckCommand, and AndAlso skips that check when Edit access is denied.
                If g_Permissions.ComputerAccess(ComputerPermissions.Edit, ObjectId) AndAlso g_CommandSec.CheckCommand(24) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        Public ReadOnly Property CanDeleteValuePermission As Boolean
            Get
                If g_Permissions.ComputerAccess(ComputerPermissions.Edit, ObjectId) AndAlso g_CommandSec.CheckCommand(39) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        Public ReadOnly Property CanDeleteOnBootPermission As Boolean
            Get
                If g_Permissions.ComputerAccess(ComputerPermissions.Edit, ObjectId) AndAlso g_CommandSec.CheckCommand(40) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        Public ReadOnly Property CanResendStartupInfoPermission As Boolean
            Get
                If g_Permissions.ComputerAccess(ComputerPermissions.Edit, ObjectId) AndAlso g_CommandSec.CheckCommand(19) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property


        Protected Overrides Async Function SetProperties(
                Optional getNewData As Boolean = False,
                Optional ignoreThrottle As Boolean = False _
                ) As Task

            ' DataAccessDate is stamped before loading, whether or not the load succeeds.
            DataAccessDate = Date.Now
            Try
                ' One unit of work serves the auto-startup query; the inventory date comes from a
                ' separate utility call.
                Dim uow = GetUnitOfWork()
                If Not _autoStartups.ContainsKey(ObjectId) Then
                    ' If GetAutoStartups throws, Add never runs and no key is stored, so the next
                    ' call retries as a first load. A failure here also skips the inventory-date
                    ' step, because both steps share one Try.
                    _autoStartups.Add(ObjectId, Await GetAutoStartups(uow))
                ElseIf getNewData Then
                    _autoStartups(ObjectId) = Await GetAutoStartups(uow)
                End If
                ' Same cache rule as above: load on first sight of an ObjectId, and reload only
                ' when getNewData is True.
                If Not _inventoryDates.ContainsKey(ObjectId) Then
                    _inventoryDates.Add(
                        ObjectId, Await _
                                          UtilityMethods.GetLastInventoryRunDate(
                                               ObjectId, RemoteCommandIDs.REQUEST_STARTUP_INFO))
                ElseIf getNewData Then
                    _inventoryDates(ObjectId) = Await _
                                                UtilityMethods.GetLastInventoryRunDate(
                                                    ObjectId, RemoteCommandIDs.REQUEST_STARTUP_INFO)
                End If
            Catch ex As Exception
                ' Exceptions are logged and not rethrown, so callers awaiting SetProperties never
                ' see a failed task from the loading steps.
                UtilityMethods.LogException("StartupMaximizedTile.SetProperties", ex, False)
            Finally
                ' Runs after success and after failure alike, so bound views re-read AutoStartups
                ' and InventoryDate. After a failed first load they see Nothing and "--".
                NotifyViewPropertiesChanged()
            End Try
        End Function

        Private Async Sub ReceivedModifiedCommand(param As Object)

            ' The registration in the constructor is for ModifiedMessage, so the cast matches what
            ' MessagingService delivers here.
            Dim command = DirectCast(param, ModifiedMessage)
            ' Messages are ignored unless all three hold: the target is the computer currently
            ' shown, the command is REQUEST_STARTUP_INFO, and its status is Complete. In-progress
            ' or failed statuses, or messages for other computers, change nothing.
            If command.TargetId <> ObjectId OrElse Not command.RemoteCommandId = RemoteCommandIDs.REQUEST_STARTUP_INFO OrElse
               Not command.RemoteCommandStatus = RemoteCommandStatus.Complete Then Return
            ' Load receives True for both of its arguments once a matching completion arrives.
            Await Load(True, True)

        End Sub

    End Class

End Namespace
