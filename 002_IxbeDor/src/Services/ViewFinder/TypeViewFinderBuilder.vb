Imports IxbeDor.Integrations.ViewProvider.Interfaces
Imports IxbeDor.Services.ViewFinder.Classes
Imports IxbeDor.Services.ViewFinder.Interfaces

Namespace Services.ViewFinder.Helpers
    ''' <summary>
    ''' Builds a type-keyed view finder that also finds the views of add-ons: for a data context
    ''' of one of the provider types, the add-on view provider whose CreateDataContext returns
    ''' that context's type creates the view.
    ''' ViewFinder().WithProviderType(t)...AndNoMoreTypes().WithProviderList(providers).Build()
    ''' </summary>
    Public NotInheritable Class TypeViewFinderBuilder
        Private ReadOnly _providerTypes As New List(Of Type)
        Private _providers As IEnumerable = Enumerable.Empty(Of Object)()

        Private Sub New()
        End Sub

        Public Shared Function ViewFinder() As TypeViewFinderBuilder
            Return New TypeViewFinderBuilder()
        End Function

        Public Function WithProviderType(providerType As Type) As TypeViewFinderBuilder
            _providerTypes.Add(providerType)
            Return Me
        End Function

        Public Function AndNoMoreTypes() As TypeViewFinderBuilder
            Return Me
        End Function

        Public Function WithProviderList(providers As IEnumerable) As TypeViewFinderBuilder
            _providers = If(providers, Enumerable.Empty(Of Object)())
            Return Me
        End Function

        Public Function Build() As IViewFinder(Of Type)
            Return New ProviderViewFinder(_providerTypes.ToList(), _providers.Cast(Of Object)().ToList())
        End Function

        Private Class ProviderViewFinder
            Implements IViewFinder(Of Type)

            Private ReadOnly _registered As IViewFinder(Of Type) = New StandardViewFinderFactory().Create()
            Private ReadOnly _providerTypes As IList(Of Type)
            Private ReadOnly _providers As IList(Of Object)

            Public Sub New(providerTypes As IList(Of Type), providers As IList(Of Object))
                _providerTypes = providerTypes
                _providers = providers
            End Sub

            Public Sub Register(Of TView As {FrameworkElement, New})(Optional key As Type = Nothing) Implements IViewFinder(Of Type).Register
                _registered.Register(Of TView)(key)
            End Sub

            Public Function FindView(item As Object, Optional key As Type = Nothing) As FrameworkElement Implements IViewFinder(Of Type).FindView
                Dim view = _registered.FindView(item, key)
                If view IsNot Nothing OrElse item Is Nothing Then Return view
                If Not _providerTypes.Any(Function(t) t.IsInstanceOfType(item)) Then Return Nothing
                For Each provider In _providers.OfType(Of IViewProvider(Of FrameworkElement, Object))()
                    Dim method = provider.GetType().GetMethod("CreateDataContext")
                    If method IsNot Nothing AndAlso method.ReturnType.IsInstanceOfType(item) Then
                        view = provider.CreateView()
                        If view IsNot Nothing Then
                            view.DataContext = item
                            Return view
                        End If
                    End If
                Next
                Return Nothing
            End Function
        End Class
    End Class
End Namespace
