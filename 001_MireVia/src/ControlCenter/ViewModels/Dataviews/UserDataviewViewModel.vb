' Lists users in a grid, either every user or the users of one folder, sorted by name. At
' construction it subscribes to user created, deleted and modified messages. Each handler decides
' whether the shown list could be affected, and if so starts a timed action whose Refresh posts
' the base RefreshCommand to the UI dispatcher. Header buttons, the row context menu and the key
' bindings are built on first access and cached. The add, delete and open commands wrap permission
' commands looked up by Guid, so they act on the current target key or the current selection.
' Dispose removes the message registrations.
Imports System.Windows.Input
Imports EvvaLin.Api
Imports EvvaLin.Interfaces.Localization
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Controls.ComboButton
Imports IxbeDor.Controls.ComboButton.Classes
Imports IxbeDor.Controls.ComboButton.Interfaces
Imports IxbeDor.Controls.GridControl.Classes
Imports IxbeDor.Controls.GridControl.Enums
Imports IxbeDor.Interfaces
Imports MireVia.Commands
Imports MireVia.Localization
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Interfaces

Namespace ControlCenter.ViewModels.Dataviews
    Public Class UserDataviewViewModel
        Inherits BaseVolatileGridControlViewModel(Of EvvaLin.Models.User)

#Region " Constructor "

        Public Sub New(dal As IControlCenterDAL, windowService As IxbeDor.Services.WindowService.Interfaces.IWindowService)
            MyBase.New(Constants.UserGridControlGuid, Nothing, ColumnMenuItem.ShowRefresh, True, True, False)
            _dal = dal
            _windowService = windowService

            ' Register for a new user created event
            MessageService.Register(Of IObjectCreatedEventMessage(Of EvvaLin.Models.User))(Me, Nothing, AddressOf HandleIObjectCreatedEventMessage)

            ' Register for a user deleted event
            MessageService.Register(Of IObjectDeletedEventMessage(Of EvvaLin.Models.User))(Me, Nothing, AddressOf HandleIObjectDeletedEventMessage)

            ' Register for a user modified event
            MessageService.Register(Of IObjectModifiedEventMessage(Of EvvaLin.Models.User))(Me, Nothing, AddressOf HandleIObjectModifiedEventMessage)

            ' The handlers never refresh directly; they only start this action, which is their
            ' single route to Refresh.
            _timedRefresh = New TimedAction(500, AddressOf Refresh)
        End Sub

#End Region

#Region " Private Declarations "

        Private _dal As IControlCenterDAL
        Private _windowService As IxbeDor.Services.WindowService.Interfaces.IWindowService
        Private _timedRefresh As TimedAction

#Region " Services "

        ''' <summary>
        ''' Both services are process-wide instances, so registrations made through MessageService
        ''' outlive this object until Dispose deregisters it.
        ''' </summary>
        Private ReadOnly Property LocalizationService As ILocalizationService = Localization.LocalizationService.Instance
        Private ReadOnly Property MessageService As IMessagingService = MessagingService.MessagingService.Instance

#End Region

#Region " Context Menu "

        Private _contextGenerator As ContextMenuService.ContextMenuService
#End Region

#End Region

#Region " Overridden Properties "

        Public Overrides ReadOnly Property EmptyResultDisplayMessage As String
            Get
                Return "There are currently no users to display"
            End Get
        End Property

#Region " Show Empty Result Image "

        Public Overrides ReadOnly Property ShowEmptyResultImage As Boolean
            Get
                Return False
            End Get
        End Property

#End Region

        Private ReadOnly Property FileName As String
            Get
                Return "UserDataviewViewModel"
            End Get
        End Property

        ''' <summary>
        ''' Created on first use with the DAL assigned in the constructor, so it must not be read
        ''' before construction has set _dal.
        ''' </summary>
        Private ReadOnly Property ContextGenerator As ContextMenuService.ContextMenuService
            Get
                If _contextGenerator Is Nothing Then _contextGenerator = New ContextMenuService.ContextMenuService(_dal)
                Return _contextGenerator
            End Get
        End Property

#Region " Columns "

        Private _columns As IEnumerable(Of GridColumn)

        ''' <summary>
        ''' Built once and reused; Folder.Name is a nested property path read from each user's
        ''' Folder.
        ''' </summary>
        Public Overrides ReadOnly Property Columns As IEnumerable(Of GridColumn)
            Get
                If _columns Is Nothing Then
                    _columns = {
                        New GridColumn() With {
                           .Header = "Name",
                           .PropertyName = "Name",
                           .IsDefault = True,
                           .Order = 0
                        },
                        New GridColumn() With {
                           .Header = "Folder",
                           .PropertyName = "Folder.Name",
                           .IsDefault = True,
                           .Order = 1
                        }
                    }
                End If
                Return _columns
            End Get
        End Property

#End Region

#Region " Row Menu Items "

        Private _rowMenuItems As IEnumerable(Of IContextMenuItem)

        Public Overrides ReadOnly Property RowMenuItems As IEnumerable(Of IContextMenuItem)
            Get
                ' The tree is built from Selection as it is at the first read and stays cached
                ' until ReloadButtonsAndContextMenus rebuilds it.
                If _rowMenuItems Is Nothing Then _rowMenuItems = ContextGenerator.BuildContextMenuTreeForTarget(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.User, Selection)
                Return _rowMenuItems
            End Get
        End Property

#End Region

#Region " Row Double Click Command "

        Private _openUserCommand As IPermissionCommand

        ''' <summary>
        ''' Each read returns a new RelayCommand over the cached open command, with Selection(0)
        ''' captured as its parameter at the time of the read.
        ''' </summary>
        Public Overrides ReadOnly Property RowDoubleClickCommand As IPermissionCommand
            Get
                If _openUserCommand Is Nothing Then
                    _openUserCommand = CommandHelpers.GetPermissionCommand(Constants.UserOpenCommandGuid)
                End If
                Return New RelayCommand(AddressOf _openUserCommand.Execute, AddressOf _openUserCommand.CanExecute, AddressOf _openUserCommand.MayExecute, _openUserCommand.MayExecuteChanges, If(Selection(0) IsNot Nothing, Selection(0), Nothing))
            End Get
        End Property

#End Region

#Region " Key Bindings "

        Private _keyBindings As IEnumerable(Of KeyBinding)

        ''' <summary>
        ''' The Delete key is bound to the RelayCommand that DeleteCommand returns at the first
        ''' read, and that binding is then reused. This works because that command reads Selection
        ''' only when it executes.
        ''' </summary>
        Public Overrides ReadOnly Property KeyBindings As IEnumerable(Of KeyBinding)
            Get
                If _keyBindings Is Nothing Then
                    _keyBindings = {
                        New KeyBinding(DeleteCommand, Key.Delete, ModifierKeys.None)
                    }
                End If
                Return _keyBindings
            End Get
        End Property
#End Region

#Region " Header Items "

        Private _headerItems As IBindableCollection(Of IComboButtonViewModel)

        ''' <summary>
        ''' The header buttons available for this object type
        ''' </summary>
        Public Overrides ReadOnly Property HeaderItems As IBindableCollection(Of IComboButtonViewModel)
            Get
                If _headerItems Is Nothing Then
                    _headerItems = GetHeaderButtons()
                End If
                Return _headerItems
            End Get
        End Property

#End Region

#Region " Delete Command "

        Private _deleteCommand As IPermissionCommand

        Public ReadOnly Property DeleteCommand As IPermissionCommand
            Get
                If _deleteCommand Is Nothing Then
                    _deleteCommand = CommandHelpers.GetPermissionCommand(Constants.UserDeleteCommandGuid)
                End If
                ' The parameter is Nothing because the three delegates ignore it and pass the
                ' whole current Selection. Delete therefore acts on every row selected at the
                ' moment it runs.
                Return New RelayCommand(AddressOf DeleteCommandExecute, AddressOf DeleteCommandCanExecute, AddressOf DeleteCommandMayExecute, _deleteCommand.MayExecuteChanges, Nothing)
            End Get
        End Property

        Private Sub DeleteCommandExecute(param As Object)
            _deleteCommand.Execute(Selection)
        End Sub

        Private Function DeleteCommandCanExecute(param As Object) As Boolean
            Return _deleteCommand.CanExecute(Selection)
        End Function

        Private Function DeleteCommandMayExecute(param As Object) As Boolean
            Return _deleteCommand.MayExecute(Selection)
        End Function

#End Region

#Region " Add Command "

        Private _addCommand As IPermissionCommand

        Public ReadOnly Property AddCommand As IPermissionCommand
            Get
                If _addCommand Is Nothing Then
                    _addCommand = CommandHelpers.GetPermissionCommand(Constants.UserCreateCommandGuid)
                End If
                Return New RelayCommand(AddressOf AddCommandExecute, AddressOf AddCommandCanExecute, AddressOf AddCommandMayExecute, _addCommand.MayExecuteChanges, Nothing)
            End Get
        End Property

        Private Sub AddCommandExecute(param As Object)
            ' Passes the target's key, or 0 when there is no target, so the create command knows
            ' which folder key it is working in. The same key expression is used for execute,
            ' can-execute and may-execute so all three agree.
            _addCommand.Execute(If(Target Is Nothing, 0, CType(Target, IKeyedItem).Key))
        End Sub

        Private Function AddCommandCanExecute(param As Object) As Boolean
            Return _addCommand.CanExecute(If(Target Is Nothing, 0, CType(Target, IKeyedItem).Key))
        End Function

        Private Function AddCommandMayExecute(param As Object) As Boolean
            Return _addCommand.MayExecute(If(Target Is Nothing, 0, CType(Target, IKeyedItem).Key))
        End Function

#End Region

#Region " Buttons & Menus "

        ''' <summary>
        ''' The built-in add button is added only when the user has both the dispatch and
        ''' create-ticket system permissions. Plug-in items whose GridControlGuid matches this
        ''' grid's Guid are then appended in Header order. Both are added with False as the second
        ''' argument.
        ''' </summary>
        Private Function GetHeaderButtons() As BindableCollection(Of IComboButtonViewModel)
            Dim result As New BindableCollection(Of IComboButtonViewModel)

            Try

                ' Get the add button
                If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Use_Dispatch) AndAlso g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Create_Ticket) Then
                    result.Add(New ComboButtonViewModel(AddCommand, LocalizationService.GetString("Global", "Add", True), Guid.Empty, 0), False)
                End If

                ' Build a dictionary from currently loaded plug-ins
                Dim loadedButtons As New Dictionary(Of Guid, IxbeDor.Integrations.Interfaces.IGridControlHeaderItem)
                ' When a plug-in Guid repeats, only the first item with that Guid is kept.
                For Each item As IxbeDor.Integrations.Interfaces.IGridControlHeaderItem In modMain.objPlugin.GridControlHeaderItems
                    If item.GridControlGuid = Guid AndAlso Not loadedButtons.ContainsKey(item.Guid) Then
                        loadedButtons.Add(item.Guid, item)
                    End If
                Next

                ' Get the items for this grid control guid and order them alphabetically
                Dim items = loadedButtons.Values.Where(Function(i) i.GridControlGuid = Guid).OrderBy(Function(i) i.Header)

                For Each item In items
                    result.Add(item, False)
                Next

            Catch ex As Exception
                ' Logs under the method name "BuildButtons". Whatever was added before the failure
                ' is still returned, so the header may show only the add button.
                g_Logger.LogEvent(String.Format(
                            "Error in: {0}, method: {1}, message: {2}",
                            FileName,
                            "BuildButtons",
                            ex.Message), EventLogEntryType.Error, 1, False)
            End Try
            Return result
        End Function

#End Region

#End Region

#Region " Events "

#Region " IObjectCreatedEventMessage "

        ''' <summary>
        ''' Handles the event when a new user is created
        ''' </summary>
        Private Sub HandleIObjectCreatedEventMessage(message As IObjectCreatedEventMessage(Of EvvaLin.Models.User))
            ' A root target, or a key below 1, means the grid shows all users, so any new user
            ' changes the list and a refresh is started.
            If Target.Type = EvvaLin.Interfaces.ManagedType.Root OrElse CType(Target, IKeyedItem).Key < 1 Then
                _timedRefresh.Start()
                Return
            End If
            Dim folderId As Integer = -1
            ' When the new user's folder is missing, its Id does not parse as an integer, or the
            ' Id is negative, the handler cannot tell where the user belongs, so it refreshes
            ' anyway.
            If message.Item.Folder Is Nothing OrElse Not Integer.TryParse(message.Item.Folder.Id, folderId) OrElse folderId < 0 Then
                _timedRefresh.Start()
                Return
            End If
            ' The string folder Id is compared with the target key. For example, Folder.Id "12"
            ' with target key 12 refreshes, while Folder.Id "7" with key 12 is ignored.
            If folderId = CType(Target, IKeyedItem).Key Then
                _timedRefresh.Start()
            End If
        End Sub

#End Region

#Region " IObjectDeletedEventMessage "

        ''' <summary>
        ''' A deletion can only change a folder view if the deleted user is currently loaded, so the
        ''' handler checks Items by Id.
        ''' </summary>
        Private Sub HandleIObjectDeletedEventMessage(message As IObjectDeletedEventMessage(Of EvvaLin.Models.User))
            ' There is no Return here, so in the all-users view the loop below still runs and may
            ' start the timer again.
            If Target.Type = EvvaLin.Interfaces.ManagedType.Root OrElse CType(Target, IKeyedItem).Key < 1 Then
                _timedRefresh.Start()
            End If
            For Each user As EvvaLin.Models.User In Items
                If user.Id = message.Item.Id Then
                    _timedRefresh.Start()
                    Return
                End If
            Next
        End Sub

#End Region

#Region " IObjectModifiedEventMessage "

        Private Sub HandleIObjectModifiedEventMessage(message As IObjectModifiedEventMessage(Of EvvaLin.Models.User))
            ' With nothing loaded there are no rows to compare against, so the same folder test as
            ' for created users decides whether the modified user now belongs here.
            If Items Is Nothing OrElse Items.Count < 1 Then
                If Target.Type = EvvaLin.Interfaces.ManagedType.Root OrElse CType(Target, IKeyedItem).Key < 1 Then
                    _timedRefresh.Start()
                    Return
                End If
                Dim folderId As Integer = -1
                If message.Item.Folder Is Nothing OrElse Not Integer.TryParse(message.Item.Folder.Id, folderId) OrElse folderId < 0 Then
                    _timedRefresh.Start()
                    Return
                End If
                If folderId = CType(Target, IKeyedItem).Key Then
                    _timedRefresh.Start()
                    Return
                End If
            Else
                ' With rows loaded, only a loaded user matching the message's Id can trigger a
                ' refresh. The refresh happens when its name or folder differs from the loaded
                ' copy.
                For Each user As EvvaLin.Models.User In Items
                    If user.Id = message.Item.Id Then
                        If user.Name <> message.Item.Name Then
                            _timedRefresh.Start()
                            Return
                        End If
                        ' Assume they are in the same directory - item was either in this dir and didn't move or is now moved into this dir so this has been updated by the NewData event.
                        If user.Folder Is Nothing AndAlso message.Item.Folder Is Nothing Then
                            Return
                        ElseIf user.Folder Is Nothing AndAlso message.Item.Folder IsNot Nothing OrElse user.Folder IsNot Nothing AndAlso message.Item.Folder Is Nothing Then
                            _timedRefresh.Start()
                            Return
                        ElseIf user.Folder.Id <> message.Item.Folder.Id Then
                            _timedRefresh.Start()
                            Return
                        End If
                    End If
                Next
            End If

        End Sub

#End Region

#End Region

#Region " Methods "

        ''' <summary>
        ''' Rebuilds both cached collections from the current Selection and permissions. It then
        ''' raises change notifications so bound controls read the new header items and row menu
        ''' items.
        ''' </summary>
        Private Sub ReloadButtonsAndContextMenus()
            _rowMenuItems = ContextGenerator.BuildContextMenuTreeForTarget(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.User, Selection)
            _headerItems = GetHeaderButtons()
            NotifyPropertyChanged(NameOf(HeaderItems))
            NotifyPropertyChanged(NameOf(RowMenuItems))
        End Sub

        ''' <summary>
        ''' Refresh the grid and controls and buttons 
        ''' </summary>
        Private Sub Refresh()
            ' Ensure we refresh from the UI thread
            System.Windows.Application.Current.Dispatcher.BeginInvoke(Sub() RefreshCommand.Execute(Nothing))
        End Sub

        ''' <summary>
        ''' The base class is disposed first. Deregistering through the same singleton used in the
        ''' constructor stops the handlers from firing for a disposed grid.
        ''' </summary>
        Protected Overrides Sub Dispose(disposing As Boolean)
            MyBase.Dispose(disposing)
            If disposing Then
                MessagingService.MessagingService.Instance.Deregister(Me)
            End If
        End Sub
#End Region

#Region " Async "

        ''' <summary>
        ''' Gets the count of current loaded items
        ''' </summary>
        Public Overrides Async Function GetCount() As Task(Of Integer)
            Try
                ' Counts by the target key; on any failure the error is logged and 0 is returned
                ' as the count.
                Return Await _dal.GetUserCountForFolderAsync(CType(Target, IKeyedItem).Key)
            Catch ex As Exception
                g_Logger.LogEvent(String.Format(
                            "Error in: {0}, method: {1}, message: {2}",
                            FileName,
                            NameOf(GetCount),
                            ex.Message), EventLogEntryType.Error, 1, False)
            End Try
            Return 0
        End Function

        ''' <summary>
        ''' Builds the folder items based off the target
        ''' </summary>
        Public Overrides Async Function GetItems() As Task(Of IEnumerable(Of EvvaLin.Models.User))
            Try
                ' IsLoaded becomes True as soon as loading starts, not after the data arrives,
                ' while IsLoading tracks the fetch itself.
                IsLoading = True
                IsLoaded = True
                ' A root target or key 0 loads every user; any other key loads that folder's
                ' users. Both results are ordered by Name.
                If Target.Type = EvvaLin.Interfaces.ManagedType.Root OrElse CType(Target, IKeyedItem).Key = 0 Then
                    Dim users = Await _dal.GetAllUsersAsync()
                    Return users.OrderBy(Function(order As EvvaLin.Models.User) order.Name)
                Else
                    Dim users = Await _dal.GetUsersForFolderAsync(CType(Target, IKeyedItem).Key)
                    Return users.OrderBy(Function(order As EvvaLin.Models.User) order.Name)
                End If
            Finally
                ' Runs on success and on failure, so IsLoading never stays True and listeners to
                ' Items are notified after every fetch attempt.
                IsLoading = False
                NotifyPropertyChanged(NameOf(Items))
            End Try
        End Function

#End Region

    End Class
End Namespace
