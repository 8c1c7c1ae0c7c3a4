''' <summary>
''' Loads each command ID with its required level once at construction, then checks whether the
''' current user's command level meets a given command's level.
''' </summary>
Class clsCommandSecurity
    Dim Commands As Hashtable
    Sub New(ByRef objdb As db)
        Commands = objdb.GetRowsTable("Select ID,Level from RemoteCommands;")
        End Sub

    Friend Function GetCommandLevel(Command As Integer) As Integer
        Return CInt(Commands(Command.ToString))
        End Function

    Friend Function CheckCommand(Command As Integer) As Boolean
        Try
            Dim Level As Object = Commands(Command.ToString)
            ' A command with no table entry is allowed, while any error during lookup or
            ' conversion is caught and denies it.
            If Level Is Nothing Then Return True
            If g_Permissions.User.CommandLevel >= CInt(Level) Then Return True Else Return False
        Catch
            Return False
            End Try
        End Function
    End Class
