' Narrows a hotfix query to what the current patch filter and the selected tree node allow.
' Selected options from the operating-system and OS-version categories are pooled into one Or
' condition. Every other category gets its own Or condition, and the separate Where calls combine
' as And. The tree node then limits rows to one client, location or group. Conditions are only
' composed as expressions here, so nothing runs until the caller enumerates the query.
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Data.Linq
Imports EvvaLin.Data.Linq.Specialized
Imports EvvaLin.Data.Access
Imports System.Linq.Expressions

Namespace ViewModels
Partial Public Class PatchDashboardStatsViewModel
    Inherits IxbeDor.ViewModelBase

#Region " Private Methods "

    Private Function FilterHotfixes(source As IQueryable(Of EvvaLin.Data.Access.Models.Hotfix)) As IQueryable(Of EvvaLin.Data.Access.Models.Hotfix)

        ' With no filter object, neither the category conditions nor the tree-node restriction
        ' below are applied.
        If Me.CurrentPatchFilter Is Nothing Then
            Return source
        End If

        Dim hasOSFilters = False
        Dim OSFilters As New List(Of Expression(Of Func(Of EvvaLin.Data.Access.Models.Hotfix, Boolean)))
        ' OS and OSVer options go into one shared list, so selecting one value in each category
        ' yields cps.OS = a Or cps.OS = b rather than requiring both.
        For Each fc In CurrentPatchFilter.FilterCategories.Where(Function(c) c.CategoryID = CategoriesOfFilters.OS OrElse c.CategoryID = CategoriesOfFilters.OSVer)
            Dim hasSelectedOptionInCurrentCategory = True

            'add all selected options together, then link those conditions with Or
            Dim selectedOSs As New List(Of PatchFilterItemViewModel)
            For Each o In fc.FilterOptions
                If o.IsSelected Then
                    hasSelectedOptionInCurrentCategory = False
                    selectedOSs.Add(o)
                End If
            Next

            ' The flag turns False once any option is selected, so an OS category with nothing
            ' selected contributes no condition.
            If Not hasSelectedOptionInCurrentCategory Then
                For Each so In selectedOSs
                    hasOSFilters = True
                    OSFilters.Add(Function(cps) cps.OS = so.Value)
                Next
            End If
        Next

        If hasOSFilters Then
            ' Starts from the first condition and folds the rest in with PredicateBuilder.Or; for
            ' example, three selected options give (c1 Or c2) Or c3.
            Dim osFilter As Expression(Of Func(Of EvvaLin.Data.Access.Models.Hotfix, Boolean)) = OSFilters(0)
            For Each filter As Expression(Of Func(Of EvvaLin.Data.Access.Models.Hotfix, Boolean)) In OSFilters.Skip(1)
                osFilter = PredicateBuilder.Or(osFilter, filter)
            Next
            source = source.Where(osFilter)
        End If

        ' Each remaining category is applied as its own Where, so a row must satisfy every
        ' filtering category.
        For Each fc In CurrentPatchFilter.FilterCategories.Where(Function(c) c.CategoryID <> CategoriesOfFilters.OS AndAlso c.CategoryID <> CategoriesOfFilters.OSVer)
            Dim hasSelectedOptionInCurrentCategory = True
            Dim hasUnSelectedOptionInCurrentCategory = True

            'add all selected options together, then link those conditions with Or
            Dim selectedFilters As New List(Of PatchFilterItemViewModel)
            For Each o In fc.FilterOptions
                If o.IsSelected Then
                    hasUnSelectedOptionInCurrentCategory = False
                    selectedFilters.Add(o)
                Else
                    hasSelectedOptionInCurrentCategory = False
                End If
            Next

            ' A category filters only when its selection is partial: with three stage options and
            ' two selected, rows must match one of the two, while selecting all three or none
            ' leaves the query untouched.
            If Not hasSelectedOptionInCurrentCategory AndAlso Not hasUnSelectedOptionInCurrentCategory Then
                Dim filters As New List(Of Expression(Of Func(Of EvvaLin.Data.Access.Models.Hotfix, Boolean)))
                For Each selected In selectedFilters
                    ' Branches on the option's own CategoryID, not on the category being looped
                    ' over.
                    Select Case selected.CategoryID
                        Case CategoriesOfFilters.PatchStatus
                            ' The value is parsed as a hotfix state. The Not_OK states test for 1
                            ' and the OK states test for 0, on the Microsoft or third-party
                            ' column.
                            Select Case Int32.Parse(selected.Value)
                                Case Computer_Patching_Stats.HotfixStates.Not_OK
                                    filters.Add(Function(cps) cps.Computer.PatchingStats.ManagedMicrosoft = 1)
                                Case Computer_Patching_Stats.HotfixStates.OK
                                    filters.Add(Function(cps) cps.Computer.PatchingStats.ManagedMicrosoft = 0)
                                Case Computer_Patching_Stats.HotfixStates.Not_OK_TP
                                    filters.Add(Function(cps) cps.Computer.PatchingStats.ManagedThirdParty = 1)
                                Case Computer_Patching_Stats.HotfixStates.OK_TP
                                    filters.Add(Function(cps) cps.Computer.PatchingStats.ManagedThirdParty = 0)
                            End Select
                        Case CategoriesOfFilters.PatchStage
                            ' Converted before the lambda, so the expression compares against an
                            ' integer and a non-numeric value throws while the query is being
                            ' built.
                            Dim stageFilter = Convert.ToInt32(selected.Value)
                            filters.Add(Function(cps) cps.Stage = stageFilter)
                        Case CategoriesOfFilters.PatchApproval
                            Dim approvalFilter = Convert.ToInt32(selected.Value)
                            filters.Add(Function(cps) cps.Approved = approvalFilter)
                        Case CategoriesOfFilters.HotfixManu
                            filters.Add(Function(cps) cps.Data.Manufacturer = selected.Value)
                        Case CategoriesOfFilters.HotfixCat
                            filters.Add(Function(cps) cps.Data.CategoryName = selected.Value)
                    End Select
                Next

                Dim filter As Expression(Of Func(Of EvvaLin.Data.Access.Models.Hotfix, Boolean)) = filters(0)
                For Each f In filters.Skip(1)
                    filter = PredicateBuilder.Or(filter, f)
                Next
                source = source.Where(filter)
            End If
        Next

        ' Runs only when a filter exists; tree types other than 3, 2 and 7 add no restriction.
        Select Case Me.CurrentTreeItem.Type
            Case 3 'CLIENT
                source = source.Where(Function(cps) cps.Computer.ClientID = Me.CurrentTreeItem.Id)
            Case 2 'LOCATION
                source = source.Where(Function(cps) cps.Computer.LocationID = Me.CurrentTreeItem.Id)
            Case 7 'GROUP
                ' A computer matches if any entry in its GroupsWithChildren carries the node's ID.
                source = source.Where(Function(cps) cps.Computer.GroupsWithChildren.Any(Function(g) g.GroupID = Me.CurrentTreeItem.Id))
        End Select

        ' The returned query is still unexecuted.
        Return source
    End Function

#End Region

End Class


End Namespace
