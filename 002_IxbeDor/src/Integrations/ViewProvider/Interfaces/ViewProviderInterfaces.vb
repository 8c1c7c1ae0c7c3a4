Namespace Integrations.ViewProvider.Interfaces
    ''' <summary>
    ''' An add-on view the console can host: its title, and the data context it is shown with,
    ''' created for the add-on host the console passes.
    ''' </summary>
    Public Interface IViewProvider(Of TView, TDataContext)
        Function GetViewTitle() As String
        Function CreateView() As TView
        Function CreateDataContext(pluginHost As Object) As TDataContext
    End Interface

    ''' <summary>
    ''' The data context of an add-on's monitor view on the maximized monitors tile: it loads a
    ''' computer's monitors for a filter and counts them per filter.
    ''' </summary>
    Public Interface IMaxMonitorTileDataContext
        Enum MonitorTileFilters
            All
            Success
            Warning
            Failed
            Installing
            DataCollectionOnly
        End Enum

        Function UpdateAsync(computerId As Integer, filter As MonitorTileFilters) As Task
        Function GetFilterCountAsync(computerId As Integer, filter As MonitorTileFilters) As Task(Of Integer)
    End Interface
End Namespace
