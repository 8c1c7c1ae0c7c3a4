' Holds one read-only snapshot of a service's SSO settings: the flags, the user folders, the
' pending and invited user counts, the registration date, the client id and the FQDN. Every value
' is fixed in the constructor and exposed through getter-only properties, with no setters or other
' methods. ConfigState copies these values into its own dictionary, and it clones UserFolders
' while doing so. Its edits therefore never reach this object.
Imports System.Collections.Generic

Namespace SSO.DomainModels
    Public Class SsoConfig
        ''' <summary>
        ''' The parameters take pendingUserCount before invitedUserCount, while the fields are
        ''' declared the other way round. Callers must pass the counts in parameter order, or the
        ''' two values will swap.
        ''' </summary>
        Public Sub New(serviceId As Int32, useSso As Boolean, allowLocal As Boolean, userFolders As IEnumerable(Of UserFolder), pendingUserCount As Int32, invitedUserCount As Int32, registrationDate As System.DateTime, clientId As String, fqdn As String)
            _ServiceId = serviceId
            _UseSso = useSso
            _AllowLocal = allowLocal
            ' The sequence is stored as passed, not copied, so any later change to the caller's
            ' collection shows through UserFolders.
            _UserFolders = userFolders
            _RegistrationDate = registrationDate
            _PendingUsersCount = pendingUserCount
            _InvitedUsersCount = invitedUserCount
            _ClientId = clientId
            _FQDN = fqdn
        End Sub

        Public ReadOnly Property ServiceId As Int32
            Get
                Return _ServiceId
            End Get
        End Property

        Public ReadOnly Property UseSso As Boolean
            Get
                Return _UseSso
            End Get
        End Property

        Public ReadOnly Property AllowLocal As Boolean
            Get
                Return _AllowLocal
            End Get
        End Property


        Public ReadOnly Property UserFolders As IEnumerable(Of UserFolder)
            Get
                Return _UserFolders
            End Get
        End Property

        Public ReadOnly Property InvitedUsersCount As Int32
            Get
                Return _InvitedUsersCount
            End Get
        End Property

        Public ReadOnly Property PendingUsersCount As Int32
            Get
                Return _PendingUsersCount
            End Get
        End Property

        Public ReadOnly Property RegistrationDate As Date
            Get
                Return _RegistrationDate
            End Get
        End Property

        Public ReadOnly Property ClientId As String
            Get
                Return _ClientId
            End Get
        End Property

        Public ReadOnly Property FQDN As String
            Get
                Return _FQDN
            End Get
        End Property

        Private _ServiceId As Int32
        Private _UseSso As Boolean
        Private _AllowLocal As Boolean
        Private _UserFolders As IEnumerable(Of UserFolder)
        Private _InvitedUsersCount As Int32
        Private _PendingUsersCount As Int32
        Private _RegistrationDate As Date
        Private _ClientId As String
        Private _FQDN As String
    End Class
End Namespace
