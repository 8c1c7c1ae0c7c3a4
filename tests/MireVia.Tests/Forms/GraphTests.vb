Imports DevExpress.XtraCharts
Imports MireVia
Imports Xunit

''' <summary>
''' A computer's graph: Drive Stats read the history of the computer's drives, and Network Stats
''' scale the Y axis to the byte counts.
''' </summary>
<Collection("Forms")>
Public Class GraphTests
    Implements IDisposable
    Private Const ComputerId As Integer = 938811
    Private Const DriveId As Integer = 938812

    Public Sub New()
        SignInForForms()
        Dispose()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Run("DELETE FROM h_computerstatsdaily WHERE ComputerID=@p0", ComputerId)
        Run("DELETE FROM h_drivestatsdaily WHERE DriveID=@p0", DriveId)
        Run("DELETE FROM drives WHERE DriveID=@p0", DriveId)
    End Sub

    Private Shared Function ChartOf(graph As ucGraph) As ChartControl
        Return graph.Controls.OfType(Of ChartControl)().First()
    End Function

    <Fact>
    Public Sub ComputerGraph_DriveStats_ShowsTheComputersDrive()
        Run("INSERT INTO drives (DriveID, ComputerID, Letter) VALUES (@p0, @p1, 'C')", DriveId, ComputerId)
        Run("INSERT INTO h_drivestatsdaily (DriveID, EventDate, Free, Frag) VALUES (@p0, '2024-03-01', 40, '7')", DriveId)
        Using graph As New ucGraph(ComputerId.ToString())
            graph.SetDataType("3", DateTimeMeasurementUnit.Day, 2)
            graph.DisplayData()
            Dim rows = CType(ChartOf(graph).Series(0).DataSource, DataTable).Rows.Cast(Of DataRow)()
            Assert.Equal("40", String.Join(",", rows.Select(Function(r) r("Free Space").ToString())))
        End Using
    End Sub

    <Fact>
    Public Sub ComputerGraph_NetworkStats_ScalesTheYAxisToTheBytes()
        Run("INSERT INTO h_computerstatsdaily (ComputerID, EventDate, DataIn, DataOut) VALUES (@p0, '2024-03-01', 5000000, 3000000)", ComputerId)
        Using graph As New ucGraph(ComputerId.ToString())
            graph.SetDataType("1", DateTimeMeasurementUnit.Day, 2)
            graph.DisplayData()
            Assert.True(CType(ChartOf(graph).Diagram, XYDiagram).AxisY.Range.Auto)
        End Using
    End Sub
End Class
