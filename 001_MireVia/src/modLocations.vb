''' <summary>
''' Reads location data through objdbfrm: the computer IDs at one location, and a sorted list of
''' client and location names. Both return an empty ArrayList when objdbfrm is Nothing.
''' </summary>
Module modLocations

    Friend Function getComputerIDsFromLocation(ByVal locationID As Integer) As ArrayList
        If objdbfrm Is Nothing Then
            Return New ArrayList
        Else
            Return objdbfrm.GetValues("select distinct ComputerID from computers where LocationID='" & locationID & "'")
        End If
    End Function
    
    Friend Function getLocationsList() As ArrayList
        If objdbfrm Is Nothing Then
            Return New ArrayList
        Else
            ' Each value is client name, backslash, location name, NUL, then LocationID, and
            ' ClientWhere supplies the filter.
            Return objdbfrm.GetValues("select convert(concat(clients.Name,'\\',locations.Name,CHAR(0),LocationID) using utf8) from locations join clients using(ClientID) " & _
                                                                                                  ClientWhere("WHERE", False, "Clients", False, Nothing) & " order by clients.Name, locations.Name;")
        End If
    End Function

End Module
