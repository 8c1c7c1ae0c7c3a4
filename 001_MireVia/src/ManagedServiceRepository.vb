Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports EvvaLinCommon.ManagedConstants

''' <summary>
''' IManagedServiceRepository on the console's database. The catalog is managedservicedefinitions;
''' managedservicexref holds where each definition is applied: to a client (TargetTypeFlags
''' ST_Script, TargetID the client), to a location (ST_Location) or to a group (Group, optionally
''' limited to the computers of a search). Computers, contacts and network devices are reached
''' through the group memberships (subgroups, subgroupscontacts, subgroupsnetworkdevices) and
''' through the client and locations a definition is applied to.
''' </summary>
Public Class ManagedServiceRepository
    Implements IManagedServiceRepository

    ''' <summary>
    ''' Reach flags of the Get...ForServiceDef functions: members of the groups the definition is
    ''' applied to, and the items of the client and locations it is applied to.
    ''' </summary>
    Public Const ReachGroups As Integer = 1
    Public Const ReachClientAndLocations As Integer = 2

    Private Const DefinitionColumns As String = "d.ServiceDefinitionID, d.ServiceDefinitionGuid, d.SKU, d.Name, d.Description, d.ServiceType, d.IsDeployed"

    Private ReadOnly m_Config As clsConfig
    Private ReadOnly m_Cache As clsCache

    Public Sub New(config As clsConfig, cache As clsCache)
        m_Config = config
        m_Cache = cache
    End Sub

#Region "Database helpers"
    Private Function OpenConnection() As MySqlConnection
        Dim conn As New MySqlConnection(m_Config.ConnectionString)
        conn.Open()
        Return conn
    End Function

    Private Shared Sub AddParameters(cmd As MySqlCommand, parameters As Object())
        For i As Integer = 0 To parameters.Length - 2 Step 2
            cmd.Parameters.AddWithValue(CStr(parameters(i)), parameters(i + 1))
        Next
    End Sub

    ''' <summary>
    ''' Runs a query; parameters come in name/value pairs.
    ''' </summary>
    Private Function Query(sql As String, ParamArray parameters As Object()) As DataTable
        Using conn = OpenConnection(), cmd As New MySqlCommand(sql, conn)
            AddParameters(cmd, parameters)
            Dim table As New DataTable
            Using adapter As New MySqlDataAdapter(cmd)
                adapter.Fill(table)
            End Using
            Return table
        End Using
    End Function

    Private Function Execute(sql As String, ParamArray parameters As Object()) As Integer
        Using conn = OpenConnection(), cmd As New MySqlCommand(sql, conn)
            AddParameters(cmd, parameters)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Private Shared Function Text(row As DataRow, column As String) As String
        If IsDBNull(row(column)) Then Return ""
        Return CStr(row(column))
    End Function

    Private Shared Function Number(row As DataRow, column As String) As Integer
        If IsDBNull(row(column)) Then Return 0
        Return CInt(row(column))
    End Function

    Private Shared Sub FillDetail(detail As DetailManagedService, row As DataRow)
        detail.ServiceDefinitionID = Number(row, "ServiceDefinitionID")
        Dim g As Guid
        If Guid.TryParse(Text(row, "ServiceDefinitionGuid"), g) Then detail.ServiceDefinitionGUID = g
        detail.ServiceName = Text(row, "Name")
        detail.SKU = Text(row, "SKU")
        detail.Description = Text(row, "Description")
        detail.Type = CType(Number(row, "ServiceType"), ManagedTypeFlags)
        detail.Count = Number(row, "ApplyCount")
        If row.Table.Columns.Contains("GroupID") Then
            detail.GroupID = Number(row, "GroupID")
            detail.GroupName = Text(row, "GroupName")
        End If
    End Sub

    Private Shared Function ToMasterDefinition(row As DataRow) As MasterServiceDefinition
        Dim def As New MasterServiceDefinition
        def.PopulateDefinition(row)
        def.IsDeployed = Number(row, "IsDeployed") <> 0
        Return def
    End Function
#End Region

#Region "Catalog"
    ''' <summary>
    ''' The catalog definitions whose type has any of the filter's flags (all with no filter).
    ''' </summary>
    Public Function GetCatalogServiceDefinitions(filter As ManagedTypeFlags) As Dictionary(Of Integer, MasterServiceDefinition) Implements IManagedServiceRepository.GetCatalogServiceDefinitions
        Dim result As New Dictionary(Of Integer, MasterServiceDefinition)
        For Each row As DataRow In Query("SELECT " & DefinitionColumns & " FROM managedservicedefinitions d WHERE @filter = 0 OR (d.ServiceType & @filter) <> 0 ORDER BY d.Name", "@filter", CInt(filter)).Rows
            Dim def = ToMasterDefinition(row)
            result(def.ServiceDefinitionID) = def
        Next
        Return result
    End Function

    ''' <summary>
    ''' Inserts a new definition (ID 0) or updates an existing one; returns its ID.
    ''' </summary>
    Public Function SetManagedServiceDefinition(definition As ManagedServiceDefinition) As Integer Implements IManagedServiceRepository.SetManagedServiceDefinition
        If definition.ServiceDefinitionGuid = Guid.Empty Then definition.ServiceDefinitionGuid = Guid.NewGuid()
        Dim parameters As Object() = {"@id", definition.ServiceDefinitionID, "@guid", definition.ServiceDefinitionGuid.ToString(),
                                      "@sku", If(definition.SKU, ""), "@name", If(definition.Name, ""),
                                      "@description", If(definition.Description, ""), "@type", CInt(definition.ServiceType)}
        If definition.ServiceDefinitionID > 0 Then
            Execute("UPDATE managedservicedefinitions SET ServiceDefinitionGuid = @guid, SKU = @sku, Name = @name, Description = @description, ServiceType = @type WHERE ServiceDefinitionID = @id", parameters)
            Return definition.ServiceDefinitionID
        End If
        Using conn = OpenConnection(), cmd As New MySqlCommand("INSERT INTO managedservicedefinitions (ServiceDefinitionGuid, SKU, Name, Description, ServiceType, IsDeployed) VALUES (@guid, @sku, @name, @description, @type, 0)", conn)
            AddParameters(cmd, parameters)
            cmd.ExecuteNonQuery()
            Return CInt(cmd.LastInsertedId)
        End Using
    End Function

    Public Function DoesSKUExist(sku As String) As Boolean Implements IManagedServiceRepository.DoesSKUExist
        Return Query("SELECT 1 FROM managedservicedefinitions WHERE SKU = @sku LIMIT 1", "@sku", If(sku, "").Trim()).Rows.Count > 0
    End Function

    ''' <summary>
    ''' The searches (sensorchecks) a group's service can be limited to, by name.
    ''' </summary>
    Public Function GetSearchComboboxItems() As List(Of ManagedServiceUtility.ComboboxItem) Implements IManagedServiceRepository.GetSearchComboboxItems
        Dim result As New List(Of ManagedServiceUtility.ComboboxItem)
        For Each row As DataRow In Query("SELECT SensID, Name FROM sensorchecks ORDER BY Name").Rows
            result.Add(New ManagedServiceUtility.ComboboxItem(Text(row, "Name"), Number(row, "SensID")))
        Next
        Return result
    End Function

    ''' <summary>
    ''' Name of a search: from the cache's search list when loaded, else from sensorchecks; empty
    ''' for 0 (no search).
    ''' </summary>
    Public Function GetSearchName(searchID As Integer) As String Implements IManagedServiceRepository.GetSearchName
        If searchID <= 0 Then Return ""
        If m_Cache IsNot Nothing AndAlso m_Cache.Searches IsNot Nothing AndAlso m_Cache.Searches.ContainsKey(searchID) Then
            Return CStr(m_Cache.Searches(searchID))
        End If
        Dim table = Query("SELECT Name FROM sensorchecks WHERE SensID = @id", "@id", searchID)
        If table.Rows.Count = 0 Then Return ""
        Return Text(table.Rows(0), "Name")
    End Function
#End Region

#Region "Applying"
    ''' <summary>
    ''' Writes each application (quantity and search); a quantity of 0 or less removes it.
    ''' </summary>
    Public Sub ApplyManagedServiceXRef(xRefs As List(Of ManagedServiceXRef)) Implements IManagedServiceRepository.ApplyManagedServiceXRef
        For Each xRef In xRefs
            If xRef.ApplyCount <= 0 Then
                DeleteManagedServiceXRef(xRef.ServiceDefinitionID, xRef.TargetID, xRef.TargetTypeFlags)
            Else
                Execute("INSERT INTO managedservicexref (ServiceDefinitionID, TargetID, TargetTypeFlags, SearchID, ApplyCount) VALUES (@def, @target, @type, @search, @count) " &
                        "ON DUPLICATE KEY UPDATE SearchID = VALUES(SearchID), ApplyCount = VALUES(ApplyCount)",
                        "@def", xRef.ServiceDefinitionID, "@target", xRef.TargetID, "@type", CInt(xRef.TargetTypeFlags), "@search", xRef.SearchID, "@count", xRef.ApplyCount)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Marks the applied definitions deployed: from then on their type can no longer change.
    ''' </summary>
    Public Sub AssignManagedServices(xRefs As List(Of ManagedServiceXRef)) Implements IManagedServiceRepository.AssignManagedServices
        For Each id In xRefs.Where(Function(r) r.ApplyCount > 0).Select(Function(r) r.ServiceDefinitionID).Distinct()
            Execute("UPDATE managedservicedefinitions SET IsDeployed = 1 WHERE ServiceDefinitionID = @def", "@def", id)
        Next
    End Sub

    Public Sub DeleteManagedServiceXRef(serviceDefinitionID As Integer, targetID As Integer, targetTypeFlags As ManagedTypeFlags) Implements IManagedServiceRepository.DeleteManagedServiceXRef
        Execute("DELETE FROM managedservicexref WHERE ServiceDefinitionID = @def AND TargetID = @target AND TargetTypeFlags = @type",
                "@def", serviceDefinitionID, "@target", targetID, "@type", CInt(targetTypeFlags))
    End Sub
#End Region

#Region "Client, group, location and contact views"
    ''' <summary>
    ''' The services reaching a client, one per definition and way: applied to the client
    ''' (ST_Script, its quantity), to its locations (ST_Location, the quantities summed), and through
    ''' groups to its computers (ST_Internal), contacts (ST_Contact) and network devices
    ''' (ST_NetworkDevice), counted.
    ''' </summary>
    Public Function GetMasterServicesForClient(clientID As Integer) As Dictionary(Of BaseServiceKey, MasterService) Implements IManagedServiceRepository.GetMasterServicesForClient
        Dim sql As String =
            "SELECT " & DefinitionColumns & ", @script AS Kind, SUM(x.ApplyCount) AS Cnt FROM managedservicexref x JOIN managedservicedefinitions d ON d.ServiceDefinitionID = x.ServiceDefinitionID " &
            "WHERE x.TargetTypeFlags = @script AND x.TargetID = @client GROUP BY d.ServiceDefinitionID " &
            "UNION ALL SELECT " & DefinitionColumns & ", @location, SUM(x.ApplyCount) FROM managedservicexref x JOIN managedservicedefinitions d ON d.ServiceDefinitionID = x.ServiceDefinitionID " &
            "JOIN locations l ON l.LocationID = x.TargetID WHERE x.TargetTypeFlags = @location AND l.ClientID = @client GROUP BY d.ServiceDefinitionID " &
            "UNION ALL SELECT " & DefinitionColumns & ", @internal, COUNT(DISTINCT c.ComputerID) FROM managedservicexref x JOIN managedservicedefinitions d ON d.ServiceDefinitionID = x.ServiceDefinitionID " &
            "JOIN subgroups sg ON sg.GroupID = x.TargetID JOIN computers c ON c.ComputerID = sg.ComputerID " &
            "WHERE x.TargetTypeFlags = @group AND c.ClientID = @client AND (x.SearchID = 0 OR EXISTS (SELECT 1 FROM searches s WHERE s.SearchID = x.SearchID AND s.ComputerID = c.ComputerID)) GROUP BY d.ServiceDefinitionID " &
            "UNION ALL SELECT " & DefinitionColumns & ", @contact, COUNT(DISTINCT ct.ContactID) FROM managedservicexref x JOIN managedservicedefinitions d ON d.ServiceDefinitionID = x.ServiceDefinitionID " &
            "JOIN subgroupscontacts sc ON sc.groupID = x.TargetID JOIN contacts ct ON ct.ContactID = sc.contactID " &
            "WHERE x.TargetTypeFlags = @group AND ct.ClientID = @client GROUP BY d.ServiceDefinitionID " &
            "UNION ALL SELECT " & DefinitionColumns & ", @netdevice, COUNT(DISTINCT n.DeviceID) FROM managedservicexref x JOIN managedservicedefinitions d ON d.ServiceDefinitionID = x.ServiceDefinitionID " &
            "JOIN subgroupsnetworkdevices sn ON sn.groupID = x.TargetID JOIN networkdevices n ON n.DeviceID = sn.deviceID JOIN locations l ON l.LocationID = n.LocationID " &
            "WHERE x.TargetTypeFlags = @group AND l.ClientID = @client GROUP BY d.ServiceDefinitionID"
        Dim result As New Dictionary(Of BaseServiceKey, MasterService)
        For Each row As DataRow In Query(sql, "@client", clientID, "@group", CInt(ManagedTypeFlags.Group),
                                         "@script", CInt(ManagedTypeFlags.ST_Script), "@location", CInt(ManagedTypeFlags.ST_Location),
                                         "@internal", CInt(ManagedTypeFlags.ST_Internal), "@contact", CInt(ManagedTypeFlags.ST_Contact),
                                         "@netdevice", CInt(ManagedTypeFlags.ST_NetworkDevice)).Rows
            Dim ms As New MasterService
            ms.PopulateDefinition(row)
            ms.ServiceType = CType(Number(row, "Kind"), ManagedTypeFlags)
            ms.Count = CInt(Val(Text(row, "Cnt")))
            result(ms.ServiceKey) = ms
        Next
        Return result
    End Function

    ''' <summary>
    ''' The definitions applied to a group, with the group's quantity and search.
    ''' </summary>
    Public Function GetMasterServicesForGroup(groupID As Integer) As Dictionary(Of Integer, MasterServiceDefinition) Implements IManagedServiceRepository.GetMasterServicesForGroup
        Dim result As New Dictionary(Of Integer, MasterServiceDefinition)
        For Each row As DataRow In Query("SELECT " & DefinitionColumns & ", x.SearchID, x.ApplyCount, sc.Name AS SearchName FROM managedservicexref x " &
                                         "JOIN managedservicedefinitions d ON d.ServiceDefinitionID = x.ServiceDefinitionID LEFT JOIN sensorchecks sc ON sc.SensID = x.SearchID " &
                                         "WHERE x.TargetTypeFlags = @group AND x.TargetID = @id ORDER BY d.Name", "@group", CInt(ManagedTypeFlags.Group), "@id", groupID).Rows
            Dim def = ToMasterDefinition(row)
            def.SearchID = Number(row, "SearchID")
            def.SearchName = Text(row, "SearchName")
            def.Count = Number(row, "ApplyCount")
            result(def.ServiceDefinitionID) = def
        Next
        Return result
    End Function

    ''' <summary>
    ''' The client's locations that have services applied.
    ''' </summary>
    Public Function GetLocationsWithServices(clientID As Integer) As Dictionary(Of Integer, MasterLocation) Implements IManagedServiceRepository.GetLocationsWithServices
        Dim result As New Dictionary(Of Integer, MasterLocation)
        For Each row As DataRow In Query("SELECT l.LocationID, l.Name FROM locations l WHERE l.ClientID = @client AND EXISTS " &
                                         "(SELECT 1 FROM managedservicexref x WHERE x.TargetTypeFlags = @location AND x.TargetID = l.LocationID) ORDER BY l.Name",
                                         "@client", clientID, "@location", CInt(ManagedTypeFlags.ST_Location)).Rows
            Dim location As New MasterLocation(row)
            location.LocationName = Text(row, "Name")
            result(location.LocationID) = location
        Next
        Return result
    End Function

    Public Function GetServicesForLocation(locationID As Integer) As BindingList(Of DetailManagedService) Implements IManagedServiceRepository.GetServicesForLocation
        Dim result As New BindingList(Of DetailManagedService)
        For Each row As DataRow In Query("SELECT " & DefinitionColumns & ", x.ApplyCount FROM managedservicexref x JOIN managedservicedefinitions d ON d.ServiceDefinitionID = x.ServiceDefinitionID " &
                                         "WHERE x.TargetTypeFlags = @location AND x.TargetID = @id ORDER BY d.Name", "@location", CInt(ManagedTypeFlags.ST_Location), "@id", locationID).Rows
            Dim detail As New DetailManagedService
            FillDetail(detail, row)
            result.Add(detail)
        Next
        Return result
    End Function

    ''' <summary>
    ''' The client's contacts that belong to a group with services applied.
    ''' </summary>
    Public Function GetMasterContactsWithServices(clientID As Integer) As Dictionary(Of Integer, MasterContact) Implements IManagedServiceRepository.GetMasterContactsWithServices
        Dim result As New Dictionary(Of Integer, MasterContact)
        For Each row As DataRow In Query("SELECT DISTINCT ct.ContactID, ct.FirstName, ct.LastName, ct.Email FROM contacts ct JOIN subgroupscontacts sc ON sc.contactID = ct.ContactID " &
                                         "JOIN managedservicexref x ON x.TargetID = sc.groupID AND x.TargetTypeFlags = @group WHERE ct.ClientID = @client ORDER BY ct.LastName, ct.FirstName",
                                         "@client", clientID, "@group", CInt(ManagedTypeFlags.Group)).Rows
            Dim contact As New MasterContact With {.ContactID = Number(row, "ContactID"), .FirstName = Text(row, "FirstName"),
                                                   .LastName = Text(row, "LastName"), .Email = Text(row, "Email")}
            result(contact.ContactID) = contact
        Next
        Return result
    End Function

    ''' <summary>
    ''' The services reaching a contact through its groups.
    ''' </summary>
    Public Function GetServicesForContact(contactID As Integer) As BindingList(Of DetailManagedService) Implements IManagedServiceRepository.GetServicesForContact
        Dim result As New BindingList(Of DetailManagedService)
        For Each row As DataRow In Query("SELECT " & DefinitionColumns & ", x.ApplyCount, g.GroupID, g.Name AS GroupName FROM subgroupscontacts sc " &
                                         "JOIN managedservicexref x ON x.TargetID = sc.groupID AND x.TargetTypeFlags = @group JOIN managedservicedefinitions d ON d.ServiceDefinitionID = x.ServiceDefinitionID " &
                                         "LEFT JOIN mastergroups g ON g.GroupID = sc.groupID WHERE sc.contactID = @id ORDER BY d.Name",
                                         "@group", CInt(ManagedTypeFlags.Group), "@id", contactID).Rows
            Dim detail As New DetailManagedService
            FillDetail(detail, row)
            result.Add(detail)
        Next
        Return result
    End Function
#End Region

#Region "Targets of one definition in a client"
    ''' <summary>
    ''' The client's computers a definition reaches: members of the groups it is applied to (limited
    ''' to the group's search) with ReachGroups, computers of the client or locations it is applied
    ''' to with ReachClientAndLocations.
    ''' </summary>
    Public Function GetComputersForServiceDef(serviceDefinitionID As Integer, clientID As Integer, reach As Integer) As BindingList(Of DetailComputerService) Implements IManagedServiceRepository.GetComputersForServiceDef
        Dim parts As New List(Of String)
        If (reach And ReachGroups) <> 0 Then
            parts.Add("SELECT " & DefinitionColumns & ", x.ApplyCount, c.ComputerID, c.Name AS ItemName, g.GroupID, g.Name AS GroupName FROM managedservicexref x " &
                      "JOIN managedservicedefinitions d ON d.ServiceDefinitionID = x.ServiceDefinitionID JOIN subgroups sg ON sg.GroupID = x.TargetID " &
                      "JOIN computers c ON c.ComputerID = sg.ComputerID LEFT JOIN mastergroups g ON g.GroupID = x.TargetID " &
                      "WHERE x.ServiceDefinitionID = @def AND x.TargetTypeFlags = @group AND c.ClientID = @client " &
                      "AND (x.SearchID = 0 OR EXISTS (SELECT 1 FROM searches s WHERE s.SearchID = x.SearchID AND s.ComputerID = c.ComputerID))")
        End If
        If (reach And ReachClientAndLocations) <> 0 Then
            parts.Add("SELECT " & DefinitionColumns & ", x.ApplyCount, c.ComputerID, c.Name, 0, '' FROM managedservicexref x " &
                      "JOIN managedservicedefinitions d ON d.ServiceDefinitionID = x.ServiceDefinitionID " &
                      "JOIN computers c ON (x.TargetTypeFlags = @script AND c.ClientID = x.TargetID) OR (x.TargetTypeFlags = @location AND c.LocationID = x.TargetID) " &
                      "WHERE x.ServiceDefinitionID = @def AND c.ClientID = @client")
        End If
        Dim result As New BindingList(Of DetailComputerService)
        For Each row In TargetRows(parts, serviceDefinitionID, clientID)
            Dim detail As New DetailComputerService With {.ComputerID = Number(row, "ComputerID"), .ComputerName = Text(row, "ItemName")}
            FillDetail(detail, row)
            result.Add(detail)
        Next
        Return result
    End Function

    ''' <summary>
    ''' The client's locations a definition is applied to, with their quantities.
    ''' </summary>
    Public Function GetLocationsForServiceDef(serviceDefinitionID As Integer, clientID As Integer) As BindingList(Of DetailLocationService) Implements IManagedServiceRepository.GetLocationsForServiceDef
        Dim result As New BindingList(Of DetailLocationService)
        For Each row As DataRow In Query("SELECT " & DefinitionColumns & ", x.ApplyCount, l.LocationID, l.Name AS LocationName FROM managedservicexref x " &
                                         "JOIN managedservicedefinitions d ON d.ServiceDefinitionID = x.ServiceDefinitionID JOIN locations l ON l.LocationID = x.TargetID " &
                                         "WHERE x.ServiceDefinitionID = @def AND x.TargetTypeFlags = @location AND l.ClientID = @client ORDER BY l.Name",
                                         "@def", serviceDefinitionID, "@location", CInt(ManagedTypeFlags.ST_Location), "@client", clientID).Rows
            Dim detail As New DetailLocationService With {.LocationID = Number(row, "LocationID"), .LocationName = Text(row, "LocationName")}
            FillDetail(detail, row)
            result.Add(detail)
        Next
        Return result
    End Function

    Public Function GetContactsForServiceDef(serviceDefinitionID As Integer, clientID As Integer, reach As Integer) As BindingList(Of DetailContactService) Implements IManagedServiceRepository.GetContactsForServiceDef
        Dim parts As New List(Of String)
        If (reach And ReachGroups) <> 0 Then
            parts.Add("SELECT " & DefinitionColumns & ", x.ApplyCount, ct.ContactID, ct.FirstName, ct.LastName, ct.Email, g.GroupID, g.Name AS GroupName FROM managedservicexref x " &
                      "JOIN managedservicedefinitions d ON d.ServiceDefinitionID = x.ServiceDefinitionID JOIN subgroupscontacts sc ON sc.groupID = x.TargetID " &
                      "JOIN contacts ct ON ct.ContactID = sc.contactID LEFT JOIN mastergroups g ON g.GroupID = x.TargetID " &
                      "WHERE x.ServiceDefinitionID = @def AND x.TargetTypeFlags = @group AND ct.ClientID = @client")
        End If
        If (reach And ReachClientAndLocations) <> 0 Then
            parts.Add("SELECT " & DefinitionColumns & ", x.ApplyCount, ct.ContactID, ct.FirstName, ct.LastName, ct.Email, 0, '' FROM managedservicexref x " &
                      "JOIN managedservicedefinitions d ON d.ServiceDefinitionID = x.ServiceDefinitionID " &
                      "JOIN contacts ct ON (x.TargetTypeFlags = @script AND ct.ClientID = x.TargetID) OR (x.TargetTypeFlags = @location AND ct.LocationID = x.TargetID) " &
                      "WHERE x.ServiceDefinitionID = @def AND ct.ClientID = @client")
        End If
        Dim result As New BindingList(Of DetailContactService)
        For Each row In TargetRows(parts, serviceDefinitionID, clientID)
            Dim detail As New DetailContactService With {.ContactID = Number(row, "ContactID"), .FirstName = Text(row, "FirstName"),
                                                         .LastName = Text(row, "LastName"), .Email = Text(row, "Email")}
            FillDetail(detail, row)
            result.Add(detail)
        Next
        Return result
    End Function

    Public Function GetNetworkDevicesForServiceDef(serviceDefinitionID As Integer, clientID As Integer, reach As Integer) As BindingList(Of DetailNetworkDeviceService) Implements IManagedServiceRepository.GetNetworkDevicesForServiceDef
        Dim parts As New List(Of String)
        If (reach And ReachGroups) <> 0 Then
            parts.Add("SELECT " & DefinitionColumns & ", x.ApplyCount, n.DeviceID, n.Name AS ItemName, g.GroupID, g.Name AS GroupName FROM managedservicexref x " &
                      "JOIN managedservicedefinitions d ON d.ServiceDefinitionID = x.ServiceDefinitionID JOIN subgroupsnetworkdevices sn ON sn.groupID = x.TargetID " &
                      "JOIN networkdevices n ON n.DeviceID = sn.deviceID JOIN locations l ON l.LocationID = n.LocationID LEFT JOIN mastergroups g ON g.GroupID = x.TargetID " &
                      "WHERE x.ServiceDefinitionID = @def AND x.TargetTypeFlags = @group AND l.ClientID = @client")
        End If
        If (reach And ReachClientAndLocations) <> 0 Then
            parts.Add("SELECT " & DefinitionColumns & ", x.ApplyCount, n.DeviceID, n.Name, 0, '' FROM managedservicexref x " &
                      "JOIN managedservicedefinitions d ON d.ServiceDefinitionID = x.ServiceDefinitionID JOIN networkdevices n JOIN locations l ON l.LocationID = n.LocationID " &
                      "WHERE x.ServiceDefinitionID = @def AND l.ClientID = @client AND ((x.TargetTypeFlags = @script AND x.TargetID = l.ClientID) OR (x.TargetTypeFlags = @location AND x.TargetID = l.LocationID))")
        End If
        Dim result As New BindingList(Of DetailNetworkDeviceService)
        For Each row In TargetRows(parts, serviceDefinitionID, clientID)
            Dim detail As New DetailNetworkDeviceService With {.NetworkDeviceID = Number(row, "DeviceID"), .NetworkDeviceName = Text(row, "ItemName")}
            FillDetail(detail, row)
            result.Add(detail)
        Next
        Return result
    End Function

    Private Function TargetRows(parts As List(Of String), serviceDefinitionID As Integer, clientID As Integer) As IEnumerable(Of DataRow)
        If parts.Count = 0 Then Return New List(Of DataRow)
        Return Query(String.Join(" UNION ALL ", parts), "@def", serviceDefinitionID, "@client", clientID, "@group", CInt(ManagedTypeFlags.Group),
                     "@script", CInt(ManagedTypeFlags.ST_Script), "@location", CInt(ManagedTypeFlags.ST_Location)).Rows.Cast(Of DataRow)()
    End Function
#End Region

#Region "Audit"
    Private Shared Function TargetText(targetType As ManagedTypeFlags, targetID As Integer) As String
        Select Case targetType
            Case ManagedTypeFlags.Group : Return "Group " & targetID
            Case ManagedTypeFlags.ST_Location : Return "Location " & targetID
            Case Else : Return "Client " & targetID
        End Select
    End Function

    Public Sub Audit_ApplyManagedService(serviceName As String, targetType As ManagedTypeFlags, targetID As Integer, serviceDefinitionID As Integer) Implements IManagedServiceRepository.Audit_ApplyManagedService
        g_Audit.AuditAction(String.Format("Managed Service '{0}' applied to {1}", serviceName, TargetText(targetType, targetID)), EvvaLinCommon.Auditing.Actions.Added, serviceDefinitionID)
    End Sub

    Public Sub Audit_RemoveManagedService(serviceName As String, targetType As ManagedTypeFlags, targetID As Integer, serviceDefinitionID As Integer) Implements IManagedServiceRepository.Audit_RemoveManagedService
        g_Audit.AuditAction(String.Format("Managed Service '{0}' removed from {1}", serviceName, TargetText(targetType, targetID)), EvvaLinCommon.Auditing.Actions.Modified, serviceDefinitionID)
    End Sub

    Public Sub Audit_CreateManagedServiceDef(serviceName As String, serviceDefinitionID As Integer) Implements IManagedServiceRepository.Audit_CreateManagedServiceDef
        g_Audit.AuditAction(String.Format("Managed Service Definition '{0}' created", serviceName), EvvaLinCommon.Auditing.Actions.Added, serviceDefinitionID)
    End Sub

    Public Sub Audit_UpdateManagedServiceForLocations(clientID As Integer, serviceDefinitionID As Integer) Implements IManagedServiceRepository.Audit_UpdateManagedServiceForLocations
        g_Audit.AuditAction(String.Format("Managed Service {0} quantities updated for the locations of Client {1}", serviceDefinitionID, clientID), EvvaLinCommon.Auditing.Actions.Modified, serviceDefinitionID)
    End Sub
#End Region

End Class
