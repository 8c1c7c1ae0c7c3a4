' Renames a script folder identified by a positive integer id, asking the user for the new name
' through the window service and passing it to the data layer asynchronously. Running it requires
' both the Script and the ScriptManagement system permissions.
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Services.WindowService.Interfaces

Namespace Commands.ScriptFolder
  Public Class RenameScriptFolderCommand
    Inherits CommandBase

    Public Sub New(dal As IControlCenterDAL, windowService As IWindowService)
      _windowService = windowService
      _dal = dal
    End Sub

    Private ReadOnly Property WindowService As IWindowService
      Get
        Return _windowService
      End Get
    End Property

    Public Overrides ReadOnly Property CommandName As String
      Get
        Return "Rename Script Folder"
      End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
      Get
        Return IxbeDor.Classes.Constants.RenameScriptFolderCommandGuid
      End Get
    End Property

    Public Overrides Function MayExecute(parameter As Object) As Boolean
      Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Script) AndAlso
             g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ScriptManagement)
    End Function

    Public Overrides Function CanExecute(parameter As Object) As Boolean
      ' Only a boxed Integer above zero qualifies; zero, negatives, strings and Nothing do not.
      Return parameter IsNot Nothing AndAlso TypeOf parameter Is Integer AndAlso DirectCast(parameter, Integer) > 0
    End Function

    ''' <summary>
    ''' As an Async Sub, Execute returns to its caller at the first Await, before the rename
    ''' finishes. Any failure of the rename is logged here rather than reported back.
    ''' </summary>
    Public Overrides Async Sub Execute(parameter As Object)
      Dim target As Integer = Convert.ToInt32(parameter)
      Dim newName As String = String.Empty

      ' The prompt repeats until the user enters text that is not empty or whitespace; cancelling
      ' it (Nothing) aborts the rename. The accepted name is sent without trimming.
      While String.IsNullOrWhiteSpace(newName)
        newName = WindowService.InputBox("What would you like to rename this to?", "Rename Script Folder",
                                         Nothing, "Change Name", Nothing)
        If newName Is Nothing Then Return
      End While

      Try
        Await _dal.RenameScriptFolderAsync(target, newName)
      Catch ex As Exception
        g_Logger.LogEvent($"Error in {CommandName} command. Unable to rename script folder {target}. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
      End Try
    End Sub
  End Class
End Namespace
