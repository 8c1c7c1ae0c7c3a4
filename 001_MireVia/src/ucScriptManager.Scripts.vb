''' <summary>
''' The node kinds of the script tree, the list sort orders, and the creating and copying of
''' scripts that the script manager's menus run (LT_Scripts rows when g_UsingPackedScripts, else
''' Scripts and ScriptSteps rows).
''' </summary>
Partial Public Class ucScriptManager

    ''' <summary>
    ''' The image index of a tree node tells its kind (see the tree loading in ucScriptManager.ScriptLists.vb).
    ''' </summary>
    Private Enum menuItemNames
        ScriptsGeneric = 63
        ScriptFolders = 95
    End Enum

    ''' <summary>
    ''' The sort orders of the debugging lists (LabListViewProperties.sortOrder, as
    ''' modEnums.SortOrder numbers them).
    ''' </summary>
    Private NotInheritable Class WinAPI
        Public Enum SortOrder
            ASC = 1
            DESC = 2
        End Enum
    End Class

    ''' <summary>
    ''' Stores a new, empty script in folderId and returns its id (0 when it was not stored).
    ''' scriptId -1 is the id of a script not stored yet; an empty scriptGuid gets a new one from
    ''' the server.
    ''' </summary>
    Private Function CreateScript(ByVal name As String, ByVal notes As String, ByVal folderId As Integer, ByVal scriptId As Integer, ByVal scriptGuid As String, ByVal objdb As db) As Integer
        Dim newId As Integer
        If scriptGuid = "" Then scriptGuid = objdb.GetValue("SELECT UUID()", Guid.NewGuid.ToString, False)
        If g_UsingPackedScripts Then
            Dim packedScript As New clsPackedScript
            packedScript.ScriptId = scriptId
            packedScript.FolderId = folderId
            packedScript.ScriptName = name
            packedScript.ScriptNotes = notes
            packedScript.ModifyScriptGuid(scriptGuid)
            newId = objdb.ExecuteSQLL(packedScript.BuildLtScriptsInsertStatement())
        Else
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "INSERT INTO scripts (FolderID, Name, Notes, GUID) VALUES (@folder, @name, @notes, @guid); SELECT LAST_INSERT_ID();"}
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@folder", folderId.ToString()))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@name", name))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@notes", notes))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@guid", scriptGuid))
            newId = CInt(Val(objdb.ParameterizedScalar(query, "0")))
        End If
        If newId > 0 Then
            g_Audit.AuditAction("New Script " & name, 64, newId, objdb)
            objCache.ReloadScripts = True
        End If
        Return newId
    End Function

    ''' <summary>
    ''' Copies the script of node (its Tag is the script id) into folderId as "Copy of" its name,
    ''' with its steps; returns the new script's id, or -1 when nothing was copied.
    ''' </summary>
    Private Function CopyScript(ByVal node As TreeNode, ByVal folderId As Integer) As Integer
        Dim scriptId As Integer = CInt(node.Tag)
        Dim newId As Integer
        Try
            If g_UsingPackedScripts Then
                Dim copyQuery As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "SELECT * FROM LT_Scripts WHERE ScriptID = @script"}
                copyQuery.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@script", scriptId.ToString()))
                Dim copyDs As DataSet = objdbfrm.ParameterizedQuery(copyQuery, False)
                If copyDs Is Nothing OrElse copyDs.Tables.Count = 0 OrElse copyDs.Tables(0).Rows.Count = 0 Then Return -1
                Dim packedScript As New clsPackedScript
                packedScript.LoadFromDataRow(copyDs.Tables(0).Rows(0))
                ' A sealed script keeps its steps hidden, so it cannot be copied.
                If packedScript.IsEncrypted Then
                    MessageBox.Show("This script is encrypted and cannot be copied.", "Copy Script", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return -1
                End If
                packedScript.ScriptId = -1
                packedScript.FolderId = folderId
                packedScript.ScriptName = "Copy of " & packedScript.ScriptName
                packedScript.IsSystemScript = False
                packedScript.ModifyScriptGuid(objdbfrm.GetValue("SELECT UUID()", Guid.NewGuid.ToString, False))
                newId = objdbfrm.ExecuteSQLL(packedScript.BuildLtScriptsInsertStatement())
            Else
                Dim copy As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "Insert into Scripts (FolderID,Name,Permission,EditPermission,Notes,ComputerScript,ExtraDataFields,Parameters,Globals,GUID) (Select @folder,CONVERT(CONCAT('Copy of ',Name) using latin1),Permission,EditPermission,Notes,ComputerScript,ExtraDataFields,Parameters,Globals,UUID() From Scripts Where ScriptID=@script); SELECT IF(ROW_COUNT() > 0, LAST_INSERT_ID(), 0);"}
                copy.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@folder", folderId.ToString()))
                copy.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@script", scriptId.ToString()))
                newId = CInt(Val(objdbfrm.ParameterizedScalar(copy, "0")))
                If newId > 0 Then
                    Dim copySteps As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "Insert Into ScriptSteps (ScriptID,Action,FunctionID,Param1,Param2,Param3,Param4,Param5,`Sort`,`Continue`,OSLimit) (Select @newscript,Action,FunctionID,Param1,Param2,Param3,Param4,Param5,`Sort`,`Continue`,OSLimit From ScriptSteps Where ScriptID=@script);"}
                    copySteps.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@newscript", newId.ToString()))
                    copySteps.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@script", scriptId.ToString()))
                    objdbfrm.ParameterizedNonQuery(copySteps)
                End If
            End If
        Catch ex As Exception
            LogEvent("Error copying script " & scriptId & ": " & ex.Message)
            Return -1
        End Try
        If newId <= 0 Then Return -1
        g_Audit.AuditAction("Copy Script #" & scriptId, 64, newId, objdbfrm)
        objCache.ReloadScripts = True
        Return newId
    End Function

End Class
