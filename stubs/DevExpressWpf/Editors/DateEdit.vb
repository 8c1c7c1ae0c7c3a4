' Stand-in for the DevExpress WPF date editor (DevExpress.Xpf.Editors.DateEdit), built on the WPF
' DatePicker.
Namespace DevExpress.Xpf.Editors
    Public Class DateEdit
        Inherits System.Windows.Controls.DatePicker

        Public Property DateTime As Date
            Get
                Return If(SelectedDate, Date.MinValue)
            End Get
            Set(value As Date)
                SelectedDate = value
            End Set
        End Property
    End Class
End Namespace
