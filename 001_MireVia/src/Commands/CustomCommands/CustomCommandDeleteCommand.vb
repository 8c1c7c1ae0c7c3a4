' Deletes one or more custom commands after checking that none of them is open in a window and
' after asking the user to confirm. Execute turns the parameter into a list and stops with a
' dialog if that list is empty. It reports any command whose window appears in g_OpenWindows, then
' asks a single-item or a multi-item confirmation. For each command it writes an audit entry with
' backup SQL and then deletes it. Once the loop ends, one grid refresh message for custom commands
' is published, and a failure anywhere is logged as a warning.
Option Strict On
Option Explicit On
Option Infer Off

Imports MireVia.ControlCenter.ViewModels.Dataviews
Imports EvvaLinCommon.PermissionsManager
Imports IxbeDor.Classes
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Events.DataEvents

Namespace Commands.CustomCommands
    Partial Public Class CustomCommandDeleteCommand
        Inherits CommandBase

        Public Sub New(dal As IControlCenterDAL, windowOpener As ControlCenter.IOpenWindow)
            _windowOpener = windowOpener
            _dal = dal
        End Sub

#Region "Overrides"
        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Delete Custom Command"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return Constants.CustomCommandsDeleteCommand
            End Get
        End Property

        Public Overrides Function MayExecute(parameter As Object) As Boolean
            ' Unlike the add command, this check accepts Scripting alone without Macros as the
            ' alternative to Task Scheduler.
            Return g_Permissions.SystemAccess(UserPermissions.ControlCenter) AndAlso
                    g_Permissions.SystemAccess(UserPermissions.CustomCommands) AndAlso
                    (g_Permissions.SystemAccess(UserPermissions.TaskScheduler) OrElse
                    g_Permissions.SystemAccess(UserPermissions.Scripting))
        End Function

        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            ' AndAlso binds tighter than OrElse, so this reads as either a non-null CustomCommand
            ' or a CustomCommand sequence with at least one item. An empty sequence therefore
            ' returns False.
            Return (parameter IsNot Nothing AndAlso TypeOf parameter Is CustomCommand OrElse
                    TypeOf parameter Is IEnumerable(Of CustomCommand) AndAlso DirectCast(parameter, IEnumerable(Of CustomCommand)).Count > 0)
        End Function

        Public Overrides Sub Execute(parameter As Object)
            Try
                ' A single CustomCommand or any CustomCommand sequence is handled here. Anything else,
                ' or an empty sequence, gets the one-item-must-be-selected dialog.
                Dim selectedCustomCommands As IList(Of CustomCommand) = Nothing
                If TypeOf parameter Is CustomCommand Then
                    selectedCustomCommands = New List(Of CustomCommand) From {DirectCast(parameter, CustomCommand)}
                ElseIf TypeOf parameter Is IEnumerable(Of CustomCommand) Then
                    ' Copying to a list lets the selection be counted and indexed without
                    ' enumerating the source again.
                    selectedCustomCommands = DirectCast(parameter, IEnumerable(Of CustomCommand)).ToList()
                End If

                ' Nothing here means the parameter was neither of the two handled types.
                If selectedCustomCommands Is Nothing OrElse selectedCustomCommands.Count = 0 Then
                    _windowOpener.ShowOneItemMustBeSelectedDialog()
                    Return
                End If

                Dim objectsToString As String = String.Empty

                'Determine if the object is open and record for report if close fails.
                For Each selectedCustomCommand As CustomCommand In selectedCustomCommands
                    ' Open windows are looked up by a key built from the command's Id, so Id 7 is
                    ' looked up as "Custom Commands\Custom Command - 7".
                    If g_OpenWindows.List.ContainsKey(String.Format("Custom Commands\Custom Command - {0}", selectedCustomCommand.Id.ToString)) Then
                        ' Only the first entry has no leading comma, so open commands 3 "A" and 8
                        ' "B" give "(3) A, (8) B".
                        If String.IsNullOrWhiteSpace(objectsToString) Then
                            objectsToString &= String.Format("({0}) {1}", selectedCustomCommand.Id, selectedCustomCommand.Name)
                        Else
                            objectsToString &= String.Format(", ({0}) {1}", selectedCustomCommand.Id, selectedCustomCommand.Name)
                        End If
                    End If
                Next

                'Objects are open and block closure. Report to user.
                If Not String.IsNullOrWhiteSpace(objectsToString) Then
                    ' Nothing is deleted if even one selected command is open, even when the
                    ' others are not.
                    _windowOpener.OperationBlockedByOpenObject("Custom Command", objectsToString)
                    Return
                End If

                'Determine if the user really wants to delete the object.
                If selectedCustomCommands.Count = 1 Then
                    ' Only an explicit No cancels the delete, and any other dialog result goes on
                    ' to delete.
                    If _windowOpener.DeletionDialogSingleSelect("Custom Command", selectedCustomCommands(0).Name, Nothing, Nothing) = IxbeDor.Services.WindowService.Enums.DialogResult.No Then Return
                Else
                    If _windowOpener.DeletionDialogMultipleSelected("Custom Commands", selectedCustomCommands.Count, Nothing, Nothing) = IxbeDor.Services.WindowService.Enums.DialogResult.No Then Return
                End If

                'If the process gets here then delete the legacy custom commands
                For Each selectedCustomCommand As CustomCommand In selectedCustomCommands
                    ' The audit entry is written before each delete and includes the generated
                    ' backup SQL for that command's row in "customcommands", keyed on the "ID"
                    ' column.
                    _dal.AuditAction(String.Format("Delete Custom Command Id:{0} Name:{1}", selectedCustomCommand.Id, selectedCustomCommand.Name),
                        AuditActions.Delete,
                        selectedCustomCommand.Id,
                        _dal.GenerateBackupSql("customcommands", selectedCustomCommand.Id, "ID"))
                    ' An exception ends the loop, so commands deleted earlier stay deleted and no
                    ' refresh is published.
                    _dal.DeleteCustomCommand(selectedCustomCommand.Id)
                Next

                ' The refresh is published once after all deletions, not once for each item.
                MessagingService.MessagingService.Instance.Publish(New GridRefreshEventMessage(GridRefreshEventMessage.GridRefreshTypes.CustomCommands))
            Catch ex As Exception
                ' The failure is logged at Warning level and swallowed, so the caller gets no
                ' exception.
                g_Logger.LogEvent(String.Format("Failure processing selected Custom Command(s) deletion in new Control Center. Message: {0}", ex.Message), EventLogEntryType.Warning, 1, False)
            End Try
        End Sub
#End Region

    End Class
End Namespace
