' Deletes a single script after confirming with the user and clearing whatever still points at it.
' DeleteScript refuses protected and running scripts. It then either offers to move references in
' the group agent tables and agents to another chosen script, offers to unschedule the script, or
' simply asks for confirmation. Only after those steps does it audit with a backup of the script
' row and delete through the REST data-access object. It then refreshes the tree and publishes a
' delete message so other views update.
Imports System.Text
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.Models
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces
Imports MireVia.ControlCenter
Imports MireVia.ControlCenter.Classes
Imports MireVia.Localization
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Events.DataEvents

Namespace Commands.Script
    Public Class DeleteScriptCommand
        Inherits CommandBase

        ''' <summary>
        ''' Taken once from the shared singleton and used for every dialog text.
        ''' </summary>
        Private ReadOnly _localizationService As ILocalizationService = Localization.LocalizationService.Instance

        Private _db As IDb
        Private _rest As IControlCenterDAL
        Private _windowOpener As IOpenWindow
        Private _windowService As IWindowService

        Public Sub New(db As IDb, rest As IControlCenterDAL, windowOpener As IOpenWindow, windowService As IWindowService)
            _db = db
            _rest = rest
            _windowOpener = windowOpener
            _windowService = windowService
        End Sub

        Private ReadOnly Property LocalizationService As ILocalizationService
            Get
                Return _localizationService
            End Get
        End Property

        Public Overrides ReadOnly Property CommandName() As String
            Get
                Return "Delete Script"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey() As Guid
            Get
                Return IxbeDor.Classes.Constants.DeleteScriptCommandGuid
            End Get
        End Property

        Public Overrides Function MayExecute(parameter As Object) As Boolean
            Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.DeleteScripts)
        End Function

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            If parameter Is Nothing Then
                Return False

            ElseIf TypeOf parameter Is EvvaLin.Models.Script Then
                Dim script = DirectCast(parameter, EvvaLin.Models.Script)

                ' script.Id is converted to an integer here, so a value that does not convert
                ' throws rather than returning False.
                Return Convert.ToInt32(script.Id) > 0

            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Script) Then
                Dim scripts = DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Script))

                ' A sequence enables the command only when it holds exactly one script.
                Return scripts.Count = 1 AndAlso Convert.ToInt32(scripts(0).Id) > 0
            End If

            Return False
        End Function

        Public Overrides Sub Execute(parameter As Object)
            If parameter Is Nothing Then Return

            If TypeOf parameter Is EvvaLin.Models.Script Then
                DeleteScript(DirectCast(parameter, EvvaLin.Models.Script))
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Script) Then
                Dim scripts = DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Script))
                ' An empty sequence does nothing; otherwise only the first script is deleted.
                If scripts.Count <= 0 Then Return
                DeleteScript(scripts(0))
            End If
        End Sub

        ''' <summary>
        ''' Async Sub, so Execute returns before the delete finishes; only the audit and the REST
        ''' call sit inside a Try.
        ''' </summary>
        Private Async Sub DeleteScript(script As EvvaLin.Models.Script)
            Dim scriptId As Integer
            If Not Integer.TryParse(script.Id, scriptId) Then Return

            ' These ids are refused outright with the protected-script dialog.
            If scriptId = 1 OrElse scriptId = 2 OrElse scriptId = 5 Then
                _windowService.ShowDialog(LocalizationService.GetString("Global", "DeleteScriptErrorProtectedScriptPrompt", True), LocalizationService.GetString("Global", "DeleteScriptErrorProtectedScriptTitle", True), DialogButtons.Ok)
                Return
            End If
            ' A count that cannot be read returns the -9999 default, which is not zero, so the
            ' script is treated as running and kept.
            If Convert.ToInt32(_db.GetValue($"Select Count(*) from RunningScripts where ScriptID={scriptId}", "-9999", False)) <> 0 Then
                '--Script marked as Running, cant delete.
                _windowService.ShowDialog(LocalizationService.GetString("Global", "DeleteScriptErrorRunningScriptPrompt", True), LocalizationService.GetString("Global", "DeleteScriptErrorRunningScriptTitle", True), DialogButtons.Ok)
                Return
            End If
            ' Sums references from both group agent tables and from agents, where Changed may hold
            ' the script id with either sign, hence ABS. This branch takes priority and also
            ' clears schedules, so the scheduled-script ElseIf is never reached once references
            ' exist.
            If Convert.ToInt32(_db.GetValue($"Select (Select Count(*) from groupagents where ScriptID={scriptId})+(Select Count(*) from groupdagents where ScriptID={scriptId})+(Select Count(*) from agents where ABS(Changed)={scriptId})", "-9999", False)) <> 0 Then
                '--Script Used in Troubleshooting, Alerts, or Monitors, give option to change it.
                If _windowService.ActionableResult(LocalizationService.GetString("Global", "DeleteScriptReferencedScriptPrompt", True), LocalizationService.GetString("Global", "DeleteScriptReferencedScriptTitle", True), LocalizationService.GetString("Global", "Reassign", True)) Then
                    Dim importer As New frmImporter
                    importer.Text = $"Choose Script to Replace {script.Name}"
                    importer.Button1.Text = "Reassign"
                    ' The state returned by PrepareListView is handed back to FinishListView after
                    ' the rows are filled.
                    Dim lstState = PrepareListView(importer.lst)
                    importer.lst.Columns.Clear()
                    importer.lst.Columns.Add("Folder")
                    importer.lst.Columns.Add("Name")
                    importer.lst.MultiSelect = False
                    importer.chkAll.Visible = False
                    importer.chkLocation.Visible = False
                    importer.SingleCheck = True
                    importer.chkLocation.Visible = False
                    ' Lists every other script as a replacement candidate, ordered by folder and
                    ' then name; each row's Tag keeps the id for the updates below.
                    Using dTable As DataSet = _db.ExecuteDataTable($"Select lt_Scripts.ScriptID as ID ,lt_Scripts.ScriptName as `Name`,ScriptFolders.Name as Folder From lt_Scripts Left Join ScriptFolders Using(FolderID) Where lt_Scripts.ScriptID<>{scriptId} Order by ScriptFolders.Name,lt_Scripts.ScriptName", False)
                        If IsDataSetPopulated(dTable) Then
                            For Each r As DataRow In dTable.Tables(0).Rows
                                Dim newItm = importer.lst.Items.Add(r("Folder").ToString())
                                newItm.SubItems.Add(r("Name").ToString())
                                newItm.Tag = r("ID").ToString()
                            Next
                        Else
                            ' With no other script to reassign to, the form is discarded and
                            ' nothing is deleted.
                            importer.Dispose()
                            Return
                        End If
                    End Using
                    FinishListView(lstState, True)
                    ' Closing the picker with anything but OK cancels the whole delete.
                    If importer.ShowDialog(objFrmMain) <> System.Windows.Forms.DialogResult.OK Then
                        importer.Dispose()
                        Return
                    End If
                    ' Only the first checked item is used. Both group tables and the agents are
                    ' pointed at it before the delete goes ahead.
                    For Each itm As ListViewItem In importer.lst.CheckedItems
                        _db.Execute("Update groupdagents Set ScriptID=" & itm.Tag.ToString & " where ScriptID=" & scriptId & ";", False)
                        _db.Execute("Update groupagents Set ScriptID=" & itm.Tag.ToString & " where ScriptID=" & scriptId & ";", False)
                        ' SIGN keeps the original sign of Changed: with scriptId 7 and replacement
                        ' 12, a Changed of -7 becomes -12 and 7 becomes 12.
                        Dim reassignAgents As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "Update agents Set Changed=SIGN(Changed)*@newScriptId where ABS(Changed)=@scriptId;"}
                        reassignAgents.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@newScriptId", itm.Tag.ToString))
                        reassignAgents.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@scriptId", scriptId.ToString()))
                        _db.ParameterizedNonQuery(reassignAgents, False)
                        Exit For
                    Next
                    ' Schedule rows for the script are dropped as well, so the reassign path needs
                    ' no separate scheduling prompt.
                    For Each scheduleTable As String In {"groupscripts", "scheduledscripts"}
                        Dim unschedule As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = $"delete from {scheduleTable} where ScriptID=@scriptId"}
                        unschedule.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@scriptId", scriptId.ToString()))
                        _db.ParameterizedNonQuery(unschedule, False)
                    Next
                    importer.Dispose()
                    importer = Nothing
                Else
                    Return
                End If
            ElseIf Convert.ToInt32(_db.GetValue($"Select (Select Count(*) from ScheduledScripts where ScriptID={scriptId})+(Select Count(*) from groupscripts where ScriptID={scriptId})", "-9999", False)) <> 0 Then
                '--Script Scheduled, Give option to remove from Schedule and delete.
                If _windowService.ActionableResult(LocalizationService.GetString("Global", "DeleteScriptScheduledScriptPrompt", True), LocalizationService.GetString("Global", "DeleteScriptScheduledScriptTitle", True), LocalizationService.GetString("Global", "Delete", True)) Then
                    ' Schedule rows are removed only after the user accepts; declining leaves the
                    ' script and its schedules untouched.
                    _db.Execute($"delete from groupscripts where ScriptID={scriptId}", False)
                    _db.Execute($"delete from scheduledscripts where ScriptID={scriptId}", False)
                Else
                    Return
                End If
            ElseIf Not _windowService.ActionableResult(String.Format(LocalizationService.GetString("Global", "DeleteScriptConfirmationPromptFormatted", True), script.Name, scriptId), LocalizationService.GetString("Global", "DeleteScriptConfirmationTitle", True), LocalizationService.GetString("Global", "Delete", True)) Then
                Return '--User Didnt want to delete Script.
            End If
            Try
                ' The audit, with a backup of the LT_Scripts row, is written before the REST
                ' delete. If either throws, the user sees an error dialog and nothing is
                ' refreshed.
                g_Audit.AuditAction(script.Name, 65, scriptId, objdbCMD, GenerateBackup("LT_Scripts", scriptId, "ScriptID", _db), String.Empty, String.Empty)
                Await _rest.DeleteScriptAsync(script.Id)
            Catch ex As Exception
                _windowService.ShowDialog($"There was an error deleting script {script.Name}({script.Id}).", "Error", DialogButtons.Ok)
                Return
            End Try
            LegacyConsole.WriteLine("Script ""{0}"" (ID: {1}) deleted.", script.Name, scriptId)
            ' The refresh and the delete message run only after the REST call succeeds.
            FullTreeRefresh(Nothing)
            MessagingService.MessagingService.Instance.Publish(New ModifyScriptEventMessage(scriptId, ModifyScriptEventMessage.ActionType.Delete, True, Nothing, 0))
        End Sub
    End Class
End Namespace
