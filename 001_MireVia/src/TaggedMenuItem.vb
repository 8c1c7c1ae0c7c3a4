''' <summary>
''' A menu entry that carries the id of what it stands for in Tag (the checked list menus of the
''' computer window).
''' </summary>
Public Class TaggedMenuItem
    Inherits MenuItem

    Public Sub New()
    End Sub

    Public Sub New(text As String, onClick As EventHandler, Optional tag As Object = Nothing)
        MyBase.New(text, onClick)
        Me.Tag = tag
    End Sub
End Class
