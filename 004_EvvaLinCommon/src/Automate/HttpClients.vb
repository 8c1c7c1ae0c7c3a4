Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports Newtonsoft.Json

Namespace Global.HttpClients
    ''' <summary>
    ''' The client of the product server's REST API: requests go to addresses under BaseAddress,
    ''' signed with the token of the signed-in user.
    ''' </summary>
    Public Interface IHttpClient
        ReadOnly Property BaseAddress As Uri
        Function GetAsync(requestUri As String) As Task(Of HttpResponseMessage)
        Function GetAsync(requestUri As String, headers As IDictionary(Of String, String), cancellationToken As Threading.CancellationToken) As Task(Of HttpResponseMessage)
        Function DeleteAsync(requestUri As String) As Task(Of HttpResponseMessage)
        Function PostAsync(Of T)(requestUri As String, content As T, Optional headers As IDictionary(Of String, String) = Nothing, Optional mediaType As String = Nothing) As Task(Of HttpResponseMessage)
        Function PutAsync(Of T)(requestUri As String, content As T, Optional headers As IDictionary(Of String, String) = Nothing, Optional mediaType As String = Nothing) As Task(Of HttpResponseMessage)
        Function PatchAsync(Of T)(requestUri As String, content As T, Optional headers As IDictionary(Of String, String) = Nothing, Optional mediaType As String = Nothing) As Task(Of HttpResponseMessage)
    End Interface

    ''' <summary>
    ''' IHttpClient over System.Net.Http. With a token address it signs in once with the user name
    ''' and password (OAuth2 password grant) and sends the access token as a bearer token.
    ''' Bodies go as JSON; a String body is sent as it is.
    ''' </summary>
    Public Class AutomateHttpClient
        Implements IHttpClient, IDisposable

        Private ReadOnly _client As New System.Net.Http.HttpClient()
        Private ReadOnly _tokenUrl As String
        Private ReadOnly _username As String
        Private ReadOnly _password As String
        Private _token As String

        Public Sub New(baseAddress As String, Optional tokenUrl As String = Nothing, Optional username As String = Nothing, Optional password As String = Nothing)
            Me.BaseAddress = New Uri(baseAddress.TrimEnd("/"c))
            _tokenUrl = tokenUrl
            _username = username
            _password = password
        End Sub

        Public ReadOnly Property BaseAddress As Uri Implements IHttpClient.BaseAddress

        Private Async Function SendAsync(method As HttpMethod, requestUri As String, content As HttpContent, headers As IDictionary(Of String, String), Optional cancellationToken As Threading.CancellationToken = Nothing) As Task(Of HttpResponseMessage)
            Using request As New HttpRequestMessage(method, requestUri)
                request.Content = content
                Dim token As String = Await GetTokenAsync().ConfigureAwait(False)
                If Not String.IsNullOrEmpty(token) Then request.Headers.Authorization = New AuthenticationHeaderValue("Bearer", token)
                If headers IsNot Nothing Then
                    For Each header As KeyValuePair(Of String, String) In headers
                        request.Headers.TryAddWithoutValidation(header.Key, header.Value)
                    Next
                End If
                Return Await _client.SendAsync(request, cancellationToken).ConfigureAwait(False)
            End Using
        End Function

        Private Async Function GetTokenAsync() As Task(Of String)
            If _token IsNot Nothing OrElse String.IsNullOrEmpty(_tokenUrl) Then Return _token
            Dim form As New FormUrlEncodedContent(New Dictionary(Of String, String) From {
                {"grant_type", "password"}, {"username", If(_username, "")}, {"password", If(_password, "")}})
            Using response As HttpResponseMessage = Await _client.PostAsync(_tokenUrl, form).ConfigureAwait(False)
                response.EnsureSuccessStatusCode()
                Dim answer = Newtonsoft.Json.Linq.JObject.Parse(Await response.Content.ReadAsStringAsync().ConfigureAwait(False))
                _token = CStr(answer("access_token"))
            End Using
            Return _token
        End Function

        Private Shared Function ToContent(Of T)(content As T, mediaType As String) As HttpContent
            Dim text As String = If(TypeOf CObj(content) Is String, CStr(CObj(content)), JsonConvert.SerializeObject(content))
            Return New StringContent(text, Encoding.UTF8, If(mediaType, "application/json"))
        End Function

        Public Function GetAsync(requestUri As String) As Task(Of HttpResponseMessage) Implements IHttpClient.GetAsync
            Return SendAsync(HttpMethod.Get, requestUri, Nothing, Nothing)
        End Function

        ''' <summary>
        ''' A GET with extra request headers (Nothing for none) that the token can cancel.
        ''' </summary>
        Public Function GetAsync(requestUri As String, headers As IDictionary(Of String, String), cancellationToken As Threading.CancellationToken) As Task(Of HttpResponseMessage) Implements IHttpClient.GetAsync
            Return SendAsync(HttpMethod.Get, requestUri, Nothing, headers, cancellationToken)
        End Function

        Public Function DeleteAsync(requestUri As String) As Task(Of HttpResponseMessage) Implements IHttpClient.DeleteAsync
            Return SendAsync(HttpMethod.Delete, requestUri, Nothing, Nothing)
        End Function

        Public Function PostAsync(Of T)(requestUri As String, content As T, Optional headers As IDictionary(Of String, String) = Nothing, Optional mediaType As String = Nothing) As Task(Of HttpResponseMessage) Implements IHttpClient.PostAsync
            Return SendAsync(HttpMethod.Post, requestUri, ToContent(content, mediaType), headers)
        End Function

        Public Function PutAsync(Of T)(requestUri As String, content As T, Optional headers As IDictionary(Of String, String) = Nothing, Optional mediaType As String = Nothing) As Task(Of HttpResponseMessage) Implements IHttpClient.PutAsync
            Return SendAsync(HttpMethod.Put, requestUri, ToContent(content, mediaType), headers)
        End Function

        Public Function PatchAsync(Of T)(requestUri As String, content As T, Optional headers As IDictionary(Of String, String) = Nothing, Optional mediaType As String = Nothing) As Task(Of HttpResponseMessage) Implements IHttpClient.PatchAsync
            Return SendAsync(New HttpMethod("PATCH"), requestUri, ToContent(content, mediaType), headers)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _client.Dispose()
        End Sub
    End Class
End Namespace

Namespace Automate.HttpClients.Logging
    ''' <summary>
    ''' Where the HTTP client library writes its log entries (key/value pairs).
    ''' </summary>
    Public Interface ILoggingWrapper
        Sub LogInformation(keyValuePairs As IDictionary(Of String, String))
        Sub LogWarning(keyValuePairs As IDictionary(Of String, String))
        Sub LogError(keyValuePairs As IDictionary(Of String, String))
        Sub LogException(Of TException As Exception)(exception As TException, keyValuePairs As IDictionary(Of String, String))
    End Interface
End Namespace
