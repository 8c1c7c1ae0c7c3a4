Imports EvvaLin.Interfaces

Namespace EvvaLinConnection
    Partial Public MustInherit Class BaseConnection
        ''' <summary>
        ''' The server name the connection reports (set by the subclasses).
        ''' </summary>
        Protected _serverName As String

        ''' <summary>
        ''' Logs a statement with the time it took (debug log).
        ''' </summary>
        Protected Sub LogSQL(query As IParameterizedQuery, elapsed As TimeSpan)
            If Logger Is Nothing OrElse query Is Nothing Then Return
            Logger.Debug("SQL {0} ms: {1}", CLng(elapsed.TotalMilliseconds).ToString(), If(query.Query, ""))
        End Sub
    End Class
End Namespace
