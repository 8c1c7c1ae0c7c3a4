' Counts and deletes rows of the contacts table by formatting SQL text and running it through the
' shared `_dataBaseConnection`. The client, location and system counts each build a WHERE clause
' and pass it to `GetContactsCountBaseAsync`. The group count instead formats
' `_getGroupContactsCountFormat` and converts the returned text to an integer.
Imports EvvaLin.Data.Access
Imports EvvaLin.Repositories
Imports MireVia.Models
Imports MireVia.Properties

Partial Public Class ControlCenterDAL
    Implements IControlCenterDAL

#Region "ContactsTable"

    Private Enum ContactRequestType
        [Default]
        [Group]
    End Enum

    Public Async Function GetContactsForClientCountAsync(clientId As Integer) As Task(Of Integer) Implements IControlCenterDAL.GetContactsForClientCountAsync
        Dim where As String = String.Format("`ClientID` = {0}", clientId)

        Return Await GetContactsCountBaseAsync(where)
    End Function

    Public Async Function GetContactsForLocationCountAsync(locationId As Integer) As Task(Of Integer) Implements IControlCenterDAL.GetContactsForLocationCountAsync
        Dim where As String = String.Format("`LocationID` = {0}", locationId)

        Return Await GetContactsCountBaseAsync(where)
    End Function

    Public Async Function GetContactsForGroupCountAsync(groupId As Integer) As Task(Of Integer) Implements IControlCenterDAL.GetContactsForGroupCountAsync
        Dim countText = Await _dataBaseConnection.GetValueAsync(String.Format(_getGroupContactsCountFormat, groupId), "-9999", False)

        ' Convert.ToInt32 throws a FormatException if the returned text is not a whole number.
        Return Convert.ToInt32(countText)
    End Function

    Public Async Function GetSystemContactsCountAsync() As Task(Of Integer) Implements IControlCenterDAL.GetSystemContactsCountAsync
        ' System contacts are those bound to no client and no location, so both IDs must be 0.
        Return Await GetContactsCountBaseAsync("`ClientID` = 0 AND `LocationID` = 0")
    End Function
    
    Public Async Function DeleteContactsAsync(contactIds As IEnumerable(Of Integer)) As Task Implements IControlCenterDAL.DeleteContactsAsync
        ' The IDs are joined into the IN list, so {3, 7} gives "DELETE FROM `contacts` WHERE
        ' `ContactID` IN (3, 7);".
        Dim query As String = String.Format("DELETE FROM `contacts` WHERE `ContactID` IN ({0});", String.Join(", ", contactIds))

        Await _dataBaseConnection.ExecuteAsync(query, False)
    End Function
    
#End Region

End Class
