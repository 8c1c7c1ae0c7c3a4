' Narrows a query of computer patching statistics to match the current patch filter and the
' selected tree item, and returns the composed IQueryable without running it. Options within one
' category are OR'd into a single predicate, and categories are AND'd by stacking Where calls.
' System-type and architecture options from all categories are pooled into one OR'd predicate that
' is applied after the loop. The tree item then restricts rows by client, location or group
' membership.
Imports System.Linq.Expressions
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Repositories
Namespace ViewModels
Partial Public Class PatchDashboardStatsViewModel
    Inherits IxbeDor.ViewModelBase

    Private Function FilterComputerPatchingStats(ByVal source As IQueryable(Of ComputerPatchingStats)) As IQueryable(Of ComputerPatchingStats)

        ' With no filter set, the tree-item restriction below is skipped too, so the query comes
        ' back untouched.
        If CurrentPatchFilter Is Nothing Then Return source

        'Apply Patch Filter Categories
        Dim useOrStage As Boolean = False
        ' Unlike categoryFilters, which starts empty for each category, this list gathers OS
        ' predicates across all categories.
        Dim optionFilters As New List(Of Expression(Of Func(Of ComputerPatchingStats, Boolean)))

        For Each category As PatchFilterCategoryViewModel In CurrentPatchFilter.FilterCategories
            Dim allSelected As Boolean = True
            Dim noneSelected As Boolean = True

            Dim selectedOptions As New List(Of PatchFilterItemViewModel)
            Dim categoryFilters As New List(Of Expression(Of Func(Of ComputerPatchingStats, Boolean)))

            'Check if all in that category are selected
            For Each [option] As PatchFilterItemViewModel In category.FilterOptions
                If [option].IsSelected Then
                    noneSelected = False
                    selectedOptions.Add([option])

                    ' A selected category 2 or 3 option clears allSelected, so such a category is
                    ' never skipped as fully selected and its selected options reach the pooled OS
                    ' filter.
                    If [option].CategoryID = 3 OrElse [option].CategoryID = 2 Then
                        allSelected = False
                    End If
                Else
                    allSelected = False
                End If
            Next

            ' A category with every option or no option selected would not narrow anything, so it
            ' adds no Where.
            If allSelected OrElse noneSelected Then
                Continue For
            End If

            ' Management and stage options in one category are OR'd together and applied as a
            ' single Where for that category.
            For Each [option] As PatchFilterItemViewModel In selectedOptions
                Select Case [option].CategoryID
                    Case 0
                        ' The value picks a flag and its polarity. For example, values 0 and 3
                        ' selected together give ManagedMicrosoft = 1 OR ManagedThirdParty = 0.
                        ' Any other value adds no predicate.
                        Dim intValue As Integer = CType([option].Value, Integer)
                        Select Case intValue
                            Case (0)
                                categoryFilters.Add(Function(cps) cps.ManagedMicrosoft = 1)
                            Case (2)
                                categoryFilters.Add(Function(cps) cps.ManagedMicrosoft = 0)
                            Case (1)
                                categoryFilters.Add(Function(cps) cps.ManagedThirdParty = 1)
                            Case (3)
                                categoryFilters.Add(Function(cps) cps.ManagedThirdParty = 0)
                        End Select
                    Case 1
                        'Stage
                        Dim stageID As Integer = Convert.ToInt32([option].Value)
                        categoryFilters.Add(Function(cps) cps.Stage = stageID)
                    Case 2
                        'System Type
                        useOrStage = True
                        optionFilters.Add(Function(cps) cps.OS = [option].Value)
                    Case 3
                        'Architecture
                        useOrStage = True
                        optionFilters.Add(Function(cps) cps.OS = [option].Value)
                End Select
            Next

            If categoryFilters.Count > 0 Then
                Dim categoryFinal As Expression(Of Func(Of ComputerPatchingStats, Boolean)) = categoryFilters(0)
                For Each expr In categoryFilters.Skip(1)
                    categoryFinal = PredicateBuilder.Or(categoryFinal, expr)
                Next
                ' Each category's Where is AND'd with the earlier ones, so a row must match at
                ' least one selected option in every filtered category.
                source = source.Where(categoryFinal)
            End If
        Next

        If useOrStage Then
            ' useOrStage is set only next to an optionFilters.Add, so index 0 exists here.
            Dim final As Expression(Of Func(Of ComputerPatchingStats, Boolean)) = optionFilters(0)
            For Each expr In optionFilters.Skip(1)
                final = PredicateBuilder.Or(final, expr)
            Next
            source = source.Where(final)
        End If

        'Apply Patch Filter Groups
        Select Case CurrentTreeItem.Type
            ' Tree item types other than these three add no restriction.
            Case LTTreeViewItem.SearchResultType.Clients
                source = source.Where(Function(cps) cps.Computer.ClientID = CurrentTreeItem.Id)
            Case LTTreeViewItem.SearchResultType.Locations
                source = source.Where(Function(cps) cps.Computer.LocationID = CurrentTreeItem.Id)
            Case LTTreeViewItem.SearchResultType.Groups
                source = source.Where(Function(cps) cps.Computer.Groups.Any(Function(g) g.GroupID = CurrentTreeItem.Id))
        End Select

        Return source
    End Function

End Class
End Namespace
