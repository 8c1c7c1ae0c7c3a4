''' <summary>
''' A panel that keeps its scroll position when a child control gets the focus (a plain Panel
''' scrolls the focused control into view, which makes the list jump).
''' </summary>
Public Class NoScrollPanel
    Inherits System.Windows.Forms.Panel

    Protected Overrides Function ScrollToControl(ByVal activeControl As Control) As Point
        Return Me.DisplayRectangle.Location
    End Function

End Class
