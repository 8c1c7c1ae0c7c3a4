''' <summary>
''' Computer ID lookups for a group (through SubGroupwchildren), for a saved search, or for every
''' computer, each returned as an ArrayList from objdbfrm.GetValues; the group list comes from
''' objCache.
''' </summary>
Module modGroups

    Friend Function getComputerIDsFromGroup(groupID As Integer) As ArrayList
        Return objdbfrm.GetValues("select ComputerID from SubGroupwchildren where GroupID=" & groupID & "")
    End Function

    Friend Function getGroupsList() As ArrayList
        Return objCache.GroupList
    End Function

    Friend Function getComputerIDsFromSearch(SearchID As Integer) As ArrayList
        Return objdbfrm.GetValues("select ComputerID From Searches Where SearchID=" & SearchID)
    End Function

    Friend Function getAllComputerIDs() As ArrayList
        Return objdbfrm.GetValues("select ComputerID from Computers;")
    End Function

End Module
