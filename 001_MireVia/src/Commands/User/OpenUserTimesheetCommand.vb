' Opens the timesheet for one user through the injected IOpenWindow, passing the resolved id and a
' fixed second argument of 0. MayExecute checks only the Permissions right. CanExecute accepts
' positive integer ids, or parameters that pass the shared model check.
Imports System.Collections.Generic
Imports System.Windows
Imports EvvaLinCommon
Imports MireVia.ControlCenter
Imports IxbeDor.Classes
Imports MireVia.ViewModels.User
Imports MireVia.ViewModels
Imports System.Linq

Namespace Commands.User
    Public Class OpenUserTimesheetCommand

        Inherits CommandBase

        Public Sub New(dal As IControlCenterDAL, windowOpener As IOpenWindow)
            _acceptableModels = New Dictionary(Of CommandHelpers.ModelType, Boolean) From {
                {CommandHelpers.ModelType.User, False}
            }

            _dal = dal
            _windowOpener = windowOpener
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Open User Timesheet"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As System.Guid
            Get
                Return Constants.OpenUserTimesheetCommandGuid
            End Get
        End Property

        Public Overrides Function MayExecute(parameter As Object) As Boolean
            ' Independent of the parameter, so it gives the same answer for every target user.
            Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Permissions)
        End Function

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            ' For example, 3 is accepted, while 0 and -1 are rejected.
            Return If(TypeOf parameter Is Integer,
                        CInt(parameter) > 0,
                        CommandHelpers.IsParameterAnAcceptableModel(parameter, Me.CommandName, _acceptableModels))
        End Function

        Public Overrides Sub Execute(parameter As Object)
            If TypeOf parameter Is Integer Then
                ' Every branch passes 0 as the second argument. Parameters of other types match no
                ' branch and open nothing.
                _windowOpener.TimeSheet(CInt(parameter), 0)
            ElseIf TypeOf parameter Is EvvaLin.Models.User Then
                _windowOpener.TimeSheet(Convert.ToInt32(DirectCast(parameter, EvvaLin.Models.User).Id), 0)
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.User) Then
                ' The collection must hold exactly one user, or Single throws.
                _windowOpener.TimeSheet(Convert.ToInt32(DirectCast(parameter, IEnumerable(Of EvvaLin.Models.User)).Single.Id), 0)
            End If
        End Sub
    End Class
End Namespace
