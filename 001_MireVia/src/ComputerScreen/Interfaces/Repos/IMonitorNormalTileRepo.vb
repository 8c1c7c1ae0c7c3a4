' Supplies the numbers a computer's normal-size monitor tile shows. Each figure comes as a
' blocking call and a Task-returning twin, and both take the same computer id.
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports EvvaLinCommon.ManagedEnums
Imports MireVia.ComputerScreen.Interfaces.Models
Imports MireVia.ComputerScreen.ViewModels.Monitors

Namespace ComputerScreen.Interfaces.Repos
Public Interface IMonitorNormalTileRepo
    Function GetDataCollectingCount(computerId As Integer) As Integer
    Function GetDataCollectingCountAsync(computerId As Integer) As Task(Of Integer)
    Function GetRemoteMonitorCountAsync(computerId As Integer) As Task(Of Integer)
    Function GetRemoteMonitorCount(computerId As Integer) As Integer
    ''' <summary>
    ''' All per-state counts come back together in one IMonitorStateCounts object instead of one
    ''' call per state.
    ''' </summary>
    Function GetStateCounts(computerId As Integer) As ComputerScreen.Interfaces.Models.IMonitorStateCounts
    Function GetStateCountsAsync(computerId As Integer) As Task(Of ComputerScreen.Interfaces.Models.IMonitorStateCounts)

End Interface
End Namespace
