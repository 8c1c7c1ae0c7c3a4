''' <summary>
''' Script folder actions of the script editor's menus.
''' </summary>
Module modScripts

    ''' <summary>
    ''' Asks for a name and creates a script folder under parentId (0 for the top). Returns the new
    ''' FolderID, or 0 when cancelled or not stored. refreshTree rebuilds the main tree after it;
    ''' silent leaves out the message on failure.
    ''' </summary>
    Public Function CreateScriptFolder(ByVal parentId As Integer, ByVal refreshTree As Boolean, ByVal silent As Boolean) As Integer
        Dim name As String = InputBox("Name of the new script folder:", "New Script Folder", "")
        If name Is Nothing OrElse name.Trim = "" Then Return 0
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "INSERT INTO scriptfolders (Name, ParentID, GUID) VALUES (@name, @pid, UUID()); SELECT LAST_INSERT_ID();"}
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@name", name.Trim))
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@pid", parentId.ToString()))
        Dim folderId As Integer = CInt(Val(objdbfrm.ParameterizedScalar(query, "0")))
        If folderId <= 0 Then
            If Not silent Then MessageBox.Show("The script folder could not be created.", "New Script Folder", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return 0
        End If
        g_Audit.AuditAction("New Script Folder " & name.Trim, 64, folderId, objdbfrm)
        objCache.ReloadScripts = True
        If refreshTree Then FullTreeRefresh()
        Return folderId
    End Function

End Module
