''' <summary>
''' Keeps the current scroll position when a child control receives focus.
''' </summary>
Public Class ScrollCorrectedPanel

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overrides Function ScrollToControl(ByVal activeControl As Control) As Point
        Return Me.DisplayRectangle.Location
    End Function
End Class
