Partial Public Class LTTreeViewItem

    ''' <summary>
    ''' What a node of the patch trees stands for (the Type property). The patch client tree names
    ''' its nodes Global/Client/Location/Group and the patch dashboards read them back as
    ''' RootItem/ClientItem/LocationItem/ComputerGroupItem, so each pair shares one value.
    ''' </summary>
    Public Enum TreeViewItemType
        RootItem = 0
        ClientItem = 1
        LocationItem = 2
        ComputerGroupItem = 3
        [Global] = RootItem
        Client = ClientItem
        Location = LocationItem
        Group = ComputerGroupItem
    End Enum

    ''' <summary>
    ''' The GroupType of a node: the mastergroups.GroupType values (modEnums.GroupTypes).
    ''' </summary>
    Public Enum TreeViewItemGroupType
        Patching = GroupTypes.Patching
    End Enum

    ''' <summary>
    ''' What a search result of the group pickers is (its values are those of TreeViewItemType).
    ''' </summary>
    Public Enum SearchResultType
        Clients = TreeViewItemType.Client
        Locations = TreeViewItemType.Location
        Groups = TreeViewItemType.Group
        Client = Clients
        Location = Locations
        Group = Groups
    End Enum

End Class
