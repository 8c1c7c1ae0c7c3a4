Imports EvvaLin.Interfaces
Imports EvvaLinCommon

Namespace Classes.CustomMenus

    Partial Public NotInheritable Class CustomMenuBehavior

        ''' <summary>
        ''' Fills the variable table for one item of the given kind (computer, client, location,
        ''' extra data fields ...) over the command connection, as the message parser does.
        ''' </summary>
        Private Shared Sub LoadVariables(ByRef vars As Hashtable, id As Integer, type As LoadVariableTypes, indicator As String)
            modMessageParser.LoadVariables(vars, id, CInt(type), objdbCMD.Conn, indicator)
        End Sub

        ''' <summary>
        ''' Queues a script for a computer (a pendingscripts row, which the server runs): nextRun
        ''' Date.MinValue runs it now (server time).
        ''' </summary>
        Private Shared Sub AddPendingScript(scriptId As Integer, nextRun As Date, computerId As Integer, targetComputerId As Integer, clientId As Integer, priority As Integer, parameters As String)
            Dim factory As IEvvaLinConnectionFactory = New EvvaLinConnection.EvvaLinConnectionFactory()
            Using connection As IEvvaLinConnection = factory.CreateConnection(objConfig)
                Dim query As New ParameterizedQuery With {
                    .Query = "INSERT INTO pendingscripts (ComputerID,TargetComputerID,ClientID,ScriptID,NextRun,`Priority`,Parameters) VALUES (@computerId,@targetComputerId,@clientId,@scriptId," &
                             If(nextRun = Date.MinValue, "NOW()", "@nextRun") & ",@priority,@parameters)",
                    .Parameters = New List(Of IQueryParameter) From {
                        New QueryParameter("@computerId", computerId.ToString()),
                        New QueryParameter("@targetComputerId", targetComputerId.ToString()),
                        New QueryParameter("@clientId", clientId.ToString()),
                        New QueryParameter("@scriptId", scriptId.ToString()),
                        New QueryParameter("@nextRun", nextRun.ToString("yyyy-MM-dd HH:mm:ss")),
                        New QueryParameter("@priority", priority.ToString()),
                        New QueryParameter("@parameters", If(parameters, ""))}}
                connection.ExecuteNonQuery(query)
            End Using
        End Sub

    End Class

End Namespace
