' Opens the location form to create a new location for a client. Only a TargetedObject whose
' TargetType is Client is handled. Its TargetId serves both for the permission check and as the
' client id passed to LocationForm.
Imports EvvaLinCommon

Namespace Commands.Location
Public Class CreateCommand
    Inherits CommandBase

    Public Sub New(windowOpener As ControlCenter.IOpenWindow)
        _windowOpener = windowOpener
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Create Location"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return IxbeDor.Classes.Constants.LocationCreateCommandGuid
        End Get
    End Property

    Public Overrides Function CanExecute(parameter As Object) As Boolean
        ' Other parameter types, and TargetedObjects of other types, fall through to False.
        If TypeOf parameter Is IxbeDor.Classes.TargetedObject Then
            With DirectCast(parameter, IxbeDor.Classes.TargetedObject)
                Select Case .TargetType
                    Case EvvaLin.Interfaces.ManagedType.Client
                        ' CreateLocation is required for this client.
                        Return g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.CreateLocation, DirectCast(.TargetId, Integer))

                End Select

            End With

        End If
        Return False
    End Function

    Public Overrides Sub Execute(parameter As Object)
        ' Non-client parameters are ignored here without any log entry.
        If TypeOf parameter Is IxbeDor.Classes.TargetedObject Then
            With DirectCast(parameter, IxbeDor.Classes.TargetedObject)
                Select Case .TargetType
                    Case EvvaLin.Interfaces.ManagedType.Client
                        CreateLocation(DirectCast(.TargetId, Integer))

                End Select

            End With

        End If
    End Sub

    Private Sub CreateLocation(clientId As Integer)
        ' The second argument is always 0 for a new location.
        _windowOpener.LocationForm(clientId, 0)
    End Sub

    Private ReadOnly _windowOpener As ControlCenter.IOpenWindow

End Class
End Namespace
