' Duplicates an existing script and opens the copy for editing. It works as a command with
' separate permission, enablement and execution calls. MayExecute checks the user's rights against
' each script's edit classes. CanExecute requires a positive script id, and Execute reduces every
' accepted parameter shape to an id for CopyScript. Depending on the global g_UsingPackedScripts
' flag, CopyScript either reinserts a modified LT_Scripts row or clones Scripts and ScriptSteps
' rows with INSERT…SELECT, then audits, refreshes the tree and opens the new script.
Imports EvvaLin.Models
Imports EvvaLinCommon.PermissionsManager
Imports IxbeDor.Classes
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces
Imports MireVia.ControlCenter
Imports MireVia.MessagingService.Events.DataEvents

Namespace Commands.Script
    Public Class DuplicateScriptCommand
        Inherits CommandBase

        ''' <summary>
        ''' Database used to read the source script, to run the inserts that create the copy, and to
        ''' supply the new GUID in the packed path.
        ''' </summary>
        Private _db As IDb
        ''' <summary>
        ''' Shows the error dialogs; no failure path in CopyScript rethrows.
        ''' </summary>
        Private _windowService As IWindowService
        ''' <summary>
        ''' Opens the script form on the id of the newly created copy.
        ''' </summary>
        Private _windowOpener As IOpenWindow

        Public Sub New(db As IDb, windowService As IWindowService, openWindow As IOpenWindow)
            Me._db = db
            Me._windowService = windowService
            Me._windowOpener = openWindow
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Duplicate Script"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.DuplicateScriptCommandGuid
            End Get
        End Property

        ''' <summary>
        ''' Accepts a single Script or a sequence of them; any other type, including Nothing, is
        ''' refused. A super admin passes outright. Otherwise the user needs both script edit
        ''' rights, and each script that lists edit classes must share at least one class with the
        ''' user: EditPermission {3, 7} with user classes {7} passes, with {5} fails. A script with
        ''' no edit classes imposes no class restriction.
        ''' </summary>
        Public Overrides Function MayExecute(parameter As Object) As Boolean
            If parameter Is Nothing Then
                Return False
            End If

            Dim scripts As IEnumerable(Of EvvaLin.Models.Script)
            If TypeOf parameter Is EvvaLin.Models.Script Then
                scripts = {DirectCast(parameter, EvvaLin.Models.Script)}
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Script) Then
                scripts = DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Script))
            Else
                Return False
            End If

            If g_Permissions.SuperAdmin Then Return True

            Dim canEdit As Boolean = g_Permissions.SystemAccess(UserPermissions.EditSystemScripts) AndAlso g_Permissions.SystemAccess(UserPermissions.EditScripts)

            Dim myClasses As New HashSet(Of Integer)(g_Permissions.User.UserClasses)
            For Each script As EvvaLin.Models.Script In scripts
                ' canEdit is tested only inside the loop, so an empty sequence reaches Return True
                ' without it.
                If Not canEdit Then Return False
                If script.EditPermission Is Nothing OrElse script.EditPermission.Count <= 0 Then Continue For
                If Not script.EditPermission.Any(Function(x) myClasses.Contains(x)) Then Return False
            Next

            Return True
        End Function

        Public Overrides ReadOnly Property MayExecuteChanges As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Enables only a positive integer id, a single Script with a positive Id, or a sequence
        ''' holding exactly one Script whose Id is positive.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            If TypeOf parameter Is Integer Then
                Return CInt(parameter) > 0
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Script) Then
                Dim scripts As IEnumerable(Of EvvaLin.Models.Script) = DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Script))
                Return scripts.Count = 1 AndAlso Convert.ToInt32(scripts(0).Id) > 0
            ElseIf TypeOf parameter Is EvvaLin.Models.Script Then
                Return Convert.ToInt32(DirectCast(parameter, EvvaLin.Models.Script).Id) > 0
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Reduces every parameter shape to an integer id for CopyScript; a sequence is copied one
        ''' script at a time, each with its own dialogs and opened form. Unrecognised types do
        ''' nothing.
        ''' </summary>
        Public Overrides Sub Execute(parameter As Object)
            If TypeOf parameter Is Integer Then
                CopyScript(DirectCast(parameter, Integer))
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Script) Then
                Dim scripts As IEnumerable(Of EvvaLin.Models.Script) = DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Script))
                For Each script As EvvaLin.Models.Script In scripts
                    CopyScript(Convert.ToInt32(script.Id))
                Next script
            ElseIf TypeOf parameter Is EvvaLin.Models.Script Then
                CopyScript(Convert.ToInt32(DirectCast(parameter, EvvaLin.Models.Script).Id))
            End If
        End Sub

        ''' <summary>
        ''' result carries the new script's id out of either branch and feeds the audit entry and
        ''' the form opened at the end.
        ''' </summary>
        Private Sub CopyScript(ByVal scriptId As Integer)
            Try
                Dim result As Integer = 0
                ' Packed storage keeps a script as one LT_Scripts row, so the copy is made by
                ' loading that row, altering it and inserting it again.
                If g_UsingPackedScripts Then
                    Dim packedScript As New clsPackedScript
                    Dim copyDs As DataSet = _db.ExecuteDataSet(String.Format("SELECT * FROM LT_Scripts WHERE ScriptID = {0}", scriptId), False)
                    ' A missing row shows the error dialog and returns before any insert, audit or
                    ' refresh.
                    If copyDs Is Nothing OrElse copyDs.Tables.Count = 0 OrElse copyDs.Tables(0).Rows.Count = 0 Then
                        _windowService.ShowDialog(String.Format("An error occurred while duplicating script {0}. Please see the logs for more details.", scriptId), "Error", DialogButtons.OK)
                        Exit Sub
                    End If

                    Try
                        Call packedScript.LoadFromDataRow(copyDs.Tables(0).Rows(0))
                    Catch ex As Exception
                        LogEvent(String.Format("An error occurred while duplicating script {0}: {1}", scriptId, ex.Message))
                        _windowService.ShowDialog(String.Format("An error occurred while duplicating script {0}. Please see the logs for more details.", scriptId), "Error", DialogButtons.OK)
                        Exit Sub
                    End Try

                    ' Encrypted scripts are refused before anything is written.
                    If packedScript.IsEncrypted Then
                        _windowService.ShowDialog("This script is encrypted and cannot be duplicated.", "Error", DialogButtons.OK)
                        Exit Sub
                    End If

                    ' The id is reset to -1 before the insert is built. The name gains a prefix
                    ' ("Backup" becomes "Copy of Backup"), the copy is never a system script, and
                    ' it gets a GUID from the database so it does not share the source's.
                    packedScript.ScriptId = -1
                    packedScript.ScriptName = String.Format("Copy of {0}", packedScript.ScriptName)
                    packedScript.IsSystemScript = False
                    packedScript.ModifyScriptGuid(_db.GetValue("SELECT UUID()", Guid.NewGuid.ToString, False))
                    result = _db.ExecuteSQLL(packedScript.BuildLtScriptsInsertStatement(), False)
                    ' Listeners learn of the addition through the messaging service, tagged with
                    ' the copy's folder.
                    MessagingService.MessagingService.Instance.Publish(New ModifyScriptEventMessage(result, ModifyScriptEventMessage.ActionType.Add, True, Nothing, packedScript.FolderId))
                Else
                    ' Unpacked storage copies the Scripts row inside the database. The name is
                    ' prefixed with "Copy of " and converted to latin1, and UUID() gives the copy
                    ' its own GUID. The returned value is then used as the new ScriptID, so this
                    ' insert must run before the steps are copied.
                    result = _db.ExecuteSQLL("Insert into Scripts (FolderID,Name,Permission,EditPermission,Notes,ComputerScript,ExtraDataFields,Parameters,Globals,GUID ) (Select FolderID,CONVERT(CONCAT('Copy of ',Name) using latin1),Permission,EditPermission,Notes,ComputerScript,ExtraDataFields,Parameters,Globals,UUID() From Scripts Where ScriptID=" & scriptId & ");", False)
                    ' Clones every step of the source script under the new id, keeping each step's
                    ' Sort value.
                    _db.Execute("Insert Into ScriptSteps (ScriptID,Action,FunctionID,Param1,Param2,Param3,PAram4,Param5,`Sort`,`Continue`,OSLimit) (Select " & result & ",Action,FunctionID,Param1,Param2,Param3,Param4,Param5,`Sort`,`Continue`,OSLimit From ScriptSteps Where ScriptID=" & scriptId & ");", False)
                End If

                ' Reached only when a copy was made; audits against the new id, then refreshes the
                ' tree before the copy's form opens.
                g_Audit.AuditAction("Copy Script #" & scriptId, 64, result, _db, "", "", "")
                FullTreeRefresh(Nothing)
                _windowOpener.ScriptForm(result, 0)
            Catch ex As Exception
                _windowService.ShowDialog(String.Format("An error occurred while duplicating script {0}. Please see the logs for more details.", scriptId), "Error", DialogButtons.OK)
                LogEvent(String.Format("An error occurred while duplicating script {0}: {1}", scriptId, ex.Message))
            End Try
        End Sub
    End Class
End Namespace
