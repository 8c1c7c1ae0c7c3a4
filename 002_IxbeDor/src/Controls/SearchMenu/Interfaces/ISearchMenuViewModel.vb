' Defines what a search menu's view model exposes to its view: searchable families and pinnable
' results, the search text, result-limit settings, the current selections and the tree's brushes.
' It inherits INotifyPropertyChanged so bound views can follow changes. Each selection command
' sits beside a similarly named action method that takes its argument as Object.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Windows.Input
Imports System.Windows.Media

Namespace Controls.SearchMenu.Interfaces
    Public Interface ISearchMenuViewModel
        Inherits INotifyPropertyChanged
        Property Searchables() As IList(Of ISearchableFamily)
        Property Pinnables() As IList(Of ISearchableResult)
        Property SearchInput() As String
        Property LimitedMax() As Integer
        Property Limited() As Boolean
        Property PerserveRootFamilies() As Boolean
        Property SelectedSearchedFamily() As ISearchableFamily
        Property SelectedPinnedFamily() As ISearchableFamily

        ReadOnly Property SetSelectedFamilyCommand() As ICommand

        Sub DoSelectedFamilyAction(obj As Object)

        ReadOnly Property SetSelectedResultCommand() As ICommand

        Sub DoSelectedResultAction(obj As Object)

        Property TreeBackground() As Brush
        Property SearchableFamilyForeground() As Brush
        Property SearchableResultForeground() As Brush
    End Interface
End Namespace
