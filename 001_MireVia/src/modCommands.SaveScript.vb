Imports EvvaLin.Interfaces

Partial Module modCommands

    ''' <summary>
    ''' Saves the commands collected in SavedScript (shift-clicked commands, or rows picked in a
    ''' commands list) as a new script of "Run LTCommand" steps (function 2: P1 the command id, P2
    ''' its parameters), in the order they were queued, and returns the new script's id (0 when
    ''' nothing was saved). Packed scripts go into one LT_Scripts row, the others into Scripts and
    ''' ScriptSteps. The queue itself is left to the caller.
    ''' </summary>
    Friend Function SaveScript() As Integer
        If SavedScript Is Nothing OrElse SavedScript.Count = 0 Then Return 0
        Dim name As String = "Saved Commands " & Now.ToString("yyyy-MM-dd HH:mm:ss")
        Dim guid As String = System.Guid.NewGuid().ToString()
        Try
            If g_UsingPackedScripts Then
                Dim ps As New clsPackedScript With {.ScriptName = name, .ScriptGuid = guid, .ComputerScript = 1}
                For Each item As LTScriptStep In SavedScript
                    ps.AddStep(2, item.Command.ToString(), item.Parameters)
                Next
                Return objdbfrm.ExecuteSQLL(ps.BuildLtScriptsInsertStatement())
            End If

            Dim header As New ParameterizedQuery With {
                .Query = "INSERT INTO Scripts (FolderID, Name, Notes, ComputerScript, GUID) VALUES (0, @name, '', 1, @guid); SELECT LAST_INSERT_ID();"}
            header.Parameters.Add(New QueryParameter("@name", name))
            header.Parameters.Add(New QueryParameter("@guid", guid))
            Dim scriptId As Integer
            If Not Integer.TryParse(objdbfrm.ParameterizedScalar(header, "0"), scriptId) OrElse scriptId < 1 Then Return 0

            Dim sort As Integer = 0
            For Each item As LTScriptStep In SavedScript
                Dim stepQuery As New ParameterizedQuery With {
                    .Query = "INSERT INTO ScriptSteps (ScriptID, Action, FunctionID, Param1, Param2, Param3, PAram4, Param5, `Sort`, `Continue`, OSLimit) " &
                             "VALUES (@script, 0, 2, @p1, @p2, '', '', '', @sort, '0', 0)"}
                stepQuery.Parameters.Add(New QueryParameter("@script", scriptId.ToString()))
                stepQuery.Parameters.Add(New QueryParameter("@p1", item.Command.ToString()))
                stepQuery.Parameters.Add(New QueryParameter("@p2", If(item.Parameters, "")))
                stepQuery.Parameters.Add(New QueryParameter("@sort", sort.ToString()))
                objdbfrm.ParameterizedNonQuery(stepQuery)
                sort += 1
            Next
            Return scriptId
        Catch ex As Exception
            LogEvent("SaveScript: " & ex.Message)
            Return 0
        End Try
    End Function
End Module
