Module modPatch
    'PatchType 0=ALL  1=Important and above 2=approved
    Friend Sub PatchPCs(ByRef objdb As db, ByVal computerid As Integer, ByVal PatchType As Integer)
        Try
            Dim ds As DataSet
            Dim sql As String = ""
            Dim cnt As Integer = 0

            ' Any other PatchType leaves sql empty.
            Select Case PatchType
                Case 0 'serverity field not entered ALL
                    sql = "SELECT Hotfix.ComputerID, HotFix.HotFixID" & _
                         " FROM HotFix JOIN Computers ON HotFix.ComputerID=Computers.ComputerID" & _
                         " WHERE Computers.ComputerID=" & computerid & " and HotFix.Installed=0" & _
                         " ORDER BY HotFix.ComputerID"
                Case 1 'Important and above
                    sql = "SELECT Hotfix.ComputerID, HotFix.HotFixID" & _
                         " FROM HotFix JOIN HotFixData Using (HotFixID)" & _
                         " JOIN Computers ON HotFix.ComputerID=Computers.ComputerID" & _
                          " WHERE Computers.ComputerID=" & computerid & " and (HotFixData.Severity IN ('Important','Critical') OR  HotFixData.CategoryName='Critical Updates') AND HotFix.Installed=0" & _
                         " ORDER BY HotFix.ComputerID"
                Case 2
                    sql = "SELECT Hotfix.ComputerID, HotFix.HotFixID" & _
                          " FROM HotFix JOIN Computers ON HotFix.ComputerID=Computers.ComputerID" & _
                          " WHERE Computers.ComputerID=" & computerid & " and HotFix.Approved=1 AND HotFix.Installed=0" & _
                          " ORDER BY HotFix.ComputerID"
            End Select

            Dim pids As String = ""
            Dim inList As String = ""
            Dim ok As Boolean = False
            Dim sqlI As String = ""

            ds = objdb.ExecuteDataTable(sql)

            If Not ds Is Nothing Then
                If ds.Tables(0).Rows.Count > 0 Then

                    ' The first character is the install type, read back by Substring(0, 1), and
                    ' the ids start at index 2. Rows 5 and 7 give "1|5,7," and the command gets
                    ' "1|5,7".
                    pids = "1|"
                    For Each dr As DataRow In ds.Tables(0).Rows
                        sqlI = "Insert Into Commands (ComputerID,Command,FastTalk,Parameters) Values("
                        sqlI = sqlI & computerid & ",100,0,"
                        pids = pids & dr("HotFixID").ToString & ","
                        inList = inList & CheckString(dr("HotFixID").ToString, ",", True)
                    Next

                    If pids <> "" Then
                        sqlI = sqlI & CheckString(pids.TrimEnd(CChar(",")), ")", True)
                        ' The returned id is stored as CmdID in both h_Patching and HotFix, tying
                        ' them to this one command.
                        Dim cmdid As Integer = objdb.ExecuteSQLL(sqlI)

                        objdb.Execute("Insert Into h_Patching (ComputerID,CmdID,QueuedDate,Success,Patches,FinishedDate,Install) Values(" & CheckString(computerid.ToString, ",", True) & _
                            CheckString(cmdid.ToString, ",Now(),-1,", True) & _
                            CheckString(pids.Substring(2).ToString, ",NOW(),", True) & _
                            CheckString(pids.Substring(0, 1).ToString, ");", True))

                        objdb.Execute("Update HotFix Set Failed=0,Success=0,QueuedDate=Now(),CmdID=" & cmdid & ",FinishedDate=Now(),InstallType=" & CheckString(pids.Substring(0, 1).ToString, ",", True) & _
                                      " Where ComputerID=" & computerid & " and HotFixID in (" & inList.TrimEnd(CChar(",")) & ")")
                    End If
                End If
            End If

            ' ds may be Nothing here, so a failing Dispose is ignored.
            Try
                ds.Dispose()
            Catch
            End Try

            ds = Nothing
        Catch ex As Exception
            ' Errors are only logged, never rethrown, so the caller cannot tell that queuing
            ' failed.
            LogEvent("ScanPCPatch: " & ex.Message)
        End Try
    End Sub



#Region "Patch policies and jobs"
    ' How long the server's database agent has to take a queued command (dbaseagentcontrol).
    Private Const AgentCommandTimeoutSeconds As Integer = 60

    Private Function PatchQuery(sql As String, ParamArray values() As Object) As EvvaLin.Interfaces.ParameterizedQuery3
        Dim q As New EvvaLin.Interfaces.ParameterizedQuery3 With {.Query = sql}
        For i As Integer = 0 To values.Length - 1
            q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@p" & i, Convert.ToString(values(i), Globalization.CultureInfo.InvariantCulture)))
        Next
        Return q
    End Function

    ''' <summary>
    ''' Queues a command for the server's database agent and waits until the agent has taken it
    ''' (its row is gone): 1 when it was taken, 0 when it was not within the time allowed.
    ''' </summary>
    Private Function RunAgentCommand(command As DBAgentCommands, parameters As String, factory As IEvvaLinConnectionFactory, settings As IEvvaLinConnectionSettings) As Integer
        Using connection As IEvvaLinConnection = factory.CreateConnection(If(settings, objConfig))
            connection.ExecuteNonQuery(PatchQuery("INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (@p0, @p1);", CInt(command), parameters))
            Dim deadline As Date = Date.Now.AddSeconds(AgentCommandTimeoutSeconds)
            Do
                Dim left As String = connection.ExecuteScalarQuery(PatchQuery("SELECT COUNT(*) FROM `dbaseagentcontrol` WHERE `Command` = @p0 AND `Parameters` = @p1;", CInt(command), parameters))
                If left = "0" Then Return 1
                Threading.Thread.Sleep(1000)
            Loop While Date.Now < deadline
            Return 0
        End Using
    End Function

    ''' <summary>
    ''' Has the server join computers to their groups again (the groups' auto-join searches): 1
    ''' when the server took the command, 0 when it did not in time.
    ''' </summary>
    Public Function GroupRefresh(factory As IEvvaLinConnectionFactory, settings As IEvvaLinConnectionSettings) As Integer
        Return RunAgentCommand(DBAgentCommands.RunGroupAutoJoins, "", factory, settings)
    End Function

    ''' <summary>
    ''' Has the server apply the groups' patch policies to the computers again, which resets the
    ''' patch approvals of those that left a group.
    ''' </summary>
    Public Function PatchApprovalResetByComputers(computerIds As List(Of Integer), factory As IEvvaLinConnectionFactory, settings As IEvvaLinConnectionSettings) As Integer
        If computerIds Is Nothing OrElse computerIds.Count = 0 Then Return 1
        Return RunAgentCommand(DBAgentCommands.ApplyGroupPatching, "Computers:" & String.Join(",", computerIds), factory, settings)
    End Function

    ''' <summary>
    ''' Has the server apply the patch policy of a group to its computers again.
    ''' </summary>
    Public Function PatchApprovalResetByGroup(groupId As Integer, factory As IEvvaLinConnectionFactory, settings As IEvvaLinConnectionSettings) As Integer
        Return RunAgentCommand(DBAgentCommands.ApplyGroupPatching, "Group:" & groupId, factory, settings)
    End Function

    ''' <summary>
    ''' Has the server apply every group's patch policy again.
    ''' </summary>
    Public Function PatchRefresh(factory As IEvvaLinConnectionFactory, settings As IEvvaLinConnectionSettings) As Integer
        Return RunAgentCommand(DBAgentCommands.ApplyGroupPatching, "", factory, settings)
    End Function

    ' Patch jobs are the patch install commands (100, "type|hotfix ids") an agent has not finished.
    Private Const PatchJobsSql As String = "SELECT `CmdID`, `ComputerID`, `Status`, `DateUpdated`, `Parameters` FROM `commands` WHERE `Command` = 100 AND `Status` < 3 AND `ComputerID` = @p0 ORDER BY `CmdID`;"

    Private Function ReadPatchJobs(computerId As Integer, Optional hotfixId As String = Nothing) As List(Of EvvaLinCommon.PatchJob)
        Dim jobs As New List(Of EvvaLinCommon.PatchJob)
        Using ds As DataSet = objdbfrm.ParameterizedQuery(PatchQuery(PatchJobsSql, computerId))
            If IsDataSetEmpty(ds) Then Return jobs
            For Each r As DataRow In ds.Tables(0).Rows
                If hotfixId IsNot Nothing Then
                    Dim parameters As String = r("Parameters").ToString()
                    Dim hotfixes As String() = parameters.Substring(parameters.IndexOf("|"c) + 1).Split(","c)
                    If Not hotfixes.Any(Function(h) h.Trim() = hotfixId) Then Continue For
                End If
                Dim updated As New DateTimeOffset(CDate(r("DateUpdated")))
                jobs.Add(New EvvaLinCommon.PatchJob With {.JobId = CInt(r("CmdID")), .ComputerId = CInt(r("ComputerID")), .QueuedDate = updated,
                                                         .StartDate = If(CInt(r("Status")) > 0, updated, DateTimeOffset.MinValue)})
            Next
        End Using
        Return jobs
    End Function

    ''' <summary>
    ''' The patch jobs of a computer that are queued or running.
    ''' </summary>
    Public Function GetAllPatchJobs(computerId As Integer) As Task(Of List(Of EvvaLinCommon.PatchJob))
        Return Task.Run(Function() ReadPatchJobs(computerId))
    End Function

    ''' <summary>
    ''' The patch jobs of a computer that are queued or running and install the hotfix.
    ''' </summary>
    Public Function GetAllPatchJobsWithPatch(computerId As Integer, hotfixId As String) As List(Of EvvaLinCommon.PatchJob)
        Return ReadPatchJobs(computerId, If(hotfixId, ""))
    End Function
#End Region
End Module
