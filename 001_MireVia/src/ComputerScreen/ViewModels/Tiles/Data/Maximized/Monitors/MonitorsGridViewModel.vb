' Backs a multiselect grid of the monitors for one computer, with the monitor list, selection,
' filter, permission flags and commands to add, open, delete and send monitors to a group. The
' constructor stores the computer id, repository and dialog service, wraps commands taken from the
' command service, and applies the configured graph default. Update later loads the monitors for
' an id from the repository and replaces the collection. A delete passes a permission check, a
' group/plugin guard and a confirmation dialog, then publishes one delete message per monitor and
' removes each row locally. ObjectId is shared state, and the computer permission flags are all
' evaluated against it.
Imports System.Collections.ObjectModel
Imports IxbeDor.Classes
Imports IxbeDor.Interfaces
Imports IxbeDor.Services.CommandService.Interfaces
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.Interfaces.Models
Imports MireVia.ComputerScreen.Interfaces.Repos
Imports MireVia.MessagingService
Imports MireVia.MessagingService.InternalCommands.Monitor
Imports IxbeDor

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized.Monitors
    Public Class MonitorsGridViewModel
        Inherits IxbeDor.ViewModelBase
        ''' <summary>
        ''' Configuration key read by GetShowGraphByDeault; the graph is on by default only when the
        ''' stored value equals ShowMonitorTileDataCollectionGraphByDefault_True.
        ''' </summary>
        Public Const ShowMonitorTileDataCollectionGraphByDefault As String = "ShowMonitorTileDataCollectionGraphByDefault"
        Public Const ShowMonitorTileDataCollectionGraphByDefault_True As Integer = 1
        Private _showGraph As Boolean

        Public Property ShowGraph As Boolean
            Get
                Return _showGraph
            End Get
            Set(value As Boolean)
                ' An audit entry is written only when SetProperty returns True.
                If SetProperty(_showGraph, value) = True Then
                    AuditGraphShown(value)
                End If
            End Set
        End Property

        ''' <summary>
        ''' A stored value that does not parse as an integer leaves result at 0, and only exactly 1
        ''' gives True: "1" shows the graph, while "2" or "true" hide it.
        ''' </summary>
        Public Shared Function GetShowGraphByDeault() As Boolean

            Dim result As Integer = 0

            Integer.TryParse(objConfig.Prop(ShowMonitorTileDataCollectionGraphByDefault, "0"), result)
            Return result = ShowMonitorTileDataCollectionGraphByDefault_True
        End Function

        ''' <summary>
        ''' Records the toggle as 1 for shown and 0 for hidden; failures are logged and swallowed so
        ''' the audit never throws out of the ShowGraph setter.
        ''' </summary>
        Private Shared Sub AuditGraphShown(state As Boolean)
            Try
                Dim val As Integer = If(state, 1, 0)
                Dim desc As String = If(state, "displayed", "hidden")
                g_Audit.AuditAction($"Data Collection Graph was {desc} in the Computer Management Window", 223, val, Nothing, "", "", "")
            Catch ex As Exception
                g_Logger.LogException(ex, Nothing)
            End Try

        End Sub

        Private _repo As IMonitorMaxTileRepo
        Private _dialogService As IxbeDor.Services.IDialogService

        Private ReadOnly Property Repo As IMonitorMaxTileRepo
            Get
                Return _repo
            End Get
        End Property

        Private ReadOnly Property CommandService As ICommandService
            Get
                Return _commandService
            End Get
        End Property

        Public ReadOnly Property DialogService As IxbeDor.Services.IDialogService
            Get
                Return _dialogService
            End Get
        End Property

        Public ReadOnly Property MessagingService As MireVia.MessagingService.Interfaces.IMessagingService
            Get
                ' Every read returns the shared messaging instance, which carries the delete
                ' messages published by DeleteMonitorAction.
                Return MireVia.MessagingService.MessagingService.Instance
            End Get
        End Property

        Private _objectId As Integer


        Public Property ObjectId As Integer
            Get
                Return _objectId
            End Get
            Private Set(value As Integer)
                SetProperty(_objectId, value)
            End Set
        End Property

        Private _monitors As ObservableCollection(Of IMonitor)


        Public Property Monitors As ObservableCollection(Of IMonitor)
            Get
                Return _monitors
            End Get
            Set(value As ObservableCollection(Of IMonitor))
                SetProperty(_monitors, value)
            End Set
        End Property

        Private _selectedMonitor As IMonitor
        Public Property SelectedMonitor As IMonitor
            Get
                Return _selectedMonitor
            End Get

            Set(value As IMonitor)
                SetProperty(_selectedMonitor, value)
            End Set
        End Property


        ''' <summary>
        ''' These flags are evaluated on each read against the current ObjectId, so they follow
        ''' Update to a new computer.
        ''' </summary>
        Public ReadOnly Property HasMonitorAdd As Boolean
            Get
                Return g_Permissions.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.AddMonitor, ObjectId)
            End Get
        End Property

        Public ReadOnly Property HasMonitorEdit As Boolean
            Get
                Return g_Permissions.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.EditMonitor, ObjectId)
            End Get
        End Property

        Public ReadOnly Property HasMonitorDelete As Boolean
            Get
                Return g_Permissions.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.DeleteMonitor, ObjectId)
            End Get
        End Property

        ''' <summary>
        ''' A system-wide permission, so unlike the flags above it does not depend on ObjectId.
        ''' </summary>
        Public ReadOnly Property MayExecuteSendToMonitor As Boolean
            Get
                Return g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.ComputerMaintenanceWindowSendToMonitorsAccessible)
            End Get
        End Property

        Private _filterCriteria As DevExpress.Data.Filtering.CriteriaOperator

        Public Property FilterCriteria As DevExpress.Data.Filtering.CriteriaOperator
            Get
                Return _filterCriteria
            End Get
            Set(value As DevExpress.Data.Filtering.CriteriaOperator)
                SetProperty(_filterCriteria, value)
            End Set
        End Property


        ''' <summary>
        ''' Commands start as Nothing and BuildCommands fills only those the command service
        ''' supplies, so bindings must tolerate null commands; the delete command is local and is
        ''' always created.
        ''' </summary>
        Public Sub New(id As Integer, repo As IMonitorMaxTileRepo, commandService As ICommandService, dialogService As IxbeDor.Services.IDialogService, ByRef refreshCommand As System.Windows.Input.ICommand)
            MyBase.New()
            _refreshCommand = Nothing
            _openMonitorCommand = Nothing
            _addNewMonitorCommand = Nothing
            _addNewMonitorWithWizardCommand = Nothing
            _deleteMonitorCommand = New IxbeDor.RelayCommand(AddressOf DeleteMonitorAction, AddressOf CanDeleteMonitor)
            _sendToGroupCommand = Nothing

            ' ObjectId is set before the commands are built and before anything reads the
            ' permission flags that depend on it.
            ObjectId = id
            _refreshCommand = refreshCommand
            _repo = repo
            _dialogService = dialogService

            BuildCommands(commandService)
            ' The assignment goes through the property, and the field starts False, so a True
            ' default passes through the setter and its audit path.
            ShowGraph = GetShowGraphByDeault()
        End Sub

        Private _refreshCommand As System.Windows.Input.ICommand
        Public ReadOnly Property RefreshCommand As System.Windows.Input.ICommand
            Get
                Return _refreshCommand
            End Get
        End Property

        Private _openMonitorCommand As System.Windows.Input.ICommand
        Public ReadOnly Property OpenMonitorCommand As System.Windows.Input.ICommand
            Get
                Return _openMonitorCommand
            End Get
        End Property

        Private _addNewMonitorCommand As System.Windows.Input.ICommand
        Public ReadOnly Property AddNewMonitorCommand As System.Windows.Input.ICommand
            Get
                Return _addNewMonitorCommand
            End Get
        End Property

        Private _addNewMonitorWithWizardCommand As System.Windows.Input.ICommand
        Public ReadOnly Property AddNewMonitorWithWizardCommand As System.Windows.Input.ICommand
            Get
                Return _addNewMonitorWithWizardCommand
            End Get
        End Property

        Private _deleteMonitorCommand As System.Windows.Input.ICommand
        Public ReadOnly Property DeleteMonitorCommand As System.Windows.Input.ICommand
            Get
                Return _deleteMonitorCommand
            End Get
        End Property

        Private Sub DeleteMonitorAction(param As Object)
            If param Is Nothing Then Return
            Try
                ' Permission is checked again when the command runs, because the result CanExecute
                ' gave earlier may be stale.
                If Not g_Permissions.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.DeleteMonitor, ObjectId) Then
                    Return
                End If

                ' Items in the selection that are not monitors are dropped; for example, two
                ' monitors and one other row give two candidates.
                Dim monitorIds As System.Collections.Generic.IEnumerable(Of Object) = TryCast(param, IEnumerable(Of Object))
                ' This is a multiselect grid, so the param is an array of selected details
                Dim selectedMonitors = New List(Of IMonitor)()
                For Each obj In monitorIds
                    Dim monitor = TryCast(obj, IMonitor)
                    If monitor IsNot Nothing Then
                        selectedMonitors.Add(monitor)
                    End If
                Next
                If selectedMonitors Is Nothing OrElse selectedMonitors.Count = 0 Then Return

                'Now we have a list of monitors to delete
                If selectedMonitors.Where(Function(m) m.IsGroupMonitor OrElse m.IsPluginMonitor).Any() Then
                    ' If any selected monitor is a group or plugin monitor, the whole request is
                    ' refused with an error dialog and nothing in the selection is deleted.
                    DialogService.ShowDialog(MireVia.Localization.LocalizationService.Instance.GetString("MonitorsTile", "GroupMonitorDeleteMessage", True), MireVia.Localization.LocalizationService.Instance.GetString("Global", "Error", True), IxbeDor.Services.IDialogService.DialogButtons.OK, Nothing)
                    Return
                End If
                ' Only an explicit No cancels; any other dialog result goes on to the deletion.
                If DialogService.ShowDialog(MireVia.Localization.LocalizationService.Instance.GetString("MonitorsTile", "MonitorDeleteMessage", True), MireVia.Localization.LocalizationService.Instance.GetString("MonitorsTile", "MonitorDeleteTitle", True), IxbeDor.Services.IDialogService.DialogButtons.YesNo, Nothing) = IxbeDor.Services.IDialogService.DialogResult.No Then
                    Return
                End If

                ' Prevent group monitors from being deleted
                For Each monitor In selectedMonitors.Where(Function(m) Not m.IsGroupMonitor AndAlso Not m.IsPluginMonitor)
                    ' The delete is requested by publishing a DeleteMessage with the monitor id,
                    ' and the row is removed from Monitors at once without waiting for a reply.
                    MessagingService.Publish(New DeleteMessage(monitor.MonitorId))
                    Monitors.Remove(monitor)
                Next

            Catch ex As Exception
                ' A failure anywhere in the delete is logged under the Delete Monitor caption and
                ' is not passed to the caller.
                UtilityMethods.LogException("Delete Monitor", ex, False)
            End Try
        End Sub

        Private _commandService As ICommandService

        Private _sendToGroupCommand As IPermissionCommand = Nothing

        Public ReadOnly Property SendToGroupCommand As IPermissionCommand
            Get
                Return _sendToGroupCommand
            End Get
        End Property

        ''' <summary>
        ''' Looks up each external command by its GUID and wraps it in a RelayCommand that forwards
        ''' Execute and CanExecute. A command the service does not provide leaves its property
        ''' Nothing, and a missing service leaves all four Nothing.
        ''' </summary>
        Private Sub BuildCommands(commandService As ICommandService)
            _commandService = commandService

            If commandService Is Nothing Then
                Return
            End If

            Dim addNewMonitor As Windows.Input.ICommand = Nothing
            Dim addWizardMonitor As Windows.Input.ICommand = Nothing
            Dim openMonitor As Windows.Input.ICommand = Nothing
            Dim sendToGroup As Windows.Input.ICommand = Nothing

            If commandService.TryGetCommand(IxbeDor.Classes.Constants.AddCustomMonitorCommandGuid, addNewMonitor) Then
                _addNewMonitorCommand = New IxbeDor.RelayCommand(Sub(param) addNewMonitor.Execute(param), Function(param) addNewMonitor.CanExecute(param), Nothing, False, Nothing)
            End If

            If commandService.TryGetCommand(IxbeDor.Classes.Constants.OpenMonitorWizardCommandGuid, addWizardMonitor) Then
                _addNewMonitorWithWizardCommand = New IxbeDor.RelayCommand(Sub(param) addWizardMonitor.Execute(param), Function(param) addWizardMonitor.CanExecute(param), Nothing, False, Nothing)
            End If

            If commandService.TryGetCommand(IxbeDor.Classes.Constants.OpenRemoteMonitorCommandGuid, openMonitor) Then
                _openMonitorCommand = New IxbeDor.RelayCommand(Sub(param) openMonitor.Execute(param), Function(param) openMonitor.CanExecute(param), Nothing, False, Nothing)
            End If

            ' Send-to-group is wrapped only when the command found also implements
            ' IPermissionCommand, because the wrapper's third delegate forwards to its MayExecute
            ' check.
            If commandService.TryGetCommand(IxbeDor.Classes.Constants.SendToGroup, sendToGroup) AndAlso TypeOf (sendToGroup) Is IPermissionCommand Then
                _sendToGroupCommand = New IxbeDor.RelayCommand(
                    Sub(param)
                        sendToGroup.Execute(param)
                    End Sub,
                    Function(param)
                        Return sendToGroup.CanExecute(param)
                    End Function,
                    Function(param)
                        Return CType(sendToGroup, IPermissionCommand).MayExecute(param)
                    End Function,
                    False,
                    Nothing
                )
            End If

        End Sub

        ''' <summary>
        ''' Mirrors the checks in DeleteMonitorAction so that delete is disabled whenever the action
        ''' would refuse: no permission, no monitors in the selection, or a group or plugin monitor
        ''' among them.
        ''' </summary>
        Private Function CanDeleteMonitor(selection As Object) As Boolean
            If Not HasMonitorDelete Then Return False
            If selection Is Nothing Then Return False
            Dim ids As System.Collections.Generic.IEnumerable(Of Object) = TryCast(selection, IEnumerable(Of Object))
            ' This is a multiselect grid, so the param is an array of selected details
            Dim selectedMonitors = New List(Of IMonitor)()
            For Each obj In ids
                Dim monitor = TryCast(obj, IMonitor)
                If monitor IsNot Nothing Then
                    selectedMonitors.Add(monitor)
                End If
            Next
            If selectedMonitors Is Nothing OrElse selectedMonitors.Count = 0 Then Return False
            If selectedMonitors.Where(Function(m) m.IsGroupMonitor OrElse m.IsPluginMonitor).Any() Then Return False
            Return True
        End Function


        ''' <summary>
        ''' Replaces the collection with a new instance rather than clearing it, so the grid rebinds
        ''' through the Monitors property change; it returns Me so callers can await the loaded view
        ''' model.
        ''' </summary>
        Public Async Function Update(id As Integer) As Threading.Tasks.Task(Of MonitorsGridViewModel)
            ObjectId = id
            Monitors = New ObjectModel.ObservableCollection(Of IMonitor)(Await Repo.GetMonitorsAsync(id))
            Return Me
        End Function

    End Class
End Namespace
