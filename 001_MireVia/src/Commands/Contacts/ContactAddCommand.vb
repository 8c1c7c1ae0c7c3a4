' Opens an empty contact form, optionally linked to a client or location for the new contact.
' CanExecute accepts Nothing, an Integer below 1, or a TargetedObject of type Client or Location,
' and MayExecute requires both ClientEditWebLogin and ClientEditStatus. Execute maps each accepted
' shape to ContactForm with contact id -1, empty text and False, changing only the load mode and
' its id.
Option Explicit On
Option Strict On

Imports IxbeDor.Classes
Imports MireVia.ControlCenter

Namespace Commands.Contacts
    Public Class ContactAddCommand
        Inherits CommandBase

        Private _windowOpener As IOpenWindow

        Public Sub New(windowOpener As IOpenWindow)
            _windowOpener = windowOpener
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Add Contact"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ContactAddCommandGuid
            End Get
        End Property

        Public Overrides Function MayExecute(parameter As Object) As Boolean
            Return (g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.ClientEditWebLogin) AndAlso g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.ClientEditStatus))
        End Function

        ''' <summary>
        ''' A positive Integer returns False, and so does a TargetedObject of any type other than
        ''' Client or Location.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            If parameter Is Nothing OrElse (TypeOf parameter Is Integer AndAlso CInt(parameter) < 1) Then
                Return True
            ElseIf TypeOf parameter Is TargetedObject Then
                Dim target As TargetedObject = CType(parameter, TargetedObject)

                If target.TargetType = EvvaLin.Interfaces.ManagedType.Client OrElse
                   target.TargetType = EvvaLin.Interfaces.ManagedType.Location Then

                    Return True
                Else
                    Return False
                End If
            End If

            Return False
        End Function

        Public Overrides Sub Execute(parameter As Object)
            ' Any Integer, whatever its value, opens the unlinked form with mode None and id 0.
            If parameter Is Nothing OrElse TypeOf parameter Is Integer Then
                _windowOpener.ContactForm(-1, "", modEnums.ContactLoadModeType.None, 0, False)
            ElseIf TypeOf parameter Is TargetedObject Then
                Dim target As TargetedObject = CType(parameter, TargetedObject)

                ' A target id below 1 opens the unlinked form whatever the target type. DirectCast
                ' requires TargetId to be a boxed Integer.
                If DirectCast(target.TargetId, Integer) < 1 Then
                    _windowOpener.ContactForm(-1, "", modEnums.ContactLoadModeType.None, 0, False)
                ElseIf target.TargetType = EvvaLin.Interfaces.ManagedType.Client Then
                    AddContact(modEnums.ContactLoadModeType.Client, DirectCast(target.TargetId, Integer))
                ElseIf target.TargetType = EvvaLin.Interfaces.ManagedType.Location Then
                    AddContact(modEnums.ContactLoadModeType.Location, DirectCast(target.TargetId, Integer))
                End If
            End If
        End Sub

        ''' <summary>
        ''' Example: a Location target with id 5 gives ContactForm(-1, "", Location, 5, False). The
        ''' Else branch runs only for another mode, which Execute never passes.
        ''' </summary>
        Private Sub AddContact(loadmode As modEnums.ContactLoadModeType, modeId As Integer)
            If loadmode = modEnums.ContactLoadModeType.Client Then
                _windowOpener.ContactForm(-1, "", modEnums.ContactLoadModeType.Client, modeId, False)
            ElseIf loadmode = modEnums.ContactLoadModeType.Location Then
                _windowOpener.ContactForm(-1, "", modEnums.ContactLoadModeType.Location, modeId, False)
            Else
                _windowOpener.ContactForm(-1, "", modEnums.ContactLoadModeType.None, 0, False)
            End If
        End Sub
    End Class
End Namespace
