''' <summary>
''' Searches (sensorchecks rows): what kind of objects a search returns (QueryType), the values
''' of modEnums.SearchTypes and of the Searches tree (frmMain.FillSearches).
''' </summary>
Module modSearch
    Public Enum QueryType
        Action = 0
        Trend = 3
        Computers = 4
        NetworkDevices = 20
        Contacts = 21
        MobileDevices = 22
        ''' <summary>The name under which clsCache loads the computer searches.</summary>
        Locations = 4
    End Enum
End Module
