''' <summary>
''' Searches (sensorchecks rows): what kind of objects a search returns (QueryType).
''' </summary>
Module modSearch
    Public Enum QueryType
        Action = 0
        Trend = 3
        Computers = 4
        NetworkDevices = 20
        MobileDevices = 21
        Locations = 22
        Contacts = 23
    End Enum
End Module
