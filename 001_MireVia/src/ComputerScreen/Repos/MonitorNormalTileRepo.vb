Imports EvvaLin.Interfaces

Namespace ComputerScreen.Repos

    ''' <summary>
    ''' The counts of the monitors tile (normal size) for one computer, read from its monitors
    ''' (agents rows with a check action) the way the maximized tile's repository reads their
    ''' states: a negative fail count is a monitor still installing (state unknown), a positive
    ''' fail count a failing one, else a positive warning count a warning one, else a passing one.
    ''' </summary>
    Public Class MonitorNormalTileRepo
        Implements Interfaces.Repos.IMonitorNormalTileRepo

        Private Const StateCountsQuery As String = "SELECT COUNT(a.AgentID) AS TotalCount, " &
            "COALESCE(SUM(a.FailCount < 0), 0) AS InstallingCount, " &
            "COALESCE(SUM(a.FailCount > 0), 0) AS FailCount, " &
            "COALESCE(SUM(a.FailCount = 0 AND a.WarningCount > 0), 0) AS WarningCount, " &
            "COALESCE(SUM(a.FailCount = 0 AND a.WarningCount <= 0), 0) AS SuccessCount, " &
            "COUNT(DISTINCT dc.AgentID) AS DataCollectingCount " &
            "FROM `agents` a LEFT JOIN `datacollectors` dc ON a.AgentID = dc.AgentID " &
            "WHERE a.ComputerID = @computerId AND a.CheckAction <> 0;"
        Private Const DataCollectingCountQuery As String = "SELECT COUNT(DISTINCT a.AgentID) FROM `agents` a INNER JOIN `datacollectors` dc ON a.AgentID = dc.AgentID WHERE a.ComputerID = @computerId AND a.CheckAction <> 0;"
        Private Const RemoteMonitorCountQuery As String = "SELECT COUNT(a.AgentID) FROM `agents` a WHERE a.ComputerID = @computerId AND a.CheckAction <> 0;"

        Private ReadOnly _connectionFactory As EvvaLinCommon.IEvvaLinConnectionFactory
        Private ReadOnly _connectionSettings As EvvaLinCommon.IEvvaLinConnectionSettings

        ''' <summary>
        ''' Connects with the signed-in console's settings.
        ''' </summary>
        Public Sub New(connectionFactory As EvvaLinCommon.IEvvaLinConnectionFactory)
            Me.New(connectionFactory, objConfig)
        End Sub

        Public Sub New(connectionFactory As EvvaLinCommon.IEvvaLinConnectionFactory, connectionSettings As EvvaLinCommon.IEvvaLinConnectionSettings)
            If connectionFactory Is Nothing Then Throw New ArgumentNullException(NameOf(connectionFactory), $"{NameOf(connectionFactory)} cannot be null")
            If connectionSettings Is Nothing Then Throw New ArgumentNullException(NameOf(connectionSettings), $"{NameOf(connectionSettings)} cannot be null")
            _connectionFactory = connectionFactory
            _connectionSettings = connectionSettings
        End Sub

        Public Function GetStateCounts(computerId As Integer) As Interfaces.Models.IMonitorStateCounts Implements Interfaces.Repos.IMonitorNormalTileRepo.GetStateCounts
            Using data = Query(StateCountsQuery, computerId)
                If data Is Nothing OrElse data.Tables.Count = 0 OrElse data.Tables(0).Rows.Count = 0 Then Return New Models.MonitorStateCounts()
                Dim row = data.Tables(0).Rows(0)
                Return New Models.MonitorStateCounts(ToInt(row("SuccessCount")), ToInt(row("WarningCount")), ToInt(row("FailCount")),
                                                     ToInt(row("InstallingCount")), ToInt(row("TotalCount")), ToInt(row("DataCollectingCount")))
            End Using
        End Function

        Public Function GetStateCountsAsync(computerId As Integer) As Task(Of Interfaces.Models.IMonitorStateCounts) Implements Interfaces.Repos.IMonitorNormalTileRepo.GetStateCountsAsync
            Return Task.Run(Function() GetStateCounts(computerId))
        End Function

        Public Function GetDataCollectingCount(computerId As Integer) As Integer Implements Interfaces.Repos.IMonitorNormalTileRepo.GetDataCollectingCount
            Return Scalar(DataCollectingCountQuery, computerId)
        End Function

        Public Function GetDataCollectingCountAsync(computerId As Integer) As Task(Of Integer) Implements Interfaces.Repos.IMonitorNormalTileRepo.GetDataCollectingCountAsync
            Return Task.Run(Function() GetDataCollectingCount(computerId))
        End Function

        Public Function GetRemoteMonitorCount(computerId As Integer) As Integer Implements Interfaces.Repos.IMonitorNormalTileRepo.GetRemoteMonitorCount
            Return Scalar(RemoteMonitorCountQuery, computerId)
        End Function

        Public Function GetRemoteMonitorCountAsync(computerId As Integer) As Task(Of Integer) Implements Interfaces.Repos.IMonitorNormalTileRepo.GetRemoteMonitorCountAsync
            Return Task.Run(Function() GetRemoteMonitorCount(computerId))
        End Function

        Private Function Scalar(sql As String, computerId As Integer) As Integer
            Using data = Query(sql, computerId)
                If data Is Nothing OrElse data.Tables.Count = 0 OrElse data.Tables(0).Rows.Count = 0 Then Return 0
                Return ToInt(data.Tables(0).Rows(0)(0))
            End Using
        End Function

        Private Function Query(sql As String, computerId As Integer) As DataSet
            Dim parameters As IList(Of IQueryParameter) = New List(Of IQueryParameter) From {New QueryParameter("@computerId", computerId.ToString())}
            Using connection = _connectionFactory.CreateConnection(_connectionSettings)
                Return connection.ExecuteQuery(New ParameterizedQuery() With {.Query = sql, .Parameters = parameters})
            End Using
        End Function

        Private Shared Function ToInt(value As Object) As Integer
            If value Is Nothing OrElse IsDBNull(value) Then Return 0
            Return Convert.ToInt32(value)
        End Function

    End Class

End Namespace
