' Reads, creates and deletes rows for custom commands, schedules, agent templates, groups,
' computers, retired assets, network devices and contacts, using MySQL-style SQL (backtick
' identifiers, FIND_IN_SET, UUID()) run through the shared _db helper. Read methods run a query,
' check the result with IsDataSetEmpty, then turn each row of the first table into an id or a view
' model. Many public synchronous members only block on an Async counterpart, so they finish or
' throw when that task does. Several methods catch and log errors, leaving the caller with an
' empty list, an empty string or 0 instead of an exception. CreateNewGroup keeps the Parents and
' Children comma lists, the objCache.Groups cache and the audit trail in step.
Imports EvvaLin.Models
Imports EvvaLin.Models.IModels
Imports EvvaLin.Models.Business
Imports EvvaLin.DataTransfer
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Net.Http

Partial Public Class ControlCenterDAL
    Implements IControlCenterDAL

    Public Sub DeleteCustomCommand(id As Integer) Implements IControlCenterDAL.DeleteCustomCommand
        ' The id is an Integer, so the interpolated text is always a plain number; an id with no
        ' matching row deletes nothing.
        Dim sql As String = $"DELETE FROM `CustomCommands` WHERE `ID` = {id}"
        _db.Execute(sql, False)
    End Sub

    ''' <summary>
    ''' Returns an empty list both when there are no schedules and when the query fails, because the
    ''' exception is only logged, so callers cannot tell the two apart.
    ''' </summary>
    Public Function GetSchedules() As List(Of ControlCenter.ViewModels.Dataviews.Schedule) Implements IControlCenterDAL.GetSchedules
        Dim schedules = New List(Of ControlCenter.ViewModels.Dataviews.Schedule)

        Try
            Dim sql As String = "SELECT `ScheduleID`, `Name` FROM `schedules`;"

            ' The Using block disposes the DataSet on every exit path, including the early Return
            ' inside it.
            Using ds As DataSet = _db.ExecuteDataSet(sql)
                If IsDataSetEmpty(ds) Then
                    Return schedules
                End If

                For Each row As DataRow In ds.Tables(0).Rows
                    ' Convert.ToInt32 throws on a null or non-numeric ScheduleID; the outer Catch
                    ' then ends the loop, and the rows added so far are still returned. For
                    ' example, if the third row fails, the list holds the first two schedules.
                    Dim schedule = New ControlCenter.ViewModels.Dataviews.Schedule(Convert.ToInt32(row("ScheduleID")), row("Name").ToString())
                    schedules.Add(schedule)
                Next
            End Using
        Catch ex As Exception
            g_Logger.LogEvent("Error performing GetSchedules database action: " & ex.Message)
        End Try

        Return schedules
    End Function

    Public Sub DeleteSchedule(id As Integer) Implements IControlCenterDAL.DeleteSchedule
        Dim sql As String = $"DELETE FROM `Schedules` WHERE `ScheduleID` = {id}"
        _db.Execute(sql, False)
    End Sub

    Public Function DeleteScheduleAsync(id As Integer) As Task Implements IControlCenterDAL.DeleteScheduleAsync
        Dim sql As String = $"DELETE FROM `Schedules` WHERE `ScheduleID` = {id}"
        ' The delete runs synchronously before this method returns, and the task is already
        ' completed. An exception from Execute is thrown straight to the caller rather than being
        ' stored in the task.
        Return Task.FromResult(_db.Execute(sql, False))
    End Function

    ''' <summary>
    ''' Follows the same pattern as GetSchedules: an empty list on no rows, and a partial list on a
    ''' mid-loop failure, with the error logged.
    ''' </summary>
    Public Function GetAgentTemplates() As List(Of ControlCenter.ViewModels.Dataviews.AgentTemplate) Implements IControlCenterDAL.GetAgentTemplates
        Dim templates As New List(Of ControlCenter.ViewModels.Dataviews.AgentTemplate)

        Try
            Dim sql As String = "SELECT `TemplateID`, `Name` FROM `templates`;"

            Using ds As DataSet = _db.ExecuteDataSet(sql)
                If IsDataSetEmpty(ds) Then
                    Return templates
                End If

                For Each row As DataRow In ds.Tables(0).Rows
                    Dim template As New ControlCenter.ViewModels.Dataviews.AgentTemplate(Convert.ToInt32(row("TemplateID")), row("Name").ToString())
                    templates.Add(template)
                Next
            End Using
        Catch ex As Exception
            g_Logger.LogEvent("Error performing GetAgentTemplates database action: " & ex.Message)
        End Try

        Return templates
    End Function

    ''' <summary>
    ''' Although the name ends in Async, this is a Sub with nothing to await; the delete has
    ''' finished when the call returns, and exceptions from Execute are not caught here.
    ''' </summary>
    Public Sub DeleteAgentTemplateAsync(id As Integer) Implements IControlCenterDAL.DeleteAgentTemplateAsync
        Dim sql As String = $"DELETE FROM `Templates` WHERE `TemplateID` = {id}"
        _db.Execute(sql, False)
    End Sub

    ''' <summary>
    ''' Inserts a group as a child of parentId, or as a root group when parentId is 0 or less. It
    ''' then appends the new id to the Children list of every ancestor, adds the group to the cache
    ''' and writes an audit entry. The result is the new id, or 0 on any failure.
    ''' </summary>
    Public Function CreateNewGroup(parentId As Integer) As Integer Implements IControlCenterDAL.CreateNewGroup
        Try
            Dim sql As String = Nothing
            If parentId > 0 Then
                ' The child row is built from the parent row. ParentID is the parent's GroupID,
                ' Parents is the parent's Parents plus its id and a comma, Depth is one more than
                ' the parent's, FullName is the parent's FullName plus ".<name>", and GroupType is
                ' inherited. For example, parent 5 with Parents ",1," gives ",1,5,". If no row has
                ' GroupID = parentId, the SELECT yields nothing and no row is inserted.
                sql = "Insert into MasterGroups (ParentID,Parents,Name,Depth,fullname,Children,GroupType,`GUID`) (select GroupID,CONVERT(CONCAT(Parents,GroupID,',') using latin1),'{0}',(SELECT `Depth` + 1 FROM `MasterGroups` WHERE `GroupId`={1}),CONVERT(CONCAT(Fullname,'.{0}') using latin1),',',GroupType,uuid() from MasterGroups where GroupID={1});"
                ' {0} is the localized default group name, passed through CheckString, and it
                ' appears twice in the template; {1} is parentId, used both as the parent filter
                ' and in the Depth subquery.
                sql = String.Format(sql, modDBaseHelper.CheckString(Localization.LocalizationService.Instance.GetString("Global", "NewGroup", True), "", True), parentId)
            Else
                ' A root group starts at ParentID 0 and Depth 0. Its FullName equals its Name, and
                ' both its Parents and Children lists are a single comma.
                sql = "INSERT INTO `mastergroups` (`ParentID`, `Name`, `Depth`, `FullName`, `Parents`, `Children`, `GUID`) VALUES (0, '{0}', 0, '{0}', ',',',', UUID());"
                sql = String.Format(sql, modDBaseHelper.CheckString(Localization.LocalizationService.Instance.GetString("Global", "NewGroup", True), "", True))
            End If


            ' The value returned by ExecuteSQLL is used as the new group's id; any value of 0 or
            ' less skips all follow-up steps and ends in Return Nothing.
            Dim newId As Integer = _db.ExecuteSQLL(sql, False)
            If newId > 0 Then
                sql = "Update MasterGroups Set Children=CONCAT(Children,'{0},')  Where FIND_IN_SET(GroupID,'{1}');"
                ' Reads the new row's Parents back and strips the outer commas so FIND_IN_SET gets
                ' a bare list. For example, ",1,5," becomes "1,5", so groups 1 and 5 each get
                ' "<newId>," appended to Children. For a root group, "," trims to an empty string,
                ' which matches no rows.
                sql = String.Format(sql, newId, _db.GetValue("Select Parents from MasterGroups where groupID=" & newId & ";", "-9999", False).TrimStart(","c).TrimEnd(","c))
                _db.Execute(sql, False)
                ' Keeps the in-memory group cache in step with the table, using the same localized
                ' name that was inserted.
                objCache.Groups.Add(newId, Localization.LocalizationService.Instance.GetString("Global", "NewGroup", True))
                g_Audit.AuditAction("New Group", 38, newId, _db, "", "", "")
                Return newId
            End If

            ' Nothing converts to 0 for an Integer return, so 0 is the failure value on this path
            ' and in the Catch below.
            Return Nothing
        Catch ex As Exception
            LogEvent($"Error in CreateNewGroup: {ex.Message}")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Unlike GetSchedules, there is no outer Try here. A failure in ExecuteDataSet reaches the
    ''' caller, while a row whose ComputerID cannot be cast is logged and skipped on its own.
    ''' </summary>
    Public Function GetAllComputerIdsForGroupId(groupId As Integer) As List(Of Integer) Implements IControlCenterDAL.GetAllComputerIdsForGroupId
        Dim sql As String = $"SELECT `ComputerID` FROM `subgroupwchildren` WHERE `GroupID` = {groupId};"
        Dim computerIds = New List(Of Integer)

        Using ds As DataSet = _db.ExecuteDataSet(sql)
            If IsDataSetEmpty(ds) Then
                Return computerIds
            End If

            For Each row As DataRow In ds.Tables(0).Rows
                Try
                    ' Convert.ToInt32 on DBNull raises InvalidCastException, which is caught per
                    ' row. A FormatException or OverflowException from a bad string value is not
                    ' caught and ends the method.
                    computerIds.Add(Convert.ToInt32(row("ComputerID")))
                Catch ex As InvalidCastException
                    LogEvent($"Unable to cast object in ControlCenterDAL GetAllComputerIdsForGroupId. {ex.Message}.")
                End Try
            Next
        End Using

        Return computerIds
    End Function

#Region "Client APIs"

    ''' <summary>
    ''' Selects from the computers table by ClientID, with the same skip-bad-rows behaviour as the
    ''' group version.
    ''' </summary>
    Public Function GetAllComputerIdsForClientId(ClientId As Integer) As List(Of Integer) Implements IControlCenterDAL.GetAllComputerIdsForClientId
        Dim sql As String = $"SELECT `ComputerID` FROM `computers` WHERE `ClientID` = {ClientId};"
        Dim computerIds = New List(Of Integer)

        Using ds As DataSet = _db.ExecuteDataSet(sql)
            If IsDataSetEmpty(ds) Then
                Return computerIds
            End If

            For Each row As DataRow In ds.Tables(0).Rows
                Try
                    ' CInt also raises InvalidCastException for DBNull, so null ComputerIDs are
                    ' skipped here just as Convert.ToInt32 skips them in the sibling methods.
                    computerIds.Add(CInt(row("ComputerID")))
                Catch ex As InvalidCastException
                    LogEvent($"Unable to cast object in ControlCenterDAL GetAllComputerIdsForClientId. {ex.Message}.")
                End Try
            Next
        End Using

        Return computerIds
    End Function

#End Region

    ''' <summary>
    ''' Selects from the computers table by LocationId, with the same per-row skip and with errors
    ''' outside the loop left uncaught.
    ''' </summary>
    Public Function GetAllComputerIdsForLocationId(locationId As Integer) As List(Of Integer) Implements IControlCenterDAL.GetAllComputerIdsForLocationId
        Dim sql As String = $"SELECT `ComputerID` FROM `computers` WHERE `LocationId` = {locationId};"
        Dim computerIds = New List(Of Integer)

        Using ds As DataSet = _db.ExecuteDataSet(sql)
            If IsDataSetEmpty(ds) Then
                Return computerIds
            End If

            For Each row As DataRow In ds.Tables(0).Rows
                Try
                    computerIds.Add(Convert.ToInt32(row("ComputerID")))
                Catch ex As InvalidCastException
                    LogEvent($"Unable to cast object in ControlCenterDAL GetAllComputerIdsForLocationId. {ex.Message}.")
                End Try
            Next
        End Using

        Return computerIds
    End Function

#Region "Computer APIs"

    ''' <summary>
    ''' Console ids are parsed from the computer's Username column, which holds colon-separated
    ''' segments. The number after the first comma in each segment is taken. For example, "a,1:b,2"
    ''' yields 1 and 2.
    ''' </summary>
    Public Function GetConsoleIds(computerId As Integer) As IEnumerable(Of Integer) Implements IControlCenterDAL.GetConsoleIds
        Dim consoleIds = New List(Of Integer)

        Try
            Dim sql As String = $"SELECT `Username` FROM `computers` WHERE `ComputerId` = {computerId};"
            ' "-9999" is the default GetValue returns when no value is found; it is checked below
            ' together with null and blank.
            Dim result As String = _db.GetValue(sql, "-9999", False)

            If (result Is Nothing OrElse String.IsNullOrWhiteSpace(result) OrElse result = "-9999") Then
                g_Logger.LogEvent($"Unable to perform GetConsoleIds in ControlCenterDal. No results returned from `Username` row in Computers table for Computer {computerId}", EventLogEntryType.Warning, 1, False)
                Return consoleIds
            End If

            ' A value with no colon yields no ids even if it contains a comma, so "a,1" on its own
            ' returns an empty list.
            If result.Contains(":") Then
                Dim splitResult() As String = result.Split(":"c)

                For Each line As String In splitResult
                    If line.Contains(",") Then
                        Dim lineSplit As String() = line.Split(","c)
                        ' Only the second comma field is read, and later fields are ignored. A
                        ' non-numeric field throws into the outer Catch, so the ids gathered
                        ' before it are returned.
                        Dim consoleId As Integer = Convert.ToInt32(lineSplit(1))
                        consoleIds.Add(consoleId)
                    End If
                Next
            End If

        Catch ex As Exception
            g_Logger.LogEvent("Error in GetConsoleIds in ControlCenterDAL. Message: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try

        Return consoleIds
    End Function

    ''' <summary>
    ''' Maps a computer row to a ComputerModel. The row must contain every column named here.
    ''' FriendlyName falls back to Name when it is null, and OS fills both OS and
    ''' OperatingSystemName. A null Flags becomes 0 and a null LastContact becomes Nothing.
    ''' </summary>
    Private Function ConvertRowToComputerModel(row As DataRow) As ControlCenter.ViewModels.Dataviews.ComputerModel

        Dim computerName As String

        If Not row.IsNull("FriendlyName") Then
            computerName = Convert.ToString(row("FriendlyName"))
        Else
            computerName = Convert.ToString(row("Name"))
        End If

        Return New ControlCenter.ViewModels.Dataviews.ComputerModel(New Computer With {
            .Id = Convert.ToString(row("AgentId")), .ComputerName = Convert.ToString(row("Name")), .FriendlyName = computerName,
            .Client = New Client With {.Name = Convert.ToString(row("Client"))}, .Location = New Location With {.Name = Convert.ToString(row("Location"))},
            .OS = Convert.ToString(row("OS")), .OperatingSystemName = Convert.ToString(row("OS")), .LocalAddress = Convert.ToString(row("IpAddress")),
            .MAC = Convert.ToString(row("MacAddress")), .ServiceVersion = Convert.ToString(row("ServiceVersion")), .Version = Convert.ToString(row("Version")),
            .VirusScanner = Convert.ToString(row("VirusScanner")), .Flags = If(row.IsNull("Flags"), 0, Convert.ToInt32(row("Flags"))),
            .LastContact = If(row.IsNull("LastContact"), CType(Nothing, Date?), Convert.ToDateTime(row("LastContact"))),
            .IsMaintenanceModeEnabled = Convert.ToInt32(row("InMaintenance")) <> 0})
    End Function

    ''' <summary>
    ''' The synchronous wrappers block on .Result, so a failure in the async method reaches the
    ''' caller wrapped in an AggregateException rather than as the original exception.
    ''' </summary>
    Public Function GetComputersForClient(clientId As Integer) As IEnumerable(Of ControlCenter.ViewModels.Dataviews.ComputerModel) Implements IControlCenterDAL.GetComputersForClient
        Return GetComputersForClientAsync(clientId).Result
    End Function

    Public Function GetComputersForClientCount(clientId As Integer) As Integer Implements IControlCenterDAL.GetComputersForClientCount
        Return GetComputersForClientCountAsync(clientId).Result
    End Function

    Public Function GetComputersForLocation(locationId As Integer) As IEnumerable(Of ControlCenter.ViewModels.Dataviews.ComputerModel) Implements IControlCenterDAL.GetComputersForLocation
        Return GetComputersForLocationAsync(locationId).Result
    End Function

    Public Function GetComputersForLocationCount(locationId As Integer) As Integer Implements IControlCenterDAL.GetComputersForLocationCount
        Return GetComputersForLocationCountAsync(locationId).Result
    End Function

    Public Function GetComputersForGroup(groupId As Integer) As IEnumerable(Of ControlCenter.ViewModels.Dataviews.ComputerModel) Implements IControlCenterDAL.GetComputersForGroup
        Return GetComputersForGroupAsync(groupId).Result
    End Function

    Public Function GetComputersForGroupCount(groupId As Integer) As Integer Implements IControlCenterDAL.GetComputersForGroupCount
        Return GetComputersForGroupCountAsync(groupId).Result
    End Function

    Public Function DoesComputerExist(computerId As Integer) As Boolean Implements IControlCenterDAL.DoesComputerExist
        Return DoesComputerExistAsync(computerId).Result
    End Function

#End Region

#Region "Retired Assets APIs"

    ''' <summary>
    ''' Maps a retired-asset row. AssetId becomes Id, Version becomes OperatingSystemVersion, and
    ''' null AssetDate and RetiredDate become Nothing instead of throwing.
    ''' </summary>
    Private Function ConvertRowToRetiredAssetModel(row As DataRow) As ControlCenter.ViewModels.Dataviews.RetiredAssetsModel
        Return New ControlCenter.ViewModels.Dataviews.RetiredAssetsModel(New RetiredAsset With {
            .Id = Convert.ToString(row("AssetId")), .ComputerName = Convert.ToString(row("Name")), .Comment = Convert.ToString(row("Comment")),
            .Client = New Client With {.Name = Convert.ToString(row("Client"))}, .Location = New Location With {.Name = Convert.ToString(row("Location"))},
            .OperatingSystemName = Convert.ToString(row("OS")), .OperatingSystemVersion = Convert.ToString(row("Version")), .AssetTag = Convert.ToString(row("AssetTag")),
            .AssetDate = If(row.IsNull("AssetDate"), CType(Nothing, Date?), Convert.ToDateTime(row("AssetDate"))),
            .RetiredDate = If(row.IsNull("RetiredDate"), CType(Nothing, Date?), Convert.ToDateTime(row("RetiredDate")))})
    End Function

    ''' <summary>
    ''' Pairs each expected column name with its ordinal in the first table, in a fixed order.
    ''' DataColumnCollection.IndexOf returns -1 for a column that is absent, and an empty result set
    ''' gives an empty list.
    ''' </summary>
    Private Function GetRetiredAssetsColumnIndexes(ds As DataSet) As List(Of KeyValuePair(Of String, Integer))
        Dim columns As List(Of KeyValuePair(Of String, Integer)) = New List(Of KeyValuePair(Of String, Integer))

        If IsDataSetEmpty(ds) Then
            Return columns
        End If

        columns.Add(New KeyValuePair(Of String, Integer)("Name", ds.Tables(0).Columns.IndexOf("Name")))
        columns.Add(New KeyValuePair(Of String, Integer)("Client", ds.Tables(0).Columns.IndexOf("Client")))
        columns.Add(New KeyValuePair(Of String, Integer)("Location", ds.Tables(0).Columns.IndexOf("Location")))
        columns.Add(New KeyValuePair(Of String, Integer)("OS", ds.Tables(0).Columns.IndexOf("OS")))
        columns.Add(New KeyValuePair(Of String, Integer)("RetiredDate", ds.Tables(0).Columns.IndexOf("RetiredDate")))
        columns.Add(New KeyValuePair(Of String, Integer)("Comment", ds.Tables(0).Columns.IndexOf("Comment")))
        columns.Add(New KeyValuePair(Of String, Integer)("Date", ds.Tables(0).Columns.IndexOf("Date")))
        columns.Add(New KeyValuePair(Of String, Integer)("Version", ds.Tables(0).Columns.IndexOf("Version")))
        columns.Add(New KeyValuePair(Of String, Integer)("AssetDate", ds.Tables(0).Columns.IndexOf("AssetDate")))
        columns.Add(New KeyValuePair(Of String, Integer)("AssetTag", ds.Tables(0).Columns.IndexOf("AssetTag")))
        columns.Add(New KeyValuePair(Of String, Integer)("AssetId", ds.Tables(0).Columns.IndexOf("AssetId")))

        Return columns
    End Function

    Public Function GetAllRetiredAssets() As IEnumerable(Of ControlCenter.ViewModels.Dataviews.RetiredAssetsModel) Implements IControlCenterDAL.GetAllRetiredAssets
        Return GetAllRetiredAssetsAsync().Result
    End Function

    Public Function GetAllRetiredAssetsCount() As Integer Implements IControlCenterDAL.GetAllRetiredAssetsCount
        Return GetAllRetiredAssetsCountAsync().Result
    End Function

    Public Function GetRetiredAssetsForClient(clientId As Integer) As IEnumerable(Of ControlCenter.ViewModels.Dataviews.RetiredAssetsModel) Implements IControlCenterDAL.GetRetiredAssetsForClient
        Return GetRetiredAssetsForClientAsync(clientId).Result
    End Function

    Public Function GetRetiredAssetsForClientCount(clientId As Integer) As Integer Implements IControlCenterDAL.GetRetiredAssetsForClientCount
        Return GetRetiredAssetsForClientCountAsync(clientId).Result
    End Function

    Public Function GetRetiredAssetsForLocation(locationId As Integer) As IEnumerable(Of ControlCenter.ViewModels.Dataviews.RetiredAssetsModel) Implements IControlCenterDAL.GetRetiredAssetsForLocation
        Return GetRetiredAssetsForLocationAsync(locationId).Result
    End Function

    Public Function GetRetiredAssetsForLocationCount(locationId As Integer) As Integer Implements IControlCenterDAL.GetRetiredAssetsForLocationCount
        Return GetRetiredAssetsForLocationCountAsync(locationId).Result
    End Function

    Public Function GetRetiredAssetName(assetId As Integer) As String Implements IControlCenterDAL.GetRetiredAssetName
        ' Ids below 1 return an empty string without querying; an id with no row gets the ""
        ' default from GetValue.
        If assetId < 1 Then
            Return String.Empty
        End If

        Dim sql As String = $"SELECT `RetiredAssets`.`Name` FROM `RetiredAssets` WHERE `ID` = {assetId}"

        Return _db.GetValue(sql, "", False)
    End Function

    Public Sub DeleteRetiredAsset(assetId As Integer) Implements IControlCenterDAL.DeleteRetiredAsset
        ' There is no lower-bound guard here, unlike GetRetiredAssetName and RestoreRetiredAsset,
        ' so any id is sent to the database.
        Dim sql As String = $"DELETE FROM `retiredassets` WHERE `Id` = {assetId.ToString()}"
        _db.Execute(sql, False)
    End Sub

    Public Sub RestoreRetiredAsset(assetId As Integer) Implements IControlCenterDAL.RestoreRetiredAsset
        ' Ids below 1 return without touching the database.
        If assetId < 1 Then
            Return
        End If

        ' Copies the retired row back into Computers, keeping its original ComputerID. The two
        ' column lists match by position, so AssetDate lands in PCDate; adding or reordering a
        ' column means changing both lists together. The retiredassets row itself is left in
        ' place.
        Dim sql As String = String.Format("INSERT INTO `Computers` " &
                            " (`ComputerID`,`ClientID`,`LocationID`,`Name`,`Password`,`OS`,`WinDir`,`Version`,`BiosName`,`BiosVer`,`BiosMFG`,`BiosFlash`,`USB`,`Tape`,`Sound`,`SCSI`,`Serial`,`Parallel`," &
                            "`Comment`,`Memory`,`Video`,`Processors`,`Nic`,`DNSInfo`,`LocalAddress`,`RouterAddress`,`Modems`,`AssetTag`,`PCDate`) " &
                            "(SELECT `ComputerID`,`ClientID`,`LocationID`,`Name`,`Password`,`OS`,`WinDir`,`Version`,`BiosName`,`BiosVer`,`BiosMFG`,`BiosFlash`,`USB`,`Tape`,`Sound`,`SCSI`,`Serial`,`Parallel`,`Comment`,`Memory`" &
                            ",`Video`,`Processors`,`Nic`,`DNSInfo`,`LocalAddress`,`RouterAddress`,`Modems`,`AssetTag`,`AssetDate` FROM `retiredassets` WHERE `ID` = {0})", assetId)
        _db.Execute(sql, False)
    End Sub

#End Region

#Region "Network Device APIs"

    ''' <summary>
    ''' Unlike the other mappers, this one also carries the client and location ids, converted to
    ''' strings alongside their names.
    ''' </summary>
    Private Function ConvertRowToNetworkDeviceModel(row As DataRow) As ControlCenter.ViewModels.Dataviews.NetworkDeviceModel
        Return New ControlCenter.ViewModels.Dataviews.NetworkDeviceModel(New NetworkDevice With {
            .Id = Convert.ToString(row("DeviceId")), .Name = Convert.ToString(row("Name")), .MACAddress = Convert.ToString(row("MAC")),
            .LocalIPAddress = Convert.ToString(row("IPAddress")),
            .Client = New Client With {.Id = Convert.ToString(row("ClientId")), .Name = Convert.ToString(row("Client"))},
            .Location = New Location With {.Id = Convert.ToString(row("LocationId")), .Name = Convert.ToString(row("Location"))}})
    End Function

    Public Sub DeleteNetworkDevices(ids As IEnumerable(Of Integer)) Implements IControlCenterDAL.DeleteNetworkDevices
        ' GetAwaiter().GetResult() rethrows the original exception, unlike the .Result wrappers,
        ' which wrap it in an AggregateException.
        DeleteNetworkDevicesAsync(ids).GetAwaiter().GetResult()
    End Sub

    Public Function GetAllNetworkDevices() As IEnumerable(Of ControlCenter.ViewModels.Dataviews.NetworkDeviceModel) Implements IControlCenterDAL.GetAllNetworkDevices
        Return GetAllNetworkDevicesAsync().Result
    End Function

    Public Function GetAllNetworkDevicesCount() As Integer Implements IControlCenterDAL.GetAllNetworkDevicesCount
        Return GetAllNetworkDevicesCountAsync().Result
    End Function

    Public Function GetAllNetworkDevicesForClient(clientId As Integer) As IEnumerable(Of ControlCenter.ViewModels.Dataviews.NetworkDeviceModel) Implements IControlCenterDAL.GetAllNetworkDevicesForClient
        Return GetAllNetworkDevicesForClientAsync(clientId).Result
    End Function

    Public Function GetAllNetworkDevicesForClientCount(clientId As Integer) As Integer Implements IControlCenterDAL.GetAllNetworkDevicesForClientCount
        Return GetAllNetworkDevicesForClientCountAsync(clientId).Result
    End Function

    Public Function GetAllNetworkDevicesForLocation(locationId As Integer) As IEnumerable(Of ControlCenter.ViewModels.Dataviews.NetworkDeviceModel) Implements IControlCenterDAL.GetAllNetworkDevicesForLocation
        Return GetAllNetworkDevicesForLocationAsync(locationId).Result
    End Function

    Public Function GetAllNetworkDevicesForLocationCount(locationId As Integer) As Integer Implements IControlCenterDAL.GetAllNetworkDevicesForLocationCount
        Return GetAllNetworkDevicesForLocationCountAsync(locationId).Result
    End Function

    Public Function GetAllNetworkDevicesForGroup(groupId As Integer) As IEnumerable(Of ControlCenter.ViewModels.Dataviews.NetworkDeviceModel) Implements IControlCenterDAL.GetAllNetworkDevicesForGroup
        Return GetAllNetworkDevicesForGroupAsync(groupId).Result
    End Function

    Public Function GetAllNetworkDevicesForGroupCount(groupId As Integer) As Integer Implements IControlCenterDAL.GetAllNetworkDevicesForGroupCount
        Return GetAllNetworkDevicesForGroupCountAsync(groupId).Result
    End Function

#End Region

#Region "General DB Tasks"

    Public Sub AuditAction(message As String, actionId As Integer, Optional id As Integer = 0, Optional undo As String = "") Implements IControlCenterDAL.AuditAction
        Try
            ' The call is skipped only when all four values are empty: message and undo both
            ' blank, and actionId and id both below 1. For example, an empty message with actionId
            ' 5 is still audited.
            If (String.IsNullOrWhiteSpace(message) AndAlso String.IsNullOrWhiteSpace(undo)) AndAlso (actionId < 1 AndAlso id < 1) Then
                g_Logger.LogEvent("Control Center DAL revieved invalid data to audit. Unable to proceed with auditing action.", EventLogEntryType.Warning, 1, False)
                Return
            End If

            g_Audit.AuditAction(message, actionId, id, _db, undo, "", "")
        Catch ex As Exception
            ' Audit failures are logged as warnings and never propagate, so the calling action
            ' goes ahead either way.
            g_Logger.LogEvent("Control Center tried to audit action but was unable to: " & ex.Message, EventLogEntryType.Warning, 1, False)
        End Try
    End Sub

    Public Function GenerateBackupSql(table As String, id As Integer, idField As String) As String Implements IControlCenterDAL.GenerateBackupSql
        Dim backupString As String = String.Empty

        Try
            ' Only the table and field names are checked; id is passed through even when it is
            ' zero or negative.
            If (String.IsNullOrWhiteSpace(table) OrElse String.IsNullOrWhiteSpace(idField)) Then
                g_Logger.LogEvent("Control Center DAL revieved invalid data to generate backup SQL. Unable to proceed with generation", EventLogEntryType.Warning, 1, False)
                Return backupString
            End If

            backupString = GenerateBackup(table, id, idField, _db)
        Catch ex As Exception
            g_Logger.LogEvent("Control Center tried to generate backup SQL but was unable to: " & ex.Message, EventLogEntryType.Warning, 1, False)
        End Try

        Return backupString
    End Function

    Public Function GenerateUpdateBackupSql(table As String, id As Integer, idField As String) As String Implements IControlCenterDAL.GenerateUpdateBackupSql
        Dim backupString As String = String.Empty

        Try
            If (String.IsNullOrWhiteSpace(table) OrElse String.IsNullOrWhiteSpace(idField)) Then
                g_Logger.LogEvent("Control Center DAL revieved invalid data to generate backup update SQL. Unable to proceed with generation", EventLogEntryType.Warning, 1, False)
                Return backupString
            End If

            ' The cast to db throws InvalidCastException if _db is another implementation; the
            ' Catch turns that into a logged warning and an empty string.
            backupString = GenerateUpdateBackup(table, id, idField, CType(_db, db))
        Catch ex As Exception
            g_Logger.LogEvent("Control Center tried to generate backup update SQL but was unable to: " & ex.Message, EventLogEntryType.Warning, 1, False)
        End Try

        Return backupString
    End Function

    Public Function CreateScriptFolder(name As String, Optional parentId As Integer = 0) As Integer Implements IControlCenterDAL.CreateScriptFolder
        ' Blocks on the async version; the returned folder id comes straight from its task.
        Return CreateScriptFolderAsync(name, parentId).Result
    End Function

    Public Sub RenameScriptFolder(id As Integer, newName As String) Implements IControlCenterDAL.RenameScriptFolder
        ' Uses GetAwaiter().GetResult(), so a rename failure surfaces as the original exception.
        RenameScriptFolderAsync(id, newName).GetAwaiter().GetResult()
    End Sub

#End Region

#Region "Contacts APIs"

    Public Function GetAllContactsCount() As Integer Implements IControlCenterDAL.GetAllContactsCount
        Return GetAllContactsCountAsync().Result
    End Function

    Public Function GetContactsForClientCount(clientId As Integer) As Integer Implements IControlCenterDAL.GetContactsForClientCount
        Return GetContactsForClientCountAsync(clientId).Result
    End Function

    Public Function GetContactsForLocationCount(locationId As Integer) As Integer Implements IControlCenterDAL.GetContactsForLocationCount
        Return GetContactsForLocationCountAsync(locationId).Result
    End Function

    Public Function GetContactsForGroupCount(groupId As Integer) As Integer Implements IControlCenterDAL.GetContactsForGroupCount
        Return GetContactsForGroupCountAsync(groupId).Result
    End Function

    Public Function GetSystemContactsCount() As Integer Implements IControlCenterDAL.GetSystemContactsCount
        Return GetSystemContactsCountAsync().Result
    End Function

    Public Sub DeleteContacts(contactIds As IEnumerable(Of Integer)) Implements IControlCenterDAL.DeleteContacts
        ' Blocks until the async delete finishes and rethrows its original exception.
        DeleteContactsAsync(contactIds).GetAwaiter().GetResult()
    End Sub

#End Region

    ''' <summary>
    ''' Only the first table is inspected. A DataSet whose first table has no rows counts as empty
    ''' even if a later table has rows, and a null DataSet, no tables or a null Rows collection also
    ''' return True.
    ''' </summary>
    Public Shared Function IsDataSetEmpty(DataSet As DataSet) As Boolean
        If DataSet Is Nothing OrElse DataSet.Tables Is Nothing OrElse DataSet.Tables.Count < 1 OrElse
               DataSet.Tables(0).Rows Is Nothing OrElse DataSet.Tables(0).Rows.Count < 1 Then
            Return True
        End If

        Return False
    End Function
End Class
