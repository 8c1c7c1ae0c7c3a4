''' <summary>
''' Reads client data through objdbfrm, giving the distinct computer IDs belonging to one client and
''' the cached client list. Both return an empty list when no database object is set.
''' </summary>
Module modClients
    Friend Function getComputerIDsFromClient(ByVal clientID As Integer) As ArrayList
        If objdbfrm Is Nothing Then Return New ArrayList
        Return objdbfrm.GetValues("select distinct ComputerID from computers where ClientID='" & clientID & "'")
    End Function

    Friend Function getClientsList() As ArrayList
        If objdbfrm Is Nothing Then Return New ArrayList
        Return objCache.ClientList
    End Function

End Module
