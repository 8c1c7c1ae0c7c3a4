Imports Devart.data.mysql

''' <summary>
''' Each helper casts to MySqlCommand, so any other IDbCommand type throws InvalidCastException.
''' </summary>
Public Module IDbCommandExtensions
    Public Function GetLastInsertedId(command As IDbCommand) As Long
        Return CType(command, MySqlCommand).InsertId
    End Function

    Public Sub SetFetchAll(command As IDbCommand, value As Boolean)
        CType(command, MySqlCommand).FetchAll = value
    End Sub

    Public Function GetFetchAll(command As IDbCommand) As Boolean
        Return CType(command, MySqlCommand).FetchAll
    End Function
End Module
