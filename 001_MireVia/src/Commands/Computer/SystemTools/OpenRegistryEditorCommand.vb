' Opens a registry editor window for one computer, or focuses the one already open for it.
' CanExecute requires the base checks plus the Edit Registry permission for the computer resolved
' from the parameter, while MayExecute accepts any parameter. Open editors live in the shared
' g_OpenWindows.List, keyed by computer name and id, so repeating the command reuses that
' computer's window. An audit entry is written only when a new window is created.
Imports EvvaLinCommon
Imports System.Security.Claims
Imports EvvaLinCommon.PermissionsManager
Imports MireVia.ControlCenter.Classes
Imports EvvaLin.Data
Imports EvvaLin.Controls
Imports EvvaLin.Classes
Imports EvvaLin.Interfaces
Imports MireVia.My.Resources
Imports IxbeDor.Classes
Namespace Commands.Computer.SystemTools
    Public Class OpenRegistryEditorCommand
        Inherits RemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ComputerOpenRegistryEditorCommandGuid
            End Get
        End Property

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Open Registry Editor"
            End Get
        End Property


        Protected Overrides ReadOnly Property SingleSelect As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function MayExecute(ByVal parameter As Object) As Boolean
            Return True
        End Function

        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return MyBase.CanExecute(parameter) AndAlso _
                    g_Permissions.ComputerAccess(ComputerPermissions.Edit_Registry_by_using_Control_Center, _
                               HelperMethods.GetComputerId(parameter, CommandName, dal))
        End Function

        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)


            ' For computer "PC1" with id 7, the key is "RegEditor\RegEditor-PC1", then a null
            ' character, then "7". Including the id keeps two computers with the same name apart.
            Dim editorKey As String = "RegEditor\RegEditor-" & getComputerName(targetId) & vbNullChar & targetId.ToString
            If g_OpenWindows.List.ContainsKey(editorKey) Then
                DirectCast(g_OpenWindows.List(editorKey), Form).Focus()
            Else
                g_OpenWindows.List.Add(editorKey, New frmRegEdit(targetId))
                SetupWindow(DirectCast(g_OpenWindows.List(editorKey), Form), editorKey, False, True, False)
                HelperMethods.PerformCommandAuditAfterAction(targetId, CommandName, dal)
            End If
        End Sub
    End Class
End Namespace
