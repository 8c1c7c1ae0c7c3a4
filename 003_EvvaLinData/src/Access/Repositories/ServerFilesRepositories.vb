Imports System.Net.Http
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.ViewModels
Imports Newtonsoft.Json

Namespace Access.Repositories
    ''' <summary>
    ''' The files the product server keeps for the agents, read over its REST API under the web
    ''' server address the unit of work was made with: computers/{id}/files, tftpfiles,
    ''' computers/{id}/screenshots.
    ''' </summary>
    Public MustInherit Class ServerFilesRepository
        Private ReadOnly _baseAddress As String

        Protected Sub New(serverAddress As String)
            If String.IsNullOrWhiteSpace(serverAddress) Then Throw New ArgumentNullException(NameOf(serverAddress))
            _baseAddress = serverAddress.Trim().TrimEnd("/"c)
        End Sub

        ''' <summary>
        ''' Sends the request and reads the JSON answer as T. A refused request throws
        ''' HttpRequestException whose inner exception's message is the server's answer (for a
        ''' computer without files, the JSON of a DirectoryNotFoundException).
        ''' </summary>
        Protected Async Function SendAsync(Of T)(method As HttpMethod, relative As String) As Task(Of T)
            Using client As New HttpClient(), request As New HttpRequestMessage(method, _baseAddress & "/" & relative)
                Using response As HttpResponseMessage = Await client.SendAsync(request).ConfigureAwait(False)
                    Dim text As String = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)
                    If Not response.IsSuccessStatusCode Then
                        Throw New HttpRequestException(String.Format("The server answered {0} to {1}.", CInt(response.StatusCode), relative), New HttpRequestException(text))
                    End If
                    If String.IsNullOrWhiteSpace(text) Then Return Nothing
                    Return JsonConvert.DeserializeObject(Of T)(text)
                End Using
            End Using
        End Function
    End Class

    Public Class ElnoLinFilesRepository
        Inherits ServerFilesRepository
        Implements IElnoLinFilesRepository

        Friend Sub New(serverAddress As String)
            MyBase.New(serverAddress)
        End Sub

        Public Function GetUploadedFile(computerId As Integer, filename As String) As Task(Of ElnoLinFile) Implements IElnoLinFilesRepository.GetUploadedFile
            Return SendAsync(Of ElnoLinFile)(HttpMethod.Get, String.Format("computers/{0}/files/{1}", computerId, Uri.EscapeDataString(filename)))
        End Function

        Public Async Function GetUploadedFileListForComputer(computerId As Integer) As Task(Of IEnumerable(Of String)) Implements IElnoLinFilesRepository.GetUploadedFileListForComputer
            Return If(Await SendAsync(Of List(Of String))(HttpMethod.Get, String.Format("computers/{0}/files", computerId)).ConfigureAwait(False), New List(Of String))
        End Function

        Public Async Function GetTftpFileList() As Task(Of IEnumerable(Of ElnoLinFile)) Implements IElnoLinFilesRepository.GetTftpFileList
            Return If(Await SendAsync(Of List(Of ElnoLinFile))(HttpMethod.Get, "tftpfiles").ConfigureAwait(False), New List(Of ElnoLinFile))
        End Function
    End Class

    Public Class ScreenshotsRepository
        Inherits ServerFilesRepository
        Implements IScreenshotsRepository

        Friend Sub New(serverAddress As String)
            MyBase.New(serverAddress)
        End Sub

        Public Async Function GetForComputerIdAndConsoleId(computerId As Integer, consoleId As Integer) As Task(Of IEnumerable(Of ElnoLinFile)) Implements IScreenshotsRepository.GetForComputerIdAndConsoleId
            Return If(Await SendAsync(Of List(Of ElnoLinFile))(HttpMethod.Get, String.Format("computers/{0}/screenshots?consoleid={1}", computerId, consoleId)).ConfigureAwait(False), New List(Of ElnoLinFile))
        End Function

        ''' <summary>
        ''' Deletes every screenshot of the computer on the server, at once.
        ''' </summary>
        Public Sub DeleteForComputerId(computerId As Integer) Implements IScreenshotsRepository.DeleteForComputerId
            SendAsync(Of Object)(HttpMethod.Delete, String.Format("computers/{0}/screenshots", computerId)).GetAwaiter().GetResult()
        End Sub
    End Class
End Namespace
