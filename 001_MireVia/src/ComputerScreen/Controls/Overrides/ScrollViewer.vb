' Replaces the stock scroll viewer's input so that dragging with the left button or turning the
' wheel scrolls horizontally. Button-down records the pointer position and offsets and captures
' the mouse. Move then scrolls relative to that record while capture lasts, and button-up releases
' capture.
Namespace ComputerScreen.Controls.Overrides
Public Class ScrollViewer
  Inherits System.Windows.Controls.ScrollViewer

  Private _scrollStartPoint As System.Windows.Point
  Private _scrollStartOffset As System.Windows.Point

  Protected Overrides Sub OnMouseLeftButtonDown(e As System.Windows.Input.MouseButtonEventArgs)
    MyBase.OnMouseLeftButtonDown(e)
    If Me.IsMouseOver = True Then
      Me._scrollStartPoint = e.GetPosition(Me)
      Me._scrollStartOffset.X = Me.HorizontalOffset
      Me._scrollStartOffset.Y = Me.VerticalOffset
      Me.CaptureMouse()
    End If
  End Sub

  Protected Overrides Sub OnMouseMove(e As System.Windows.Input.MouseEventArgs)
    MyBase.OnMouseMove(e)
    If Me.IsMouseCaptured = True Then
      Dim currentPoint As System.Windows.Point = e.GetPosition(Me)
      ' Moves are ignored while the pointer is within one unit of the left or right edge of the
      ' control.
      If Not (currentPoint.X < 1) AndAlso Not (currentPoint.X > (Me.Width - 1)) Then
        Dim deltaInMouse As System.Windows.Point
        ' Both branches equal start minus current, so the content follows the pointer: starting at
        ' X 100 with offset 50, moving to X 130 gives delta -30 and offset 20.
        deltaInMouse.X = If(currentPoint.X > Me._scrollStartPoint.X, -(currentPoint.X - Me._scrollStartPoint.X), Me._scrollStartPoint.X - currentPoint.X)
        deltaInMouse.Y = If(currentPoint.Y > Me._scrollStartPoint.Y, -(currentPoint.Y - Me._scrollStartPoint.Y), Me._scrollStartPoint.Y - currentPoint.Y)
        Me.ScrollToHorizontalOffset(Me._scrollStartOffset.X + deltaInMouse.X)
      End If
    End If
  End Sub

  Protected Overrides Sub OnMouseLeftButtonUp(e As System.Windows.Input.MouseButtonEventArgs)
    MyBase.OnMouseLeftButtonUp(e)
    If Me.IsMouseCaptured = True Then Me.ReleaseMouseCapture()
  End Sub

  Protected Overrides Sub OnMouseWheel(e As System.Windows.Input.MouseWheelEventArgs)
    MyBase.OnMouseWheel(e)
    ' Turning the wheel down reports a negative Delta, which increases the horizontal offset here.
    Me.ScrollToHorizontalOffset(Me.HorizontalOffset - e.Delta)
  End Sub
End Class
End Namespace
