' Loads ID and name lists for custom commands, schedules and agent templates, deletes single rows,
' creates a child group under a parent and gathers the computer IDs under a group, all through the
' shared _dataBaseConnection. The three list loaders share one pattern: run a select, skip an
' empty result, map each row's ID and name into a view model, and on any exception log it and
' return what was gathered so far. Group creation is a chain that must run in order: insert the
' row built from its parent, append the new ID to each ancestor's Children, then update objCache
' and the audit log.
Imports System.ServiceProcess
Imports EvvaLin.Constants
Imports EvvaLin.Caching.ViewModels
Imports EvvaLin.Extensions
Imports MireVia.ControlCenter.ViewModels.Dataviews
Imports MireVia.Localization


Partial Public Class ControlCenterDAL
    Implements IControlCenterDAL

#Region "Methods used for UserTabControl"

    ''' <summary>
    ''' Never throws: a failed query yields an empty list, and an error partway through the rows
    ''' returns the commands mapped before it.
    ''' </summary>
    Public Async Function GetCustomCommandsAsync() As Task(Of List(Of CustomCommand)) Implements IControlCenterDAL.GetCustomCommandsAsync
        Dim customCommands As List(Of CustomCommand) = New List(Of CustomCommand)
        Try
            Dim custComDS As DataSet = Await _dataBaseConnection.ExecuteDataTableAsync("SELECT `ID`, `Name` FROM `CustomCommands`;", False)

            Using custComDS
                If Not IsDataSetEmpty(custComDS) Then
                    For Each row As DataRow In custComDS.Tables(0).Rows
                        ' A DBNull ID makes Convert.ToInt32 throw, which ends the loop through the
                        ' outer Catch.
                        Dim tmpComm As CustomCommand = New CustomCommand(Convert.ToInt32(row("ID")), row("Name").ToString)
                        customCommands.Add(tmpComm)
                    Next
                End If
            End Using
        Catch ex As Exception
            g_Logger.LogEvent("Error performing GetCustomCommandsAsync database action: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try
        Return customCommands
    End Function

    ''' <summary>
    ''' Being a Sub, it returns nothing callers can await, unlike DeleteAgentTemplate, which returns
    ''' a Task.
    ''' </summary>
    Public Async Sub DeleteCustomCommandAsync(id As Integer) Implements IControlCenterDAL.DeleteCustomCommandAsync
        Await _dataBaseConnection.ExecuteAsync("DELETE FROM `CustomCommands` WHERE `ID` = " & id, False)
    End Sub

#End Region

#Region "Scripting schedules settings"

    ''' <summary>
    ''' Same pattern as GetCustomCommandsAsync, reading ScheduleID and Name from the schedules
    ''' table.
    ''' </summary>
    Public Async Function GetSchedulesAsync() As Task(Of List(Of Schedule)) Implements IControlCenterDAL.GetSchedulesAsync
        Dim customCommands As List(Of Schedule) = New List(Of Schedule)
        Try
            Dim custComDS As DataSet = Await _dataBaseConnection.ExecuteDataTableAsync("SELECT `ScheduleID`, `Name` FROM `schedules`;", False)
            Using custComDS
                If Not IsDataSetEmpty(custComDS) Then
                    For Each row As DataRow In custComDS.Tables(0).Rows
                        Dim tmpComm As Schedule = New Schedule(Convert.ToInt32(row("ScheduleID")), row("Name").ToString)
                        customCommands.Add(tmpComm)
                    Next
                End If
            End Using
        Catch ex As Exception
            g_Logger.LogEvent("Error performing GetSchedulesAsync database action: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try
        Return customCommands
    End Function

#End Region

#Region "Scripting agent templates settings"
    ''' <summary>
    ''' Mirrors the schedule loader for the templates table, keyed by TemplateID.
    ''' </summary>
    Public Async Function GetAgentTemplatesAsync() As Task(Of List(Of AgentTemplate)) Implements IControlCenterDAL.GetAgentTemplatesAsync
        Dim agentTemplates As List(Of AgentTemplate) = New List(Of AgentTemplate)
        Try
            Dim agentTmplDS As DataSet = Await _dataBaseConnection.ExecuteDataTableAsync("SELECT `TemplateID`, `Name` FROM `templates`;", False)
            Using agentTmplDS
                If Not IsDataSetEmpty(agentTmplDS) Then
                    For Each row As DataRow In agentTmplDS.Tables(0).Rows
                        Dim tmpTmpl As AgentTemplate = New AgentTemplate(Convert.ToInt32(row("TemplateID")), row("Name").ToString)
                        agentTemplates.Add(tmpTmpl)
                    Next
                End If
            End Using
        Catch ex As Exception
            g_Logger.LogEvent("Error performing GetAgentTemplatesAsync database action: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try
        Return agentTemplates
    End Function

    ''' <summary>
    ''' There is no Try here, so database errors surface through the returned Task to the awaiting
    ''' caller.
    ''' </summary>
    Public Async Function DeleteAgentTemplate(id As Integer) As Task Implements IControlCenterDAL.DeleteAgentTemplate
        Await _dataBaseConnection.ExecuteAsync("DELETE FROM `Templates` WHERE `TemplateID` = " & id, False)
    End Function
#End Region

    ''' <summary>
    ''' Returns the new GroupID, or 0 on any failure, including an insert result that is not
    ''' positive.
    ''' </summary>
    Public Async Function CreateNewGroupAsync(parentId As Integer) As Task(Of Integer) Implements IControlCenterDAL.CreateNewGroupAsync
        ' The insert reads the parent row. ParentID becomes the parent's GroupID. Parents becomes
        ' the parent's list plus its ID and a comma. Depth is the parent's Depth + 1. Fullname
        ' gains a dot and the localized new-group name. Children starts as ','. GroupType is
        ' inherited and GUID is fresh. For example, parent 7 with Parents ',1,' and Depth 1 gives
        ' ',1,7,' and Depth 2.
        Try
            'wasn't sending GroupType, but assumed this is only for root ComputerGroups
            Dim newGroupId As Integer = Await _dataBaseConnection.ExecuteSQLLAsync(String.Format("Insert into MasterGroups (ParentID,Parents,Name,Depth,fullname,Children,GroupType,`GUID`) (select GroupID,CONVERT(CONCAT(Parents,GroupID,',') using latin1),'{0}',(SELECT `Depth` + 1 FROM `MasterGroups` WHERE `GroupId`={1}),CONVERT(CONCAT(Fullname,'.{0}') using latin1),',',GroupType,uuid() from MasterGroups where GroupID={1});", CheckString(LocalizationService.Instance.GetString("Global", "NewGroup", True), "", True), parentId), False)

            'don't know if you need to update the parent groups children column, but can't hurt
            If newGroupId > 0 Then
                ' Reads the new row's Parents back and trims the outer commas so FIND_IN_SET
                ' matches each ancestor. For example, ',1,7,' becomes '1,7', so groups 1 and 7 get
                ' '12,' appended to Children for new group 12.
                Await _dataBaseConnection.ExecuteAsync(String.Format("Update MasterGroups Set Children=CONCAT(Children,'{0},')  Where FIND_IN_SET(GroupID,'{1}');", newGroupId, _db.GetValue("Select Parents from MasterGroups where groupID=" & newGroupId & ";", "-9999", False).TrimStart(","c).TrimEnd(","c)), False)

                ' The cache receives the localized name without the CheckString pass used in the
                ' insert.
                objCache.Groups.Add(newGroupId, LocalizationService.Instance.GetString("Global", "NewGroup", True))
                g_Audit.AuditAction("New Group", 38, newGroupId, CObj(Me._db), "", "", "")

                Return newGroupId
            Else
                ' Thrown only to reach the shared Catch, which logs and returns 0.
                Throw New Exception("Failed to create group.")
            End If
        Catch ex As Exception
            LogEvent(String.Format("Error in CreateNewGroupAsync: {0}", ex.Message))
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Gets all computerIds in groupId and it's subgroups
    ''' </summary>
    ''' <param name="groupId">the top group id in the heirarchy</param>
    ''' <returns>List of computer ids</returns>
    ''' <remarks></remarks>
    Public Async Function GetAllComputerIdsForGroupIdAsync(groupId As Integer) As Task(Of List(Of Integer)) Implements IControlCenterDAL.GetAllComputerIdsForGroupIdAsync
        ' Filters subgroupwchildren by the top group; per the summary, its rows cover that group's
        ' subgroups too.
        Dim sql As String = String.Format("SELECT `ComputerID` FROM `subgroupwchildren` WHERE `GroupID` = {0};", groupId)
        Dim computerIds As New List(Of Integer)
        Using ds As DataSet = Await _dataBaseConnection.ExecuteDataTableAsync(sql, False)
            If Not IsDataSetEmpty(ds) Then
                For Each row As DataRow In ds.Tables(0).Rows
                    ' A row whose ComputerID can't be cast, such as DBNull, is logged and skipped
                    ' while the loop continues; query errors are not caught and reach the caller.
                    Try
                        computerIds.Add(Convert.ToInt32(row("ComputerID")))
                    Catch ex As InvalidCastException
                        LogEvent(String.Format("Unable to cast object in ControlCenterDAL GetAllComputerIdsForGroupIdAsync. {0}.", ex.Message))
                    End Try
                Next
            End If
        End Using
        Return computerIds
    End Function
End Class
