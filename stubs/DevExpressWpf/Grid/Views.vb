' Stand-in for the DevExpress WPF grid views (DevExpress.Xpf.Grid): the view of a GridControl
' holds its bindable row selection.
Namespace DevExpress.Xpf.Grid

    Public MustInherit Class DataViewBase
        Inherits FrameworkContentElement

        Public Shared ReadOnly SelectedRowsSourceProperty As DependencyProperty =
            DependencyProperty.Register("SelectedRowsSource", GetType(IList), GetType(DataViewBase), New PropertyMetadata(Nothing))

        Public Property SelectedRowsSource As IList
            Get
                Return CType(GetValue(SelectedRowsSourceProperty), IList)
            End Get
            Set(value As IList)
                SetValue(SelectedRowsSourceProperty, value)
            End Set
        End Property
    End Class

    Public Class TableView
        Inherits DataViewBase
    End Class

End Namespace
