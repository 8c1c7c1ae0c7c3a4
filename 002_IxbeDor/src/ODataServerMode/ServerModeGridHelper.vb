Imports DevExpress.Xpf.Grid

Namespace ODataServerMode
    ''' <summary>
    ''' Selection of a grid whose rows come from the server page by page: the attached
    ''' SelectedItem / SelectedItems are bound to the view model and handed on to the grid.
    ''' </summary>
    Public NotInheritable Class ServerModeGridHelper

        Public Shared ReadOnly SelectedItemProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("SelectedItem", GetType(Object), GetType(ServerModeGridHelper),
                                                New PropertyMetadata(Nothing, AddressOf OnSelectedItemChanged))

        Public Shared ReadOnly SelectedItemsProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("SelectedItems", GetType(IList), GetType(ServerModeGridHelper),
                                                New PropertyMetadata(Nothing, AddressOf OnSelectedItemsChanged))

        Public Shared Function GetSelectedItem(element As DependencyObject) As Object
            Return element.GetValue(SelectedItemProperty)
        End Function

        Public Shared Sub SetSelectedItem(element As DependencyObject, value As Object)
            element.SetValue(SelectedItemProperty, value)
        End Sub

        Public Shared Function GetSelectedItems(element As DependencyObject) As IList
            Return CType(element.GetValue(SelectedItemsProperty), IList)
        End Function

        Public Shared Sub SetSelectedItems(element As DependencyObject, value As IList)
            element.SetValue(SelectedItemsProperty, value)
        End Sub

        Private Shared Sub OnSelectedItemChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim grid = TryCast(d, DataControlBase)
            If grid IsNot Nothing Then grid.SelectedItem = e.NewValue
        End Sub

        Private Shared Sub OnSelectedItemsChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim grid = TryCast(d, DataControlBase)
            If grid IsNot Nothing Then grid.SelectedItems = CType(e.NewValue, IList)
        End Sub
    End Class
End Namespace
