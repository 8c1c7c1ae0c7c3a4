Imports EvvaLin.Interfaces
Imports EvvaLinCommon

Namespace Graphs.DataCollection.Models
    ''' <summary>
    ''' One collected value of a monitor at a time, for its graph.
    ''' </summary>
    Public Interface IDataCollectionPoint
        ''' <summary>
        ''' The span one point stands for: raw values, or the daily, weekly, monthly or yearly
        ''' roll-ups of them.
        ''' </summary>
        Enum Period
            Raw
            Day
            Week
            Month
            Year
        End Enum

        ReadOnly Property EventDate As Date
        ReadOnly Property Value As String
    End Interface

    ''' <summary>
    ''' Something that collects values to graph (a monitor).
    ''' </summary>
    Public Interface IDataCollectionPointHolder
        ReadOnly Property Name As String
        ReadOnly Property IsCollectingData As Boolean
    End Interface

    Public Class DataCollectionPoint
        Implements IDataCollectionPoint

        Public Sub New(eventDate As Date, value As String)
            Me.EventDate = eventDate
            Me.Value = value
        End Sub

        Public ReadOnly Property EventDate As Date Implements IDataCollectionPoint.EventDate
        Public ReadOnly Property Value As String Implements IDataCollectionPoint.Value
    End Class

    ''' <summary>
    ''' Reads a monitor's collected values from the H_AgentData tables: the raw table, or the
    ''' daily, weekly, monthly or yearly roll-up (weeks, months and years dated as the graphs date
    ''' them). Newest first; only a monitor of the given computer is read.
    ''' </summary>
    Public Class DataCollectionPointRepository
        Private ReadOnly _connectionFactory As IEvvaLinConnectionFactory
        Private ReadOnly _connectionSettings As IEvvaLinConnectionSettings

        Public Sub New(connectionFactory As IEvvaLinConnectionFactory, connectionSettings As IEvvaLinConnectionSettings)
            _connectionFactory = connectionFactory
            _connectionSettings = connectionSettings
        End Sub

        Private Shared Function Source(period As IDataCollectionPoint.Period) As String
            Select Case period
                Case IDataCollectionPoint.Period.Day
                    Return "SELECT d.EventDate AS EventDate, d.VALUE AS Value FROM H_AgentDataDaily d"
                Case IDataCollectionPoint.Period.Week
                    Return "SELECT MAKEDATE(d.YEAR, d.WEEK * 7) AS EventDate, d.VALUE AS Value FROM H_AgentDataWeekly d"
                Case IDataCollectionPoint.Period.Month
                    Return "SELECT STR_TO_DATE(CONCAT('01,', d.MONTH, ',', d.YEAR), '%d,%m,%Y') AS EventDate, d.VALUE AS Value FROM H_AgentDataMonthly d"
                Case IDataCollectionPoint.Period.Year
                    Return "SELECT STR_TO_DATE(CONCAT('01,12,', d.YEAR), '%d,%m,%Y') AS EventDate, d.VALUE AS Value FROM H_AgentDataYearly d"
                Case Else
                    Return "SELECT d.EventDate AS EventDate, d.VALUE AS Value FROM H_AgentData d"
            End Select
        End Function

        Public Function GetDataCollectionPoints(computerId As Integer, monitorId As Integer, period As IDataCollectionPoint.Period) As IEnumerable(Of IDataCollectionPoint)
            Dim query As New ParameterizedQuery With {
                .Query = Source(period) & " INNER JOIN agents a ON a.AgentID = d.AgentID" &
                         " WHERE d.AgentID = @monitorId AND a.ComputerID = @computerId ORDER BY EventDate DESC"}
            query.Parameters.Add(New QueryParameter("@monitorId", monitorId.ToString()))
            query.Parameters.Add(New QueryParameter("@computerId", computerId.ToString()))
            Dim points As New List(Of IDataCollectionPoint)
            Using connection = _connectionFactory.CreateConnection(_connectionSettings)
                Using data = connection.ExecuteQuery(query)
                    If data Is Nothing OrElse data.Tables.Count = 0 Then Return points
                    For Each row As DataRow In data.Tables(0).Rows
                        If row.IsNull("EventDate") Then Continue For
                        points.Add(New DataCollectionPoint(Convert.ToDateTime(row("EventDate")), If(row.IsNull("Value"), Nothing, row("Value").ToString())))
                    Next
                End Using
            End Using
            Return points
        End Function
    End Class
End Namespace
