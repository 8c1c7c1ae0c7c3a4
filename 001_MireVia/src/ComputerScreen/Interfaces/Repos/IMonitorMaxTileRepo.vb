' Supplies a computer's monitors for the large tile, as a blocking call and as a Task-based call.
Imports MireVia.ComputerScreen.Interfaces.Models

Namespace ComputerScreen.Interfaces.Repos
Public Interface IMonitorMaxTileRepo
    Function GetMonitors(computerId As Integer) As IEnumerable(Of IMonitor)
    Function GetMonitorsAsync(computerId As Integer) As Task(Of IEnumerable(Of IMonitor))

End Interface
End Namespace
