' Exception for a failed identity-service response, whose message is derived from the HTTP status
' code. Statuses 400, 401, 403 and 500 get fixed hints about the registration token. Any other
' status becomes its number plus the response's reason phrase.
Imports System.Net.Http

Namespace SSO.Helpers
Public Class TokenResponseException
    Inherits Exception

    Public Sub New(response As HttpResponseMessage)

        ' The message is built by a Shared function because arguments to MyBase.New cannot use
        ' instance members.
        MyBase.New(GenerateMessage(response))
    End Sub

    Private Shared Function GenerateMessage(response As HttpResponseMessage) As String
        Select Case response.StatusCode
            Case Net.HttpStatusCode.BadRequest
                Return "400 - Bad Request. Please confirm you have correctly copied the registration token."
            Case Net.HttpStatusCode.Unauthorized
                Return "401 - Unauthorized. The registration token is invalid or expired."
            Case Net.HttpStatusCode.Forbidden
                Return "403 - Forbidden. Insufficient permissions."
            Case Net.HttpStatusCode.InternalServerError
                Return "500 - Application error. Possible incomplete token."
            Case Else
                ' Fallback for other codes: the number is followed by the server's reason phrase,
                ' so a 404 gives "404 - " plus that phrase.
                Return $"{CInt(response.StatusCode)} - {response.ReasonPhrase}"
        End Select

    End Function
End Class
End Namespace
