''' <summary>
''' Loads, saves and deletes group monitor rows in the groupagents table, and supplies the lookup
''' lists used to edit them. GetMonitors turns joined query rows into GroupMonitor objects marked as
''' not new. UpdateMonitors later routes each object by IsNew: new ones go to CreateMonitor, which
''' inserts the row and reads back the generated id, and the rest get a parameterized UPDATE.
''' Queries here run through the dbase connection, which the DB property can replace between calls.
''' Each completed create, update or delete records an audit entry through g_Audit, and a backup is
''' generated before each update and delete.
''' </summary>
Public Class GroupMonitorData
    ''' <summary>
    ''' Connection used by every query in this class. The constructor sets it and DB can replace it,
    ''' so calls made after a swap go to the new connection.
    ''' </summary>
    Private dbase As EvvaLinCommon.IEvvaLinConnection

    Public Sub New(mydb As EvvaLinCommon.IEvvaLinConnection)
        dbase = mydb
    End Sub

    Public Property DB() As EvvaLinCommon.IEvvaLinConnection
        Get
            Return dbase
        End Get
        Set(ByVal value As EvvaLinCommon.IEvvaLinConnection)
            dbase = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the monitors defined on groupID and on each ID in parentGroupIDs, one per AgentID
    ''' because of the GROUP BY, optionally limited to the given CheckAction values. The list is
    ''' empty when no rows match. parentGroupIDs must not be Nothing, since ToArray is called on it.
    ''' </summary>
    Public Function GetMonitors(groupID As Integer, parentGroupIDs As IEnumerable(Of Integer), Optional monitorTypes As IEnumerable(Of modEnums.Actions) = Nothing) As List(Of MireVia.GroupMonitor)
        Dim output As New List(Of GroupMonitor)
        Dim parentGroupIdsAsCommaSeparatedString As String = String.Join(",", Array.ConvertAll(parentGroupIDs.ToArray, Function(ii) ii.ToString))
        ' Puts groupID first in the IN list. For groupID 5 and parents {2, 1} the result is
        ' "5,2,1"; with no parents the comma is skipped and the result is just "5".
        parentGroupIdsAsCommaSeparatedString = String.Format("{0}{1}{2}", groupID, If(parentGroupIdsAsCommaSeparatedString.Length > 0, ",", ""), parentGroupIdsAsCommaSeparatedString)
        ' Nothing leaves out the CheckAction filter entirely. Otherwise each enum value is written
        ' as its integer, so values 3 and 9 give "AND ga.CheckAction in (3,9)".
        Dim monitorTypesString As String = If(monitorTypes Is Nothing, "", _
                                              String.Format("AND ga.CheckAction in ({0})", String.Join(",", Array.ConvertAll(monitorTypes.ToArray, Function(x) CInt(x).ToString))))

        ' The LEFT JOINs keep monitors that have no contact, search, script, category or template,
        ' so those columns arrive as NULL and are normalized in the loop below.
        Using results As DataSet = dbase.ExecuteQuery(String.Format("SELECT ga.AgentID, ga.Name, ga.Comparor, ga.CheckAction, ga.`Where`, ga.AlertAction, ga.AlertMessage, ga.AlertStyle,
       ga.DataIn, ga.DataOut, ga.`What`, ga.`interval`, ga.DataCollector, ga.Category, ga.SearchID, ga.TicketCategory,
       ga.Category, ga.ScriptID, ga.ScriptTarget, ga.ContactID, c.FirstName, c.LastName, sc.Name AS `Search`,
       ga.GUID, ls.ScriptName, IFNULL(COUNT(gac.GroupAgentID), 0) as 'InstalledComputersCount',
       IFNULL(COUNT(gacd.GroupAgentID), 0) as 'InstalledDevicesCount', ga.GroupID,
       ic.CategoryName as 'TicketCategory', ga.Category as 'ReportCategoryID', at.Name as 'AlertTemplateName',
       ga.IDField, rc.Name as 'ReportCategory'
FROM   groupagents ga
       LEFT JOIN Contacts c USING (contactID)
       LEFT JOIN SensorChecks sc ON ga.SearchID = sc.SensID
       LEFT JOIN lt_scripts ls ON ga.ScriptID = ls.ScriptID
       LEFT JOIN GroupAgentsControl gac ON gac.GroupAgentID = ga.AgentID
       LEFT JOIN GroupAgentsControlDevices gacd ON gacd.GroupAgentID = ga.AgentID
       LEFT JOIN infoCategory ic ON ic.ID = ga.TicketCategory
       LEFT JOIN reportCategory rc ON rc.ID = ga.Category
       LEFT JOIN AlertTemplate at ON at.AlertActionID = ga.AlertAction
WHERE  ga.groupID IN ({0}) {1}
GROUP BY ga.AgentID", parentGroupIdsAsCommaSeparatedString, monitorTypesString))

                For Each dr As DataRow In results.Tables(0).Rows
                    ' Replaces NULLs with "" in String columns and with 0 in Integer columns, so
                    ' the CStr and CInt calls below don't hit DBNull. Columns of any other type
                    ' keep their NULLs.
                    For j As Integer = 0 To dr.ItemArray.Count - 1
                        If dr.IsNull(j) Then
                            If results.Tables(0).Columns(j).DataType Is GetType(String) Then
                                dr.Item(j) = ""
                            ElseIf results.Tables(0).Columns(j).DataType Is GetType(Integer) Then
                                dr.Item(j) = 0
                            End If
                        End If
                    Next
                    ' Each row becomes one GroupMonitor. The alert message and the data collector
                    ' pass through decode methods instead of being assigned raw.
                    Dim gm As New GroupMonitor()
                    gm.MonitorID = CInt(dr("AgentID"))
                    gm.GroupID = CInt(dr("GroupID"))
                    gm.SearchID = CInt(dr("SearchID"))
                    gm.Name = CStr(dr("Name"))
                    gm.CheckAction = CType(CInt(dr("CheckAction")), modEnums.Actions)
                    gm.AlertAction = CInt(dr("AlertAction"))
                    gm.DecodeAndSetAlertText(CStr(dr("AlertMessage")))
                    gm.ContactID = CInt(dr("ContactID"))
                    gm.Interval = CInt(dr("Interval"))
                    gm.Where = CStr(dr("Where"))
                    gm.What = CStr(dr("What"))
                    gm.DataOut = CStr(dr("DataOut"))
                    gm.Comparor = CInt(dr("Comparor"))
                    gm.DataIn = CStr(dr("DataIn"))
                    gm.AlertStyle = CInt(dr("AlertStyle"))
                    gm.ScriptID = CInt(dr("ScriptID"))
                    gm.DecodeDataCollector(CStr(dr("DataCollector")))
                    gm.IDField = CStr(dr("IDField"))
                    gm.Category = CInt(dr("Category"))
                    gm.TicketCategory = CInt(dr("TicketCategory"))
                    gm.ReportCategoryID = CInt(dr("ReportCategoryID"))
                    ' These two still test for NULL because a column that is neither String nor
                    ' Integer is left NULL by the loop above.
                    gm.ScriptTarget = If(dr.IsNull("ScriptTarget"), 0, CInt(dr("ScriptTarget")))
                    gm.GUID = If(dr.IsNull("GUID"), "", CStr(dr("GUID")))
                    gm.ContactFirstName = CStr(dr("FirstName"))
                    gm.ContactLastName = CStr(dr("LastName"))
                    gm.SearchName = CStr(dr("Search"))
                    gm.ScriptName = CStr(dr("ScriptName"))
                    ' A monitor with no search name and a SearchID of 0 is shown as applying to
                    ' "All".
                    If gm.SearchName = "" AndAlso gm.SearchID = 0 Then
                        gm.SearchName = "All"
                    End If

                    ' CheckAction values of 9 and above take the device install count, and lower
                    ' values take the computer count. For example, 9 reads InstalledDevicesCount
                    ' and 8 reads InstalledComputersCount.
                    If CInt(dr("CheckAction")) >= 9 Then
                        gm.TotalInstalled = CInt(dr("InstalledDevicesCount"))
                    Else
                        gm.TotalInstalled = CInt(dr("InstalledComputersCount"))
                    End If
                    gm.AlertTemplateName = CStr(dr("AlertTemplateName"))
                    ' Marks loaded monitors as existing, so UpdateMonitors sends them down the
                    ' UPDATE path instead of inserting them again.
                    gm.IsNew = False
                    output.Add(gm)
                Next
        End Using
        Return output
    End Function

    ''' <summary>
    ''' Saves a batch. New monitors are handed to CreateMonitor and skipped here; the others are
    ''' rewritten by AgentID, with one audit entry per updated monitor.
    ''' </summary>
    Public Sub UpdateMonitors(monitors As IEnumerable(Of GroupMonitor))
        For Each m As GroupMonitor In monitors
            If m.IsNew Then
                CreateMonitor(m)
                Continue For
            End If
            Dim pq As New EvvaLin.Interfaces.ParameterizedQuery
            ' This statement leaves groupId and scriptTarget unchanged, and it writes the Category
            ' column from ReportCategoryID.
            pq.Query = "UPDATE groupagents SET searchid=@searchId, name=@name, CheckAction=@checkAction, AlertAction=@alertAction,
AlertMessage=@alertMessage, ContactID=@contactID, `interval`=@interval, `where`=@where, what=@what, dataout=@dataout,
comparor=@comparor, datain=@datain, IDField=@idfield, alertStyle=@alertStyle, datacollector=@dataCollector,
Category=@category, TicketCategory=@ticketCategory, ScriptId=@scriptId
WHERE AgentID=@agentId;"
            ' Every value is sent as a string parameter. The alert message and data collector go
            ' in their encoded forms, which GetMonitors decodes on the next load.
            pq.Parameters = {New EvvaLin.Interfaces.QueryParameter("@searchId", m.SearchID.ToString),
                                New EvvaLin.Interfaces.QueryParameter("@name", m.Name),
                                New EvvaLin.Interfaces.QueryParameter("@checkAction", CInt(m.CheckAction).ToString),
                                New EvvaLin.Interfaces.QueryParameter("@alertAction", m.AlertAction.ToString),
                                New EvvaLin.Interfaces.QueryParameter("@alertMessage", m.GetEncodedAlertMessage),
                                New EvvaLin.Interfaces.QueryParameter("@contactID", m.ContactID.ToString),
                                New EvvaLin.Interfaces.QueryParameter("@interval", m.Interval.ToString),
                                New EvvaLin.Interfaces.QueryParameter("@where", m.Where),
                                New EvvaLin.Interfaces.QueryParameter("@what", m.What),
                                New EvvaLin.Interfaces.QueryParameter("@dataout", m.DataOut),
                                New EvvaLin.Interfaces.QueryParameter("@comparor", m.Comparor.ToString),
                                New EvvaLin.Interfaces.QueryParameter("@datain", m.DataIn),
                                New EvvaLin.Interfaces.QueryParameter("@idfield", m.IDField),
                                New EvvaLin.Interfaces.QueryParameter("@alertStyle", m.AlertStyle.ToString),
                                New EvvaLin.Interfaces.QueryParameter("@dataCollector", m.GetEncodedDataCollector),
                                New EvvaLin.Interfaces.QueryParameter("@category", m.ReportCategoryID.ToString),
                                New EvvaLin.Interfaces.QueryParameter("@ticketCategory", m.TicketCategory.ToString),
                                New EvvaLin.Interfaces.QueryParameter("@scriptId", m.ScriptID.ToString),
                                New EvvaLin.Interfaces.QueryParameter("@agentId", CInt(m.MonitorID).ToString)}
            ' Called before the UPDATE runs; its result is passed to the audit entry below.
            Dim args = modUtil.GenerateBackup("GroupAgents", m.MonitorID, "AgentID", objdbfrm)

            dbase.ExecuteNonQuery(pq)
            g_Audit.AuditAction("Modified Monitor " & CStr(m.MonitorID), AuditItems.Clients_and_Groups_Update, m.GroupID, objdbfrm, args)


        Next
    End Sub

    ''' <summary>
    ''' Inserts m and, when the database returns a non-zero id, stores it in MonitorID and clears
    ''' IsNew. If permission is denied or no id comes back, m stays new, so a later UpdateMonitors
    ''' call attempts the insert again.
    ''' </summary>
    Public Sub CreateMonitor(m As GroupMonitor)
        ' Without Monitors_Write the user sees a message box and nothing is written.
        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Monitors_Write) Then
            MsgBox("Permission Denied for Updating Group Monitors.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim pq As New EvvaLin.Interfaces.ParameterizedQuery
        ' The SELECT LAST_INSERT_ID() in the same batch is what makes ExecuteScalarQuery return
        ' the new AgentID.
        pq.Query = "INSERT INTO groupagents (groupId, searchId, name, checkAction, alertAction, alertMessage, contactID, `interval`, `where`, what, dataOut, comparor, dataIn, idField, alertStyle, dataCollector, category, ticketCategory, scriptTarget, scriptId)
VALUES (@groupId, @searchId, @name, @checkAction, @alertAction, @alertMessage, @contactID, @interval, @where, @what, @dataOut, @comparor, @dataIn, @idField, @alertStyle, @dataCollector, @category, @ticketCategory, @scriptTarget, @scriptId); SELECT LAST_INSERT_ID();"
        pq.Parameters = {New EvvaLin.Interfaces.QueryParameter("@groupId", CInt(m.GroupID).ToString),
                            New EvvaLin.Interfaces.QueryParameter("@searchId", CInt(m.SearchID).ToString),
                            New EvvaLin.Interfaces.QueryParameter("@name", m.Name),
                            New EvvaLin.Interfaces.QueryParameter("@checkAction", CInt(m.CheckAction).ToString),
                            New EvvaLin.Interfaces.QueryParameter("@alertAction", m.AlertAction.ToString),
                            New EvvaLin.Interfaces.QueryParameter("@alertMessage", m.GetEncodedAlertMessage),
                            New EvvaLin.Interfaces.QueryParameter("@contactID", CInt(m.ContactID).ToString),
                            New EvvaLin.Interfaces.QueryParameter("@interval", CInt(m.Interval).ToString),
                            New EvvaLin.Interfaces.QueryParameter("@where", m.Where),
                            New EvvaLin.Interfaces.QueryParameter("@what", m.What),
                            New EvvaLin.Interfaces.QueryParameter("@dataOut", m.DataOut),
                            New EvvaLin.Interfaces.QueryParameter("@comparor", CInt(m.Comparor).ToString),
                            New EvvaLin.Interfaces.QueryParameter("@dataIn", m.DataIn),
                            New EvvaLin.Interfaces.QueryParameter("@idField", m.IDField),
                            New EvvaLin.Interfaces.QueryParameter("@alertStyle", CInt(m.AlertStyle).ToString),
                            New EvvaLin.Interfaces.QueryParameter("@dataCollector", m.GetEncodedDataCollector),
                            New EvvaLin.Interfaces.QueryParameter("@category", CInt(m.Category).ToString),
                            New EvvaLin.Interfaces.QueryParameter("@ticketCategory", CInt(m.TicketCategory).ToString),
                            New EvvaLin.Interfaces.QueryParameter("@scriptTarget", CInt(m.ScriptTarget).ToString),
                            New EvvaLin.Interfaces.QueryParameter("@scriptId", m.ScriptID.ToString)}
        Dim newID As Integer = 0
        ' A non-numeric result or an id of 0 counts as a failed insert: MonitorID is left
        ' unchanged and no audit entry is written.
        If Integer.TryParse(dbase.ExecuteScalarQuery(pq), newID) AndAlso newID <> 0 Then
            m.MonitorID = newID
            m.IsNew = False
            g_Audit.AuditAction("Created Monitor " & CStr(m.MonitorID), AuditItems.Clients_and_Groups_Update, m.GroupID, Nothing, "")
        End If
    End Sub

    Public Sub DeleteMonitor(gm As GroupMonitor)
        ' Called before the DELETE, so it runs while the row still exists. The audit entry
        ' afterwards names the monitor by Name rather than by id.
        Dim args = modUtil.GenerateBackup("GroupAgents", gm.MonitorID, "AgentID", objdbfrm)
        dbase.ExecuteNonQuery(String.Format("DELETE FROM groupAgents WHERE agentID={0}", gm.MonitorID))
        g_Audit.AuditAction("Delete Monitor " & gm.Name, AuditItems.Clients_and_Groups_Update, gm.GroupID, objdbfrm, args)
    End Sub

    ''' <summary>
    ''' The alert, script, ticket-category and search lists are built from objCache. Only the report
    ''' categories are queried from dbase, on every call.
    ''' </summary>
    Public Function GetAlertsSDHList() As List(Of SimpleDataHolder)
        Return MakeSimpleDataHolderList(objCache.AlertTemplatelist)
    End Function

    Public Function GetScriptsSDHList() As List(Of SimpleDataHolder)
        Return MakeSimpleDataHolderList(objCache.Scriptslist)
    End Function

    Public Function GetReportCategoriesSDHList() As List(Of SimpleDataHolder)
        Return MakeSimpleDataHolderList("SELECT ID, Name FROM reportCategory", dbase)
    End Function

    Public Function GetTicketCategoriesSDHList() As List(Of SimpleDataHolder)
        Return MakeSimpleDataHolderList(objCache.TicketCategorylist)
    End Function

    Public Function GetAvailableSearchesSDHList() As List(Of SimpleDataHolder)
        Return MakeSimpleDataHolderList(objCache.SearchListNetDevices)
    End Function

End Class
