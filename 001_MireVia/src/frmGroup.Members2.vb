''' <summary>
''' The member lists of the group window (computers, network devices, contacts) and its status
''' gauges, read when their tab is first shown.
''' </summary>
Partial Public Class frmGroup

    ''' <summary>
    ''' Sets up a member list of the group once, then reads it.
    ''' </summary>
    Private Sub LoadMemberList(ByVal list As LabListView, ByVal settingsName As String, ByVal fields As String(), ByVal columns As String(), ByVal body As String, ByVal idColumn As String, ByVal where As String)
        With list
            If .m_objdb Is Nothing Then
                .m_objdb = objDB
                .SettingsName = settingsName
                .FieldList = New ArrayList(fields)
                .ColumnList = New ArrayList(columns)
                .HiddenList = New ArrayList
                .SQLBody = body
                .IDColumn = idColumn
                .SortField = columns(0)
            End If
            .SQLWhere = where
            .RefreshList()
        End With
    End Sub

    Private Sub LoadComputerMembers()
        LoadMemberList(ComputersListView, "Group Computers",
            {"computers.ComputerID", "computers.Name as `Computer Name`", "clients.Name as `Client Name`", "locations.Name as `Location Name`", "computers.OS as `Operating System`", "computers.LastContact as `Last Contact`"},
            {"Computer Name", "Client Name", "Location Name", "Operating System", "Last Contact"},
            "from subgroupwchildren join computers on computers.ComputerID=subgroupwchildren.ComputerID left join clients on clients.ClientID=computers.ClientID left join locations on locations.LocationID=computers.LocationID",
            "computers.ComputerID", "subgroupwchildren.GroupID=" & m_GroupID)
    End Sub

    Private Sub LoadNetworkDeviceMembers()
        LoadMemberList(NetworkDevicesListView, "Group Network Devices",
            {"networkdevices.DeviceID", "networkdevices.Name as `Device Name`", "networkdevices.IPAddress as `IP Address`", "locations.Name as `Location Name`", "networkdevices.LastContact as `Last Contact`"},
            {"Device Name", "IP Address", "Location Name", "Last Contact"},
            "from subgroupsnetworkdevices join networkdevices on networkdevices.DeviceID=subgroupsnetworkdevices.deviceID left join locations on locations.LocationID=networkdevices.LocationID",
            "networkdevices.DeviceID", "subgroupsnetworkdevices.groupID=" & m_GroupID)
    End Sub

    Private Sub LoadContactMembers()
        LoadMemberList(ContactsListView, "Group Contacts",
            {"contacts.ContactID", "CONCAT(contacts.FirstName;;' ';;contacts.LastName) as `Contact Name`", "clients.Name as `Client Name`", "contacts.Email as `Email`", "contacts.Phone as `Phone`"},
            {"Contact Name", "Client Name", "Email", "Phone"},
            "from subgroupscontacts join contacts on contacts.ContactID=subgroupscontacts.contactID left join clients on clients.ClientID=contacts.ClientID",
            "contacts.ContactID", "subgroupscontacts.groupID=" & m_GroupID)
    End Sub

    ''' <summary>
    ''' The status gauges of the group's computers (scope 4: a group), started once.
    ''' </summary>
    Private Sub LoadGroupStatus()
        If UcStatus1.IsActive Then Exit Sub
        UcStatus1.SetID(m_GroupID, 4)
        UcStatus1.StartDisplay(objdbtmr)
        If g_Permissions.AllowSaveStatus Then UcStatus1.MakeEditable()
    End Sub

End Class
