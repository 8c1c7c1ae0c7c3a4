' Loads retired assets and network devices from the database into view models, counts them, and
' deletes network devices by id. Each query is built by formatting a shared SQL template from the
' class with a WHERE condition and, for device lists, the current user's id. The list methods
' follow one pattern: run the query, return an empty list if IsDataSetEmpty reports no data, and
' convert each row. Any row whose conversion throws is logged and skipped. Each count method
' formats its template with the same condition as its matching list method.
Imports EvvaLin.Data
Imports EvvaLinCommon
Imports MireVia.ControlCenter.ViewModels
Imports MireVia.ControlCenter.ViewModels.Dataviews
Imports MireVia.ControlCenter.ViewModels.Notes
Imports MireVia.ControlCenter.ViewModels.TicketTemplates
Imports MireVia.LocationEditViewModel
Imports MireVia.locationsViewModel
Imports MireVia.ServicePlans
Imports MireVia.TicketStatusConstants
Imports MireVia.UserProfiles.ViewModels

Partial Public Class ControlCenterDAL
    Implements IControlCenterDAL

    Public Async Function GetRetiredAssetsForLocationAsync(locationId As Integer) As Task(Of IEnumerable(Of ControlCenter.ViewModels.Dataviews.RetiredAssetsModel)) Implements IControlCenterDAL.GetRetiredAssetsForLocationAsync
        ' The condition fills the template's first placeholder; for locationId 42 it becomes
        ' `RetiredAssets`.`LocationID` = 42.
        Dim retiredAssetSql = String.Format(ControlCenterDAL._retiredAssetSqlFormat, $"`RetiredAssets`.`LocationID` = {locationId}")
        Dim retiredAssets As New List(Of ControlCenter.ViewModels.Dataviews.RetiredAssetsModel)
        Using ds = Await _dataBaseConnection.ExecuteDataTableAsync(retiredAssetSql, False)
            If ControlCenterDAL.IsDataSetEmpty(ds) Then Return retiredAssets
            For Each row As DataRow In ds.Tables(0).Rows
                ' A row that fails to convert is logged at Information level and dropped, so the
                ' result can hold fewer items than the count method reports.
                Try
                    retiredAssets.Add(ConvertRowToRetiredAssetModel(row))
                Catch ex As Exception
                    g_Logger.LogEvent($"Error unable to convert data row to Retired Asset Model: {ex.Message}", EventLogEntryType.Information, 1, False)
                End Try
            Next
        End Using
        Return retiredAssets
    End Function

    Public Async Function GetRetiredAssetsForLocationCountAsync(locationId As Integer) As Task(Of Integer) Implements IControlCenterDAL.GetRetiredAssetsForLocationCountAsync
        Dim retiredAssetsCountSql = String.Format(ControlCenterDAL._retiredAssetsCountSqlFormat, $"`RetiredAssets`.`LocationID` = {locationId}")
        ' If GetValueAsync hands back its "-9999" default, Convert.ToInt32 turns it into -9999, so
        ' callers see a negative count rather than zero.
        Dim countStr = Await _dataBaseConnection.GetValueAsync(retiredAssetsCountSql, "-9999", False)
        Return Convert.ToInt32(countStr)
    End Function

    Public Async Function DeleteNetworkDevicesAsync(ids As IEnumerable(Of Integer)) As Task Implements IControlCenterDAL.DeleteNetworkDevicesAsync
        ' The ids are joined into an IN list, so ids 3 and 7 give `DeviceID` IN (3, 7) and every
        ' matching device is deleted in one statement.
        Await _dataBaseConnection.ExecuteAsync($"DELETE FROM `networkdevices` WHERE `DeviceID` IN ({String.Join(", ", ids)});", False)
    End Function

    Public Async Function GetAllNetworkDevicesAsync() As Task(Of IEnumerable(Of ControlCenter.ViewModels.Dataviews.NetworkDeviceModel)) Implements IControlCenterDAL.GetAllNetworkDevicesAsync
        Dim networkDevices As New List(Of ControlCenter.ViewModels.Dataviews.NetworkDeviceModel)
        Dim whereClause As String
        ' Holding either location-viewing permission makes the filter "1 = 1", which leaves
        ' devices unfiltered by location.
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.viewAllLocations) OrElse
            g_Permissions.SystemAccess(PermissionsManager.UserPermissions.viewAssignedLocations) Then
            whereClause = "1 = 1"
        Else
            ' Without those permissions, an empty or missing location cache returns an empty list
            ' before any query runs.
            If objCache.Locations Is Nothing OrElse objCache.Locations.Count = 0 Then Return networkDevices
            ' The cache keys are copied into an array so String.Join can write them out; keys 5
            ' and 9 give `LocationId` IN (5,9).
            whereClause = $"`networkdevices`.`LocationId` IN ({String.Join(",", New ArrayList(objCache.Locations.Keys).ToArray())})"
        End If
        ' The second placeholder receives the current user's id, in addition to the location
        ' condition in the first.
        Dim networkDeviceSql = String.Format(_networkDevicesSqlFormat, whereClause, g_Permissions.User.UserID)

        Using ds = Await _dataBaseConnection.ExecuteDataTableAsync(networkDeviceSql, False)
            If ControlCenterDAL.IsDataSetEmpty(ds) Then Return networkDevices
            For Each row As DataRow In ds.Tables(0).Rows
                Try
                    networkDevices.Add(ConvertRowToNetworkDeviceModel(row))
                Catch ex As Exception
                    g_Logger.LogEvent($"Error unable to convert data row to Network Device Model: {ex.Message}", EventLogEntryType.Information, 1, False)
                End Try
            Next
        End Using
        Return networkDevices
    End Function

    Public Async Function GetAllNetworkDevicesCountAsync() As Task(Of Integer) Implements IControlCenterDAL.GetAllNetworkDevicesCountAsync
        Dim whereClause As String
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.viewAllLocations) OrElse
            g_Permissions.SystemAccess(PermissionsManager.UserPermissions.viewAssignedLocations) Then
            whereClause = "1 = 1"
        Else
            ' Mirrors the list method's early exit, so a user with no cached locations gets 0
            ' without a database call.
            If objCache.Locations Is Nothing OrElse objCache.Locations.Count = 0 Then Return 0
            whereClause = $"`networkdevices`.`LocationId` IN ({String.Join(",", New ArrayList(objCache.Locations.Keys).ToArray())})"
        End If

        ' The count template takes only the condition, unlike the list template, which also takes
        ' the user id.
        Dim countSql = String.Format(_networkDevicesCountSqlFormat, whereClause)
        Return Convert.ToInt32(Await _dataBaseConnection.GetValueAsync(countSql, "-9999", False))
    End Function

    Public Async Function GetAllNetworkDevicesForClientAsync(clientId As Integer) As Task(Of IEnumerable(Of ControlCenter.ViewModels.Dataviews.NetworkDeviceModel)) Implements IControlCenterDAL.GetAllNetworkDevicesForClientAsync
        ' Filtering by client ignores the location permissions and cache used by
        ' GetAllNetworkDevicesAsync.
        Dim networkDeviceSql = String.Format(_networkDevicesSqlFormat, $"`clients`.`ClientId` = {clientId}", g_Permissions.User.UserID)
        Dim networkDevices As New List(Of ControlCenter.ViewModels.Dataviews.NetworkDeviceModel)

        Using ds = Await _dataBaseConnection.ExecuteDataTableAsync(networkDeviceSql, False)
            If ControlCenterDAL.IsDataSetEmpty(ds) Then Return networkDevices
            For Each row As DataRow In ds.Tables(0).Rows
                Try
                    networkDevices.Add(ConvertRowToNetworkDeviceModel(row))
                Catch ex As Exception
                    g_Logger.LogEvent($"Error unable to convert data row to Network Device Model: {ex.Message}", EventLogEntryType.Information, 1, False)
                End Try
            Next
        End Using
        Return networkDevices
    End Function

    Public Async Function GetAllNetworkDevicesForClientCountAsync(clientId As Integer) As Task(Of Integer) Implements IControlCenterDAL.GetAllNetworkDevicesForClientCountAsync
        ' Uses the same client condition as GetAllNetworkDevicesForClientAsync, so the count
        ' matches that list's query except for rows dropped during conversion.
        Dim countSql = String.Format(_networkDevicesCountSqlFormat, $"`clients`.`ClientID` = {clientId}")
        Return Convert.ToInt32(Await _dataBaseConnection.GetValueAsync(countSql, "-9999", False))
    End Function

End Class
