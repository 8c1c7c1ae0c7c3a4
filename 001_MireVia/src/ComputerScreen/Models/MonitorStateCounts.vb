' Immutable bundle of monitor tallies by state, set once through the constructor and read through
' IMonitorStateCounts.
Imports MireVia.ComputerScreen.Interfaces.Models

Namespace ComputerScreen.Models
Public Class MonitorStateCounts
    Implements IMonitorStateCounts

    Private _failCount As Integer
    Private _installingCount As Integer
    Private _successCount As Integer
    Private _warningCount As Integer
    Private _totalCount As Integer
    Private _dataCollectingCount As Integer

    ''' <summary>
    ''' Every count defaults to 0, and positional arguments follow this order, not the field order.
    ''' For example, New MonitorStateCounts(3, 1) gives SuccessCount 3, WarningCount 1 and zero for
    ''' the rest.
    ''' </summary>
    Public Sub New(Optional successCount As Integer = 0,
                   Optional warningCount As Integer = 0,
                   Optional failCount As Integer = 0,
                   Optional installingCount As Integer = 0,
                   Optional totalCount As Integer = 0,
                   Optional dataCollectionCount As Integer = 0)
        _successCount = successCount
        _warningCount = warningCount
        _failCount = failCount
        _installingCount = installingCount
        ' TotalCount is stored as given rather than summed from the other counts, so in the call
        ' above it stays 0. Nothing checks it against the other counts or rejects negatives.
        _totalCount = totalCount
        ' The parameter is named dataCollectionCount but fills DataCollectingCount, so
        ' named-argument callers must use the parameter's spelling.
        _dataCollectingCount = dataCollectionCount
    End Sub

    Public ReadOnly Property FailCount As Integer Implements IMonitorStateCounts.FailCount
        Get
            Return _failCount
        End Get
    End Property

    Public ReadOnly Property InstallingCount As Integer Implements IMonitorStateCounts.InstallingCount
        Get
            Return _installingCount
        End Get
    End Property

    Public ReadOnly Property SuccessCount As Integer Implements IMonitorStateCounts.SuccessCount
        Get
            Return _successCount
        End Get
    End Property

    Public ReadOnly Property WarningCount As Integer Implements IMonitorStateCounts.WarningCount
        Get
            Return _warningCount
        End Get
    End Property

    Public ReadOnly Property TotalCount As Integer Implements IMonitorStateCounts.TotalCount
        Get
            Return _totalCount
        End Get
    End Property

    Public ReadOnly Property DataCollectingCount As Integer Implements IMonitorStateCounts.DataCollectingCount
        Get
            Return _dataCollectingCount
        End Get
    End Property
End Class
End Namespace
