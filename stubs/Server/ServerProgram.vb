' Stand-in for the product's server (the web server beside the database that the Control Center
' talks to). It answers on 127.0.0.1 only:
'   /Evvalin/ControlCenter.asmx  the WebControlCenter web service (SQL over HTTP; SoapService.vb)
'   /Evvalin/MyIP.aspx           the caller's address in the ROUTER header
'   /Evvalin/<path>              plain files (updates, icons, pages) from the files folder
'   /token, /Evvalin/token       sign-in of the REST client (OAuth2 password grant)
'   anything else                the REST API (RestApi.vb)
' Every answer is worked out from the MariaDB database; the agents are not part of it.
Imports System.Configuration
Imports System.Threading

    Public Module ServerProgram

        Public Function Main(args As String()) As Integer
            Dim settings As ServerSettings = ServerSettings.Load(args)
            Dim host As New ServerHost(settings)
            host.Start()
            Console.WriteLine("Server stand-in listening on {0} (files: {1})", host.Prefix, settings.FilesFolder)
            ' Runs until the process is stopped (Ctrl+C or kill).
            Thread.Sleep(Timeout.Infinite)
            Return 0
        End Function

    End Module

    ''' <summary>
    ''' Port, files folder and database connection of the stand-in: App.config first, then the
    ''' command line (-port N, -files PATH, -database "connection string").
    ''' </summary>
    Public Class ServerSettings
        Public Property Port As Integer = 8089
        Public Property FilesFolder As String = "files"
        Public Property Database As String = "Server=127.0.0.1;Port=3306;Database=evvalin;User Id=admin;Password=admin;Convert Zero Datetime=True;Allow User Variables=True;SslMode=None;"

        Public Shared Function Load(args As String()) As ServerSettings
            Dim result As New ServerSettings
            Dim app = ConfigurationManager.AppSettings
            If Not String.IsNullOrEmpty(app("Port")) Then result.Port = CInt(app("Port"))
            If Not String.IsNullOrEmpty(app("FilesFolder")) Then result.FilesFolder = app("FilesFolder")
            If Not String.IsNullOrEmpty(app("Database")) Then result.Database = app("Database")
            For i As Integer = 0 To If(args, {}).Length - 2
                Select Case args(i).TrimStart("-"c, "/"c).ToLowerInvariant()
                    Case "port" : result.Port = CInt(args(i + 1))
                    Case "files" : result.FilesFolder = args(i + 1)
                    Case "database" : result.Database = args(i + 1)
                End Select
            Next
            If Not Path.IsPathRooted(result.FilesFolder) Then
                result.FilesFolder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, result.FilesFolder)
            End If
            Return result
        End Function
    End Class

    ''' <summary>
    ''' The HTTP listener on 127.0.0.1 and the routing of each request.
    ''' </summary>
    Public Class ServerHost
        Implements IDisposable

        Private ReadOnly _settings As ServerSettings
        Private ReadOnly _listener As New HttpListener()
        Private ReadOnly _rest As RestApi
        Private ReadOnly _soap As SoapService

        Public Sub New(settings As ServerSettings)
            _settings = settings
            _rest = New RestApi(settings)
            _soap = New SoapService(settings)
            Prefix = String.Format("http://127.0.0.1:{0}/", settings.Port)
            _listener.Prefixes.Add(Prefix)
        End Sub

        Public ReadOnly Property Prefix As String

        Public Sub Start()
            _listener.Start()
            Dim loopThread As New Thread(AddressOf AcceptLoop) With {.IsBackground = True, .Name = "ServerStandIn"}
            loopThread.Start()
        End Sub

        Private Sub AcceptLoop()
            While _listener.IsListening
                Dim context As HttpListenerContext
                Try
                    context = _listener.GetContext()
                Catch ex As Exception
                    Return
                End Try
                ThreadPool.QueueUserWorkItem(Sub() Handle(context))
            End While
        End Sub

        Private Sub Handle(context As HttpListenerContext)
            Dim request As HttpListenerRequest = context.Request
            Dim path As String = request.Url.AbsolutePath
            Try
                If path.StartsWith("/evvalin/controlcenter.asmx", StringComparison.OrdinalIgnoreCase) Then
                    _soap.Handle(context)
                ElseIf path.Equals("/evvalin/myip.aspx", StringComparison.OrdinalIgnoreCase) Then
                    ' IndicatorService reads the public address of the caller from this header.
                    context.Response.AddHeader("ROUTER", request.RemoteEndPoint.Address.ToString())
                    WriteText(context.Response, 200, "text/plain", request.RemoteEndPoint.Address.ToString())
                ElseIf path.Equals("/token", StringComparison.OrdinalIgnoreCase) OrElse path.Equals("/evvalin/token", StringComparison.OrdinalIgnoreCase) Then
                    ' The console's IoC signs in at <web server address>/Evvalin/token.
                    _rest.HandleToken(context)
                ElseIf path.StartsWith("/evvalin/", StringComparison.OrdinalIgnoreCase) Then
                    ServeFile(context, path.Substring("/evvalin/".Length))
                Else
                    _rest.Handle(context)
                End If
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is Newtonsoft.Json.JsonException
                ' A condition, order or body the stand-in cannot read.
                Try
                    WriteText(context.Response, 400, "text/plain", ex.Message)
                Catch
                End Try
            Catch ex As Exception
                Console.Error.WriteLine("{0} {1}: {2}", request.HttpMethod, request.Url, ex)
                Try
                    WriteText(context.Response, 500, "text/plain", ex.Message)
                Catch
                End Try
            Finally
                Try
                    context.Response.Close()
                Catch
                End Try
            End Try
        End Sub

        ''' <summary>
        ''' A file under the files folder; each part of the path is matched without regard to
        ''' case (the program writes Evvalin, EvvaLin, Updates, updates ...).
        ''' </summary>
        Private Sub ServeFile(context As HttpListenerContext, relative As String)
            Dim current As String = FindPath(_settings.FilesFolder, Uri.UnescapeDataString(relative).Split({"/"c}, StringSplitOptions.RemoveEmptyEntries))
            If current Is Nothing OrElse Not File.Exists(current) Then
                WriteText(context.Response, 404, "text/plain", "Not found")
                Return
            End If
            Dim data As Byte() = File.ReadAllBytes(current)
            context.Response.StatusCode = 200
            context.Response.ContentType = ContentTypeOf(current)
            context.Response.ContentLength64 = data.Length
            If context.Request.HttpMethod <> "HEAD" Then context.Response.OutputStream.Write(data, 0, data.Length)
        End Sub

        ''' <summary>
        ''' The file or folder under root by its parts, each matched without regard to case;
        ''' Nothing when there is none or a part leads out of root.
        ''' </summary>
        Public Shared Function FindPath(root As String, parts As IEnumerable(Of String)) As String
            Dim current As String = root
            For Each part As String In parts
                If part = ".." OrElse part = "." OrElse part.IndexOfAny({"/"c, "\"c}) >= 0 OrElse Not Directory.Exists(current) Then Return Nothing
                current = Directory.EnumerateFileSystemEntries(current).FirstOrDefault(Function(e) String.Equals(Path.GetFileName(e), part, StringComparison.OrdinalIgnoreCase))
                If current Is Nothing Then Return Nothing
            Next
            Return current
        End Function

        Private Shared Function ContentTypeOf(file As String) As String
            Select Case Path.GetExtension(file).ToLowerInvariant()
                Case ".htm", ".html", ".aspx" : Return "text/html"
                Case ".png" : Return "image/png"
                Case ".gif" : Return "image/gif"
                Case ".jpg", ".jpeg" : Return "image/jpeg"
                Case ".ico" : Return "image/x-icon"
                Case ".txt" : Return "text/plain"
                Case ".xml" : Return "text/xml"
                Case Else : Return "application/octet-stream"
            End Select
        End Function

        Public Shared Sub WriteText(response As HttpListenerResponse, status As Integer, contentType As String, text As String)
            Dim data As Byte() = Encoding.UTF8.GetBytes(If(text, ""))
            response.StatusCode = status
            response.ContentType = contentType & "; charset=utf-8"
            response.ContentLength64 = data.Length
            response.OutputStream.Write(data, 0, data.Length)
        End Sub

        Public Sub [Stop]()
            If _listener.IsListening Then _listener.Stop()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            [Stop]()
            _listener.Close()
        End Sub
    End Class
