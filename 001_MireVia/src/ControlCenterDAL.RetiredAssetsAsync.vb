' Reads computers and retired assets from the database for the control center, pairing each list
' query with a count query built from the same where clause. Each method formats a where clause
' into a shared SQL format string, runs it through _dataBaseConnection, and then either converts
' rows to models or parses a single scalar value. Rows that fail conversion are logged and
' skipped, so a returned list can be shorter than the matching count. Retired-asset scope depends
' on the current user's permissions in g_Permissions and on the locations cached in objCache.
Imports System.Threading.Tasks
Imports EvvaLin.Data
Imports EvvaLinCommon
Imports MireVia.ControlCenter.ViewModels.Dataviews

Partial Public Class ControlCenterDAL
    Implements IControlCenterDAL

    Public Async Function GetComputersForGroupAsync(groupId As Integer) As Task(Of IEnumerable(Of ComputerModel)) Implements IControlCenterDAL.GetComputersForGroupAsync
        Dim computers = New List(Of ComputerModel)

        ' The subquery picks the computers linked to the group through SubGroups rows with that
        ' GroupId.
        Dim whereClause = $"`Computers`.`ComputerId` IN (SELECT `ComputerId` AS `Id` FROM `SubGroups` WHERE `GroupId` = {groupId})"
        Dim sql = String.Format(_computersSqlFormat, whereClause)
        Using data As DataSet = Await _dataBaseConnection.ExecuteDataTableAsync(sql, False)
            ' An empty data set leaves the list empty, so callers get an empty sequence rather
            ' than Nothing.
            If Not IsDataSetEmpty(data) Then
                For Each row As DataRow In data.Tables(0).Rows
                    ' The Try sits inside the loop so one unconvertible row is logged and skipped
                    ' without aborting the remaining rows.
                    Try
                        computers.Add(ConvertRowToComputerModel(row))
                    Catch ex As Exception
                        g_Logger.LogEvent($"Error unable to convert data row to Computer Model: {ex.Message}", EventLogEntryType.Information, 1, False)
                    End Try
                Next
            End If
        End Using

        Return computers
    End Function

    Public Async Function GetComputersForGroupCountAsync(groupId As Integer) As Task(Of Integer) Implements IControlCenterDAL.GetComputersForGroupCountAsync
        Dim whereClause = $"`ComputerId` IN (SELECT `ComputerId` FROM `SubGroups` WHERE `GroupId` = {groupId})"
        Dim sql = String.Format(_computersCountSqlFormat, whereClause)
        Dim computerCountStr = Await _dataBaseConnection.GetValueAsync(sql, "-9999", False)
        ' The scalar comes back as a string, so Convert.ToInt32 parses it, and a non-numeric
        ' result throws.
        Return Convert.ToInt32(computerCountStr)
    End Function

    Public Async Function DoesComputerExistAsync(computerId As Integer) As Task(Of Boolean) Implements IControlCenterDAL.DoesComputerExistAsync
        ' The IN expression yields 1 when the id appears among the current user's usersec rows and
        ' 0 otherwise. This means existence is judged per user. For example, if the user has rows
        ' for computers 3 and 5, computerId 5 gives True and computerId 9 gives False.
        Dim sql = $"SELECT ({computerId} IN (SELECT DISTINCT `ComputerID` FROM `usersec` WHERE `UserId` = {g_Permissions.User.UserID}));"
        Dim existsStr = Await _dataBaseConnection.GetValueAsync(sql, "-9999", False)
        Dim exists = Convert.ToInt32(existsStr)

        ' Any value other than 1 gives False.
        Return exists = 1
    End Function

    Public Async Function GetAllRetiredAssetsAsync() As Task(Of IEnumerable(Of RetiredAssetsModel)) Implements IControlCenterDAL.GetAllRetiredAssetsAsync
        Dim assets = New List(Of RetiredAssetsModel)

        Dim whereClause As String
        ' Either permission removes the location filter, and "1 = 1" keeps the WHERE in the format
        ' string valid while matching every row.
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ViewSystemWideReports) OrElse
           g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ViewAllComputersInSubLocationsAndAddTheseToTickets) Then

            whereClause = "1 = 1"
        Else
            ' A restricted user with no cached locations gets an empty list without any query
            ' being sent.
            If objCache.Locations Is Nothing OrElse objCache.Locations.Count = 0 Then
                Return assets
            End If

            ' The cached location keys are joined with commas, so keys 4, 9 and 12 give
            ' `RetiredAssets`.`LocationId` IN (4,9,12).
            whereClause = $"`RetiredAssets`.`LocationId` IN ({String.Join(",", New ArrayList(objCache.Locations.Keys).ToArray())})"
        End If

        Dim sql = String.Format(_retiredAssetSqlFormat, whereClause)
        Using data As DataSet = Await _dataBaseConnection.ExecuteDataTableAsync(sql, False)
            If Not IsDataSetEmpty(data) Then
                For Each row As DataRow In data.Tables(0).Rows
                    Try
                        assets.Add(ConvertRowToRetiredAssetModel(row))
                    Catch ex As Exception
                        g_Logger.LogEvent($"Error unable to convert data row to Retired Asset Model: {ex.Message}", EventLogEntryType.Information, 1, False)
                    End Try
                Next
            End If
        End Using

        Return assets
    End Function

    Public Async Function GetAllRetiredAssetsCountAsync() As Task(Of Integer) Implements IControlCenterDAL.GetAllRetiredAssetsCountAsync
        Dim whereClause As String
        ' This mirrors the permission logic in GetAllRetiredAssetsAsync, which keeps the count
        ' consistent with the list that method returns.
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ViewSystemWideReports) OrElse
            g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ViewAllComputersInSubLocationsAndAddTheseToTickets) Then

            whereClause = "1 = 1"
        Else
            If objCache.Locations Is Nothing OrElse objCache.Locations.Count = 0 Then
                ' This matches the empty-list case of GetAllRetiredAssetsAsync, so the count is 0
                ' without any query.
                Return 0
            End If

            whereClause = $"`RetiredAssets`.`LocationId` IN ({String.Join(",", New ArrayList(objCache.Locations.Keys).ToArray())})"
        End If

        Dim sql = String.Format(_retiredAssetsCountSqlFormat, whereClause)
        Dim assetCountStr = Await _dataBaseConnection.GetValueAsync(sql, "-9999", False)
        Return Convert.ToInt32(assetCountStr)
    End Function

    Public Async Function GetRetiredAssetsForClientAsync(clientId As Integer) As Task(Of IEnumerable(Of RetiredAssetsModel)) Implements IControlCenterDAL.GetRetiredAssetsForClientAsync
        ' This filter uses only the client id, with no permission or location check like
        ' GetAllRetiredAssetsAsync applies.
        Dim whereClause = $"`RetiredAssets`.`ClientID` = {clientId}"
        Dim sql = String.Format(_retiredAssetSqlFormat, whereClause)
        Dim assets = New List(Of RetiredAssetsModel)
        Using data As DataSet = Await _dataBaseConnection.ExecuteDataTableAsync(sql, False)
            If Not IsDataSetEmpty(data) Then
                For Each row As DataRow In data.Tables(0).Rows
                    Try
                        assets.Add(ConvertRowToRetiredAssetModel(row))
                    Catch ex As Exception
                        g_Logger.LogEvent($"Error unable to convert data row to Retired Asset Model: {ex.Message}", EventLogEntryType.Information, 1, False)
                    End Try
                Next
            End If
        End Using
        Return assets
    End Function

    Public Async Function GetRetiredAssetsForClientCountAsync(clientId As Integer) As Task(Of Integer) Implements IControlCenterDAL.GetRetiredAssetsForClientCountAsync
        ' This is the same clause as in GetRetiredAssetsForClientAsync, so the count covers the
        ' same rows before any are skipped during conversion.
        Dim whereClause = $"`RetiredAssets`.`ClientID` = {clientId}"
        Dim sql = String.Format(_retiredAssetsCountSqlFormat, whereClause)
        Dim assetCountStr = Await _dataBaseConnection.GetValueAsync(sql, "-9999", False)
        Return Convert.ToInt32(assetCountStr)
    End Function
End Class
