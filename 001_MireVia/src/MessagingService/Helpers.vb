' Resolves the display name of a computer, client or location from its numeric id. It checks the
' shared in-memory cache first, and on a miss it queries the matching table through a new
' connection. The two lookup dictionaries map each target type to its table and key column. Both
' must hold an entry for every type GetName accepts, or building the query throws a
' KeyNotFoundException.
Imports EvvaLinCommon
Imports MireVia.EvvaLinConnection

Namespace MessagingService

  Public NotInheritable Class Helpers

    Private Sub New()
    End Sub

    Private Shared ReadOnly tableLookups As Dictionary(Of Constants.TargetTypes, String) = New Dictionary(Of Constants.TargetTypes, String) From {
      {Constants.TargetTypes.Computer, "computers"},
      {Constants.TargetTypes.Client, "clients"},
      {Constants.TargetTypes.Location, "locations"}
    }

    Private Shared ReadOnly pkLookups As Dictionary(Of Constants.TargetTypes, String) = New Dictionary(Of Constants.TargetTypes, String) From {
      {Constants.TargetTypes.Computer, "ComputerID"},
      {Constants.TargetTypes.Client, "ClientID"},
      {Constants.TargetTypes.Location, "LocationID"}
    }

    Public Shared Function GetName(id As Integer, type As Constants.TargetTypes, Optional fallback As String = Nothing) As String
      ' Any other target type is rejected here, so cacheItem can never be Nothing at the
      ' ContainsKey check below.
      If {Constants.TargetTypes.Computer,
          Constants.TargetTypes.Client,
          Constants.TargetTypes.Location}.Contains(type) = False Then

        Throw New ArgumentException(NameOf(type))
      End If

      Dim cacheItem As Hashtable = Nothing

      Select Case type
        Case Constants.TargetTypes.Computer
          cacheItem = objCache.Computers
        Case Constants.TargetTypes.Client
          cacheItem = objCache.Clients
        Case Constants.TargetTypes.Location
          cacheItem = objCache.Locations
      End Select

      ' A cache hit returns the stored value as is. Nothing here writes a fetched name back into
      ' the cache.
      If cacheItem.ContainsKey(id) Then
        Return cacheItem(id)
      Else
        Dim factory As New EvvaLinConnectionFactory
        Using conn = factory.CreateConnection(objConfig)

          ' For example, Client with id 7 gives SELECT `clients`.`Name` AS `Name` FROM `clients`
          ' WHERE `ClientID` = 7;.
          Dim query = New EvvaLin.Interfaces.ParameterizedQuery With {
            .Query = String.Format("SELECT `{0}`.`Name` AS `Name` FROM `{0}` WHERE `{1}` = {2};", tableLookups(type), pkLookups(type), id)
          }

          Using ds = conn.ExecuteQuery(query)
            ' Only the first row's Name is used; an empty result falls through to logging and the
            ' fallback.
            If SqlHelper.IsDataSetPopulated(ds) Then
              Return ds.Tables(0).Rows(0).Field(Of String)("Name")

            End If
          End Using

        End Using
        modUtil.LogEvent($"MessagingService.Helpers.GetName: Unable to find data for {type} {id}")
        ' fallback defaults to Nothing, so callers that omit it get Nothing for an id that is not
        ' found.
        Return fallback
      End If
    End Function

  End Class
End Namespace
