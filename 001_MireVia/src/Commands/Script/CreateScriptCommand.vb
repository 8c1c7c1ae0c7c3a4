' Opens the script editor for a new script in a given folder. CanExecute and Execute accept either
' a folder id or a ScriptFolder whose string Id parses as an integer. CreateScript passes the
' folder id on to the window opener.
Imports EvvaLin.Models

Namespace Commands.Script
    Public Class CreateScriptCommand
        Inherits CommandBase

        Private _openWindow As ControlCenter.IOpenWindow

        Public Sub New(openWindow As ControlCenter.IOpenWindow)
            _openWindow = openWindow
        End Sub

        Overrides ReadOnly Property CommandKey() As Guid
            Get
                Return IxbeDor.Classes.Constants.CreateScriptCommandGuid
            End Get
        End Property

        Overrides ReadOnly Property CommandName() As String
            Get
                Return "Create Script"
            End Get
        End Property

        Public Overrides Function MayExecute(parameter As Object) As Boolean
            ' Requires only the edit-scripts permission.
            Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditScripts)
        End Function

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            If parameter Is Nothing Then
                Return False

            ElseIf TypeOf parameter Is Integer Then
                Dim folderId = CInt(parameter)
                ' Folder ids must be positive; zero and negatives disable the command.
                Return folderId > 0
            ElseIf TypeOf parameter Is EvvaLin.Models.ScriptFolder Then
                Dim scriptFolder = DirectCast(parameter, EvvaLin.Models.ScriptFolder)
                Dim folderId As Integer
                ' The model holds its Id as text, so a non-numeric or non-positive value disables
                ' the command.
                If Integer.TryParse(scriptFolder.Id, folderId) AndAlso folderId > 0 Then
                    Return True
                Else
                    Return False
                End If
            End If

            Return False
        End Function

        Public Overrides Sub Execute(parameter As Object)
            ' Starts at -1 so that an unrecognised parameter type falls through to the error log
            ' below.
            Dim folderId As Integer = -1
            If TypeOf parameter Is Integer Then
                folderId = CInt(parameter)
            ElseIf TypeOf parameter Is EvvaLin.Models.ScriptFolder Then
                Dim scriptFolder = DirectCast(parameter, EvvaLin.Models.ScriptFolder)
                ' An unparsable folder Id returns silently, unlike the negative-id case, which is
                ' logged.
                If Not Integer.TryParse(scriptFolder.Id, folderId) Then Return
            End If

            If folderId < 0 Then
                g_Logger.LogEvent("Unable to perform Create Script Command Execute. Invalid folder Id given.", EventLogEntryType.Error, 1, False)
                Return
            End If

            CreateScript(folderId)
        End Sub

        Private Sub CreateScript(folderId As Integer)

            ' Guards direct callers; Execute has already turned away negative ids before reaching
            ' this point.
            If folderId < 0 Then
                Throw New ArgumentException("Unable to create script with an folder Id under 1.", "folderId")
            End If

            _openWindow.ScriptForm(0, folderId)
        End Sub
    End Class
End Namespace
