' Reads network devices and their counts for a location or a group, adds and renames script
' folders, and counts contacts through the shared _dataBaseConnection. Each reader builds a WHERE
' condition as text and puts it into a stored SQL format string, then turns the resulting rows
' into NetworkDeviceModel objects. The count methods pass only the condition to their format and
' turn the single returned value into an integer. The folder methods build their SQL statements
' directly, putting the folder name inside a quoted literal.
Imports System.Data.SqlClient
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Commands
Imports EvvaLin.Models
Imports EvvaLin.Repositories
Imports EvvaLin.Repositories.REST
Imports MireVia.ControlCenter.ViewModels.Dataviews
Imports MireVia.SQLType

Partial Public Class ControlCenterDAL
    Implements IControlCenterDAL

#Region "Network Devices data reader"

    ''' <summary>
    ''' Network Device data reader
    ''' </summary>
    Public Async Function GetAllNetworkDevicesForLocationAsync(locationId As Integer) As Task(Of IEnumerable(Of NetworkDeviceModel)) Implements IControlCenterDAL.GetAllNetworkDevicesForLocationAsync
        ' The location condition fills placeholder {0} and the current user's ID fills {1} of
        ' _networkDevicesSqlFormat, so the rows returned depend on who is logged in.
        Dim sql As String = String.Format(_networkDevicesSqlFormat,
                                          String.Format("`networkdevices`.`LocationId` = {0}", locationId),
                                          g_Permissions.User.UserID)
        ' An empty list, not Nothing, is returned when the query yields no data, so callers can
        ' enumerate the result without a null check.
        Dim networkDevices As New List(Of NetworkDeviceModel)()
        Using reader = Await _dataBaseConnection.ExecuteDataTableAsync(sql, False)
            If IsDataSetEmpty(reader) Then
                Return networkDevices
            End If

            For Each rowNetworkDevices As DataRow In reader.Tables(0).Rows
                ' Each row is converted on its own: a row that throws is logged at Information
                ' level and skipped, so the list can hold fewer devices than the table has rows.
                Try
                    networkDevices.Add(ConvertRowToNetworkDeviceModel(rowNetworkDevices))
                Catch ex As Exception
                    g_Logger.LogEvent(String.Format("Error unable to convert data row to Network Device Model: {0}", ex.Message),
                                      EventLogEntryType.Information)
                End Try
            Next
        End Using

        Return networkDevices
    End Function
    ''' <summary>
    ''' Network Device data reader - get count
    ''' </summary>
    Public Async Function GetAllNetworkDevicesForLocationCountAsync(locationId As Integer) As Task(Of Integer) Implements IControlCenterDAL.GetAllNetworkDevicesForLocationCountAsync
        ' Unlike the list query, the count format gets only the location condition and no user ID.
        Dim sql As String = String.Format(_networkDevicesCountSqlFormat,
                                          String.Format("`networkdevices`.`LocationID` = {0}", locationId))
        ' "-9999" is passed as the second argument to GetValueAsync; if that string comes back,
        ' Convert.ToInt32 returns -9999, while any other non-numeric text makes it throw.
        Dim count As String = Await _dataBaseConnection.GetValueAsync(sql, "-9999", False)

        Return Convert.ToInt32(count)
    End Function

    ''' <summary>
    ''' Network Device data reader - group 
    ''' </summary>
    Public Async Function GetAllNetworkDevicesForGroupAsync(groupId As Integer) As Task(Of IEnumerable(Of NetworkDeviceModel)) Implements IControlCenterDAL.GetAllNetworkDevicesForGroupAsync
        ' This follows the same steps as the location reader, but the condition is on GroupID in
        ' the subgroupsnetworkdevices table.
        Dim sql As String = String.Format(_networkDevicesForGroupSqlFormat,
                                          String.Format("`subgroupsnetworkdevices`.`GroupID` = {0}", groupId),
                          g_Permissions.User.UserID)
        Dim networkDevices As New List(Of NetworkDeviceModel)()
        Using reader = Await _dataBaseConnection.ExecuteDataTableAsync(sql, False)
            If IsDataSetEmpty(reader) Then
                Return networkDevices
            End If

            For Each rowNetworkDevices As DataRow In reader.Tables(0).Rows
                Try
                    networkDevices.Add(ConvertRowToNetworkDeviceModel(rowNetworkDevices))
                Catch ex As Exception
                    g_Logger.LogEvent(String.Format("Error unable to convert data row to Network Device Model: {0}", ex.Message),
                                      EventLogEntryType.Information)
                End Try
            Next
        End Using

        Return networkDevices
    End Function
    ''' <summary>
    ''' Network Device data reader - group - count
    ''' </summary>
    Public Async Function GetAllNetworkDevicesForGroupCountAsync(groupId As Integer) As Task(Of Integer) Implements IControlCenterDAL.GetAllNetworkDevicesForGroupCountAsync
        ' Only the group condition goes into the format here, matching the location count.
        Dim sql As String = String.Format(_networkDevicesForGroupCountSqlFormat,
                                          String.Format("`subgroupsnetworkdevices`.`GroupID` = {0}", groupId))

        Dim count As String = Await _dataBaseConnection.GetValueAsync(sql, "-9999", False)

        Return Convert.ToInt32(count)
    End Function

#End Region

#Region "Script folders"

    Public Async Function CreateScriptFolderAsync(name As String, Optional parentId As Integer = 0) As Task(Of Integer) Implements IControlCenterDAL.CreateScriptFolderAsync
        ' A null name becomes an empty string, and each backslash and single quote is doubled so
        ' it stays inside the quoted literal. For example, O'Hara\A becomes O''Hara\\A.
        Dim safeName As String = If(name, String.Empty).Replace("\", "\\").Replace("'", "''")
        ' A new GUID is made on each call, so two folders created with the same name and parent
        ' still get different GUID values. A parentId of 0 is used when no parent is given.
        Dim sql As String = $"INSERT INTO `scriptfolders` (`ParentID`, `Name`, `GUID`) VALUES ({parentId}, '{safeName}', '{Guid.NewGuid}');"
        Return Await _dataBaseConnection.ExecuteSQLLAsync(sql, False)
    End Function

    Public Async Function CreateAndReturnScriptFolderAsync(name As String, Optional parentId As Integer = 0) As Task(Of ScriptFolder) Implements IControlCenterDAL.CreateAndReturnScriptFolderAsync
        Throw New NotImplementedException("CreateAndReturnScriptFolderAsync - ControlCenterDAL")
    End Function

    Public Async Function RenameScriptFolderAsync(id As Integer, newName As String) As Task Implements IControlCenterDAL.RenameScriptFolderAsync
        Dim safeName As String = If(newName, String.Empty).Replace("\", "\\").Replace("'", "''")
        ' The same escaping as in CreateScriptFolderAsync is applied first. If no row has the
        ' given FolderID, no row changes and no error is raised here.
        Dim sql As String = $"UPDATE `scriptfolders` SET `Name` = '{safeName}' WHERE `FolderID` = {id};"
        Await _dataBaseConnection.ExecuteAsync(sql, False)
    End Function

    Public Async Function DeleteScriptFolderAsync(folderId As Integer) As Task(Of Boolean) Implements IControlCenterDAL.DeleteScriptFolderAsync
        Throw New NotImplementedException("DeleteScriptFodlerAsync - ControlCenterDAL")
    End Function

#End Region

#Region "Contacts tab"

    ''' <summary>
    ''' All contact counts share this helper: the caller's condition fills the {0} slot of
    ''' _getContactsCountFormat, and the result is read in the same way as the device counts.
    ''' </summary>
    Private Async Function GetContactsCountBaseAsync(condition As String) As Task(Of Integer)
        Dim count As String = Await _dataBaseConnection.GetValueAsync(String.Format(_getContactsCountFormat, condition), "-9999", False)
        Return Convert.ToInt32(count)
    End Function

    Public Async Function GetAllContactsCountAsync() As Task(Of Integer) Implements IControlCenterDAL.GetAllContactsCountAsync
        ' This counts only contact rows whose ClientID is not 0.
        Return Await GetContactsCountBaseAsync("`ClientID` != 0")
    End Function

#End Region

End Class
