' Makes pie slices clickable: a mouse-down over a series point passes that point's argument to the
' view model's ChartClickCommand, and the cursor turns to a hand only over a point.
Imports DevExpress.Xpf.Charts
Imports MireVia.ViewModels

Public Class PieChart
    Inherits System.Windows.Controls.UserControl

    Private Sub chart_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)

        Dim ci As ChartHitInfo = chart.CalcHitInfo(e.GetPosition(chart))
        ' Clicks off any point, or made while the DataContext is another type, do nothing.
        If ci IsNot Nothing AndAlso
            ci.SeriesPoint IsNot Nothing AndAlso
            TypeOf DataContext Is PieChartViewModel Then

            CType(DataContext, PieChartViewModel).ChartClickCommand(ci.SeriesPoint.Argument)
        End If
    End Sub

    Private Sub chart_QueryChartCursor(sender As Object, e As QueryChartCursorEventArgs)

        Dim ci As ChartHitInfo = chart.CalcHitInfo(e.Position)
        If ci IsNot Nothing AndAlso
            ci.SeriesPoint IsNot Nothing Then

            e.Cursor = System.Windows.Input.Cursors.Hand
        End If
    End Sub
End Class
