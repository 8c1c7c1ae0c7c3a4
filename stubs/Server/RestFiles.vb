' Part of the stand-in for the product's server: the files it keeps for the agents, over REST
' (003 EvvaLin.Data.Access ElnoLinFiles and Screenshots), from the same folders as the SOAP
' service (files/Uploads, files/Transfer/TFTP, files/ScreenShots):
'   GET    computers/{id}/files             the names of the files the agent uploaded
'   GET    computers/{id}/files/{name}      one of them: Name, FullPath, Size, LastModified, Data
'   GET    computers/{id}/screenshots?consoleid=   the screenshots the agent took for a console
'   DELETE computers/{id}/screenshots       all screenshots of the computer
'   GET    tftpfiles                        the files of the TFTP folder
' A computer without an upload folder answers 404 with the JSON of a DirectoryNotFoundException.
Imports Newtonsoft.Json

Partial Public Class RestApi

    ''' <summary>
    ''' The answer to a files request, or Nothing when the path is none of them.
    ''' </summary>
    Private Function RouteFiles(connection As MySqlConnection, method As String, query As Specialized.NameValueCollection, segments As String()) As Tuple(Of Integer, JToken)
        If segments.Length = 1 AndAlso segments(0).Equals("tftpfiles", StringComparison.OrdinalIgnoreCase) AndAlso method = "GET" Then
            Dim folder As String = ServerHost.FindPath(_settings.FilesFolder, {"Transfer", "TFTP"})
            Dim files As New JArray
            If folder IsNot Nothing AndAlso Directory.Exists(folder) Then
                For Each file As String In Directory.GetFiles(folder).OrderBy(Function(f) f)
                    files.Add(FileObject(file))
                Next
            End If
            Return Tuple.Create(200, CType(files, JToken))
        End If

        If segments.Length < 3 OrElse Not segments(0).Equals("computers", StringComparison.OrdinalIgnoreCase) Then Return Nothing
        Dim computerId As Integer
        If Not Integer.TryParse(segments(1), computerId) Then Return Nothing

        If segments(2).Equals("screenshots", StringComparison.OrdinalIgnoreCase) AndAlso segments.Length = 3 Then
            ' ltss-{computer}-{console}.jpg (or .bmp), as the agents write them.
            Dim folder As String = ServerHost.FindPath(_settings.FilesFolder, {"ScreenShots"})
            Dim shots As IEnumerable(Of String) = If(folder Is Nothing, New String() {}, Directory.GetFiles(folder, "ltss-" & computerId & "-*"))
            If method = "DELETE" Then
                For Each shot As String In shots
                    File.Delete(shot)
                Next
                Return Tuple.Create(200, CType(Nothing, JToken))
            End If
            If method <> "GET" Then Return Nothing
            Dim consoleId As Integer
            Integer.TryParse(query("consoleid"), consoleId)
            Dim prefix As String = "ltss-" & computerId & "-" & consoleId
            Dim list As New JArray
            For Each shot As String In shots.Where(Function(s) Path.GetFileNameWithoutExtension(s).Equals(prefix, StringComparison.OrdinalIgnoreCase)).OrderBy(Function(s) File.GetLastWriteTime(s))
                list.Add(FileObject(shot))
            Next
            Return Tuple.Create(200, CType(list, JToken))
        End If

        If Not segments(2).Equals("files", StringComparison.OrdinalIgnoreCase) OrElse method <> "GET" OrElse segments.Length > 4 Then Return Nothing
        Dim uploads As String = UploadFolderOf(connection, computerId)
        If uploads Is Nothing OrElse Not Directory.Exists(uploads) Then
            Return Tuple.Create(404, JToken.Parse(JsonConvert.SerializeObject(New DirectoryNotFoundException("The computer " & computerId & " has no uploaded files."))))
        End If
        If segments.Length = 3 Then
            Return Tuple.Create(200, CType(New JArray(Directory.GetFiles(uploads).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f)), JToken))
        End If
        Dim found As String = ServerHost.FindPath(uploads, {segments(3)})
        If found Is Nothing OrElse Not File.Exists(found) Then Return Nothing
        Return Tuple.Create(200, CType(FileObject(found), JToken))
    End Function

    Private Shared Function FileObject(file As String) As JObject
        Dim info As New FileInfo(file)
        Return New JObject From {{"Name", info.Name}, {"FullPath", info.FullName}, {"Size", info.Length},
                                 {"LastModified", info.LastWriteTime}, {"Data", Convert.ToBase64String(IO.File.ReadAllBytes(file))}}
    End Function

    ''' <summary>
    ''' Uploads/{client name}/{computer name}-{id}, as the SOAP service and frmOutput find it.
    ''' </summary>
    Private Function UploadFolderOf(connection As MySqlConnection, computerId As Integer) As String
        Using cmd As New MySqlCommand("SELECT IFNULL(cl.Name, 'Not Selected'), c.Name FROM computers c LEFT JOIN clients cl ON cl.ClientID = c.ClientID WHERE c.ComputerID = @id", connection)
            cmd.Parameters.AddWithValue("@id", computerId)
            Using reader As MySqlDataReader = cmd.ExecuteReader()
                If Not reader.Read() Then Return Nothing
                Return ServerHost.FindPath(_settings.FilesFolder, {"Uploads", reader.GetString(0), reader.GetString(1) & "-" & computerId})
            End Using
        End Using
    End Function
End Class
