' Opens an agent template window, either directly from a template id or from the template assigned
' to a group. MayExecute requires the CanAccessAgentTemplates permission. CanExecute accepts a
' positive integer, or a Group TargetedObject whose group the user can access and whose
' MasterGroups row has a Template above 0. Execute sends ids straight to OpenTemplate, which
' delegates to _windowOpener.AgentTemplate. Group targets go through OpenTemplateForGroup, which
' reads the template id again and shows a dialog when it is 0.
Imports MireVia.Commands
Imports MireVia.ControlCenter
Imports EvvaLin.Interfaces
Imports IxbeDor.Classes
Imports IxbeDor.Services.WindowService
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces

Namespace Commands.Templates
Partial Public Class TemplatesOpenCommand
    Inherits CommandBase

#Region " Private Properties "

    ''' <summary>
    ''' This service is used here only to show the dialog that says a group has no template.
    ''' </summary>
    Private ReadOnly Property WindowService As IWindowService = New IxbeDor.Services.WindowService.WindowService

#End Region

#Region " Constructors "

    Public Sub New(windowOpener As IOpenWindow, db As IDb)
        _windowOpener = windowOpener
        _db = db
    End Sub

#End Region

#Region "Properties"

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Template Open"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return IxbeDor.Classes.Constants.TemplatesOpenCommandGuid
        End Get
    End Property

#End Region

#Region "Public Functions"


    Public Overrides Function MayExecute(parameter As Object) As Boolean
        Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanAccessAgentTemplates)
    End Function


    Public Overrides Function CanExecute(parameter As Object) As Boolean
        If parameter Is Nothing Then Return False

        If TypeOf parameter Is Integer Then Return CType(parameter, Integer) > 0

        If TypeOf parameter Is TargetedObject Then
            Dim td = CType(parameter, TargetedObject)
            If td.TargetType = ManagedType.Group Then
                ' DirectCast succeeds only when TargetId holds a boxed Integer.
                Dim groupId As Integer = DirectCast(td.TargetId, Integer)

                ' Access comes from CanAccessAllGroups or from membership in AccessGroupIDList.
                ' The lookup falls back to "0" when no row matches, so an unknown group gives
                ' False.
                Return (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanAccessAllGroups) _
                    OrElse g_Permissions.AccessGroupIDList.Contains(groupId)) _
                    AndAlso Convert.ToInt32(_db.GetValue(String.Format("SELECT `Template` FROM `MasterGroups` WHERE `GroupId` = {0} LIMIT 1;", groupId), "0", False)) > 0
            End If
        End If

        Return False
    End Function

    Public Overrides Sub [Execute](parameter As Object)
        If TypeOf parameter Is Integer Then
            OpenTemplate(CType(parameter, Integer))
            Return
        End If

        ' TryCast yields Nothing for other types, so any parameter that is not an Integer or a
        ' Group target is ignored.
        Dim targeted As TargetedObject = TryCast(parameter, TargetedObject)
        If targeted IsNot Nothing AndAlso targeted.TargetType = ManagedType.Group Then
            OpenTemplateForGroup(DirectCast(targeted.TargetId, Integer))
        End If
    End Sub

#End Region

#Region "Private Methods"

    Private Sub OpenTemplate(templateId As Integer, Optional computerId As Integer = 0)
        ' Every call in this class leaves computerId at its default of 0.
        _windowOpener.AgentTemplate(templateId, computerId)
    End Sub

    Private Sub OpenTemplateForGroup(groupId As Integer)
        ' Ids below 1 return silently without touching the database.
        If groupId < 1 Then Return

        Dim deviceTemplateId As Integer = Convert.ToInt32(_db.GetValue(String.Format("SELECT `Template` FROM `MasterGroups` WHERE `GroupId` = {0} LIMIT 1;", groupId), "0", False))

        ' A 0 here means no row or no template, so the user sees a dialog instead of a window.
        If deviceTemplateId = 0 Then
            WindowService.ShowDialog("Unable to open template for this group as it does not have a template set for it.",
                                     "Command Cancelled", DialogButtons.Ok)
            Return
        End If
        OpenTemplate(deviceTemplateId)
    End Sub

#End Region

End Class
End Namespace
