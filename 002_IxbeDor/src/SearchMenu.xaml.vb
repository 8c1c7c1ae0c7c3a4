' Wraps the search menu's XAML in a UserControl that owns a SearchMenuViewModel and sets it as the
' content's DataContext. Pinnables, Searchables and SearchInput are dependency properties kept in
' step with the view model in both directions. Their change callbacks copy new values into the
' view model with _isUpdatingViewModel raised, so the view model's resulting PropertyChanged is
' not echoed back. Changes the view model makes itself come back through SetCurrentValue. The
' remaining properties are plain pass-throughs to the view model, so they cannot be bound.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports IxbeDor.Controls.SearchMenu
Imports IxbeDor.Controls.SearchMenu.Interfaces

Namespace Controls.SearchMenu
Public Class SearchMenu
    Inherits System.Windows.Controls.UserControl

#Region "Public Members"

    ''' <summary>
    ''' Each registration attaches a callback that WPF runs only when the effective value actually
    ''' changes.
    ''' </summary>
    Public Shared ReadOnly PinnablesProperty As DependencyProperty = _
         DependencyProperty.Register("Pinnables", _
                                     GetType(IList(Of ISearchableResult)), _
                                     GetType(SearchMenu), _
                                     New FrameworkPropertyMetadata(AddressOf SetViewModelPinnables))

    Public Shared ReadOnly SearchablesProperty As DependencyProperty = _
         DependencyProperty.Register("Searchables", _
                                     GetType(IList(Of ISearchableFamily)), _
                                     GetType(SearchMenu), _
                                     New FrameworkPropertyMetadata(AddressOf SetViewModelSearchables))

    Public Shared ReadOnly SearchInputProperty As DependencyProperty = _
         DependencyProperty.Register("SearchInput", _
                                     GetType(String), _
                                     GetType(SearchMenu), _
                                     New FrameworkPropertyMetadata(AddressOf SetViewModelSearchInput))


    Public Property Pinnables As IList(Of ISearchableResult)
        Get
            Return GetValue(PinnablesProperty)
        End Get
        Set(value As IList(Of ISearchableResult))
            SetValue(PinnablesProperty, value)
        End Set
    End Property

    Public Property Searchables As IList(Of ISearchableFamily)
        Get
            Return GetValue(SearchablesProperty)
        End Get
        Set(value As IList(Of ISearchableFamily))
            SetValue(SearchablesProperty, value)
        End Set
    End Property

    Public Property SearchInput As String
        Get
            Return GetValue(SearchInputProperty)
        End Get
        Set(value As String)
            SetValue(SearchInputProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' This and the following properties forward straight to the view model, and the control raises
    ''' no change notification for them.
    ''' </summary>
    Public Property LimitedMax As Integer
        Get
            Return _viewModel.LimitedMax
        End Get
        Set(value As Integer)
            _viewModel.LimitedMax = value
        End Set
    End Property

    Public Property Limited As Boolean
        Get
            Return _viewModel.Limited
        End Get
        Set(value As Boolean)
            _viewModel.Limited = value
        End Set
    End Property

    Public Property PerserveRootFamilies As Boolean
        Get
            Return _viewModel.PerserveRootFamilies
        End Get
        Set(value As Boolean)
            _viewModel.PerserveRootFamilies = value
        End Set
    End Property

    Public Property TreeBackground As Media.Brush
    Get
        Return _viewModel.TreeBackground
    End Get
    Set(value As Media.Brush)
        _viewModel.TreeBackground = value
    End Set
    End Property

    Public Property SearchableFamilyForeground As Media.Brush
    Get
        Return _viewModel.SearchableFamilyForeground
    End Get
    Set(value As Media.Brush)
        _viewModel.SearchableFamilyForeground = value
    End Set
    End Property

    Public Property SearchableResultForeground As Media.Brush
    Get
        Return _viewModel.SearchableResultForeground
    End Get
    Set(value As Media.Brush)
        _viewModel.SearchableResultForeground = value
    End Set
    End Property

    ''' <summary>
    ''' Exposes the text box named in the XAML so callers can reach it, for example to move focus to
    ''' it.
    ''' </summary>
    Public ReadOnly Property SearchMenuTextBox As UIElement
        Get
            Return WatermarkTextBox
        End Get
    End Property
#End Region

#Region "Implementation Details"

    Private _viewModel As ISearchMenuViewModel
    ''' <summary>
    ''' While true, PropertyChanged events from the view model are ignored because they echo a value
    ''' that has just come from a dependency property.
    ''' </summary>
    Private _isUpdatingViewModel As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first, because Content is the element built from the XAML and
    ''' is cast before the DataContext is assigned.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        _viewModel = New SearchMenuViewModel()
        AddHandler _viewModel.PropertyChanged, AddressOf Me.ViewModel_NotifyPropertyChanged

        ' The view model is the DataContext of the control's content, so bindings in the XAML resolve
        ' against it.
        DirectCast(Content, FrameworkElement).DataContext = _viewModel
    End Sub

    Private Shared Sub SetViewModelSearchables(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim c As SearchMenu = CType(sender, SearchMenu)
        ' The flag is cleared after the assignment; if the setter throws, it stays True and later
        ' view-model changes are ignored.
        c._isUpdatingViewModel = True
        c._viewModel.Searchables = e.NewValue
        c._isUpdatingViewModel = False
    End Sub

    Private Shared Sub SetViewModelPinnables(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim c As SearchMenu = CType(sender, SearchMenu)
        c._isUpdatingViewModel = True
        c._viewModel.Pinnables = e.NewValue
        c._isUpdatingViewModel = False
    End Sub

    Private Shared Sub SetViewModelSearchInput(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim c As SearchMenu = CType(sender, SearchMenu)
        c._isUpdatingViewModel = True
        ' Without the flag, the view model's "SearchInput" notification would write the same value
        ' back into SearchInputProperty.
        c._viewModel.SearchInput = e.NewValue
        c._isUpdatingViewModel = False
    End Sub

    Private Sub ViewModel_NotifyPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        If _isUpdatingViewModel Then
            Return
        End If
        ' Only these three property names are mirrored back; every other notification from the
        ' view model is ignored here.
        Select Case e.PropertyName
            Case "Pinnables"
                ' SetCurrentValue changes the value without removing a binding the caller placed
                ' on the property, which SetValue would overwrite.
                SetCurrentValue(PinnablesProperty, _viewModel.Pinnables)
            Case "Searchables"
                SetCurrentValue(SearchablesProperty, _viewModel.Searchables)
            Case "SearchInput"
                SetCurrentValue(SearchInputProperty, _viewModel.SearchInput)
        End Select
    End Sub

#End Region

End Class
End Namespace
