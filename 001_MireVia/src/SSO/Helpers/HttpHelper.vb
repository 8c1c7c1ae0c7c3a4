' Talks to an identity service over HTTP for single sign-on setup. The first step registers this
' site as a client using a registration token and reads back its client_id. The second step posts
' a batch of users under that client id. Both requests send a bearer token and a JSON body through
' one HttpClient shared by all instances. A non-success status raises TokenResponseException.
Imports System.Net.Http
Imports MireVia.SSO.DomainModels
Imports Newtonsoft.Json

Namespace SSO.Helpers
Public Class HttpHelper
    Private ReadOnly _fqdn As String
    ''' <summary>
    ''' Shared, so every instance reuses one client and its connections.
    ''' </summary>
    Private Shared ReadOnly _client As New HttpClient

    Public Sub New(fqdn As String)
        _fqdn = If(Text.RegularExpressions.Regex.IsMatch(fqdn, "^\w+\://"), fqdn, $"https://{fqdn}")
    End Sub

    Private Function CreateTokenRegistrationMessage(token As String) As HttpRequestMessage
        Dim request As New HttpRequestMessage(HttpMethod.Post, "https://auth.identity.example/connect/register")
        request.Headers.Authorization = New Headers.AuthenticationHeaderValue("Bearer", token)

        Dim body = JsonConvert.SerializeObject(CreateTokenRegistrationBody())
        request.Content = New StringContent(body, Text.Encoding.UTF8, "application/json")

        Return request
    End Function

    Private Function CreateUserSubmissionMessage(token As String, model As UserSubmissionContainer) As HttpRequestMessage
        Dim request As New HttpRequestMessage(HttpMethod.Post, "https://auth.identity.example/import/users")
        request.Headers.Authorization = New Headers.AuthenticationHeaderValue("Bearer", token)

        Dim body = JsonConvert.SerializeObject(model)
        request.Content = New StringContent(body, Text.Encoding.UTF8, "application/json")

        Return request
    End Function

    Private Function CreateTokenRegistrationBody() As Object
        ' The anonymous type's property names become the JSON field names, and the redirect URI
        ' and client URI are built from the normalised host.
        Return New With {
            .response_types = {"id_token token"},
            .grant_types = {"implicit"},
            .redirect_uris = {$"{_fqdn}/automate/signin-oidc"},
            .scope = "profile api.users openid roles email",
            .client_uri = $"{_fqdn}",
            .client_application_id = "YOUR_CLIENT_APPLICATION_ID"
        }
    End Function

    Private Class ClientIdContainer
        ''' <summary>
        ''' Receives the client_id field of the registration response. It stays Nothing when the
        ''' response lacks that field.
        ''' </summary>
        Public client_id As String
    End Class

    Private Class UserSubmissionContainer
        Public clientId As String
        Public users As List(Of UserContainer)
    End Class

    Private Class UserContainer
        Public username As String
        Public email As String
    End Class

    Public Async Function GetClientIdAsync(registrationToken As String) As Task(Of String)
        Dim request = CreateTokenRegistrationMessage(registrationToken)

        Dim response = Await _client.SendAsync(request)

        If Not response.IsSuccessStatusCode Then
            ' The status code is turned into a readable message before the client id is read.
            Throw New TokenResponseException(response)
        End If

        Return Await ExtractClientId(response)
    End Function

    Public Async Function SubmitUsersAsync(token As String, clientId As String, users As IEnumerable(Of User)) As Task(Of Integer)
        ' An empty user set returns 0 without making any request.
        If Not users.Any Then Return 0
        Dim body As New UserSubmissionContainer With {
            .clientId = clientId,
            .users = New List(Of UserContainer)(users.Select(Function(u) New UserContainer With {
                                                              .username = u.Name,
                                                              .email = u.Email
                                                          }))
        }

        Dim request = CreateUserSubmissionMessage(token, body)

        Dim response = Await _client.SendAsync(request)
        If Not response.IsSuccessStatusCode Then
            Throw New TokenResponseException(response)
        End If

        ' Returns the number of users sent, counted from the input sequence, which is enumerated
        ' again here.
        Return users.Count
    End Function

    Private Async Function ExtractClientId(response As HttpResponseMessage) As Task(Of String)
        Dim json As String = Await response.Content.ReadAsStringAsync()

        Dim data = JsonConvert.DeserializeObject(Of ClientIdContainer)(json)

        Return data.client_id
    End Function
End Class
End Namespace
