' Holds fixed address strings for the SSO feature's registration, user import, invitation
' management and registration-token pages, as shared constants; no instance is ever created.
Namespace SSO
    Public NotInheritable Class Constants
        Public Const RegistrationEndpoint As String = "https://auth.velriren.com/connect/register"
        Public Const InvitationSubmissionEndpoint As String = "https://auth.velriren.com/import/users"
        Public Const InvitationManagementUrl As String = "https://portal.velriren.com/settings/invites"
        Public Const RegistrationTokenUrl As String = "https://portal.velriren.com/settings/registrationToken"

        ''' <summary>
        ''' The private constructor stops anyone from creating an instance, so the class is only
        ''' used through its constants.
        ''' </summary>
        Private Sub New()
        End Sub
    End Class
End Namespace
