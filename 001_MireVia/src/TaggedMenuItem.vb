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

    ''' <summary>
    ''' A copy that keeps the Tag (MenuItem.CloneMenu leaves it out), so the entries of a cloned
    ''' menu still know what they stand for.
    ''' </summary>
    Public Overrides Function CloneMenu() As MenuItem
        Dim item As New TaggedMenuItem
        item.CloneMenu(Me)
        item.Tag = Tag
        Return item
    End Function
End Class
