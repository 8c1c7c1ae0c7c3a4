Namespace Services.ViewFinder.Interfaces
    ''' <summary>
    ''' Finds the view that shows an item: views are registered under a key (the view model's
    ''' type, a column name ...) and created for the items whose key they match.
    ''' </summary>
    Public Interface IViewFinder(Of TKey)
        Sub Register(Of TView As {FrameworkElement, New})(Optional key As TKey = Nothing)
        ''' <summary>
        ''' A new view for the item with the item as DataContext, or Nothing when none fits.
        ''' </summary>
        Function FindView(item As Object, Optional key As TKey = Nothing) As FrameworkElement
    End Interface

    Public Interface IViewFinderFactory(Of TKey)
        Function Create() As IViewFinder(Of TKey)
    End Interface
End Namespace

Namespace Services.ViewFinder.Classes
    ''' <summary>
    ''' A view finder over a table of keys. keyOf gives the keys to try for an item in order
    ''' (when FindView is given no key).
    ''' </summary>
    Public Class KeyedViewFinder(Of TKey)
        Implements Interfaces.IViewFinder(Of TKey)

        Private ReadOnly _views As New Dictionary(Of Object, Type)
        Private ReadOnly _keysOf As Func(Of Object, IEnumerable(Of TKey))
        Private Shared ReadOnly NoKey As New Object

        Public Sub New(keysOf As Func(Of Object, IEnumerable(Of TKey)))
            _keysOf = keysOf
        End Sub

        Public Sub Register(Of TView As {FrameworkElement, New})(Optional key As TKey = Nothing) Implements Interfaces.IViewFinder(Of TKey).Register
            _views(If(CObj(key), NoKey)) = GetType(TView)
        End Sub

        Public Function FindView(item As Object, Optional key As TKey = Nothing) As FrameworkElement Implements Interfaces.IViewFinder(Of TKey).FindView
            Dim keys As IEnumerable(Of Object)
            If key IsNot Nothing Then
                keys = {CObj(key)}
            ElseIf _keysOf IsNot Nothing AndAlso item IsNot Nothing Then
                keys = _keysOf(item).Select(Function(k) CObj(k)).Concat({NoKey})
            Else
                keys = {NoKey}
            End If
            For Each k In keys
                Dim viewType As Type = Nothing
                If k IsNot Nothing AndAlso _views.TryGetValue(k, viewType) Then
                    Dim view = DirectCast(Activator.CreateInstance(viewType), FrameworkElement)
                    view.DataContext = item
                    Return view
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' The item's type, its base types, then its interfaces.
        ''' </summary>
        Friend Shared Function TypeKeys(item As Object) As IEnumerable(Of Type)
            Dim result As New List(Of Type)
            Dim t = item.GetType()
            While t IsNot Nothing
                result.Add(t)
                t = t.BaseType
            End While
            result.AddRange(item.GetType().GetInterfaces())
            Return result
        End Function
    End Class

    ''' <summary>
    ''' Views found by the type of the view model (or a base type or interface of it).
    ''' </summary>
    Public Class StandardViewFinderFactory
        Implements Interfaces.IViewFinderFactory(Of Type)

        Public Function Create() As Interfaces.IViewFinder(Of Type) Implements Interfaces.IViewFinderFactory(Of Type).Create
            Return New KeyedViewFinder(Of Type)(AddressOf KeyedViewFinder(Of Type).TypeKeys)
        End Function
    End Class

    ''' <summary>
    ''' Views found by the exact type of the view model only.
    ''' </summary>
    Public Class TypeViewFinderFactory
        Implements Interfaces.IViewFinderFactory(Of Type)

        Public Function Create() As Interfaces.IViewFinder(Of Type) Implements Interfaces.IViewFinderFactory(Of Type).Create
            Return New KeyedViewFinder(Of Type)(Function(item) {item.GetType()})
        End Function
    End Class

    ''' <summary>
    ''' One view for every item (of T): the details view of a grid.
    ''' </summary>
    Public Class SingleViewFinderFactory(Of T)
        Implements Interfaces.IViewFinderFactory(Of Type)

        Public Function Create() As Interfaces.IViewFinder(Of Type) Implements Interfaces.IViewFinderFactory(Of Type).Create
            Return New KeyedViewFinder(Of Type)(Function(item) If(TypeOf item Is T, {GetType(T)}, Enumerable.Empty(Of Type)()))
        End Function
    End Class

    ''' <summary>
    ''' Views found by a name (a grid column's property name).
    ''' </summary>
    Public Class NamedViewFinderFactory
        Implements Interfaces.IViewFinderFactory(Of String)

        Public Function Create() As Interfaces.IViewFinder(Of String) Implements Interfaces.IViewFinderFactory(Of String).Create
            Return New KeyedViewFinder(Of String)(Nothing)
        End Function
    End Class
End Namespace
