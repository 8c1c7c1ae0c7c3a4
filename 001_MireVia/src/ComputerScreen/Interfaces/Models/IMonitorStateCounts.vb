' Monitor totals per state, as returned by the normal tile repository.
Namespace ComputerScreen.Interfaces.Models
Public Interface IMonitorStateCounts
    ReadOnly Property SuccessCount As Integer
    ReadOnly Property FailCount As Integer
    ReadOnly Property WarningCount As Integer
    ReadOnly Property InstallingCount As Integer
    ''' <summary>
    ''' The interface does not tie TotalCount to the sum of the other counts.
    ''' </summary>
    ReadOnly Property TotalCount As Integer
    ReadOnly Property DataCollectingCount As Integer

End Interface
End Namespace
