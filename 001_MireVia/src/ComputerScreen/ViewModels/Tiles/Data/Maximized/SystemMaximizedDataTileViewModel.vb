' Presents one managed computer's system details across four switchable pages and turns user
' actions into remote commands for that computer. Most display properties read the Computer record
' from Depot by ObjectId on every access. Operating-system rows, task lists, inventory dates and
' the current power profile are cached in dictionaries keyed by ObjectId. SetProperties must run
' for a computer before OperatingSystemItems, Tasks or InventoryDate return anything but their
' empty defaults, and it ends by raising the view-property notifications. Account, task and
' power-profile commands confirm with the user through DialogService and then publish encoded
' messages on MessagingService. A completed inventory resend for the same computer comes back
' through HandleRemoteCommandMessage and runs RefreshCommand.
Imports System.Collections.ObjectModel
Imports System.Windows.Data
Imports System.Windows.Input
Imports EvvaLinCommon.CommonEnums
Imports EvvaLinCommon.ManagedEnums
Imports EvvaLin.Data.Access.Models
Imports IxbeDor
Imports IxbeDor.Controls.SearchMenu.Classes
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.ViewModels.Tiles
Imports MireVia.ComputerScreen.Classes
Imports EvvaLinCommon
Imports MireVia.ComputerScreen.Controls
Imports MireVia.ComputerScreen.Attributes
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Interfaces.Localization
Imports MireVia.MessagingService
Imports MireVia.MessagingService.RemoteCommands
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized
    ''' <summary>
    ''' Per-computer lookups use ObjectId at the moment of each call, so every value follows
    ''' whichever computer ObjectId names when a binding reads it.
    ''' </summary>
    Public Class SystemMaximizedDataTileViewModel
        Inherits ComputerScreenMaximizedDataTileViewModelBase

#Region " Private variables "

        ''' <summary>
        ''' ChangePage maps each value to exactly one of the visibility flags below, while the
        ''' documentation map holds entries only for OperatingSystem and Users.
        ''' </summary>
        Private Enum SystemPage
            OperatingSystem
            Users
            Tasks
            Misc
        End Enum

        ''' <summary>
        ''' Set only by ChangePage.
        ''' </summary>
        Private Property Page As SystemPage

        ''' <summary>
        ''' Starts True so the operating-system page shows before any page command runs; the other
        ''' three flags start False, the same state ChangePage(OperatingSystem) produces.
        ''' </summary>
        Private _isOperatingSystemVisible As Boolean = True
        Public Property IsOperatingSystemVisible As Boolean
            Get
                Return _isOperatingSystemVisible
            End Get
            Set(value As Boolean)
                SetProperty(_isOperatingSystemVisible, value, "IsOperatingSystemVisible")
            End Set
        End Property

        Private _isUsersVisible As Boolean
        Public Property IsUsersVisible As Boolean
            Get
                Return _isUsersVisible
            End Get
            Set(value As Boolean)
                SetProperty(_isUsersVisible, value, "IsUsersVisible")
            End Set
        End Property

        Private _isTasksVisible As Boolean
        Public Property IsTasksVisible As Boolean
            Get
                Return _isTasksVisible
            End Get
            Set(value As Boolean)
                SetProperty(_isTasksVisible, value, "IsTasksVisible")
            End Set
        End Property

        Private _isMiscVisible As Boolean
        Public Property IsMiscVisible As Boolean
            Get
                Return _isMiscVisible
            End Get
            Set(value As Boolean)
                SetProperty(_isMiscVisible, value, "IsMiscVisible")
            End Set
        End Property


        ''' <summary>
        ''' The edit and delete task commands act on whatever this holds at the time; with it empty,
        ''' EditTaskAction and DeleteTaskAction publish nothing.
        ''' </summary>
        Private ReadOnly _selectedTasks As New ObservableCollection(Of ScheduledTaskViewModel)()
        Public ReadOnly Property SelectedTasks As ObservableCollection(Of ScheduledTaskViewModel)
            Get
                Return _selectedTasks
            End Get
        End Property

        ''' <summary>
        ''' The cached list and the ObjectId it was built for are kept as a pair, so PowerProfiles
        ''' rebuilds once ObjectId moves to another computer.
        ''' </summary>
        Private _powerProfiles As ObservableCollection(Of PowerProfileViewModel)
        Private _powerProfilesObjectId As Integer
        Public ReadOnly Property PowerProfiles As ObservableCollection(Of PowerProfileViewModel)
            Get
                ' The list is built once per computer and then served from the field. When no
                ' computer data is found, a fresh empty collection is returned and nothing is
                ' cached, so a later read can still build the list.
                If _powerProfiles IsNot Nothing AndAlso _powerProfilesObjectId = ObjectId Then Return _powerProfiles

                Dim model As Computer = Nothing
                If Not Depot.Computers.TryGetValue(ObjectId, model) Then Return New ObservableCollection(Of PowerProfileViewModel)

                _powerProfiles = New ObservableCollection(Of PowerProfileViewModel)
                _powerProfilesObjectId = ObjectId
                ' Entries are separated by '|' and each splits on ',' into Guid then Name;
                ' 'g1,Balanced|g2,Power saver|' gives two items, the trailing empty piece being
                ' dropped. An entry without a comma makes profile(1) throw
                ' IndexOutOfRangeException.
                For Each s As String In model.PowerProfiles.Split("|"c).Where(Function(item) Not String.IsNullOrEmpty(item))
                    Dim profile = s.Split(","c)
                    _powerProfiles.Add(New PowerProfileViewModel With {.Guid = profile(0), .Name = profile(1)})
                Next

                Return _powerProfiles
            End Get
        End Property

        ''' <summary>
        ''' Shared localization instance; every label and dialog text is looked up by section and
        ''' key at the point of use.
        ''' </summary>
        Private ReadOnly _localizer As ILocalizationService = MireVia.Localization.LocalizationService.Instance
        Private ReadOnly Property Localizer As ILocalizationService
            Get
                Return _localizer
            End Get
        End Property

        ''' <summary>
        ''' Each Can property needs both Execute access to this computer and a pass from
        ''' g_CommandSec for the named remote command; both checks run again on every read.
        ''' </summary>
        Public ReadOnly Property CanAddUser As Boolean
            Get
                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Execute, ObjectId) AndAlso g_CommandSec.CheckCommand(RemoteCommandIDs.Add_User) Then Return True
                Return False
            End Get
        End Property

        Public ReadOnly Property CanChangePassword As Boolean
            Get
                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Execute, ObjectId) AndAlso g_CommandSec.CheckCommand(RemoteCommandIDs.Change_Password) Then Return True
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Gated by the Change_Password command, as are CanResetPassword and CanMakeAdmin.
        ''' </summary>
        Public ReadOnly Property CanUnlockAccount As Boolean
            Get
                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Execute, ObjectId) AndAlso g_CommandSec.CheckCommand(RemoteCommandIDs.Change_Password) Then Return True
                Return False
            End Get
        End Property

        Public ReadOnly Property CanResetPassword As Boolean
            Get
                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Execute, ObjectId) AndAlso g_CommandSec.CheckCommand(RemoteCommandIDs.Change_Password) Then Return True
                Return False
            End Get
        End Property

        Public ReadOnly Property CanMakeAdmin As Boolean
            Get
                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Execute, ObjectId) AndAlso g_CommandSec.CheckCommand(RemoteCommandIDs.Change_Password) Then Return True
                Return False
            End Get
        End Property

        Public ReadOnly Property CanMakeTask As Boolean
            Get
                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Execute, ObjectId) AndAlso g_CommandSec.CheckCommand(RemoteCommandIDs.Add_New_Task) Then Return True
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Uses the same Add_New_Task check as CanMakeTask.
        ''' </summary>
        Public ReadOnly Property CanEditTask As Boolean
            Get
                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Execute, ObjectId) AndAlso g_CommandSec.CheckCommand(RemoteCommandIDs.Add_New_Task) Then Return True
                Return False
            End Get
        End Property

        Public ReadOnly Property CanResendInvestory As Boolean
            Get
                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Execute, ObjectId) AndAlso g_CommandSec.CheckCommand(RemoteCommandIDs.Resend_Inventory) Then Return True
                Return False
            End Get
        End Property

        Public ReadOnly Property CanChangePowerProfile As Boolean
            Get
                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Execute, ObjectId) AndAlso g_CommandSec.CheckCommand(RemoteCommandIDs.Powercfg_Profile) Then Return True
                Return False
            End Get
        End Property

#End Region

#Region " Backing Fields "

        ''' <summary>
        ''' Caches keyed by ObjectId. SetProperties fills the operating-system, task and
        ''' inventory-date entries, while _currentPowerProfiles is filled only by the
        ''' CurrentPowerProfile getter and setter.
        ''' </summary>
        <DataTileBackingField>
        Private _operatingSystemItemsLists As IDictionary(Of Integer, CompositeCollection) = New Dictionary(Of Integer, CompositeCollection)()
        <DataTileBackingField>
        Private _tasksLists As IDictionary(Of Integer, ObservableCollection(Of ScheduledTaskViewModel)) = New Dictionary(Of Integer, ObservableCollection(Of ScheduledTaskViewModel))()
        <DataTileBackingField>
        Private _currentPowerProfiles As Dictionary(Of Integer, PowerProfileViewModel) = New Dictionary(Of Integer, PowerProfileViewModel)()
        <DataTileBackingField>
        Private _inventoryDates As IDictionary(Of Integer, Date?) = New Dictionary(Of Integer, Date?)()

#End Region

#Region " Properties "

        <DataboundViewProperty(GetType(Computer))>
        Public ReadOnly Property OperatingSystemItems As CompositeCollection
            Get
                ' Returns Nothing until SetProperties has stored a list for this ObjectId. A
                ' stored value can itself be Nothing when GetOperatingSystemItems found no
                ' computer or hit an error.
                If _operatingSystemItemsLists.ContainsKey(ObjectId) Then
                    Return _operatingSystemItemsLists(ObjectId)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        <DataboundViewProperty()>
        Public ReadOnly Property Tasks As ObservableCollection(Of ScheduledTaskViewModel)
            Get
                ' Same rule as OperatingSystemItems: Nothing until SetProperties has stored this
                ' computer's list.
                If _tasksLists.ContainsKey(ObjectId) Then
                    Return _tasksLists(ObjectId)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        <DataboundViewProperty(GetType(Computer))>
        Public ReadOnly Property OverallWindowsScore As Decimal
            Get
                Dim model As Computer = Nothing
                If Depot.Computers.TryGetValue(ObjectId, model)
                    With model
                        ' A zero CPU score yields 0 without looking at the other scores. Otherwise
                        ' the result is the lowest of the five: CPU 7.2, D3D 6.5, Disk 5.9,
                        ' Graphics 6.1 and Memory 7.0 give 5.9. With no computer record the result
                        ' is also 0.
                        If .ScoreCPU = 0 Then Return 0
                        Return Math.Min(.ScoreCPU, Math.Min(.ScoreD3D, Math.Min(.ScoreDisk, Math.Min(.ScoreGraphics, .ScoreMemory))))
                    End With
                End If
                Return 0
            End Get
        End Property

        <DataboundViewProperty(GetType(Computer))>
        Public Property CurrentPowerProfile As PowerProfileViewModel
            Get
                ' Resolved once per computer and then served from the cache. A value put there by
                ' the setter is returned the same way, without consulting the computer record
                ' again.
                If Not _currentPowerProfiles.ContainsKey(ObjectId) Then
                    Dim model As Computer = Nothing
                    If Depot.Computers.TryGetValue(ObjectId, model)
                        ' Unlike PowerProfiles, empty pieces are not filtered and the test is a
                        ' substring match, so the first entry whose text contains
                        ' CurrentPwrProfile wins, whether it matches the GUID or the name part.
                        ' When nothing matches, nothing is cached and the getter returns Nothing,
                        ' so the search repeats on the next read.
                        For Each s As String In model.PowerProfiles.Split("|"c)
                            If s.Contains(model.CurrentPwrProfile)
                                Dim profile = s.Split(","c)
                                Dim v = New PowerProfileViewModel With {.Guid = profile(0), .Name = profile(1)}
                                _currentPowerProfiles.Add(ObjectId, v)
                                Exit For
                            End If
                        Next
                    Else
                        ' Missing computer data is logged on every such read and yields Nothing
                        ' without caching.
                        g_Logger.LogWarning($"No data for computer {ObjectId}")
                        Return Nothing
                    End If
                End If
                Dim current As PowerProfileViewModel = Nothing
                _currentPowerProfiles.TryGetValue(ObjectId, current)
                Return current
            End Get
            Set(value As PowerProfileViewModel)
                ' Overrides the cache for the current ObjectId only. ChangePowerProfileAction uses
                ' this to show the requested profile right after publishing the change.
                If Not _currentPowerProfiles.ContainsKey(ObjectId) Then
                    _currentPowerProfiles.Add(ObjectId, value)
                Else
                    _currentPowerProfiles(ObjectId) = value
                End If
                NotifyPropertyChanged()
            End Set
        End Property

        <DataboundViewProperty(GetType(Computer))>
        Public ReadOnly Property Users As ObservableCollection(Of UserViewModel)
            Get
                Dim model As Computer = Nothing
                If Depot.Computers.TryGetValue(ObjectId, model)
                    Dim accounts = model.UserAccounts
                    ' UserAccounts is a ':'-separated list; 'Admin:Guest:' gives two users. A new
                    ' collection is built on each read, and the result is Nothing when there is no
                    ' computer record.
                    Dim userArray = accounts.Split(":"c).Where(Function(s) Not String.IsNullOrEmpty(s)).Select(Function(s) New UserViewModel With {.Name = s})
                    Return New ObservableCollection(Of UserViewModel)(userArray)
                End If
                Return Nothing
            End Get
        End Property

        <DataboundViewProperty(GetType(Computer))>
        Public ReadOnly Property Ports As ObservableCollection(Of String)
            Get
                Dim model As Computer = Nothing
                If Depot.Computers.TryGetValue(ObjectId, model)
                    ' Ports sort as text, unlike IRQ, DMA and Addresses, which sort by number; in
                    ' text order '10' comes before '2'.
                    Dim portList = model.Parallel.Split(":"c).Where(Function(s) Not String.IsNullOrEmpty(s)).OrderBy(Function(s) s)
                    Return New ObservableCollection(Of String)(portList)
                End If
                Return Nothing
            End Get
        End Property

        <DataboundViewProperty(GetType(Computer))>
        Public ReadOnly Property IRQ As ObservableCollection(Of String)
            Get
                Dim model As Computer = Nothing
                If Depot.Computers.TryGetValue(ObjectId, model)
                    ' Entries sort by their Int64 value, so '10:2:' lists 2 before 10. The sort
                    ' runs while the collection is being built, so any non-numeric entry makes
                    ' Convert throw from this getter.
                    Dim ports = model.IRQ.Split(":"c).Where(Function(s) Not String.IsNullOrEmpty(s)).OrderBy(Function(s) Convert.ToInt64(s))
                    Return New ObservableCollection(Of String)(ports)
                End If
                Return Nothing
            End Get
        End Property

        <DataboundViewProperty(GetType(Computer))>
        Public ReadOnly Property DMA As ObservableCollection(Of String)
            Get
                Dim model As Computer = Nothing
                If Depot.Computers.TryGetValue(ObjectId, model)
                    ' Sorted as Int32 values; non-numeric text or a value outside Int32 range
                    ' throws while the collection is built.
                    Dim ports = model.DMA.Split(":"c).Where(Function(s) Not String.IsNullOrEmpty(s)).OrderBy(Function(s) Convert.ToInt32(s))
                    Return New ObservableCollection(Of String)(ports)
                End If
                Return Nothing
            End Get
        End Property

        <DataboundViewProperty(GetType(Computer))>
        Public ReadOnly Property Addresses As ObservableCollection(Of String)
            Get
                Dim model As Computer = Nothing
                If Depot.Computers.TryGetValue(ObjectId, model)
                    ' Same Int32 ordering and the same requirement that every entry converts to
                    ' Int32.
                    Dim ports = model.Address.Split(":"c).Where(Function(s) Not String.IsNullOrEmpty(s)).OrderBy(Function(s) Convert.ToInt32(s))
                    Return New ObservableCollection(Of String)(ports)
                End If
                Return Nothing
            End Get
        End Property

        <DataboundViewProperty()>
        Public ReadOnly Property InventoryDate As String
            Get
                ' Shows '--' when there is no stored entry, when the date is Nothing, or when it
                ' is DateTime.MinValue. Otherwise the text is the span between LTNow(True) and the
                ' stored run date, formatted by UtilityMethods.
                If _inventoryDates.ContainsKey(ObjectId) Then
                    Dim d = _inventoryDates(ObjectId)
                    If d.HasValue AndAlso d.Value <> DateTime.MinValue Then
                        Return UtilityMethods.TimeDifferenceInMinsHoursDays(LTNow(True), d.Value)
                    Else
                        Return "--"
                    End If
                Else
                    Return "--"
                End If
            End Get
        End Property

#End Region

#Region " Commands "

#Region " Data Tile Page Selection Commands "
        ''' <summary>
        ''' The page commands ignore their parameter and just call ChangePage; the search entries
        ''' added in the constructor reach the same method.
        ''' </summary>
        Private ReadOnly _changeToOperatingSystemCommand As ICommand = New RelayCommand(AddressOf ChangeToOperatingSystemAction)
        Public ReadOnly Property ChangeToOperatingSystemCommand As ICommand
            Get
                Return _changeToOperatingSystemCommand
            End Get
        End Property

        Private Sub ChangeToOperatingSystemAction(sender As Object)
            ChangePage(SystemPage.OperatingSystem)
        End Sub

        Private ReadOnly _changeToUsersCommand As ICommand = New RelayCommand(AddressOf ChangeToUsersAction)
        Public ReadOnly Property ChangeToUsersCommand As ICommand
            Get
                Return _changeToUsersCommand
            End Get
        End Property

        Private Sub ChangeToUsersAction(sender As Object)
            ChangePage(SystemPage.Users)
        End Sub

        Private ReadOnly _changeToTasksCommand As ICommand = New RelayCommand(AddressOf ChangeToTasksAction)
        Public ReadOnly Property ChangeToTasksCommand As ICommand
            Get
                Return _changeToTasksCommand
            End Get
        End Property

        Private Sub ChangeToTasksAction(sender As Object)
            ChangePage(SystemPage.Tasks)
        End Sub

        Private ReadOnly _changeToMiscCommand As ICommand = New RelayCommand(AddressOf ChangeToMiscAction)
        Public ReadOnly Property ChangeToMiscCommand As ICommand
            Get
                Return _changeToMiscCommand
            End Get
        End Property

        Private Sub ChangeToMiscAction(sender As Object)
            ChangePage(SystemPage.Misc)
        End Sub

#End Region

#Region " User Commands "

        Private ReadOnly _addUserCommand As ICommand = New RelayCommand(AddressOf AddUserAction)
        Public ReadOnly Property AddUserCommand As ICommand
            Get
                Return _addUserCommand
            End Get
        End Property

        Private Sub AddUserAction(sender As Object)
            ' The dialog model collects the username and both password entries. Any dialog result
            ' other than Cancel goes on to the checks below.
            Dim c = New UserEditModalViewModel(MireVia.ComputerScreen.Classes.Constants.UserEditModalMode.AddUser)
            If DialogService.ShowDialog(Localizer.GetString("SystemTile", "AddUser"), Services.IDialogService.DialogButtons.OKCancel, c) <> Services.IDialogService.DialogResult.Cancel Then
                ' Passwords shorter than four characters are rejected before the passwords are
                ' compared. In both cases nothing is sent.
                If c.Password1.Length < 4 Then
                    DialogService.ShowDialog(Localizer.GetString("SystemTile", "PasswordLengthMessage"), Localizer.GetString("Global", "Error"), Services.IDialogService.DialogButtons.OK)
                    Exit Sub
                ElseIf c.Password1 <> c.Password2
                    DialogService.ShowDialog(Localizer.GetString("SystemTile", "PasswordMismatchMessage"), Localizer.GetString("Global", "Error"), Services.IDialogService.DialogButtons.OK)
                    Exit Sub
                End If
                ' The username is trimmed before sending; the password is sent exactly as typed.
                MessagingService.Publish(RemoteCommandMessageEncoder.CreateAddUserRemoteCommandMessage(ObjectId, MireVia.MessagingService.Constants.TargetTypes.Computer, c.Username.Trim(), c.Password1))
            End If
        End Sub

        Private ReadOnly _changePasswordCommand As ICommand = New RelayCommand(AddressOf ChangePasswordAction)
        Public ReadOnly Property ChangePasswordCommand As ICommand
            Get
                Return _changePasswordCommand
            End Get
        End Property

        Private Sub ChangePasswordAction(sender As Object)
            ' sender is the command parameter and is expected to be the selected UserViewModel.
            ' Nothing means no selection, and any other type makes the DirectCast below throw
            ' InvalidCastException.
            If sender Is Nothing Then
                DialogService.ShowDialog(Localizer.GetString("SystemTile", "SelectUserMessage"), Localizer.GetString("SystemTile", "SelectUserTitle"), Services.IDialogService.DialogButtons.OK)
                Exit Sub
            End If

            Dim c = New UserEditModalViewModel(MireVia.ComputerScreen.Classes.Constants.UserEditModalMode.EditPassword)
            ' The selected user's name is used only when the dialog model did not already supply
            ' one.
            If String.IsNullOrEmpty(c.Username) Then c.Username = DirectCast(sender, UserViewModel).Name

            ' The prompt appends sender.ToString(), so its text depends on how UserViewModel
            ' renders itself.
            If DialogService.ShowDialog(Localizer.GetString("SystemTile", "ChangePasswordMessage") & " " & sender.ToString(), Services.IDialogService.DialogButtons.OKCancel, c) <> Services.IDialogService.DialogResult.Cancel Then
                ' Only equality is checked here; no minimum length is applied to password changes.
                If c.Password1 <> c.Password2
                    DialogService.ShowDialog(Localizer.GetString("SystemTile", "PasswordMismatchMessage"), Localizer.GetString("Global", "Error"), Services.IDialogService.DialogButtons.OK)
                    Exit Sub
                End If
                MessagingService.Publish(RemoteCommandMessageEncoder.CreateChangePasswordRemoteCommandMessage(ObjectId, MireVia.MessagingService.Constants.TargetTypes.Computer, c.Username, c.Password1))
            End If
        End Sub

        Private ReadOnly _unlockAccountCommand As ICommand = New RelayCommand(AddressOf UnlockAccountAction)
        Public ReadOnly Property UnlockAccountCommand As ICommand
            Get
                Return _unlockAccountCommand
            End Get
        End Property

        Private Sub UnlockAccountAction(sender As Object)
            If sender Is Nothing Then
                DialogService.ShowDialog(Localizer.GetString("SystemTile", "SelectUserMessage"), Localizer.GetString("SystemTile", "SelectUserTitle"), Services.IDialogService.DialogButtons.OK)
                Exit Sub
            End If
            ' Only an explicit Yes continues, and No and Cancel both abort. Reset-password and
            ' make-admin use the same guard.
            If DialogService.ShowDialog(Localizer.GetString("SystemTile", "UnlockAccountMessage"), Localizer.GetString("SystemTile", "UnlockAccount"), Services.IDialogService.DialogButtons.YesNoCancel) <> Services.IDialogService.DialogResult.Yes Then Return

            ' The account is identified to the computer by the selected user's Name.
            MessagingService.Publish(RemoteCommandMessageEncoder.CreateUnlockAccountRemoteCommandMessage(ObjectId, MireVia.MessagingService.Constants.TargetTypes.Computer, DirectCast(sender, UserViewModel).Name))
        End Sub

        Private ReadOnly _resetPasswordCommand As ICommand = New RelayCommand(AddressOf ResetPasswordAction)
        Public ReadOnly Property ResetPasswordCommand As ICommand
            Get
                Return _resetPasswordCommand
            End Get
        End Property

        Private Sub ResetPasswordAction(sender As Object)
            If sender Is Nothing Then
                DialogService.ShowDialog(Localizer.GetString("SystemTile", "SelectUserMessage"), Localizer.GetString("SystemTile", "SelectUserTitle"), Services.IDialogService.DialogButtons.OK)
                Exit Sub
            End If
            If DialogService.ShowDialog(Localizer.GetString("SystemTile", "ResetPasswordMessage"), Localizer.GetString("SystemTile", "ResetPasswordTitle"), Services.IDialogService.DialogButtons.YesNoCancel) <> Services.IDialogService.DialogResult.Yes Then Return

            MessagingService.Publish(RemoteCommandMessageEncoder.CreateResetPasswordRemoteCommandMessage(ObjectId, MireVia.MessagingService.Constants.TargetTypes.Computer, DirectCast(sender, UserViewModel).Name))
        End Sub

        Private ReadOnly _makeAdminCommand As ICommand = New RelayCommand(AddressOf MakeAdminAction)
        Public ReadOnly Property MakeAdminCommand As ICommand
            Get
                Return _makeAdminCommand
            End Get
        End Property

        Private Sub MakeAdminAction(sender As Object)
            If sender Is Nothing Then
                DialogService.ShowDialog(Localizer.GetString("SystemTile", "SelectUserMessage"), Localizer.GetString("SystemTile", "SelectUserTitle"), Services.IDialogService.DialogButtons.OK)
                Exit Sub
            End If

            If DialogService.ShowDialog(Localizer.GetString("SystemTile", "MakeAdministratorMessage"), Localizer.GetString("SystemTile", "MakeAdministrator"), Services.IDialogService.DialogButtons.YesNoCancel) <> Services.IDialogService.DialogResult.Yes Then Return

            MessagingService.Publish(RemoteCommandMessageEncoder.CreateMakeAdminRemoteCommandMessage(ObjectId, MireVia.MessagingService.Constants.TargetTypes.Computer, DirectCast(sender, UserViewModel).Name))
        End Sub

#End Region

#Region " Task Commands "

        Private ReadOnly _newTaskCommand As ICommand = New RelayCommand(AddressOf NewTaskAction)
        Public ReadOnly Property NewTaskCommand As ICommand
            Get
                Return _newTaskCommand
            End Get
        End Property

        Private Sub NewTaskAction(sender As Object)
            Dim task As ScheduledTaskViewModel

            Try
                ' Create receives the computer, location and client IDs. It can throw, which is
                ' handled below, or return Nothing, which ends the action without sending
                ' anything.
                task = ScheduledTaskViewModel.Create(ObjectId, GeneralComputerInfo.ComputerLocationId, GeneralComputerInfo.ComputerClientId) ' Create Model
            Catch ex As Exception
                ' The inner exception's message is logged when there is one; otherwise the log
                ' says 'None'.
                LogEvent($"An error occurred when trying to schedule a task. Error: {ex.Message} Inner Exception: {If(ex.InnerException IsNot Nothing, ex.InnerException.Message, "None")}")
                DialogService.ShowDialog("Unable to create a scheduled task. Please check that the computer's location has a password specified.", "Unable to create a scheduled task.", Services.IDialogService.DialogButtons.OK)
                Return
            End Try

            If task Is Nothing Then
                Return
            Else
                ' Besides the task's own fields, the message carries
                ' GeneralComputerInfo.InDaylightSavings, which is taken from the computer info
                ' rather than from the task.
                Dim message As IRemoteCommandMessage = RemoteCommandMessageEncoder.CreateAddNewTaskRemoteCommandMessage(ObjectId, MireVia.MessagingService.Constants.TargetTypes.Computer, task.Command, task.StartTime, task.Repeat, task.Interactive, task.DaysOfWeek, GeneralComputerInfo.InDaylightSavings, task.Username, task.Password, task.TaskName)
                MessagingService.Publish(message)
            End If

        End Sub

        Private ReadOnly _editTaskCommand As ICommand = New RelayCommand(AddressOf EditTaskAction)
        Public ReadOnly Property EditTaskCommand As ICommand
            Get
                Return _editTaskCommand
            End Get
        End Property

        Private Sub EditTaskAction(sender As Object)
            ' Records whether any selected task failed to build, so a single error dialog appears
            ' after every task has been tried, not one per failure.
            Dim s As Boolean = False
            For Each task In SelectedTasks
                Dim newTask As ScheduledTaskViewModel
                Try
                    ' The existing task is handed to Create as the starting point for its
                    ' replacement.
                    newTask = ScheduledTaskViewModel.Create(ObjectId, GeneralComputerInfo.ComputerLocationId, GeneralComputerInfo.ComputerClientId, task) ' Create Model
                Catch ex As Exception
                    LogEvent($"An error occurred when trying to edit scheduled task with taskID {task.TaskId}. Error: {ex.Message} Inner Exception: {If(ex.InnerException IsNot Nothing, ex.InnerException.Message, "None")}")
                    s = True
                    Continue For
                End Try

                If newTask Is Nothing Then
                    Continue For
                Else
                    ' The delete by the old TaskName is published before the add, and both are
                    ' sent only when a replacement exists. A failed or cancelled edit therefore
                    ' leaves that task unchanged on the computer.
                    Dim messageDelete As IRemoteCommandMessage = RemoteCommandMessageEncoder.CreateDeleteTaskRemoteCommandMessage(ObjectId, MireVia.MessagingService.Constants.TargetTypes.Computer, task.TaskName)
                    MessagingService.Publish(messageDelete)
                    Dim messageAdd As IRemoteCommandMessage = RemoteCommandMessageEncoder.CreateAddNewTaskRemoteCommandMessage(ObjectId, MireVia.MessagingService.Constants.TargetTypes.Computer, newTask.Command, newTask.StartTime, newTask.Repeat, newTask.Interactive, newTask.DaysOfWeek, GeneralComputerInfo.InDaylightSavings, newTask.Username, newTask.Password, newTask.TaskName)
                    MessagingService.Publish(messageAdd)
                End If
            Next

            If (s)
                DialogService.ShowDialog("Unable to edit the scheduled task. Please check that the computer's location has a password specified.", "Unable to edit scheduled task.", Services.IDialogService.DialogButtons.OK)
            End If
        End Sub

        Private ReadOnly _deleteTaskCommand As ICommand = New RelayCommand(AddressOf DeleteTaskAction)
        Public ReadOnly Property DeleteTaskCommand As ICommand
            Get
                Return _deleteTaskCommand
            End Get
        End Property

        Private Sub DeleteTaskAction(sender As Object)
            ' One confirmation covers all selected tasks, and a delete message keyed by TaskName
            ' is then published for each one.
            If SelectedTasks.Count = 0 Then
                Return
            Else
                Dim messageText As String = Localizer.GetString("SystemTile", "DeleteTaskMessage")
                Dim messageTitle As String = Localizer.GetString("SystemTile", "DeleteTaskTitle")

                If DialogService.ShowDialog(messageText, messageTitle, IDialogService.DialogButtons.YesNoCancel) <> IDialogService.DialogResult.Yes Then
                    Return
                Else
                    For Each task As ScheduledTaskViewModel In SelectedTasks
                        Dim message As IRemoteCommandMessage = RemoteCommandMessageEncoder.CreateDeleteTaskRemoteCommandMessage(ObjectId, MireVia.MessagingService.Constants.TargetTypes.Computer, task.TaskName)
                        MessagingService.Publish(message)
                    Next
                End If
            End If
        End Sub

#End Region

        Private ReadOnly _resendSystemInfoCommand As ICommand = New RelayCommand(AddressOf ResendSystemInfoAction)
        Public ReadOnly Property ResendSystemInfoCommand As ICommand
            Get
                Return _resendSystemInfoCommand
            End Get
        End Property

        Public Sub ResendSystemInfoAction(Param As Object)
            ' Requests the General inventory type for this computer. When that command completes,
            ' HandleRemoteCommandMessage refreshes the tile.
            Dim message As IRemoteCommandMessage = RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(ObjectId, MireVia.MessagingService.Constants.TargetTypes.Computer, InventoryTypes.General)
            MessagingService.Publish(message)
        End Sub

        Private ReadOnly _changePowerProfileCommand As ICommand = New RelayCommand(AddressOf ChangePowerProfileAction)
        Public ReadOnly Property ChangePowerProfileCommand As ICommand
            Get
                Return _changePowerProfileCommand
            End Get
        End Property

        Public Sub ChangePowerProfileAction(sender As Object)
            If sender Is Nothing Then Return
            ' The parameter is the chosen profile's name as text; GetOperatingSystemItems fills
            ' the selector with names only.
            Dim profileSelected As String = CType(sender, String)
            ' Choosing the profile already shown sends nothing. Reading CurrentPowerProfile here
            ' may also resolve it and cache it.
            If CurrentPowerProfile IsNot Nothing AndAlso profileSelected = CurrentPowerProfile.Name Then
                Return
            End If

            For Each profile In PowerProfiles
                ' The name is mapped back to its GUID through PowerProfiles, and the first profile
                ' with that name wins.
                If profile.Name = profileSelected Then ' Find the corresponding profile guid
                    ' A GUID that does not parse ends the search without sending any command.
                    If Not System.Guid.TryParse(profile.Guid, Nothing) Then Exit For
                    ' Runs Windows PowerCfg with /S and the scheme GUID, which makes that scheme
                    ' the active one. This message and the next target
                    ' GeneralComputerInfo.ComputerId.
                    Dim changeProfileCommand As New RemoteCommandMessage(GeneralComputerInfo.ComputerId, MireVia.MessagingService.Constants.TargetTypes.Computer, RemoteCommandIDs.Powercfg_Profile,
                                                                         "%Windir%\System32\PowerCfg.exe!!!/S " & profile.Guid)
                    MessagingService.Publish(changeProfileCommand)
                    ' A Resend_Inventory command with empty data follows, so its completion
                    ' arrives through HandleRemoteCommandMessage and refreshes the tile with the
                    ' new state.
                    Dim updateInv As New RemoteCommandMessage(GeneralComputerInfo.ComputerId, MireVia.MessagingService.Constants.TargetTypes.Computer, RemoteCommandIDs.Resend_Inventory,
                                                              "")
                    MessagingService.Publish(updateInv)
                    ' The shown profile changes at once, without waiting for the computer to
                    ' report it.
                    CurrentPowerProfile = New PowerProfileViewModel With {.Name = profile.Name, .Guid = profile.Guid}
                    DialogService.ShowDialog(Localizer.GetString("SystemTile", "PowerProfileUpdateMessage"), "", Services.IDialogService.DialogButtons.OK)
                    Exit For
                End If
            Next

        End Sub

        Private Sub HandleRemoteCommandMessage(message As InternalCommands.RemoteCommand.ModifiedMessage)
            ' Reacts only when all three conditions hold: the command is Resend_Inventory, its
            ' status is Completed, and it targeted this tile's current ObjectId. Completions for
            ' other computers are ignored.
            If message.RemoteCommandId = RemoteCommandIDs.Resend_Inventory AndAlso message.RemoteCommandStatus = RemoteCommandStatus.Completed AndAlso message.TargetId = ObjectId Then
                RefreshCommand.Execute(Nothing)
            End If
        End Sub

#End Region

#Region " Documentation "

        ''' <summary>
        ''' Has entries only for OperatingSystem and Users, so changing to Tasks or Misc sets
        ''' DocumentationLink to an empty string.
        ''' </summary>
        Private ReadOnly DocumentationLinkDictionary As New Dictionary(Of Object, String) From
        {
        {SystemPage.OperatingSystem, "https://docs.example/?cid=System_Operating_System&psa=1"},
        {SystemPage.Users, "https://docs.example/?cid=System_Users&psa=1"}
        }

        ''' <summary>
        ''' The initial value equals the OperatingSystem entry, the page shown at start.
        ''' </summary>
        Private _documentationLink As String = "https://docs.example/?cid=System_Operating_System&psa=1"
        Public Property DocumentationLink As String
            Get
                Return _documentationLink
            End Get
            Set(value As String)
                SetProperty(_documentationLink, value)
            End Set
        End Property

        ''' <summary>
        ''' Nothing or an unknown key yields String.Empty instead of throwing.
        ''' </summary>
        Private Function GetDocumentationLink(index As Object) As String
            If index IsNot Nothing AndAlso DocumentationLinkDictionary.ContainsKey(index) Then
                Return DocumentationLinkDictionary(index)
            Else
                Return String.Empty
            End If
        End Function

#End Region

#Region " Methods "

        ''' <summary>
        ''' Lists every day whose bits are all set in DayFlags, always in Sunday-to-Saturday order.
        ''' Monday Or Wednesday gives 'Monday, Wednesday', and no flags give an empty string.
        ''' </summary>
        Private Function DayFlagsToString(DayFlags As DaysOfWeek) As String
            Dim s As New List(Of String)
            For Each v In {DaysOfWeek.Sunday, DaysOfWeek.Monday, DaysOfWeek.Tuesday, DaysOfWeek.Wednesday, DaysOfWeek.Thursday, DaysOfWeek.Friday, DaysOfWeek.Saturday}
                If (DayFlags And v) = v Then
                    s.Add(v.ToString())
                End If
            Next
            Return String.Join(", ", s)
        End Function

#End Region

#Region " Methods "

        Private Sub ChangePage(Page As SystemPage)
            ' Me. is needed because the parameter Page shadows the property of the same name.
            Me.Page = Page
            ' Exactly one flag ends up True, so the view shows one page at a time.
            IsOperatingSystemVisible = (Page = SystemPage.OperatingSystem)
            IsUsersVisible = (Page = SystemPage.Users)
            IsTasksVisible = (Page = SystemPage.Tasks)
            IsMiscVisible = (Page = SystemPage.Misc)

            DocumentationLink = GetDocumentationLink(Page)
        End Sub
#End Region

#Region " Constructors "

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
            ' Subscribes to remote-command modification messages under the two listed names, so
            ' HandleRemoteCommandMessage can react to finished inventory resends.
            MessagingService.Register(Of InternalCommands.RemoteCommand.ModifiedMessage)(Me, New List(Of String) From {"Managed Computer", "System Info Inventory"}, AddressOf HandleRemoteCommandMessage)

            ' Two search entries let the extended search jump straight to the Operating System and
            ' Users pages. Both share the System tile id and differ only by label and keyword.
            Dim tabName = Localizer.GetString("SystemTile", "SystemTileTitle")
            ExtendedSearchResults.Add(
                New SearchableResult($"{tabName}>{Localizer.GetString("Global", "OperatingSystem")}",
                                     New RelayCommand(Sub(param)
                                                          ChangePage(SystemPage.OperatingSystem)
                                                      End Sub),
                                     keywords:={"Operating"},
                                     id:=IxbeDor.Classes.Constants.SystemTileGUID
                                     )
                )
            ExtendedSearchResults.Add(
                New SearchableResult($"{tabName}>{Localizer.GetString("Global", "Users")}",
                                     New RelayCommand(Sub(param)
                                                          ChangePage(SystemPage.Users)
                                                      End Sub),
                                     keywords:={"Users"},
                                     id:=IxbeDor.Classes.Constants.SystemTileGUID
                                     )
                )
        End Sub

#End Region

#Region " Set Properties "

        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
            ' Stamped before any loading, so it records the attempt even when loading fails.
            DataAccessDate = DateTime.Now
            Try
                Dim unitOfWork = GetUnitOfWork()

                ' Each cache is loaded when this computer has no entry yet and reloaded only when
                ' getNewData is True. A computer seen before therefore keeps its cached values
                ' until a refresh asks for new data.
                If Not _operatingSystemItemsLists.ContainsKey(ObjectId) Then
                    _operatingSystemItemsLists.Add(ObjectId, Await GetOperatingSystemItems(unitOfWork))
                ElseIf getNewData Then
                    _operatingSystemItemsLists(ObjectId) = Await GetOperatingSystemItems(unitOfWork)
                End If

                If Not _tasksLists.ContainsKey(ObjectId) Then
                    _tasksLists.Add(ObjectId, Await GetTasks(unitOfWork))
                ElseIf getNewData Then
                    _tasksLists(ObjectId) = Await GetTasks(unitOfWork)
                End If

                If Not _inventoryDates.ContainsKey(ObjectId) Then
                    _inventoryDates.Add(ObjectId, Await UtilityMethods.GetLastInventoryRunDate(ObjectId, RemoteCommandIDs.Resend_Inventory))
                ElseIf getNewData Then
                    _inventoryDates(ObjectId) = Await UtilityMethods.GetLastInventoryRunDate(ObjectId, RemoteCommandIDs.Resend_Inventory)
                End If
                ' The Depot refresh runs last, so the operating-system rows above are built from
                ' the Computer record already held. Its second argument is True only when
                ' getNewData and ignoreThrottle are both True.
                Await Depot.RefreshComputerAsync(ObjectId, getNewData AndAlso ignoreThrottle)

            Catch ex As Exception
                ' Any failure is logged and the remaining steps are skipped; cache entries stored
                ' before the failure stay in place.
                UtilityMethods.LogException("SystemMaximizedTile.SetProperties", ex)
            Finally
                ' Raised in Finally, so bindings re-read after success and failure alike. Both the
                ' untyped and the Computer-typed notifications are raised.
                NotifyViewPropertiesChanged()
                NotifyViewPropertiesChanged(Of Computer)()
            End Try
        End Function

        Private Async Function GetOperatingSystemItems(unitOfWork As IUnitOfWork) As Task(Of CompositeCollection)
            Try
                Dim computer As Computer = Nothing
                ' With no Depot record the result is Nothing, which SetProperties then stores as
                ' this computer's cached value.
                If Not Depot.Computers.TryGetValue(ObjectId, computer) Then
                    Return Nothing
                End If
                Dim dotNetVersion As String = "--"
                ' Takes the .NET version from the first column of the first row of
                ' inv_operatingsystem for this computer; with no row it stays '--'.
                Using ds = Await AsyncHelpers.GetDataSetAsync("SELECT `NET_Version` FROM `inv_operatingsystem` WHERE `computerid` = " & CStr(ObjectId))
                    If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then

                        dotNetVersion = ds.Tables(0).Rows(0)(0).ToString()
                    End If
                End Using
                Dim model = computer
                Dim output As New CompositeCollection
                output.Add(New OperatingSystemItemLabelValue(Localizer.GetString("SystemTile", "MainBoard"), model.BiosName))
                output.Add(New OperatingSystemItemLabelValue(Localizer.GetString("SystemTile", "BIOSFlash"), model.BiosFlash))
                ' PCDate must match 'yyyy-MM-dd HH:mm:ss' exactly and is redisplayed in the
                ' current culture's general format. Text in any other format throws, and the catch
                ' below logs it and returns Nothing, so no list is produced.
                output.Add(New OperatingSystemItemLabelValue(Localizer.GetString("SystemTile", "PCDate"), DateTime.ParseExact(model.PCDate, "yyyy-MM-dd HH:mm:ss", Nothing).ToString("G")))
                output.Add(New OperatingSystemItemLabelValue(Localizer.GetString("Global", "Manufacturer"), model.BiosMFG))
                ' The SerialNumber label shows BiosVer.
                output.Add(New OperatingSystemItemLabelValue(Localizer.GetString("Global", "SerialNumber"), model.BiosVer))
                output.Add(New OperatingSystemItemLabelValue(Localizer.GetString("Global", "OS"), model.OS))
                output.Add(New OperatingSystemItemLabelValue(Localizer.GetString("SystemTile", "OSVersion"), model.Version))
                ' The Windows directory and .NET version rows are added only for Windows
                ' computers.
                If GeneralComputerInfo.IsWindows Then
                    output.Add(New OperatingSystemItemLabelValue(Localizer.GetString("SystemTile", "WindowsDirectory"), model.WinDir))
                    output.Add(New OperatingSystemItemLabelValue(Localizer.GetString("SystemTile", "dotNetVersion"), dotNetVersion))
                End If
                ' Bit 8192 of Flags is the one the code treats as daylight saving. When it is set,
                ' the name lookup uses TimeZone minus one while the label keeps the raw number
                ' plus 'ds'. TimeZone 5 with the bit set gives '5ds' followed by the name for 4,
                ' with underscores shown as spaces.
                Dim daylightSavings As Boolean = (model.Flags And 8192) = 8192
                Dim tz = If(daylightSavings, model.TimeZone - 1, model.TimeZone)
                output.Add(New OperatingSystemItemLabelValue(Localizer.GetString("SystemTile", "TimeZone"), $"{model.TimeZone}{If(daylightSavings, "ds", String.Empty)} {modEnums.TimeZones.GetTimezoneName(tz).Replace("_", " ")}"))
                If GeneralComputerInfo.IsWindows Then
                    ' The selector offers names only, taking the last comma part of each entry. It
                    ' preselects CurrentPowerProfile's name, which is Nothing when no entry
                    ' matched, and reading it can fill the _currentPowerProfiles cache.
                    Dim profile As New PowerProfilesViewModel
                    profile.Label = Localizer.GetString("SystemTile", "PowerProfile")
                    profile.SelectedProfile = CurrentPowerProfile?.Name
                    profile.Profiles = New ObservableCollection(Of String)
                    For Each s As String In model.PowerProfiles.Split("|"c).Where(Function(item) Not String.IsNullOrEmpty(item))
                        Dim prof = s.Split(","c)
                        profile.Profiles.Add(prof.Last)
                    Next
                    output.Add(profile)
                End If

                ' The score row appears only when OverallWindowsScore is above zero; each read of
                ' the property looks up the Depot again.
                If OverallWindowsScore > 0 Then
                    output.Add(New OperatingSystemItemLabelValue(Localizer.GetString("SystemTile", "WindowsScore"), OverallWindowsScore.ToString()))
                End If
                Return output

            Catch ex As Exception
                ' Only the exception message is logged, and the function then falls through to
                ' return Nothing.
                LogEvent("Error getting operating system items on the Computer Management Window's System DataTile. Error:" & ex.Message)
            End Try
            Return Nothing
        End Function

        ''' <summary>
        ''' Awaits this computer's scheduled tasks from the unit of work and returns a new
        ''' collection on each call; SetProperties stores the result under ObjectId.
        ''' </summary>
        Private Async Function GetTasks(unitOfWork As IUnitOfWork) As Task(Of ObservableCollection(Of ScheduledTaskViewModel))
            Dim viewModels As New ObservableCollection(Of ScheduledTaskViewModel)
            For Each model As ScheduledTask In Await unitOfWork.ScheduledTasks.GetScheduledTasksForComputer(ObjectId)

            Next
            Return viewModels
        End Function

#End Region

    End Class
End Namespace
