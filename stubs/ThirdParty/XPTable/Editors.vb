' Stand-in for XPTable's combo box cell editor (XPTable.Editors): the choices a cell may take.
Namespace XPTable.Editors
    Public Class ComboBoxCellEditor
        Public Event SelectedIndexChanged As EventHandler

        Public ReadOnly Property Items As New List(Of Object)
        Private _selectedIndex As Integer = -1

        Public Property SelectedIndex As Integer
            Get
                Return _selectedIndex
            End Get
            Set(value As Integer)
                If value < -1 OrElse value >= Items.Count Then Throw New ArgumentOutOfRangeException(NameOf(value))
                If value <> _selectedIndex Then
                    _selectedIndex = value
                    RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
                End If
            End Set
        End Property

        Public ReadOnly Property SelectedItem As Object
            Get
                Return If(_selectedIndex >= 0, Items(_selectedIndex), Nothing)
            End Get
        End Property
    End Class
End Namespace
