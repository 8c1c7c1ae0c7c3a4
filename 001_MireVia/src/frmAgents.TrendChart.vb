Imports EvvaLin.Interfaces
Imports ZedGraph

''' <summary>
''' The trending chart of a monitor (Trending tab of the monitor window): the samples the agent
''' uploaded for the monitor (monitortrendingdata rows, one per period of the week with ten
''' samples each, read by TrendingData) and their exponential smoothing with the coefficient
''' KValue (the slider's value when KValue is negative).
''' </summary>
Public Class TrendChart
    Inherits UserControl

    Private ReadOnly m_Graph As New ZedGraphControl With {.Dock = DockStyle.Fill, .IsShowPointValues = True}
    Private m_ComputerID As Integer = -1
    Private m_MonitorID As Integer = -1

    Public Sub New()
        Me.Controls.Add(m_Graph)
        m_Graph.GraphPane.XAxis.Type = AxisType.Date
        m_Graph.GraphPane.XAxis.Title.Text = "Sample Time"
        m_Graph.GraphPane.YAxis.Title.Text = "Value"
        m_Graph.GraphPane.Title.Text = ""
    End Sub

    ''' <summary>The computer of the monitor (-1: none yet).</summary>
    Public Property ComputerID As Integer
        Get
            Return m_ComputerID
        End Get
        Set(value As Integer)
            m_ComputerID = value
        End Set
    End Property

    ''' <summary>The monitor (agents.AgentID) whose samples are shown; setting it reloads.</summary>
    Public Property MonitorID As Integer
        Get
            Return m_MonitorID
        End Get
        Set(value As Integer)
            m_MonitorID = value
            RefreshChart()
        End Set
    End Property

    ''' <summary>The smoothing coefficient (0..1); negative: 0.5.</summary>
    Public Property KValue As Double = -1.0R

    ''' <summary>Whether the user may clear the samples (the Clear menu of the chart).</summary>
    Public Property EditPermission As Boolean = True

    ''' <summary>The database the samples are read from.</summary>
    Public Property ObjectDB As db

    ''' <summary>The chart's title.</summary>
    Public Overrides Property Text As String
        Get
            Return m_Graph.GraphPane.Title.Text
        End Get
        Set(value As String)
            m_Graph.GraphPane.Title.Text = value
            m_Graph.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Reads the monitor's samples again and draws the raw values and their smoothing.
    ''' </summary>
    Public Sub RefreshChart()
        Dim pane As GraphPane = m_Graph.GraphPane
        pane.CurveList.Clear()
        If ObjectDB Is Nothing OrElse m_MonitorID <= 0 Then
            m_Graph.Invalidate()
            Exit Sub
        End If
        Try
            Dim query As New ParameterizedQuery With {.Query = "SELECT * FROM monitortrendingdata WHERE AgentID=@agent" & If(m_ComputerID > 0, " AND ComputerID=@computer", "")}
            query.Parameters.Add(New QueryParameter("@agent", m_MonitorID.ToString()))
            If m_ComputerID > 0 Then query.Parameters.Add(New QueryParameter("@computer", m_ComputerID.ToString()))
            Dim ds As DataSet = ObjectDB.ParameterizedQuery(query, False)
            If ds Is Nothing OrElse ds.Tables.Count = 0 Then Exit Sub
            Dim trend As New TrendingData(ds, If(KValue >= 0 AndAlso KValue <= 1, KValue, 0.5))
            trend.SelectedPeriods = Enumerable.Range(1, 24 * TrendingData.Days.Count).ToArray
            Dim raw As New PointPairList
            Dim smooth As New PointPairList
            For Each sample As TrendSample In trend
                raw.Add(New XDate(sample.SampleTime), sample.Value)
                smooth.Add(New XDate(sample.SampleTime), sample.SmoothValue)
            Next
            pane.AddCurve("Samples", raw, Color.SteelBlue, SymbolType.Circle)
            pane.AddCurve("Smoothed", smooth, Color.OrangeRed, SymbolType.None)
            ds.Dispose()
        Catch ex As Exception
            LogEvent("TrendChart " & m_MonitorID & ": " & ex.Message)
        Finally
            m_Graph.AxisChange()
            m_Graph.Invalidate()
        End Try
    End Sub

End Class
