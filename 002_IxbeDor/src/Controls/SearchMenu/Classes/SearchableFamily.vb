' Holds one group in a search menu: search results and nested groups, filtered by a term and
' optionally cut to a maximum count. Setting FilterTerm pushes the term to every nested group and
' expands the group when the term is non-blank. It also raises change notices so bindings re-read
' Children and ChildrenCount. Children filters, flattens matching nested groups into one list,
' then applies the limit. Reading ChildrenCount also updates Visible, so hiding an empty group
' depends on something reading that count.
Imports IxbeDor.Controls.SearchMenu.Interfaces

Namespace Controls.SearchMenu.Classes
Public Class SearchableFamily
    Inherits ViewModelBase
    Implements ISearchableFamily

    ''' <summary>
    ''' Children is copied into a new list; when it is Nothing, the empty list from the field
    ''' initializer stays.
    ''' </summary>
    Public Sub New(ByVal DisplayText As String, ByRef Glyph As Object,
                   Optional ByVal Children As IEnumerable(Of ISearchable) = Nothing)
        _displayText = DisplayText
        _glyph = Glyph
        If Children IsNot Nothing Then
            _children = Children.ToList()
        End If
    End Sub

    ''' <summary>
    ''' Keeps result items and replaces each family with its own Children, which are already
    ''' filtered because the term was pushed down. Union then drops duplicates, so a filtered view
    ''' shows results without group headers.
    ''' </summary>
    Private Function FlattenHeirarchy(ByVal node As IEnumerable(Of ISearchable)) As IList(Of ISearchable)
        Return _
            node.OfType(Of ISearchableResult).Cast(Of ISearchable).Union(
                node.OfType(Of ISearchableFamily).
                    SelectMany(Function(family) family.Children)).ToList()
    End Function

    Private Function FilterResults(ByVal item As ISearchable, ByVal term As String) As Boolean
        If item Is Nothing Then
            Throw New ArgumentNullException("item")
        End If
        If String.IsNullOrWhiteSpace(term) Then
            Return True
        Else
            Dim family As ISearchableFamily, result As ISearchableResult
            result = TryCast(item, ISearchableResult)
            If result IsNot Nothing Then
                ' Case-insensitive substring match on the text or on any keyword, so term "pri"
                ' keeps "Print".
                If Not (result.DisplayText.ToLower().Contains(term.ToLower()) OrElse
                    result.Keywords.Any(Function(keyword) keyword.ToLower().Contains(term.ToLower()))) _
                    Then
                    Return False
                Else
                    Return True
                End If
            Else
                family = TryCast(item, ISearchableFamily)
                If family IsNot Nothing Then
                    ' A nested family survives only if it still has matches; reading its
                    ' ChildrenCount also sets its Visible.
                    Return family.ChildrenCount > 0
                Else
                    Return True
                End If
            End If
        End If
    End Function

    Public ReadOnly Property DisplayText As String Implements ISearchable.DisplayText
        Get
            Return _displayText
        End Get
    End Property
    Private ReadOnly _displayText As String

    Public ReadOnly Property Glyph As Object Implements ISearchable.Glyph
        Get
            Return _glyph
        End Get
    End Property
    Private ReadOnly _glyph As Object

    Public ReadOnly Property Children As IList(Of ISearchable) Implements ISearchableFamily.Children
        Get
            If Limited Then
                ' The limit applies after filtering and flattening: with LimitCount 3 and five
                ' matches, three are returned.
                Return FilteredChildren.Take(LimitCount).ToList()
            Else
                Return FilteredChildren()
            End If
        End Get
    End Property

    Private ReadOnly Property FilteredChildren As IList(Of ISearchable)
        Get
            If _children Is Nothing Then
                _children = New List(Of ISearchable)
            End If
            If String.IsNullOrWhiteSpace(FilterTerm) Then
                ' Returns the stored list itself rather than a new one.
                Return _children
            Else
                Return FlattenHeirarchy(
                    _children.Where(Function(item) FilterResults(item, FilterTerm)))
            End If
        End Get
    End Property
    Private _children As IList(Of ISearchable) = New List(Of ISearchable)

    Public ReadOnly Property ChildrenCount As Integer Implements ISearchableFamily.ChildrenCount
        Get
            Dim count As Integer = 0
            ' Counts ignore Limited, so a limited group still reports every match. Nested families
            ' add their own counts recursively; for example, two results plus a family with one
            ' gives 3.
            count += FilteredChildren.OfType(Of ISearchableResult)().Count
            count +=
                FilteredChildren.OfType(Of ISearchableFamily)().Sum(Function(family) family.ChildrenCount)
            ' Side effect: a group with no matches becomes invisible.
            Visible = (count <> 0)
            Return count
        End Get
    End Property

    Public Property Visible As Boolean Implements ISearchable.Visible
        Get
            Return _visible
        End Get
        Set(value As Boolean)
            SetProperty(_visible, value, "Visible")
        End Set
    End Property
    Private _visible As Boolean = True

    Public Property FilterTerm As String Implements ISearchableFamily.FilterTerm
        Get
            Return _filterTerm
        End Get
        Set(value As String)
            ' An unchanged term returns before propagating or notifying.
            If value = _filterTerm Then
                Return
            Else
                _filterTerm = value
            End If
            ' Child families get the term before the notifications, so their Children are current
            ' when bindings re-read this group.
            For Each family In _children.OfType(Of ISearchableFamily)()
                family.FilterTerm = value
            Next family
            Expanded = Not String.IsNullOrWhiteSpace(value)
            NotifyPropertyChanged("FilterTerm")
            NotifyPropertyChanged("ChildrenCount")
            NotifyPropertyChanged("Children")
        End Set
    End Property
    Private _filterTerm As String

    Public Property LimitCount As Integer Implements ISearchableFamily.LimitCount
        Get
            Return _limitCount
        End Get
        Set(value As Integer)
            If _limitCount = value Then Return
            _limitCount = value
            NotifyPropertyChanged("LimitCount")
            NotifyPropertyChanged("Children")

        End Set
    End Property
    ''' <summary>
    ''' Default limit of three items, used only while Limited is True.
    ''' </summary>
    Private _limitCount As Integer = 3

    Public Property Limited As Boolean Implements ISearchableFamily.Limited
        Get
            Return _limited
        End Get
        Set(value As Boolean)
            If _limited = value Then Return
            _limited = value
            NotifyPropertyChanged("Limited")
            NotifyPropertyChanged("Children")
        End Set
    End Property

    Public Property Expanded As Boolean Implements ISearchableFamily.Expanded
        Get
            Return _expanded
        End Get
        Set(value As Boolean)
            SetProperty(_expanded, value, "Expanded")
        End Set
    End Property
    Private _expanded As Boolean = False
    Private _limited As Boolean
End Class
End Namespace
