' Holds one titled section of the patch filter panel: its list of PatchFilterItemViewModel
' options, an expand/collapse toggle, and commands to select or clear every option. The bulk
' commands mark each option as Loading while changing it, so no per-item change event fires. They
' then set the first option once more with Loading off, so listeners hear a single
' FilterOptionSelectionChanged for the whole batch.
Imports System.Windows

Namespace ViewModels
Public Class PatchFilterCategoryViewModel
    Inherits IxbeDor.ViewModelBase

#Region " Member Properties "
    Private _categoryID As Integer
    Public Property CategoryID() As Integer
        Get
            Return _categoryID
        End Get
        Set
            SetProperty(_categoryID, value)
        End Set
    End Property

    Private _sectionTitleText As String
    Public Property SectionTitleText() As String
        Get
            Return _sectionTitleText
        End Get
        Set
            SetProperty(_sectionTitleText, value)
        End Set
    End Property

    Private _filterOptions As List(Of PatchFilterItemViewModel)
    Public Property FilterOptions() As List(Of PatchFilterItemViewModel)
        Get
            Return _filterOptions
        End Get
        Set
            SetProperty(_filterOptions, value)
        End Set
    End Property

    ''' <summary>
    ''' Returns True only when every option is selected. An empty list also gives True, and a
    ''' FilterOptions of Nothing throws NullReferenceException.
    ''' </summary>
    Public ReadOnly Property AllItemsSelected() As Boolean
        Get
            For Each option1 In FilterOptions
                If option1.IsSelected = False Then Return False
            Next
            Return True
        End Get
    End Property

    Private _expandButtonVisibility As Visibility = Visibility.Collapsed
    Public Property ExpandButtonVisibility() As Visibility
        Get
            Return _expandButtonVisibility
        End Get
        Set
            SetProperty(_expandButtonVisibility, value)
        End Set
    End Property

    ''' <summary>
    ''' The section starts with the collapse button showing and the expand button hidden.
    ''' ExpandCollapseAction swaps the two, so exactly one of them is Visible at a time.
    ''' </summary>
    Private _collapseButtonVisibility As Visibility = Visibility.Visible
    Public Property CollapseButtonVisibility() As Visibility
        Get
            Return _collapseButtonVisibility
        End Get
        Set
            SetProperty(_collapseButtonVisibility, value)
        End Set
    End Property
    Private _listViewHeight As Double

    Public Property ListViewHeight() As Double
        Get
            Return _listViewHeight
        End Get
        Set(value As Double)
            SetProperty(_listViewHeight, value)
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Instance field initializers run as part of construction, so AddressOf can bind the command
    ''' to this object's own method here.
    ''' </summary>
    Private _expandCollapseCommand As New IxbeDor.RelayCommand(AddressOf ExpandCollapseAction)

    ReadOnly Property ExpandCollapseCommand() As System.Windows.Input.ICommand
        Get
            Return _expandCollapseCommand
        End Get
    End Property

    Private Sub ExpandCollapseAction(prop As Object)
        If CollapseButtonVisibility = Visibility.Visible Then
            CollapseButtonVisibility = Visibility.Collapsed
            ExpandButtonVisibility = Visibility.Visible
        Else
            CollapseButtonVisibility = Visibility.Visible
            ExpandButtonVisibility = Visibility.Collapsed
        End If
    End Sub

    Private _selectAllCommand As New IxbeDor.RelayCommand(AddressOf SelectAllAction)

    ReadOnly Property SelectAllCommand() As System.Windows.Input.ICommand
        Get
            Return _selectAllCommand
        End Get
    End Property

    Private Sub SelectAllAction(prop As Object)
        ' Loading is raised around each change so that the item's IsSelected setter raises no
        ' event for any single option.
        For Each item In FilterOptions
            item.Loading = True
            item.IsSelected = True
            item.Loading = False
        Next
        ' Setting the first option again with Loading back to False raises
        ' FilterOptionSelectionChanged once, because the setter raises it even when the value is
        ' unchanged. An empty list raises nothing.
        If FilterOptions.Count > 0 Then
            FilterOptions(0).IsSelected = True
        End If
    End Sub

    Private _clearAllCommand As New IxbeDor.RelayCommand(AddressOf ClearAllAction)

    ReadOnly Property ClearAllCommand() As System.Windows.Input.ICommand
        Get
            Return _clearAllCommand
        End Get
    End Property

    Private Sub ClearAllAction(prop As Object)
        For Each item In FilterOptions
            item.Loading = True
            item.IsSelected = False
            item.Loading = False
        Next
        ' Repeats the single-notification step from SelectAllAction, this time after clearing
        ' every option.
        If FilterOptions.Count > 0 Then
            FilterOptions(0).IsSelected = False
        End If
    End Sub
End Class
End Namespace
