' Part of the stand-in for the product's server: the WebControlCenter web service
' (/Evvalin/ControlCenter.asmx) that the Control Center uses when the server name it signs in with
' is an http(s) address (EvvaLinConnection/WebConnection.vb, WebControlCenter/*.vb). SOAP 1.1,
' document/literal: each call is one element named after the method whose children are the
' arguments in order; the answer is <MethodResponse><MethodResult> in the namespace of the call.
' The SQL it is sent runs on the database with the caller's account.
Imports System.Web
Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' Runs the web service methods the Control Center calls.
''' </summary>
Public Class SoapService
    Private ReadOnly _settings As ServerSettings
    Private ReadOnly _accounts As Accounts

    Public Sub New(settings As ServerSettings)
        _settings = settings
        _accounts = New Accounts(settings)
    End Sub

    ''' <summary>
    ''' The arguments of one call, by position (user, password, ...) and by name.
    ''' </summary>
    Private Class SoapCall
        Public Method As String
        Public MethodNamespace As XNamespace
        Public Arguments As List(Of XElement)

        Public Function Text(index As Integer) As String
            If index >= Arguments.Count Then Return Nothing
            If Arguments(index).Attributes().Any(Function(a) a.Name.LocalName = "nil" AndAlso a.Value = "true") Then Return Nothing
            Return Arguments(index).Value
        End Function
    End Class

    Public Sub Handle(context As HttpListenerContext)
        If context.Request.HttpMethod <> "POST" Then
            ServerHost.WriteText(context.Response, 405, "text/plain", "The web service takes SOAP POST requests.")
            Return
        End If
        Dim envelope As XDocument
        Using reader As New StreamReader(context.Request.InputStream, Encoding.UTF8)
            envelope = XDocument.Parse(reader.ReadToEnd())
        End Using
        Dim soapNs As XNamespace = envelope.Root.Name.Namespace
        Dim body As XElement = envelope.Root.Elements().First(Function(e) e.Name.LocalName = "Body")
        Dim methodElement As XElement = body.Elements().First()
        Dim soapCall As New SoapCall With {
            .Method = methodElement.Name.LocalName,
            .MethodNamespace = methodElement.Name.Namespace,
            .Arguments = methodElement.Elements().ToList()
        }
        Try
            Dim result As Object = Invoke(soapCall)
            WriteEnvelope(context.Response, 200, soapNs, Sub(w) WriteResponse(w, soapCall, result))
        Catch ex As Exception
            Console.Error.WriteLine("{0}: {1}", soapCall.Method, ex.Message)
            WriteEnvelope(context.Response, 500, soapNs,
                          Sub(w)
                              w.WriteStartElement("soap", "Fault", soapNs.NamespaceName)
                              w.WriteElementString("faultcode", "soap:Server")
                              w.WriteElementString("faultstring", ex.Message)
                              w.WriteElementString("detail", "")
                              w.WriteEndElement()
                          End Sub)
        End Try
    End Sub

    ''' <summary>
    ''' A value with no answer (Sub methods).
    ''' </summary>
    Private NotInheritable Class NoResult
        Public Shared ReadOnly Value As New NoResult
    End Class

    Private Function Invoke(c As SoapCall) As Object
        Select Case c.Method.ToLowerInvariant()
            Case "testlogin"
                ' The database name, or -1 when the account is refused.
                Return If(_accounts.TrySignIn(c.Text(0), c.Text(1)), _accounts.DatabaseName, "-1")
            Case "setculture"
                CheckSignIn(c)
                Return NoResult.Value
            Case "finishsession"
                Return NoResult.Value
            Case "executeparameterizedquery", "executeparameterizedquery2"
                Return RunParameterized(c, Function(cmd) cmd.ExecuteNonQuery()).Item1
            Case "executeparameterizeddatatable", "executeparameterizeddatatable2"
                Return RunParameterized(c, AddressOf FillDataSet).Item1
            Case "executeparameterizedscalarquery", "executeparameterizedscalarquery2"
                Return RunParameterized(c, AddressOf ScalarText).Item1
            Case "executeparameterizedquery3"
                Dim run = RunParameterized(c, Function(cmd) cmd.ExecuteNonQuery())
                run.Item2.IntegerResult = CInt(run.Item1)
                Return run.Item2
            Case "executeparameterizeddatatable3"
                Dim run = RunParameterized(c, AddressOf FillDataSet)
                run.Item2.DataSetResult = DirectCast(run.Item1, DataSet)
                Return run.Item2
            Case "executeparameterizedscalarquery3"
                Dim run = RunParameterized(c, AddressOf ScalarText)
                run.Item2.StringResult = CStr(run.Item1)
                Return run.Item2
            Case "commandexecute"
                ' user, password, sql, parameter name, data, culture: the data goes as the one
                ' named parameter (blobs: file library, reports, tray icons, attachments).
                Using connection As MySqlConnection = _accounts.Open(c.Text(0), c.Text(1))
                    Using cmd As New MySqlCommand(c.Text(2), connection)
                        Dim data As Byte() = If(c.Text(4) Is Nothing, Nothing, Convert.FromBase64String(c.Text(4)))
                        cmd.Parameters.AddWithValue(c.Text(3), If(data, CObj(DBNull.Value)))
                        cmd.ExecuteNonQuery()
                    End Using
                End Using
                Return NoResult.Value
            Case "execute"
                Return RunPlain(c, Function(cmd) cmd.ExecuteNonQuery())
            Case "executesqll"
                Return RunPlain(c, Function(cmd)
                                       cmd.ExecuteNonQuery()
                                       Return CInt(cmd.LastInsertedId)
                                   End Function)
            Case "getvalue"
                Return RunPlain(c, AddressOf ScalarText)
            Case "executedatatable", "executedatatablewithnotimechange"
                Return RunPlain(c, AddressOf FillDataSet)
            Case "executedatatablexml"
                Dim ds As DataSet = DirectCast(RunPlain(c, AddressOf FillDataSet), DataSet)
                Using writer As New StringWriter()
                    ds.WriteXml(writer, XmlWriteMode.WriteSchema)
                    Return writer.ToString()
                End Using
            Case "uploadfile"
                ' webUser, webPass, file name, data: kept where the agents fetch uploads from
                ' (/Evvalin/Transfer/CCUpload/<name>, sent to them by command 5).
                CheckSignIn(c)
                Dim folder As String = Path.Combine(_settings.FilesFolder, "Transfer", "CCUpload")
                Directory.CreateDirectory(folder)
                File.WriteAllBytes(Path.Combine(folder, Path.GetFileName(c.Text(2))), Convert.FromBase64String(If(c.Text(3), "")))
                Return True
            Case "getfilelist"
                ' webUser, webPass, what: "<computerId>" the files the agent uploaded,
                ' "<computerId>.1" the TFTP files, "1.2" the monitor programs; names joined by ";".
                CheckSignIn(c)
                Dim what As String = If(c.Text(2), "")
                Dim folder As String
                If what.EndsWith(".1") Then
                    folder = ServerHost.FindPath(_settings.FilesFolder, {"Transfer", "TFTP"})
                ElseIf what = "1.2" Then
                    folder = ServerHost.FindPath(_settings.FilesFolder, {"Transfer", "Monitors"})
                Else
                    folder = UploadFolder(c, what)
                End If
                If folder Is Nothing OrElse Not Directory.Exists(folder) Then Return ""
                Return String.Join(";", Directory.GetFiles(folder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
            Case "getfile"
                ' webUser, webPass, computer id, file name: a file the agent uploaded.
                CheckSignIn(c)
                Dim folder As String = UploadFolder(c, c.Text(2))
                Dim found As String = If(folder Is Nothing, Nothing, ServerHost.FindPath(folder, {Path.GetFileName(If(c.Text(3), ""))}))
                Return If(found Is Nothing OrElse Not File.Exists(found), New Byte() {}, File.ReadAllBytes(found))
            Case "getscreenshot"
                ' webUser, webPass, computer id, user id: the last screen shot the agent sent.
                CheckSignIn(c)
                Dim name As String = String.Format("ltss-{0}-{1}", CInt(c.Text(2)), CInt(c.Text(3)))
                Dim found As String = If(ServerHost.FindPath(_settings.FilesFolder, {"ScreenShots", name & ".jpg"}), ServerHost.FindPath(_settings.FilesFolder, {"ScreenShots", name & ".bmp"}))
                Return If(found Is Nothing, Nothing, File.ReadAllBytes(found))
            Case Else
                Throw New InvalidOperationException("The server stand-in does not answer " & c.Method & ".")
        End Select
    End Function

    ''' <summary>
    ''' Where the uploads of a computer are kept: Uploads/<client name>/<computer name>-<id>, as
    ''' the direct path of frmOutput reads them from the server share.
    ''' </summary>
    Private Function UploadFolder(c As SoapCall, computerId As String) As String
        Using connection As MySqlConnection = _accounts.Open(c.Text(0), c.Text(1))
            Using cmd As New MySqlCommand("SELECT IFNULL(cl.Name, 'Not Selected'), c.Name, c.ComputerID FROM computers c LEFT JOIN clients cl ON cl.ClientID = c.ClientID WHERE c.ComputerID = @id", connection)
                cmd.Parameters.AddWithValue("@id", computerId)
                Using reader As MySqlDataReader = cmd.ExecuteReader()
                    If Not reader.Read() Then Return Nothing
                    Return ServerHost.FindPath(_settings.FilesFolder, {"Uploads", reader.GetString(0), reader.GetString(1) & "-" & reader.GetInt32(2)})
                End Using
            End Using
        End Using
    End Function

    Private Sub CheckSignIn(c As SoapCall)
        If Not _accounts.TrySignIn(c.Text(0), c.Text(1)) Then Throw New UnauthorizedAccessException("Login failed.")
    End Sub

    Private Shared Function FillDataSet(cmd As MySqlCommand) As Object
        Dim ds As New DataSet()
        Using adapter As New MySqlDataAdapter(cmd)
            adapter.Fill(ds)
        End Using
        Return ds
    End Function

    Private Shared Function ScalarText(cmd As MySqlCommand) As Object
        Dim value As Object = cmd.ExecuteScalar()
        If value Is Nothing OrElse IsDBNull(value) Then Return Nothing
        If TypeOf value Is Date Then Return CDate(value).ToString("yyyy-MM-dd HH:mm:ss")
        If TypeOf value Is Byte() Then Return Encoding.UTF8.GetString(DirectCast(value, Byte()))
        Return Convert.ToString(value, System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The calls of the db class: user, password, SQL text as it is.
    ''' </summary>
    Private Function RunPlain(c As SoapCall, work As Func(Of MySqlCommand, Object)) As Object
        Using connection As MySqlConnection = _accounts.Open(c.Text(0), c.Text(1))
            Using cmd As New MySqlCommand(c.Text(2), connection)
                Return work(cmd)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' user, password, query (ParameterizedQuery[2|3]: Query URL-encoded, ParameterArray of Name
    ''' and Data, Freshness, Timeout), culture. Returns the outcome of the work and the version 3
    ''' result (the query with LastInsertedId).
    ''' </summary>
    Private Function RunParameterized(c As SoapCall, work As Func(Of MySqlCommand, Object)) As Tuple(Of Object, WebControlCenter.ParameterizedQueryResult)
        Dim queryElement As XElement = c.Arguments(2)
        Dim child = Function(parent As XElement, name As String) parent.Elements().FirstOrDefault(Function(e) e.Name.LocalName.Equals(name, StringComparison.OrdinalIgnoreCase))
        Dim echo As New WebControlCenter.ParameterizedQuery3 With {.Query = child(queryElement, "Query")?.Value}
        Dim sql As String = HttpUtility.UrlDecode(If(echo.Query, ""), Encoding.UTF8)
        Dim timeout As Integer
        If child(queryElement, "Timeout") IsNot Nothing Then Integer.TryParse(child(queryElement, "Timeout").Value, timeout)
        echo.Timeout = timeout
        Dim parameters As New List(Of WebControlCenter.QueryParameter)
        Dim parameterArray As XElement = child(queryElement, "ParameterArray")
        If parameterArray IsNot Nothing Then
            For Each p As XElement In parameterArray.Elements()
                parameters.Add(New WebControlCenter.QueryParameter With {.Name = child(p, "Name")?.Value, .Data = child(p, "Data")?.Value})
            Next
        End If
        echo.ParameterArray = parameters.ToArray()

        Using connection As MySqlConnection = _accounts.Open(c.Text(0), c.Text(1))
            Using cmd As New MySqlCommand(sql, connection)
                If timeout > 0 Then cmd.CommandTimeout = timeout
                For Each p As WebControlCenter.QueryParameter In parameters
                    cmd.Parameters.AddWithValue(p.Name, If(p.Data, CObj(DBNull.Value)))
                Next
                Dim outcome As Object = work(cmd)
                echo.LastInsertedId = Math.Max(0L, cmd.LastInsertedId)
                Return Tuple.Create(outcome, New WebControlCenter.ParameterizedQueryResult With {.Query = echo, .LastInsertedId = CInt(Math.Max(0L, cmd.LastInsertedId))})
            End Using
        End Using
    End Function

    Private Shared Sub WriteEnvelope(response As HttpListenerResponse, status As Integer, soapNs As XNamespace, content As Action(Of XmlWriter))
        Dim buffer As New MemoryStream()
        Using w As XmlWriter = XmlWriter.Create(buffer, New XmlWriterSettings With {.Encoding = New UTF8Encoding(False)})
            w.WriteStartDocument()
            w.WriteStartElement("soap", "Envelope", soapNs.NamespaceName)
            w.WriteAttributeString("xmlns", "xsi", Nothing, "http://www.w3.org/2001/XMLSchema-instance")
            w.WriteAttributeString("xmlns", "xsd", Nothing, "http://www.w3.org/2001/XMLSchema")
            w.WriteStartElement("soap", "Body", soapNs.NamespaceName)
            content(w)
            w.WriteEndElement()
            w.WriteEndElement()
            w.WriteEndDocument()
        End Using
        Dim data As Byte() = buffer.ToArray()
        response.StatusCode = status
        response.ContentType = If(soapNs.NamespaceName.Contains("soap-envelope"), "application/soap+xml", "text/xml") & "; charset=utf-8"
        response.ContentLength64 = data.Length
        response.OutputStream.Write(data, 0, data.Length)
    End Sub

    Private Shared Sub WriteResponse(w As XmlWriter, c As SoapCall, result As Object)
        Dim ns As String = c.MethodNamespace.NamespaceName
        w.WriteStartElement(c.Method & "Response", ns)
        Dim name As String = c.Method & "Result"
        If TypeOf result Is NoResult OrElse result Is Nothing Then
            ' nothing inside
        ElseIf TypeOf result Is String Then
            w.WriteElementString(name, ns, CStr(result))
        ElseIf TypeOf result Is Boolean Then
            w.WriteElementString(name, ns, XmlConvert.ToString(CBool(result)))
        ElseIf TypeOf result Is Integer Then
            w.WriteElementString(name, ns, XmlConvert.ToString(CInt(result)))
        ElseIf TypeOf result Is Byte() Then
            w.WriteElementString(name, ns, Convert.ToBase64String(DirectCast(result, Byte())))
        Else
            ' DataSet (schema and diffgram) and ParameterizedQueryResult, written as the client's
            ' XmlSerializer reads them.
            Dim names As New XmlSerializerNamespaces()
            names.Add("", ns)
            Dim serializer As New XmlSerializer(result.GetType(), New XmlRootAttribute(name) With {.Namespace = ns})
            serializer.Serialize(w, result, names)
        End If
        w.WriteEndElement()
    End Sub
End Class
