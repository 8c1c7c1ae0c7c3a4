' Opens a schedule editor either from a schedule id or from a group, finding the group's schedule
' through its template. CanExecute checks that an id is positive or, for a group, that the user
' may access it and that a schedule can be reached through MasterGroups and Templates. Execute
' accepts the same two parameter shapes. The group path repeats the lookup in two steps, so it can
' tell the user whether the template or the schedule is missing.
Imports EvvaLin.Interfaces
Imports IxbeDor.Classes
Imports IxbeDor.Services.WindowService
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces
Imports MireVia.ControlCenter

Namespace Commands.Schedules
    Public Class SchedulesOpenCommand
        Inherits CommandBase

        ''' <summary>
        ''' Created here rather than injected; used only for the cancellation dialogs.
        ''' </summary>
        Private ReadOnly _windowService As IWindowService = New IxbeDor.Services.WindowService.WindowService()
        Private _windowOpener As IOpenWindow
        Private _db As IDb

        Public Sub New(windowOpener As IOpenWindow, db As IDb)
            _windowOpener = windowOpener
            _db = db
        End Sub

        Public Overrides ReadOnly Property CommandName() As String
            Get
                Return "Open Schedule"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey() As Guid
            Get
                Return Constants.SchedulesOpenCommandGuid
            End Get
        End Property

        Private ReadOnly Property WindowService As IWindowService
            Get
                Return _windowService
            End Get
        End Property

        Public Overrides Function MayExecute(parameter As Object) As Boolean
            ' Opening needs only the edit permission.
            Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditSchedules)
        End Function

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            If parameter Is Nothing Then
                Return False

            ElseIf TypeOf parameter Is Integer Then
                Dim scheduleId = CInt(parameter)
                ' Only the sign is checked; the id is not looked up.
                Return scheduleId > 0

            ElseIf TypeOf parameter Is TargetedObject Then
                Dim targeted = DirectCast(parameter, TargetedObject)
                If targeted.TargetType = ManagedType.Group Then
                    Dim groupId As Integer = DirectCast(targeted.TargetId, Integer)
                    ' The user needs either the all-customers permission or the group in their
                    ' access list. The joined query defaults to "0" when no row comes back, so a
                    ' group with no template, or a template whose ScheduleId is 0, disables the
                    ' command.
                    Return (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AllCustomers) OrElse g_Permissions.AccessGroupIDList.Contains(groupId)) AndAlso _db.GetValue($"SELECT `ScheduleId` FROM `Templates` JOIN `MasterGroups` ON `MasterGroups`.`Template` = `Templates`.`TemplateId` WHERE `MasterGroups`.`GroupId` = {groupId} LIMIT 1", "0", False) <> "0"
                End If
            End If

            Return False
        End Function

        Public Overrides Sub Execute(parameter As Object)
            If TypeOf parameter Is Integer Then
                OpenSchedule(CInt(parameter))
            ElseIf TypeOf parameter Is TargetedObject Then
                Dim targeted = DirectCast(parameter, TargetedObject)
                ' Other target types are ignored without a message.
                If targeted.TargetType = ManagedType.Group Then OpenScheduleForGroup(DirectCast(targeted.TargetId, Integer))
            End If
        End Sub

        Private Sub OpenSchedule(scheduleId As Integer)
            _windowOpener.Schedule(scheduleId)
        End Sub

        Private Sub OpenScheduleForGroup(groupId As Integer)
            If groupId < 1 Then Return

            ' A missing group row yields the "0" default, which is handled like an unset template.
            Dim templateId = Convert.ToInt32(_db.GetValue($"SELECT `Template` FROM `MasterGroups` WHERE `GroupId` = {groupId} LIMIT 1;", "0", False))
            If templateId = 0 Then
                WindowService.ShowDialog("Unable to open schedule for this group as it does not have a template and schedule set for it.", "Command Cancelled", DialogButtons.Ok)
                Return
            End If

            ' Zero means the template exists but has no schedule assigned.
            Dim scheduleId = Convert.ToInt32(_db.GetValue($"SELECT `ScheduleId` FROM `Templates` WHERE `TemplateId` = {templateId} LIMIT 1;", "-9999", False))
            If scheduleId = 0 Then
                WindowService.ShowDialog("Unable to open schedule for this group as it does not have a schedule set for its template.", "Command Cancelled", DialogButtons.Ok)
                Return
            End If

            OpenSchedule(scheduleId)
        End Sub
    End Class
End Namespace
