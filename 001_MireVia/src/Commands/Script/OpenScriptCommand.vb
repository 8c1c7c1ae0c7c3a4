' Opens the script editor window for one or more scripts, as a command with separate permission,
' enablement and execution steps. MayExecute applies the same edit-rights and edit-class rule as
' DuplicateScriptCommand. CanExecute enables only a single positive id, and Execute opens one
' script form per id through the injected window opener.
Imports EvvaLin.Models
Imports EvvaLinCommon.PermissionsManager
Imports IxbeDor.Classes
Imports MireVia.ControlCenter

Namespace Commands.Script
    Public Class OpenScriptCommand
        Inherits CommandBase

        ''' <summary>
        ''' Window opener that every Execute call delegates to; the second argument passed is 0 in
        ''' each call here.
        ''' </summary>
        Private _openWindow As IOpenWindow

        Public Sub New(openWindow As IOpenWindow)
            Me._openWindow = openWindow
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Open Script Window"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.OpenScriptCommandGuid
            End Get
        End Property

        ''' <summary>
        ''' Takes only a Script or a sequence of Scripts. Super admins pass; others need both script
        ''' edit rights and, for each script with edit classes, at least one matching class of their
        ''' own. A script whose EditPermission is Nothing or empty is open to any user holding both
        ''' edit rights.
        ''' </summary>
        Public Overrides Function MayExecute(parameter As Object) As Boolean
            If parameter Is Nothing Then Return False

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
                ' As in duplication, an empty sequence skips this test and returns True.
                If Not canEdit Then Return False
                If script.EditPermission Is Nothing OrElse script.EditPermission.Count <= 0 Then Continue For
                If Not script.EditPermission.Any(Function(x) myClasses.Contains(x)) Then Return False
            Next

            Return True
        End Function

        ''' <summary>
        ''' Unlike Execute, this checks for Nothing first. An integer must be above zero, and a
        ''' sequence must hold exactly one Script with a positive Id, so a multi-selection is
        ''' disabled even though Execute handles sequences.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            If parameter Is Nothing Then
                Return False
            ElseIf TypeOf parameter Is Integer Then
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
        ''' An integer is used as the id directly, and a sequence opens one form per script in
        ''' enumeration order. Other types, including Nothing, are ignored.
        ''' </summary>
        Public Overrides Sub Execute(parameter As Object)
            If TypeOf parameter Is Integer Then
                _openWindow.ScriptForm(DirectCast(parameter, Integer), 0)
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Script) Then
                Dim scripts As IEnumerable(Of EvvaLin.Models.Script) = DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Script))
                For Each script As EvvaLin.Models.Script In scripts
                    _openWindow.ScriptForm(Convert.ToInt32(script.Id), 0)
                Next script
            ElseIf TypeOf parameter Is EvvaLin.Models.Script Then
                _openWindow.ScriptForm(Convert.ToInt32(DirectCast(parameter, EvvaLin.Models.Script).Id), 0)
            End If
        End Sub
    End Class
End Namespace
