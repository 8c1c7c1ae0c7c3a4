' Deletes one or more schedules after permission, selection, open-window and confirmation checks.
' Execute stops if any selected schedule already has an editor window registered in g_OpenWindows,
' then asks the user to confirm. For each schedule it writes an audit entry with backup SQL
' through the first data-access object and deletes the schedule through the second,
' asynchronously. When every delete has finished, it publishes a schedules grid refresh message so
' views reload.
Imports IxbeDor.Classes
Imports MireVia.ControlCenter.ViewModels.Dataviews

Namespace Commands.Schedules
    Public Class SchedulesDeleteCommand
        Inherits CommandBase

        ''' <summary>
        ''' Used only for the audit entry and its backup SQL; the delete itself goes through
        ''' _restDal.
        ''' </summary>
        Private _dal As IControlCenterDAL
        Private _windowOpener As ControlCenter.IOpenWindow
        Private _restDal As IControlCenterDAL

        Public Sub New(dal As IControlCenterDAL, windowOpener As ControlCenter.IOpenWindow, restDal As IControlCenterDAL)
            _dal = dal
            _restDal = restDal
            _windowOpener = windowOpener
        End Sub

        Public Overrides ReadOnly Property CommandName() As String
            Get
                Return "Delete Schedules"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey() As Guid
            Get
                Return Constants.SchedulesDeleteCommandGuid
            End Get
        End Property

        Public Overrides Function MayExecute(parameter As Object) As Boolean
            ' Both the edit and the delete permission are required; either one alone hides the
            ' command.
            Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditSchedules) AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.DeleteSchedules)
        End Function

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            ' A single Schedule or any non-empty sequence enables the command; an empty sequence
            ' does not.
            Return parameter IsNot Nothing AndAlso (
                TypeOf parameter Is Schedule OrElse
                (TypeOf parameter Is IEnumerable(Of Schedule) AndAlso CType(parameter, IEnumerable(Of Schedule)).Count > 0)
            )
        End Function

        ''' <summary>
        ''' Async Sub, so callers cannot await it; failures inside are caught below and only logged.
        ''' </summary>
        Public Overrides Async Sub Execute(parameter As Object)
            Try
                ' Execute is narrower than CanExecute: only a non-empty IList(Of Schedule)
                ' proceeds, and anything else shows the selection dialog.
                If TypeOf parameter IsNot IList(Of Schedule) OrElse CType(parameter, IList(Of Schedule)).Count = 0 Then
                    _windowOpener.ShowOneItemMustBeSelectedDialog()
                    Return
                End If

                Dim schedules = CType(parameter, IList(Of Schedule))
                Dim openList = String.Empty
                For Each schedule As Schedule In schedules
                    ' The key must match the one the schedule editor window is registered under.
                    ' Matches build text such as "(3) Daily, (7) Weekly", with a comma only after
                    ' the first entry.
                    If g_OpenWindows.List.ContainsKey(String.Format("frmSchedule\Schedule - {0}", schedule.Id.ToString)) Then
                        If String.IsNullOrWhiteSpace(openList) Then
                            openList &= $"({schedule.Id}) {schedule.Name}"
                        Else
                            openList &= $", ({schedule.Id}) {schedule.Name}"
                        End If
                    End If
                Next

                If Not String.IsNullOrWhiteSpace(openList) Then
                    _windowOpener.OperationBlockedByOpenObject("Schedule", openList)
                    Return
                End If

                ' Single and multiple selections get different confirmation dialogs; Cancel on
                ' either ends the command with nothing deleted.
                If schedules.Count = 1 Then
                    If _windowOpener.DeletionDialogSingleSelect("Schedule", schedules.Item(0).Name, Nothing, Nothing) = IxbeDor.Services.WindowService.Enums.DialogResult.Cancel Then Return
                Else
                    If _windowOpener.DeletionDialogMultipleSelected("Schedules", schedules.Count, Nothing, Nothing) = IxbeDor.Services.WindowService.Enums.DialogResult.Cancel Then Return
                End If

                ' The audit runs before each delete so the backup SQL is taken while the row still
                ' exists. Deletes run one at a time; if one throws, later schedules are skipped,
                ' earlier deletes remain and no refresh is published.
                For Each schedule As Schedule In schedules
                    'Delete Comp Schedule
                    _dal.AuditAction($"Delete Schedule Id:{schedule.Id} Name:{schedule.Name}", AuditActions.Delete, schedule.Id, _dal.GenerateBackupSql("schedules", schedule.Id, "ScheduleId"))
                    Await _restDal.DeleteScheduleAsync(schedule.Id)
                Next schedule

                'Fire Event to Update Grid.
                MessagingService.MessagingService.Instance.Publish(New MessagingService.Events.DataEvents.GridRefreshEventMessage(MessagingService.Events.DataEvents.GridRefreshEventMessage.GridRefreshTypes.Schedules))
            Catch ex As Exception
                ' Logged as a warning only; the user sees no dialog.
                g_Logger.LogEvent($"Failure processing selected Schedule(s) deletion in new Control Center. Message: {ex.Message}", EventLogEntryType.Warning, 1, False)
            End Try
        End Sub
    End Class
End Namespace
