Namespace EvvaLin.Interfaces
    ''' <summary>
    ''' The kind of object a tree node, menu or command targets.
    ''' </summary>
    Public Enum ManagedType
        None = 0
        Client = 1
        Location = 2
        Computer = 3
        Group = 4
        NetworkDevice = 5
        Contact = 6
        Search = 7
        Script = 8
        Dataview = 9
        SearchFolder = 10
        Report = 11
        Site = 12
        Root = 13
        ' A client as the client tree's menus name it (the client commands take it as Client).
        TreeGroup = Client
        tGroup = 15
        SubGroup = 16
        ComputerGroup = 17
        AgentGroup = 18
        NetworkDeviceGroup = 19
        Groups = 20
        Locations = 21
        Dataviews = 22
        Searches_1 = 23
        Search_Folder = 24
        EvvaLin_Location = 25
        EvvaLin_Client = 26
        All = 27
        Unknown = 28
    End Enum
End Namespace
