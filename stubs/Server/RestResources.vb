' Part of the stand-in for the product's server: the resources of its REST API and the tables
' behind them. Each resource lists the JSON fields that differ from the table's own columns
' (the id, nested client/location/folder objects, other names); every column of the table is also
' a field under its own name. Spec: "Path=sql expression[:writable column]"; a path starting with
' ~ is only for conditions, not sent; "-Column" leaves a column out.

''' <summary>
''' One JSON field of a resource: its path in the object (Client.Id), the SQL that reads it and
''' the column of the resource's table that it writes (Nothing: read-only).
''' </summary>
Public Class RestField
    Public Property Path As String
    Public Property Sql As String
    Public Property Column As String
    Public Property Hidden As Boolean
End Class

''' <summary>
''' A resource of the REST API over a table (with joins for nested objects).
''' </summary>
Public Class RestResource
    Public Property Name As String
    Public Property Table As String
    Public Property FromClause As String
    ''' <summary>
    ''' The key column of the table; Nothing for membership rows (no id of their own).
    ''' </summary>
    Public Property KeyColumn As String
    Public Property Fields As New List(Of RestField)
    Public Property Excluded As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' INSERT IGNORE (membership rows) or REPLACE (settings) instead of INSERT.
    ''' </summary>
    Public Property InsertVerb As String = "INSERT INTO"
    Public Property ColumnsLoaded As Boolean

    Public Function Field(path As String) As RestField
        Return Fields.FirstOrDefault(Function(f) f.Path.Equals(path, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Shared Function Define(name As String, table As String, joins As String, keyColumn As String, spec As String) As RestResource
        Dim resource As New RestResource With {
            .Name = name, .Table = table, .KeyColumn = keyColumn,
            .FromClause = "`" & table & "` t " & joins}
        For Each part As String In spec.Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim item As String = part.Trim()
            If item.StartsWith("-") Then
                resource.Excluded.Add(item.Substring(1))
                Continue For
            End If
            Dim path As String = item.Substring(0, item.IndexOf("="c))
            Dim rest As String = item.Substring(item.IndexOf("="c) + 1)
            Dim column As String = Nothing
            If rest.Contains(":") Then
                column = rest.Substring(rest.LastIndexOf(":"c) + 1)
                rest = rest.Substring(0, rest.LastIndexOf(":"c))
            End If
            resource.Fields.Add(New RestField With {.Path = path.TrimStart("~"c), .Hidden = path.StartsWith("~"), .Sql = rest, .Column = column})
        Next
        Return resource
    End Function

    ''' <summary>
    ''' The resources the Control Center's repositories reach (EvvaLin.Repositories.REST: the
    ''' resource of an entity is its type name in lower case with an s).
    ''' </summary>
    Public Shared Function All() As List(Of RestResource)
        Const clientJoin As String = "LEFT JOIN `clients` cl ON cl.ClientID = t.ClientID "
        Const locationJoin As String = "LEFT JOIN `locations` lo ON lo.LocationID = t.LocationID "
        ' The friendly name of a computer is an extra data field, as ControlCenterDAL reads it.
        Const friendlyNameJoin As String = "LEFT JOIN `extrafielddata` fn ON (t.ComputerID = fn.ID AND fn.ExtraFieldID = (SELECT `ID` FROM `extrafield` WHERE `extrafield`.`LtGuid` = '55343f6f-b7e1-11e0-aac1-9d777f14e852')) "
        Const clientAndLocation As String = "Client.Id=t.ClientID:ClientID;Client.Name=cl.Name;Location.Id=t.LocationID:LocationID;Location.Name=lo.Name;"
        Dim list As New List(Of RestResource) From {
            Define("clients", "clients", "", "ClientID", "Id=t.ClientID"),
            Define("locations", "locations", clientJoin, "LocationID", "Id=t.LocationID;Client.Id=t.ClientID:ClientID;Client.Name=cl.Name"),
            Define("computers", "computers", clientJoin & locationJoin & friendlyNameJoin, "ComputerID",
                   "Id=t.ComputerID;ComputerName=t.Name:Name;FriendlyName=fn.Value;" & clientAndLocation &
                   "OperatingSystemName=t.OS:OS;LocalIPAddress=t.LocalAddress:LocalAddress;SystemUptime=t.UpTime;IsNetworkProbe=(lo.ProbeID = t.ComputerID AND t.ComputerID <> 0);-Password"),
            Define("networkdevices", "networkdevices", locationJoin & "LEFT JOIN `clients` cl ON cl.ClientID = lo.ClientID ", "DeviceID",
                   "Id=t.DeviceID;MACAddress=t.MAC:MAC;LocalIPAddress=t.IPAddress:IPAddress;Client.Id=lo.ClientID;Client.Name=cl.Name;Location.Id=t.LocationID:LocationID;Location.Name=lo.Name;-SnmpV3AuthPassword;-SnmpV3EncryptPassword"),
            Define("contacts", "contacts", clientJoin & locationJoin, "ContactID", "Id=t.ContactID;" & clientAndLocation & "-password;-emailpassword"),
            Define("systemcontacts", "contacts", clientJoin & locationJoin, "ContactID", "Id=t.ContactID;" & clientAndLocation & "-password;-emailpassword"),
            Define("retiredassets", "retiredassets", clientJoin & locationJoin, "ID",
                   "Id=t.ID;ComputerId=t.ComputerID:ComputerID;ComputerName=t.Name:Name;OperatingSystemName=t.OS:OS;OperatingSystemVersion=t.Version:Version;LocalIPAddress=t.LocalAddress:LocalAddress;GatewayIPAddress=t.RouterAddress:RouterAddress;RetireComment=t.Comment:Comment;" & clientAndLocation & "-Password"),
            Define("groups", "mastergroups", "", "GroupID", "Id=t.GroupID;ParentId=t.ParentID:ParentID;TypeId=IF(t.Master <> 0, 8, t.GroupType);-Parents"),
            Define("groupcomputers", "subgroups", "", Nothing, "GroupId=t.GroupID:GroupID;ComputerId=t.ComputerID:ComputerID"),
            Define("groupcontacts", "subgroupscontacts", "", Nothing, "GroupId=t.groupID:groupID;ContactId=t.contactID:contactID"),
            Define("groupnetworkdevices", "subgroupsnetworkdevices", "", Nothing, "GroupId=t.groupID:groupID;DeviceId=t.deviceID:deviceID"),
            Define("users", "users", "LEFT JOIN `userfolders` f ON f.FolderID = t.FolderID ", "UserID",
                   "Id=t.UserID;Folder.Id=t.FolderID:FolderID;Folder.Name=f.name;~Folder.UserFolderId=t.FolderID;-Password"),
            Define("userfolders", "userfolders", "", "FolderID", "Id=t.FolderID;UserFolderId=t.FolderID"),
            Define("usersettings", "usersettings", "", Nothing, "Id=CONCAT(t.UserID, '/', t.Name);UserId=t.UserID:UserID;SettingName=t.Name:Name;SettingValue=t.Value:Value"),
            Define("scripts", "lt_scripts", "LEFT JOIN `scriptfolders` f ON f.FolderID = t.FolderID ", "ScriptID",
                   "Id=t.ScriptID;Name=t.ScriptName:ScriptName;Folder.Id=t.FolderID:FolderID;Folder.Name=f.Name;-ScriptData;-LicenseData"),
            Define("scriptfolders", "scriptfolders", "", "FolderID", "Id=t.FolderID;ParentId=t.ParentID:ParentID"),
            Define("dataviews", "dataviews", "", "DataViewID", "Id=t.DataViewID"),
            Define("dataviewfolders", "dataviewfolders", "", "FolderID", "Id=t.FolderID"),
            Define("searches", "sensorchecks", "LEFT JOIN `searchfolders` f ON f.FolderID = t.FolderID ", "SensID",
                   "Id=t.SensID;SearchType=t.QueryType;IsReadOnly=(t.SearchXML IS NULL OR t.SearchXML = '');SearchFolder.Id=t.FolderID:FolderID;SearchFolder.Name=f.Name"),
            Define("searchfolders", "searchfolders", "", "FolderID", "Id=t.FolderID"),
            Define("remoteagentschedules", "schedules", "", "ScheduleID", "Id=t.ScheduleID"),
            Define("remoteagenttemplates", "templates", "", "TemplateID", "Id=t.TemplateID"),
            Define("computerroledefinitions", "computerroledefinitions", "LEFT JOIN `roledefinitions` rd ON rd.RoleDefinitionId = t.RoleDefinitionId ", Nothing,
                   "Id=t.RoleDefinitionId;ComputerId=t.ComputerID;RoleDefinition.Id=rd.RoleDefinitionId;RoleDefinition.RoleName=rd.RoleName;RoleDefinition.RoleType=rd.RoleType")
        }
        ' RestRepository(Of Search) names its resource "searchs".
        Dim searchs As RestResource = Define("searchs", "sensorchecks", "LEFT JOIN `searchfolders` f ON f.FolderID = t.FolderID ", "SensID",
                   "Id=t.SensID;SearchType=t.QueryType;IsReadOnly=(t.SearchXML IS NULL OR t.SearchXML = '');SearchFolder.Id=t.FolderID:FolderID;SearchFolder.Name=f.Name")
        list.Add(searchs)
        Return list
    End Function
End Class
