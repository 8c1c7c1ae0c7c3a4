''' <summary>
''' Loads the MySQL client library up front, so that a missing or wrong copy is reported at start
''' and not at the first query.
''' </summary>
Public NotInheritable Class MySqlDataLoader
    Private Sub New()
    End Sub

    Public Shared ReadOnly Property LoadedVersion As Version

    Public Shared Sub Load(throwOnError As Boolean)
        Try
            Dim asm As Reflection.Assembly = GetType(MySql.Data.MySqlClient.MySqlConnection).Assembly
            _LoadedVersion = asm.GetName().Version
            LogEvent("MySql.Data " & _LoadedVersion.ToString() & " loaded from " & asm.Location)
        Catch ex As Exception
            If throwOnError Then Throw
            LogEvent("MySql.Data could not be loaded: " & ex.Message)
        End Try
    End Sub
End Class
