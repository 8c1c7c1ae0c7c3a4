' Executes a full reload of the system cache from the database through a command key. Any failure
' is logged and swallowed, and the reload overlay is taken down.
Namespace Commands.SystemWide
    Public Class FullReloadSystemCacheCommand
        Inherits CommandBase
        Private ReadOnly _cache As clsCache
        Private ReadOnly _database As db

        Public Sub New(cache As clsCache, database As db)
            _cache = cache
            _database = database
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Reload System Cache"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.FullReloadSystemCacheCommandGuid
            End Get
        End Property

        ''' <summary>
        ''' The parameter is ignored; if the reload throws, the reload overlay is removed and the
        ''' exception is logged and swallowed.
        ''' </summary>
        Public Overrides Sub Execute(parameter As Object)
            Try
                ' The recorded cache dates are cleared first, so ReloadCache runs with no cache
                ' dates carried over from earlier loads.
                _cache.CurrentCacheDates = Nothing
                _cache.ReloadCache(_database)
            Catch ex As Exception
                _cache.RemoveReloadCacheOverlay()
                g_Logger.LogEvent($"Error in {CommandName} command. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
            End Try
        End Sub

    End Class
End Namespace
