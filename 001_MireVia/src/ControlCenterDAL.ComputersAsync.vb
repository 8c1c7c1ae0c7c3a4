' Reads computer IDs, computer models and computer counts from the `computers` table for a client,
' a location or the whole system, as the async members of IControlCenterDAL. Each query formats an
' integer ID into a WHERE predicate. The model and count queries substitute that predicate into
' the shared format strings _computersSqlFormat and _computersCountSqlFormat. Results come back
' from _dataBaseConnection as a disposable data set, and IsDataSetEmpty is checked before the
' first table's rows are read. Rows that fail to convert are logged and skipped, so callers get
' only the rows that converted. Of the count queries, only GetAllComputersCountAsync consults
' g_Permissions.
Partial Public Class ControlCenterDAL
    Implements IControlCenterDAL

#Region "Location, Client and Computer Retrieval Methods"

    Public Async Function GetAllComputerIdsForClientIdAsync(ClientId As Integer) As Task(Of List(Of Integer)) Implements IControlCenterDAL.GetAllComputerIdsForClientIdAsync
        ' The client ID is formatted straight into the SQL text, so the query only ever matches
        ' computers whose ClientID equals this integer.
        Dim sqlTCommand =
                String.Format( _
                "SELECT `ComputerID` " & _
                "FROM `computers` " & _
                "WHERE `ClientID` = {0};",
                ClientId)

        Dim computersIdsList As New List(Of Integer)

        ' The Using disposes the returned data set once the IDs are copied out. If no rows come
        ' back, the empty list is returned rather than Nothing.
        Using dataTable = Await _dataBaseConnection.ExecuteDataTableAsync(sqlTCommand, False)
            If (Not IsDataSetEmpty(dataTable)) Then
                For Each row As DataRow In dataTable.Tables(0).Rows
                    Try
                        ' DirectCast succeeds only when the boxed column value is exactly Int32.
                        ' Any other type throws InvalidCastException, and that row is logged and
                        ' left out.
                        computersIdsList.Add(DirectCast(row("ComputerID"), Int32))
                    Catch ex As InvalidCastException
                        LogEvent(String.Format("Unable to cast object in ControlCenterDAL GetAllComputerIdsForClientIdAsync. {0}.", ex.Message))
                    End Try
                Next
            End If
        End Using

        Return computersIdsList

    End Function


    Public Async Function GetAllComputerIdsForLocationIdAsync(locationId As Integer) As Task(Of List(Of Integer)) Implements IControlCenterDAL.GetAllComputerIdsForLocationIdAsync
        Dim sqlTCommand =
                String.Format(
                    "SELECT `ComputerID` " &
                    "FROM `computers` " &
                    "WHERE `LocationId` = {0};",
                    locationId)

        Dim computersIdsList As New List(Of Integer)

        Using dataTable = Await _dataBaseConnection.ExecuteDataTableAsync(sqlTCommand, False)
            If (Not IsDataSetEmpty(dataTable)) Then
                For Each row As DataRow In dataTable.Tables(0).Rows
                    Try
                        ' Convert.ToInt32 also accepts other numeric types and numeric strings.
                        ' DBNull still throws InvalidCastException, which is caught so the loop
                        ' continues with the next row.
                        computersIdsList.Add(Convert.ToInt32(row("ComputerID")))
                    Catch ex As InvalidCastException
                        LogEvent(String.Format("Unable to cast object in ControlCenterDAL GetAllComputerIdsForLocationIdAsync. {0}.", ex.Message))
                    End Try
                Next
            End If
        End Using

        Return computersIdsList

    End Function

    Public Async Function GetAllLocationsAsync() As _
            Task(Of IEnumerable(Of EvvaLin.Models.Location)) Implements _
            IControlCenterDAL.GetAllLocationsAsync
        ' Yielding hands the caller an incomplete task first. GetAllLocations then runs
        ' synchronously in the continuation, so the work is deferred rather than moved off the
        ' calling context.
        Await Task.Yield()
        Return Me.GetAllLocations()
    End Function


#Region "Computer Data Retrieval"

    ''' <summary>
    '''     Returns a count of computers.
    ''' </summary>
    Public Async Function GetAllComputersCountAsync() As Task(Of Integer) Implements IControlCenterDAL.GetAllComputersCountAsync
        Dim sqlFilterPermissionsCheck As String
        ' Either of the two permissions is enough to count every computer. Otherwise the count is
        ' limited to the current user's entries in `Usersec`.
        If _
            (g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.SeeAllComputers) _
            OrElse g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.ModifyAllComputers)) Then
            ' This always-true predicate fills the format's placeholder so that no rows are
            ' filtered out.
            sqlFilterPermissionsCheck = "1 = 1"
        Else
            ' The subquery keeps only computers with at least one `Usersec` row for this user ID.
            ' DISTINCT stops several rows for one computer from mattering.
            sqlFilterPermissionsCheck = _
                String.Format( _
                    "`Computers`.`ComputerId` IN (SELECT DISTINCT `ComputerId` FROM `Usersec` WHERE `UserId` = {0})", _
                    g_Permissions.User.UserID)
        End If

        ' _computersCountSqlFormat receives the chosen predicate as its {0} placeholder, the same
        ' way the client and location counts below use it.
        Dim sqlCommand As String = String.Format(_computersCountSqlFormat, sqlFilterPermissionsCheck)

        Return Convert.ToInt32(Await _dataBaseConnection.GetValueAsync(sqlCommand, "-9999", False))
    End Function


    Public Async Function GetComputersForClientAsync(clientId As Integer) _
            As _
            Task _
            (Of _
                IEnumerable _
                    (Of ControlCenter.ViewModels.Dataviews.ComputerModel)) _
        Implements _
            IControlCenterDAL.GetComputersForClientAsync
        Dim computers As New List(Of ControlCenter.ViewModels.Dataviews.ComputerModel)
        Dim sqlFilterCheck =
                String.Format("`computers`.`ClientID` = {0}", clientId)

        Dim sqlCommand = String.Format(_computersSqlFormat,
                sqlFilterCheck)

        Using dataTable = Await _dataBaseConnection.ExecuteDataTableAsync(sqlCommand, False)
            If (Not IsDataSetEmpty(dataTable)) Then
                For Each dataRow As DataRow In dataTable.Tables(0).Rows
                    Try
                        ' A row that ConvertRowToComputerModel cannot convert is logged at
                        ' Information level and skipped. The returned list can therefore be
                        ' shorter than the row count.
                        computers.Add(Me.ConvertRowToComputerModel(dataRow))
                    Catch ex As Exception
                        g_Logger.LogEvent(String.Format("Error unable to convert data row to Computer Model: {0}", ex.Message), EventLogEntryType.Information, 1, False)
                    End Try
                Next

            End If
        End Using

        Return computers
    End Function

    Public Async Function GetComputersForClientCountAsync(clientId As Integer) As Task(Of Integer) _
        Implements _
            IControlCenterDAL.GetComputersForClientCountAsync

        ' No permission predicate is added here, so the count covers every computer with this
        ' ClientID whatever the user's access.
        Dim sqlFilterCheck =
                String.Format("`ClientID` = {0}", clientId)
        Dim sqlCommand As String = String.Format(_computersCountSqlFormat, sqlFilterCheck)

        Return Convert.ToInt32(Await _dataBaseConnection.GetValueAsync(sqlCommand, "-9999", False))
    End Function

    Public Async Function GetComputersForLocationAsync(locationId As Integer) _
            As _
            Task _
            (Of _
                IEnumerable _
                    (Of ControlCenter.ViewModels.Dataviews.ComputerModel)) _
        Implements _
                IControlCenterDAL.GetComputersForLocationAsync
        ' This mirrors GetComputersForClientAsync, with the predicate on `computers`.`LocationID`
        ' instead of ClientID.
        Dim computers As New List(Of ControlCenter.ViewModels.Dataviews.ComputerModel)
        Dim sqlFilterCheck =
                String.Format("`computers`.`LocationID` = {0}", locationId)
        Dim sqlCommand = String.Format(_computersSqlFormat,
                sqlFilterCheck)

        Using dataTable = Await _dataBaseConnection.ExecuteDataTableAsync(sqlCommand, False)
            If (Not IsDataSetEmpty(dataTable)) Then
                For Each dataRow As DataRow In dataTable.Tables(0).Rows
                    Try
                        computers.Add(Me.ConvertRowToComputerModel(dataRow))
                    Catch ex As Exception
                        g_Logger.LogEvent(String.Format("Error unable to convert data row to Computer Model: {0}", ex.Message), EventLogEntryType.Information, 1, False)
                    End Try
                Next

            End If
        End Using

        Return computers
    End Function

    Public Async Function GetComputersForLocationCountAsync(locationId As Integer) As Task(Of Integer) _
        Implements _
            IControlCenterDAL.GetComputersForLocationCountAsync

        ' As with the client count, only the location predicate goes into
        ' _computersCountSqlFormat, and the result is converted with Convert.ToInt32.
        Dim sqlFilterCheck =
                String.Format("`LocationID` = {0}", locationId)
        Dim sqlCommand As String = String.Format(_computersCountSqlFormat, sqlFilterCheck)

        Return Convert.ToInt32(Await _dataBaseConnection.GetValueAsync(sqlCommand, "-9999", False))
    End Function

#End Region

#End Region

End Class
