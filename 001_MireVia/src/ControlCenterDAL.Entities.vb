Imports EvvaLin.Models
Imports EvvaLin.Interfaces
Imports MireVia.ControlCenter.ViewModels.Dataviews

''' <summary>
''' The entity members of the SQL data access (users, user folders, search folders, clients,
''' locations, script folders and contacts), read from and written to their tables as the REST data
''' access does through the server.
''' </summary>
Partial Public Class ControlCenterDAL
    Implements IControlCenterDAL

#Region " Helpers "

    Private Shared Function NewQuery(sql As String, ParamArray parameters() As Object) As ParameterizedQuery3
        ' parameters come as name/value pairs: "@Name", value, ...
        Dim query As New ParameterizedQuery3 With {.Query = sql}
        For i As Integer = 0 To parameters.Length - 2 Step 2
            query.Parameters.Add(New QueryParameter(CStr(parameters(i)), If(parameters(i + 1) Is Nothing, Nothing, Convert.ToString(parameters(i + 1), Globalization.CultureInfo.InvariantCulture))))
        Next
        Return query
    End Function

    Private Function QueryRows(sql As String, ParamArray parameters() As Object) As DataRowCollection
        Dim ds As DataSet = _dataBaseConnection.ParameterizedQuery(NewQuery(sql, parameters), False)
        If IsDataSetEmpty(ds) Then Return New DataTable().Rows
        Return ds.Tables(0).Rows
    End Function

    Private Function QueryCount(sql As String, ParamArray parameters() As Object) As Integer
        Return Convert.ToInt32(_dataBaseConnection.ParameterizedScalar(NewQuery(sql, parameters), "0"))
    End Function

    ''' <summary>
    ''' Runs an insert and returns the id of the row it made.
    ''' </summary>
    Private Function InsertRow(sql As String, ParamArray parameters() As Object) As Integer
        Dim query As ParameterizedQuery3 = NewQuery(sql, parameters)
        If Not _dataBaseConnection.ParameterizedNonQuery(query, False) Then
            Throw New DatabaseAccessException("Unable to insert: " & sql)
        End If
        Return CInt(query.LastInsertedId)
    End Function

    Private Function RunStatement(sql As String, ParamArray parameters() As Object) As Boolean
        Return _dataBaseConnection.ParameterizedNonQuery(NewQuery(sql, parameters), False)
    End Function

    ''' <summary>
    ''' "@id0,@id1,..." for an IN list of ids, each id added to parameters as a name/value pair;
    ''' "-1" (no id) when there are none.
    ''' </summary>
    Private Shared Function IdList(ids As IEnumerable(Of Integer), parameters As List(Of Object)) As String
        If ids Is Nothing OrElse Not ids.Any() Then Return "-1"
        Dim names As New List(Of String)
        For Each id As Integer In ids
            Dim name As String = "@id" & names.Count
            names.Add(name)
            parameters.Add(name)
            parameters.Add(id)
        Next
        Return String.Join(",", names)
    End Function

    Private Shared Function IdOf(id As String) As Integer
        Dim value As Integer
        Integer.TryParse(id, value)
        Return value
    End Function

#End Region

#Region " Users "

    Private Const _usersSql As String = "SELECT `users`.`UserID`, `users`.`Name`, `users`.`Email`, `users`.`FolderID`, `userfolders`.`name` AS `FolderName` FROM `users` LEFT JOIN `userfolders` ON `userfolders`.`FolderID` = `users`.`FolderID` ORDER BY `users`.`Name`;"

    Private Shared Function ToUser(row As DataRow) As User
        Return New User With {
            .Id = row("UserID").ToString(),
            .Name = row("Name").ToString(),
            .Email = row("Email").ToString(),
            .Folder = New UserFolder With {.Id = row("FolderID").ToString(), .Name = row("FolderName").ToString()}}
    End Function

    Public Function GetAllUsers() As IEnumerable(Of User) Implements IControlCenterDAL.GetAllUsers
        Return QueryRows(_usersSql).Cast(Of DataRow).Select(AddressOf ToUser).ToList()
    End Function

    Public Async Function GetAllUsersAsync() As Task(Of IEnumerable(Of User)) Implements IControlCenterDAL.GetAllUsersAsync
        Await Task.Yield()
        Return GetAllUsers()
    End Function

    Public Async Function CreateUserAsync(model As User) As Task(Of User) Implements IControlCenterDAL.CreateUserAsync
        Await Task.Yield()
        Dim folderId As Integer = If(model.Folder Is Nothing, 0, IdOf(model.Folder.Id))
        model.Id = InsertRow("INSERT INTO `users` (`Name`, `Email`, `FolderID`) VALUES (@Name, @Email, @FolderID);",
                             "@Name", If(model.Name, ""), "@Email", If(model.Email, ""), "@FolderID", folderId).ToString()
        Return model
    End Function

    Public Async Function UpdateUserAsync(model As User) As Task(Of User) Implements IControlCenterDAL.UpdateUserAsync
        Await Task.Yield()
        Dim folderId As Integer = If(model.Folder Is Nothing, 0, IdOf(model.Folder.Id))
        RunStatement("UPDATE `users` SET `Name` = @Name, `Email` = @Email, `FolderID` = @FolderID WHERE `UserID` = @UserID;",
                     "@Name", If(model.Name, ""), "@Email", If(model.Email, ""), "@FolderID", folderId, "@UserID", IdOf(model.Id))
        Return model
    End Function

    Public Async Function DeleteUserAsync(id As String) As Task(Of Boolean) Implements IControlCenterDAL.DeleteUserAsync
        Await Task.Yield()
        Return RunStatement("DELETE FROM `users` WHERE `UserID` = @UserID;", "@UserID", IdOf(id))
    End Function

#End Region

#Region " User folders "

    Public Function GetAllUserFolders() As IEnumerable(Of UserFolder) Implements IControlCenterDAL.GetAllUserFolders
        Return QueryRows("SELECT `FolderID`, `name` FROM `userfolders` ORDER BY `name`;").Cast(Of DataRow) _
            .Select(Function(r) New UserFolder With {.Id = r("FolderID").ToString(), .Name = r("name").ToString()}).ToList()
    End Function

    Public Async Function GetAllUserFoldersAsync() As Task(Of IEnumerable(Of UserFolder)) Implements IControlCenterDAL.GetAllUserFoldersAsync
        Await Task.Yield()
        Return GetAllUserFolders()
    End Function

    Public Async Function UpdateUserFolderAsync(model As UserFolder) As Task(Of UserFolder) Implements IControlCenterDAL.UpdateUserFolderAsync
        Await Task.Yield()
        RunStatement("UPDATE `userfolders` SET `name` = @Name WHERE `FolderID` = @FolderID;", "@Name", If(model.Name, ""), "@FolderID", IdOf(model.Id))
        Return model
    End Function

    Public Async Function CreateUserFolderAsync(model As UserFolder) As Task(Of UserFolder) Implements IControlCenterDAL.CreateUserFolderAsync
        Await Task.Yield()
        model.Id = InsertRow("INSERT INTO `userfolders` (`name`) VALUES (@Name);", "@Name", If(model.Name, "")).ToString()
        Return model
    End Function

#End Region

#Region " Search folders "

    Private Function ReadSearchFolders(condition As String, ParamArray parameters() As Object) As IEnumerable(Of SearchFolder)
        Return QueryRows($"SELECT `FolderID`, `Name` FROM `searchfolders` WHERE ({condition}) ORDER BY `Name`;", parameters).Cast(Of DataRow) _
            .Select(Function(r) New SearchFolder With {.Id = r("FolderID").ToString(), .Name = r("Name").ToString()}).ToList()
    End Function

    Public Function GetAllSearchFolders() As IEnumerable(Of SearchFolder) Implements IControlCenterDAL.GetAllSearchFolders
        Return ReadSearchFolders("1 = 1")
    End Function

    Public Function GetAllSearchFoldersCount() As Integer Implements IControlCenterDAL.GetAllSearchFoldersCount
        Return QueryCount("SELECT COUNT(*) FROM `searchfolders`;")
    End Function

    Public Function GetSearchFolder(folderId As Integer) As SearchFolder Implements IControlCenterDAL.GetSearchFolder
        Return ReadSearchFolders("`FolderID` = @FolderID", "@FolderID", folderId).FirstOrDefault()
    End Function

    Public Function GetSearchFolders(folderIds As IEnumerable(Of Integer)) As IEnumerable(Of SearchFolder) Implements IControlCenterDAL.GetSearchFolders
        Dim parameters As New List(Of Object)
        Dim condition As String = $"`FolderID` IN ({IdList(folderIds, parameters)})"
        Return ReadSearchFolders(condition, parameters.ToArray())
    End Function

    Public Async Function GetAllSearchFoldersAsync() As Task(Of IEnumerable(Of SearchFolder)) Implements IControlCenterDAL.GetAllSearchFoldersAsync
        Await Task.Yield()
        Return GetAllSearchFolders()
    End Function

    Public Async Function GetAllSearchFoldersCountAsync() As Task(Of Integer) Implements IControlCenterDAL.GetAllSearchFoldersCountAsync
        Await Task.Yield()
        Return GetAllSearchFoldersCount()
    End Function

    Public Async Function GetSearchFolderAsync(folderId As Integer) As Task(Of SearchFolder) Implements IControlCenterDAL.GetSearchFolderAsync
        Await Task.Yield()
        Return GetSearchFolder(folderId)
    End Function

    Public Async Function GetSearchFoldersAsync(folderIds As IEnumerable(Of Integer)) As Task(Of IEnumerable(Of SearchFolder)) Implements IControlCenterDAL.GetSearchFoldersAsync
        Await Task.Yield()
        Return GetSearchFolders(folderIds)
    End Function

    Public Async Function CreateSearchFolderAsync(model As SearchFolder) As Task(Of SearchFolder) Implements IControlCenterDAL.CreateSearchFolderAsync
        Await Task.Yield()
        model.Id = InsertRow("INSERT INTO `searchfolders` (`Name`) VALUES (@Name);", "@Name", If(model.Name, "")).ToString()
        Return model
    End Function

    Public Async Function UpdateSearchFolderAsync(model As SearchFolder) As Task(Of SearchFolder) Implements IControlCenterDAL.UpdateSearchFolderAsync
        Await Task.Yield()
        RunStatement("UPDATE `searchfolders` SET `Name` = @Name WHERE `FolderID` = @FolderID;", "@Name", If(model.Name, ""), "@FolderID", IdOf(model.Id))
        Return model
    End Function

    Public Async Function DeleteSearchFolderAsync(id As Integer) As Task(Of Boolean) Implements IControlCenterDAL.DeleteSearchFolderAsync
        Await Task.Yield()
        Return RunStatement("DELETE FROM `searchfolders` WHERE `FolderID` = @FolderID;", "@FolderID", id)
    End Function

#End Region

#Region " Clients and locations "

    Public Function GetAllClients() As IEnumerable(Of Client) Implements IControlCenterDAL.GetAllClients
        Return QueryRows("SELECT `ClientID`, `Name` FROM `clients` ORDER BY `Name`;").Cast(Of DataRow) _
            .Select(Function(r) New Client With {.Id = r("ClientID").ToString(), .ClientID = Convert.ToInt32(r("ClientID")), .Name = r("Name").ToString()}).ToList()
    End Function

    Public Async Function GetAllClientsAsync() As Task(Of IEnumerable(Of Client)) Implements IControlCenterDAL.GetAllClientsAsync
        Await Task.Yield()
        Return GetAllClients()
    End Function

    ''' <summary>
    ''' The clients the console has loaded (objCache.Clients: id and name); all clients of the
    ''' database while the cache is not loaded.
    ''' </summary>
    Public Function GetAllClientsCache() As IEnumerable(Of Client) Implements IControlCenterDAL.GetAllClientsCache
        If objCache Is Nothing OrElse objCache.Clients Is Nothing OrElse objCache.Clients.Count = 0 Then Return GetAllClients()
        Return objCache.Clients.Cast(Of DictionaryEntry) _
            .Select(Function(e) New Client With {.Id = e.Key.ToString(), .ClientID = Convert.ToInt32(e.Key), .Name = e.Value.ToString()}) _
            .OrderBy(Function(c) c.Name).ToList()
    End Function

    Public Function GetAllClientsCount() As Integer Implements IControlCenterDAL.GetAllClientsCount
        Return QueryCount("SELECT COUNT(*) FROM `clients`;")
    End Function

    Public Async Function GetAllClientsCountAsync() As Task(Of Integer) Implements IControlCenterDAL.GetAllClientsCountAsync
        Await Task.Yield()
        Return GetAllClientsCount()
    End Function

    Private Function ReadLocations(condition As String, ParamArray parameters() As Object) As IEnumerable(Of Location)
        Return QueryRows($"SELECT `locations`.`LocationID`, `locations`.`Name`, `locations`.`ClientID`, `clients`.`Name` AS `ClientName` FROM `locations` LEFT JOIN `clients` ON `clients`.`ClientID` = `locations`.`ClientID` WHERE ({condition}) ORDER BY `locations`.`Name`;", parameters).Cast(Of DataRow) _
            .Select(Function(r) New Location With {
                .Id = r("LocationID").ToString(), .LocationID = Convert.ToInt32(r("LocationID")), .Name = r("Name").ToString(),
                .ClientID = Convert.ToInt32(r("ClientID")),
                .Client = New Client With {.Id = r("ClientID").ToString(), .ClientID = Convert.ToInt32(r("ClientID")), .Name = r("ClientName").ToString()}}).ToList()
    End Function

    Public Function GetAllLocations() As IEnumerable(Of Location) Implements IControlCenterDAL.GetAllLocations
        Return ReadLocations("1 = 1")
    End Function

    Public Function GetAllLocationsCount() As Integer Implements IControlCenterDAL.GetAllLocationsCount
        Return QueryCount("SELECT COUNT(*) FROM `locations`;")
    End Function

    Public Async Function GetAllLocationsCountAsync() As Task(Of Integer) Implements IControlCenterDAL.GetAllLocationsCountAsync
        Await Task.Yield()
        Return GetAllLocationsCount()
    End Function

    Public Function GetLocationsForClient(clientId As Integer) As IEnumerable(Of Location) Implements IControlCenterDAL.GetLocationsForClient
        Return ReadLocations("`locations`.`ClientID` = @ClientID", "@ClientID", clientId)
    End Function

#End Region

#Region " Script folders "

    Public Async Function GetAllScriptFoldersAsync() As Task(Of IEnumerable(Of ScriptFolder)) Implements IControlCenterDAL.GetAllScriptFoldersAsync
        Await Task.Yield()
        Return QueryRows("SELECT `FolderID`, `Name`, `ParentID` FROM `scriptfolders` ORDER BY `Name`;").Cast(Of DataRow) _
            .Select(Function(r) New ScriptFolder With {.Id = r("FolderID").ToString(), .Name = r("Name").ToString(), .ParentId = r("ParentID").ToString()}).ToList()
    End Function

    Public Async Function UpdateScriptFolderAsync(scriptFolder As ScriptFolder) As Task Implements IControlCenterDAL.UpdateScriptFolderAsync
        Await Task.Yield()
        RunStatement("UPDATE `scriptfolders` SET `Name` = @Name, `ParentID` = @ParentID WHERE `FolderID` = @FolderID;",
                     "@Name", If(scriptFolder.Name, ""), "@ParentID", IdOf(scriptFolder.ParentId), "@FolderID", IdOf(scriptFolder.Id))
    End Function

#End Region

#Region " Contacts "

    ''' <summary>
    ''' Reads the contacts that meet the condition (a group lookup joins the group members), each
    ''' with the computers assigned to it.
    ''' </summary>
    Private Function GetContactsBase(condition As String, requestType As ContactRequestType, ParamArray parameters() As Object) As IEnumerable(Of ContactModel)
        Dim sql As String = _getContactsBase & If(requestType = ContactRequestType.Group, _contactsJoinForGroups, "") & String.Format(_getContactsBaseWhereFormat, condition)
        Dim rows As DataRowCollection = QueryRows(sql, parameters)
        Dim computers As New Dictionary(Of String, List(Of Computer))
        If rows.Count > 0 Then
            Dim idParameters As New List(Of Object)
            Dim ids As String = IdList(rows.Cast(Of DataRow).Select(Function(r) Convert.ToInt32(r("ContactID"))).Distinct(), idParameters)
            For Each r As DataRow In QueryRows(String.Format(_getComputersForContactsFormat, ids), idParameters.ToArray())
                Dim key As String = r("ContactID").ToString()
                If Not computers.ContainsKey(key) Then computers(key) = New List(Of Computer)
                computers(key).Add(New Computer With {.Id = r("ComputerID").ToString(), .ComputerName = r("Name").ToString()})
            Next
        End If

        Dim contacts As New List(Of ContactModel)
        For Each r As DataRow In rows
            Dim contact As New Contact With {
                .Id = r("ContactID").ToString(),
                .FirstName = r("FirstName").ToString(),
                .LastName = r("LastName").ToString(),
                .Client = New Client With {.Id = r("ClientID").ToString(), .ClientID = Convert.ToInt32(r("ClientID")), .Name = r("Client").ToString()},
                .Location = New Location With {.Id = r("LocationID").ToString(), .LocationID = Convert.ToInt32(r("LocationID")), .ClientID = Convert.ToInt32(r("ClientID")), .Name = r("Site").ToString()}}
            Dim assigned As List(Of Computer) = Nothing
            computers.TryGetValue(contact.Id, assigned)
            contact.AssociatedComputers = If(assigned, New List(Of Computer))
            contacts.Add(New ContactModel(contact, contact.AssociatedComputers))
        Next
        Return contacts
    End Function

    Public Function GetAllContacts() As IEnumerable(Of ContactModel) Implements IControlCenterDAL.GetAllContacts
        ' As the count: contacts with ClientID 0 are left out.
        Return GetContactsBase("`contacts`.`ClientID` != 0", ContactRequestType.Default)
    End Function

    Public Function GetContactsForClient(clientId As Integer) As IEnumerable(Of ContactModel) Implements IControlCenterDAL.GetContactsForClient
        Return GetContactsBase("`contacts`.`ClientID` = @ClientID", ContactRequestType.Default, "@ClientID", clientId)
    End Function

    Public Function GetContactsForLocation(locationId As Integer) As IEnumerable(Of ContactModel) Implements IControlCenterDAL.GetContactsForLocation
        Return GetContactsBase("`contacts`.`LocationID` = @LocationID", ContactRequestType.Default, "@LocationID", locationId)
    End Function

    Public Function GetContactsForGroup(groupId As Integer) As IEnumerable(Of ContactModel) Implements IControlCenterDAL.GetContactsForGroup
        Return GetContactsBase("`subgroupscontacts`.`GroupID` = @GroupID", ContactRequestType.Group, "@GroupID", groupId)
    End Function

    Public Function GetSystemContacts() As IEnumerable(Of ContactModel) Implements IControlCenterDAL.GetSystemContacts
        ' System contacts belong to no client and no location.
        Return GetContactsBase("`contacts`.`ClientID` = 0 AND `contacts`.`LocationID` = 0", ContactRequestType.Default)
    End Function

    Public Async Function GetAllContactsAsync() As Task(Of IEnumerable(Of ContactModel)) Implements IControlCenterDAL.GetAllContactsAsync
        Await Task.Yield()
        Return GetAllContacts()
    End Function

    Public Async Function GetContactsForClientAsync(clientId As Integer) As Task(Of IEnumerable(Of ContactModel)) Implements IControlCenterDAL.GetContactsForClientAsync
        Await Task.Yield()
        Return GetContactsForClient(clientId)
    End Function

    Public Async Function GetContactsForLocationAsync(locationId As Integer) As Task(Of IEnumerable(Of ContactModel)) Implements IControlCenterDAL.GetContactsForLocationAsync
        Await Task.Yield()
        Return GetContactsForLocation(locationId)
    End Function

    Public Async Function GetContactsForGroupAsync(groupId As Integer) As Task(Of IEnumerable(Of ContactModel)) Implements IControlCenterDAL.GetContactsForGroupAsync
        Await Task.Yield()
        Return GetContactsForGroup(groupId)
    End Function

    Public Async Function GetSystemContactsAsync() As Task(Of IEnumerable(Of ContactModel)) Implements IControlCenterDAL.GetSystemContactsAsync
        Await Task.Yield()
        Return GetSystemContacts()
    End Function

#End Region

End Class
