Imports IxbeDor.Controls.SearchMenu.Interfaces

Namespace Controls.SearchMenu
    ''' <summary>
    ''' The names the console's views bind the search menu by: Classes (the families searched,
    ''' fed into Searchables) and Text (the search term, fed into SearchInput).
    ''' </summary>
    Partial Public Class SearchMenu

        Public Shared ReadOnly ClassesProperty As DependencyProperty =
            DependencyProperty.Register("Classes", GetType(IEnumerable), GetType(SearchMenu),
                                        New FrameworkPropertyMetadata(Nothing, AddressOf OnClassesChanged))

        Public Shared ReadOnly TextProperty As DependencyProperty =
            DependencyProperty.Register("Text", GetType(String), GetType(SearchMenu),
                                        New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, AddressOf OnTextChanged))

        Public Property Classes As IEnumerable
            Get
                Return DirectCast(GetValue(ClassesProperty), IEnumerable)
            End Get
            Set(value As IEnumerable)
                SetValue(ClassesProperty, value)
            End Set
        End Property

        Public Property Text As String
            Get
                Return DirectCast(GetValue(TextProperty), String)
            End Get
            Set(value As String)
                SetValue(TextProperty, value)
            End Set
        End Property

        Private Shared Sub OnClassesChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim families = TryCast(e.NewValue, IEnumerable)
            DirectCast(sender, SearchMenu).Searchables = If(families Is Nothing, Nothing, families.OfType(Of ISearchableFamily)().ToList())
        End Sub

        Private Shared Sub OnTextChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
            DirectCast(sender, SearchMenu).SearchInput = DirectCast(e.NewValue, String)
        End Sub
    End Class
End Namespace
