' Holds the state behind a search menu: pinnable results, families of searchable results, the
' current search text and the family the user has drilled into. Setting SearchInput pushes a
' filter term and a limiting flag into every family, and turns SearchResultsShown on once the text
' is longer than two characters. Only while results are shown does SetSelectedFamilyCommand toggle
' SelectedSearchedFamily, which hides the other families and lifts the limit on the chosen one.
' LimitedMax copies its cap into each family. Change notifications come from SetProperty and
' NotifyPropertyChanged inherited from ViewModelBase.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports IxbeDor.Controls.SearchMenu.Interfaces

Namespace Controls.SearchMenu
Public Class SearchMenuViewModel
    Inherits ViewModelBase
    Implements ISearchMenuViewModel


#Region "Public Members"

    ''' <summary>
    ''' The getter creates an empty list on first read, so callers never get Nothing; the setter
    ''' raises no change notification.
    ''' </summary>
    Public Property Pinnables As IList(Of ISearchableResult) Implements ISearchMenuViewModel.Pinnables
        Get
            If _pinnables Is Nothing Then _pinnables = New List(Of ISearchableResult)
            Return _pinnables
        End Get
        Set(value As IList(Of ISearchableResult))
            _pinnables = value
        End Set
    End Property

    ''' <summary>
    ''' Reads lazily create an empty list like Pinnables, but assignment goes through SetProperty
    ''' and so raises "Searchables".
    ''' </summary>
    Public Property Searchables As IList(Of ISearchableFamily) Implements ISearchMenuViewModel.Searchables
        Get
            If _searchables Is Nothing Then _searchables = New List(Of ISearchableFamily)
            Return _searchables
        End Get
        Set(value As IList(Of ISearchableFamily))
            SetProperty(_searchables, value, "Searchables")
        End Set
    End Property


    Public Property SelectedPinnedFamily As ISearchableFamily Implements ISearchMenuViewModel.SelectedPinnedFamily
        Get
            Return _selectedPinnedFamily
        End Get
        Set(value As ISearchableFamily)
            ' Reassigning the same family does nothing; Nothing is stored without any
            ' notification; a non-null family raises "PinnedResultants" rather than this
            ' property's own name.
            If _selectedPinnedFamily Is value Then
                Return
            ElseIf value Is Nothing Then
                _selectedPinnedFamily = value
                Return
            ElseIf value IsNot Nothing Then
                _selectedPinnedFamily = value
                NotifyPropertyChanged("PinnedResultants")
            End If
        End Set
    End Property

    Public Property SelectedSearchedFamily As ISearchableFamily Implements ISearchMenuViewModel.SelectedSearchedFamily
        Get
            Return _selectedSearchedFamily
        End Get
        Set(value As ISearchableFamily)
            ' There is no equality check, so assigning the current family again reruns the loops
            ' and raises "SearchResults" again.
            _selectedSearchedFamily = value
            If _selectedSearchedFamily IsNot Nothing Then
                ' Only the other families are hidden; the selected family keeps its current
                ' Visible value and just loses its limit.
                For Each family In Searchables
                    If family IsNot _selectedSearchedFamily Then
                        family.Visible = False
                    End If
                Next
                _selectedSearchedFamily.Limited = False
            Else
                ' Clearing the selection restores the default view: a family is visible only if it
                ' has at least one child, and every family is limited again.
                For Each family In Searchables
                    family.Visible = Not (family.ChildrenCount = 0)
                    family.Limited = True
                Next
            End If
            NotifyPropertyChanged("SearchResults")
        End Set
    End Property

    Public Property SearchInput As String Implements ISearchMenuViewModel.SearchInput
        Get
            Return _searchInput
        End Get
        Set(value As String)
            ' VB string equality treats Nothing and "" as equal, so Nothing returns here while the
            ' text is empty; with non-empty text, Nothing reaches value.Length and throws.
            If _searchInput = value Then
                Return
            End If
            _searchInput = value
            ' For example, "abc" (length 3) shows results and gives each family the term "abc"
            ' with Limited True; "ab" hides them and clears every term, so Limited becomes False.
            ' A whitespace-only "   " shows results but leaves Limited False.
            SearchResultsShown = (value.Length > 2)
            For Each family In Searchables
                family.FilterTerm = If(SearchResultsShown, value, "")
                family.Limited = Not String.IsNullOrWhiteSpace(family.FilterTerm)
            Next
            NotifyPropertyChanged("SearchInput")
        End Set
    End Property

    Public Property LimitedMax As Integer Implements ISearchMenuViewModel.LimitedMax
        Get
            Return _limitedMax
        End Get
        Set(value As Integer)
            ' The cap is pushed into every current family even when the value is unchanged;
            ' families assigned later through Searchables do not receive it here.
            SetProperty(_limitedMax, value, "LimitedMax")
            For Each family In Searchables
                family.LimitCount = value
            Next
        End Set
    End Property

    Public Property PerserveRootFamilies As Boolean Implements ISearchMenuViewModel.PerserveRootFamilies
        Get
            Return _preserveRootFamilies
        End Get
        Set(value As Boolean)
            _preserveRootFamilies = value
        End Set
    End Property

    Public Property Limited As Boolean Implements ISearchMenuViewModel.Limited
        Get
            ' Whatever was stored, the value reads False while the search text is empty or
            ' whitespace.
            If String.IsNullOrWhiteSpace(SearchInput) Then Return False
            Return _limited
        End Get
        Set(value As Boolean)
            _limited = value
        End Set
    End Property

    ''' <summary>
    ''' Each read builds a new RelayCommand around DoSelectedFamilyAction.
    ''' </summary>
    Public ReadOnly Property SetSelectedFamilyCommand As ICommand Implements ISearchMenuViewModel.SetSelectedFamilyCommand
        Get
            Return New RelayCommand(AddressOf DoSelectedFamilyAction)
        End Get
    End Property

    Private Sub DoSelectedFamilyAction(obj As Object) Implements ISearchMenuViewModel.DoSelectedFamilyAction
        ' Selection is ignored until the search text has shown results. Invoking with the
        ' already-selected family, or with something that is not a family, clears the selection,
        ' so repeated clicks toggle it.
        If Not SearchResultsShown Then Return
        Dim family = TryCast(obj, ISearchableFamily)
        If family IsNot Nothing AndAlso SelectedSearchedFamily IsNot family Then
            SelectedSearchedFamily = family
        Else
            SelectedSearchedFamily = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The value is set only from SearchInput; SetProperty raises "SearchResultsShown" when it
    ''' flips.
    ''' </summary>
    Public Property SearchResultsShown As Boolean
        Get
            Return _searchResultsShown
        End Get
        Private Set(value As Boolean)
            SetProperty(_searchResultsShown, value, "SearchResultsShown")
        End Set
    End Property


    Public ReadOnly Property SetSelectedResultCommand As ICommand Implements ISearchMenuViewModel.SetSelectedResultCommand
        Get
            Return New RelayCommand(AddressOf DoSelectedResultAction, Nothing)
        End Get
    End Property

    ''' <summary>
    ''' The item's Execute delegate is invoked with the item itself as its argument; items that are
    ''' not results, or that have no Execute, are ignored.
    ''' </summary>
    Sub DoSelectedResultAction(obj As Object) Implements ISearchMenuViewModel.DoSelectedResultAction
        Dim searchable = TryCast(obj, ISearchableResult)
        If searchable IsNot Nothing AndAlso searchable.Execute IsNot Nothing Then
            searchable.Execute.Invoke(obj)
        End If
    End Sub

    ''' <summary>
    ''' The brush properties store their value without notification, so a change after bindings have
    ''' read them is not picked up through this class.
    ''' </summary>
    Public Property TreeBackground As Media.Brush Implements ISearchMenuViewModel.TreeBackground
    Get
        Return _treeBackground
    End Get
    Set(value As Media.Brush)
        _treeBackground = value
    End Set
    End Property

    Public Property SearchableFamilyForeground As Media.Brush Implements ISearchMenuViewModel.SearchableFamilyForeground
    Get
        Return _searchableFamilyForeground
    End Get
    Set(value As Media.Brush)
        _searchableFamilyForeground = value
    End Set
    End Property

    Public Property SearchableResultForeground As Media.Brush Implements ISearchMenuViewModel.SearchableResultForeground
    Get
        Return _searchableResultForeground
    End Get
    Set(value As Media.Brush)
        _searchableResultForeground = value
    End Set
    End Property

#End Region

#Region "Private and Protected"

    Private _pinnables As IList(Of ISearchableResult)
    Private _searchables As IList(Of ISearchableFamily)
    Private _selectedPinnedFamily As ISearchableFamily
    Private _selectedSearchedFamily As ISearchableFamily
    Private _searchInput As String
    ''' <summary>
    ''' The default cap of 3 applies to families only after LimitedMax is assigned, because the
    ''' field initializer does not touch them.
    ''' </summary>
    Private _limitedMax As Integer = 3
    Private _preserveRootFamilies As Boolean = True
    Private _limited As Boolean = False
    Private _searchResultsShown As Boolean = False

    ''' <summary>
    ''' Defaults are an opaque white tree background and opaque black text for both families and
    ''' results.
    ''' </summary>
    Private _treeBackground As Media.Brush = New Media.SolidColorBrush(Media.Color.FromArgb(&HFF, &HFF, &HFF, &HFF))
    Private _searchableFamilyForeground As Media.Brush = New Media.SolidColorBrush(Media.Color.FromArgb(&HFF, &H0, &H0, &H0))
    Private _searchableResultForeground As Media.Brush = New Media.SolidColorBrush(Media.Color.FromArgb(&HFF, &H0, &H0, &H0))

#End Region

End Class
End Namespace
