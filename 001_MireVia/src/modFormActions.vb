''' <summary>
''' Tree and list actions that several windows call by their bare name: deleting a group,
''' renaming a script folder, opening a stored document, downloading a file, the tab under the
''' mouse, and the command/link arguments of a data list.
''' </summary>
Module modFormActions

    ''' <summary>
    ''' Deletes a group (with the groups below it, their members and monitors) after a
    ''' confirmation, the way sp_DeleteGroup does. True when deleted.
    ''' </summary>
    Friend Function DeleteGroup(ByVal groupId As Integer, ByVal groupName As String) As Boolean
        Try
            If groupId < 1 Then Return False
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ltAdmin_SystemGroupsTab_DeleteGroup) Then
                MessageBox.Show("Access denied.", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If MessageBox.Show("Delete the group " & groupName & " and all groups below it?", "Delete Group", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return False
            Dim backup As String = modUtil.GenerateBackup("mastergroups", groupId, "GroupID", objdbfrm)
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "CALL sp_DeleteGroup(@gid)"}
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@gid", groupId.ToString()))
            If Not objdbfrm.ParameterizedNonQuery(query) Then Return False
            g_Audit.AuditAction("Delete Group " & groupName, 17, groupId, objdbfrm, backup)
            objCache.ReloadGroups = True
            Return True
        Catch ex As Exception
            g_Logger.LogEventHandler("DeleteGroup", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Renames a script folder. False (the tree edit is cancelled) for an empty name or a failed
    ''' update.
    ''' </summary>
    Friend Function RenameScriptFolder(ByVal folderId As Integer, ByVal newName As String) As Boolean
        If newName Is Nothing OrElse newName.Trim = "" OrElse folderId < 1 Then Return False
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "UPDATE scriptfolders SET Name=@name WHERE FolderID=@fid"}
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@name", newName.Trim))
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@fid", folderId.ToString()))
        If Not objdbfrm.ParameterizedNonQuery(query) Then Return False
        g_Audit.AuditAction("Rename Script Folder #" & folderId & " to " & newName.Trim, 64, folderId, objdbfrm)
        objCache.ReloadScripts = True
        Return True
    End Function

    ''' <summary>
    ''' Writes the stored document (documents.Data) to the temp folder under its Filename
    ''' and opens it with the program registered for it.
    ''' </summary>
    Friend Function OpenDocument(ByVal documentId As Integer, ByVal objDB As db) As Boolean
        Try
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "SELECT Filename, Data FROM documents WHERE DocumentID=@did"}
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@did", documentId.ToString()))
            Dim ds As DataSet = objDB.ParameterizedQuery(query)
            If IsDataSetEmpty(ds) OrElse IsDBNull(ds.Tables(0).Rows(0)("Data")) Then
                MessageBox.Show("The document could not be found.", "Open Document", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            Dim row As DataRow = ds.Tables(0).Rows(0)
            Dim name As String = IO.Path.GetFileName(Convert.ToString(row("Filename")))
            If name = "" Then name = "Document" & documentId
            ' Stored the way SaveFileFromSql reads it: binary, or text in code page 1252.
            Dim v As Object = row("Data")
            Dim data As Byte() = If(TypeOf v Is Byte(), DirectCast(v, Byte()), System.Text.Encoding.GetEncoding(1252).GetBytes(v.ToString()))
            Dim target As String = IO.Path.Combine(IO.Path.GetTempPath(), name)
            IO.File.WriteAllBytes(target, data)
            Process.Start(New ProcessStartInfo(target) With {.UseShellExecute = True})
            Return True
        Catch ex As Exception
            g_Logger.LogEventHandler("OpenDocument", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Downloads address to fileName (replacing it). False when the download fails.
    ''' </summary>
    Friend Function DownloadFile(ByVal address As String, ByVal fileName As String) As Boolean
        Try
            If IO.File.Exists(fileName) Then IO.File.Delete(fileName)
            Using client As New Net.WebClient()
                client.DownloadFile(address, fileName)
            End Using
            Return True
        Catch ex As Exception
            g_Logger.LogEventHandler("DownloadFile", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The index of the tab of tabs whose header holds point (client coordinates); -1 for none.
    ''' </summary>
    Friend Function TestTab(ByVal tabs As TabControl, ByVal point As Drawing.Point) As Integer
        For i As Integer = 0 To tabs.TabCount - 1
            If tabs.GetTabRect(i).Contains(point) Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Tells a data list which of its columns hold the computer, client and location ids the
    ''' command menus act on (kept as EvvaLinListArguments in the list's tag, where
    ''' GetCommandLocation reads them). id is the object the list belongs to (0 for a free list).
    ''' </summary>
    Friend Sub LabListview_LinkMenus(ByVal list As Object, ByVal computerColumn As String, ByVal clientColumn As String, ByVal locationColumn As String,
                                     ByVal listType As Integer, ByVal id As Integer, ByVal where As String, ByVal linkWhere As String)
        If list Is Nothing Then Return
        Dim args As New modCommands.EvvaLinListArguments With {
            .ID = id,
            .ComputerColumn = If(computerColumn, ""),
            .ClientColumn = If(clientColumn, ""),
            .LocationColumn = If(locationColumn, "")}
        Dim labList As LabListView = TryCast(list, LabListView)
        If labList IsNot Nothing Then
            labList.ListTag = args
            labList.lstMain.Tag = args
        ElseIf TypeOf list Is ListView Then
            DirectCast(list, ListView).Tag = args
        End If
    End Sub

    ''' <summary>
    ''' The path of the mysql command-line client: the server's basedir bin folder when this
    ''' console runs on the database host, else mysql(.exe) found on the PATH. Empty when none.
    ''' </summary>
    Friend Function GetMySqlClientPath(ByVal objDB As db) As String
        Dim exe As String = If(Environment.OSVersion.Platform = PlatformID.Win32NT, "mysql.exe", "mysql")
        Dim baseDir As String = objDB.GetValue("SELECT @@basedir", "")
        If baseDir <> "" Then
            Dim candidate As String = IO.Path.Combine(IO.Path.Combine(baseDir, "bin"), exe)
            If IO.File.Exists(candidate) Then Return candidate
        End If
        For Each dir As String In Environment.GetEnvironmentVariable("PATH").Split(IO.Path.PathSeparator)
            If dir.Trim = "" Then Continue For
            Dim candidate As String = IO.Path.Combine(dir.Trim, exe)
            If IO.File.Exists(candidate) Then Return candidate
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Deletes the script folder of node (it must hold no scripts or folders). True when deleted.
    ''' </summary>
    Friend Function DeleteScriptFolder(ByVal n As TreeNode) As Boolean
        Try
            If n Is Nothing OrElse n.Tag Is Nothing OrElse Not IsNumeric(n.Tag) Then Return False
            Dim folderId As Integer = CInt(n.Tag)
            Dim countQuery As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "SELECT (SELECT COUNT(*) FROM lt_scripts WHERE FolderID=@fid) + (SELECT COUNT(*) FROM scriptfolders WHERE ParentID=@fid)"}
            countQuery.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@fid", folderId.ToString()))
            If CInt(objdbfrm.ParameterizedScalar(countQuery, "-9999")) <> 0 Then
                MessageBox.Show("The folder " & n.Text & " is not empty.", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If MessageBox.Show("Delete the script folder " & n.Text & "?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return False
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "DELETE FROM scriptfolders WHERE FolderID=@fid"}
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@fid", folderId.ToString()))
            If Not objdbfrm.ParameterizedNonQuery(query) Then Return False
            g_Audit.AuditAction("Delete Script Folder " & n.Text, 64, folderId, objdbfrm)
            objCache.ReloadScripts = True
            Return True
        Catch ex As Exception
            g_Logger.LogEventHandler("DeleteScriptFolder", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Renames a script. False (the edit is cancelled) for an empty name or a failed update.
    ''' </summary>
    Friend Function RenameScript(ByVal scriptId As Integer, ByVal newName As String) As Boolean
        If newName Is Nothing OrElse newName.Trim = "" Then Return False
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "UPDATE lt_scripts SET ScriptName=@name WHERE ScriptID=@sid"}
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@name", newName.Trim))
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@sid", scriptId.ToString()))
        If Not objdbfrm.ParameterizedNonQuery(query) Then Return False
        g_Audit.AuditAction("Rename Script #" & scriptId & " to " & newName.Trim, 64, scriptId, objdbfrm)
        objCache.ReloadScripts = True
        Return True
    End Function


    ''' <summary>
    ''' Deletes the script of node after a confirmation (the caller takes the node out of the tree
    ''' or refreshes it). True when deleted.
    ''' </summary>
    Friend Function DeleteScript(ByVal n As TreeNode) As Boolean
        Try
            If n Is Nothing OrElse n.Tag Is Nothing OrElse Not IsNumeric(n.Tag) Then Return False
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Scripts_Execute) Then
                MessageBox.Show("Access denied.", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If MessageBox.Show("Delete the script " & n.Text & "?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return False
            Dim scriptId As Integer = CInt(n.Tag)
            Dim backup As String = modUtil.GenerateBackup("lt_scripts", scriptId, "ScriptID", objdbfrm)
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "DELETE FROM lt_scripts WHERE ScriptID=@sid"}
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@sid", scriptId.ToString()))
            If objdbfrm.ParameterizedNonQuery(query) Then
                g_Audit.AuditAction("Delete Script " & n.Text, 64, scriptId, objdbfrm, backup)
                objCache.ReloadScripts = True
                Return True
            End If
        Catch ex As Exception
            g_Logger.LogEventHandler("DeleteScript", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Stores a client's document (documents table). fileName Nothing deletes documentId (0 when
    ''' deleted); documentId Nothing or 0 adds the file as a new document; else the document's data
    ''' is replaced by the file. Returns the DocumentID (0 when nothing was stored).
    ''' </summary>
    Friend Function UpdateDocument(ByVal documentId As Object, ByVal fileName As String, ByVal fileDate As Date, ByVal clientId As Integer) As Integer
        Try
            Dim id As Integer = If(documentId Is Nothing OrElse Not IsNumeric(documentId), 0, CInt(documentId))
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@did", id.ToString()))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@cid", clientId.ToString()))
            If fileName Is Nothing Then
                query.Query = "DELETE FROM documents WHERE DocumentID=@did AND ClientID=@cid"
                Return If(objdbfrm.ParameterizedNonQuery(query), 0, id)
            End If
            ' Kept as text in code page 1252, the way OpenDocument reads it back.
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@data", System.Text.Encoding.GetEncoding(1252).GetString(IO.File.ReadAllBytes(fileName))))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@name", IO.Path.GetFileName(fileName)))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@user", If(g_Permissions.User Is Nothing, "", g_Permissions.User.Name)))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@when", fileDate.ToString(MySQLDateFormat)))
            If id = 0 Then
                query.Query = "INSERT INTO documents (ClientID, Data, Filename, Last_User, lastedit) VALUES (@cid, @data, @name, @user, @when); SELECT LAST_INSERT_ID();"
                Return CInt(Val(objdbfrm.ParameterizedScalar(query, "0")))
            End If
            query.Query = "UPDATE documents SET Data=@data, Filename=@name, Last_User=@user, lastedit=@when WHERE DocumentID=@did"
            Return If(objdbfrm.ParameterizedNonQuery(query), id, 0)
        Catch ex As Exception
            g_Logger.LogEventHandler("UpdateDocument", ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Renames a node of the main tree (from any thread); nothing for a node not in the tree.
    ''' </summary>
    Friend Sub ChangeTreeNodeText(ByVal node As TreeNode, ByVal text As String)
        If node Is Nothing Then Return
        If node.TreeView IsNot Nothing AndAlso node.TreeView.InvokeRequired Then
            node.TreeView.Invoke(New Action(Sub() node.Text = text))
        Else
            node.Text = text
        End If
    End Sub

End Module
