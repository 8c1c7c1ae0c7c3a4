Imports EvvaLin.Data.Access.Models

Namespace ViewModels
Partial Public Class PatchDashboardStatsViewModel

    ''' <summary>
    ''' The history rows of the computers that FilterComputerPatchingStats keeps for the current
    ''' filter and tree item, so the status bar compares the same computers now and before. With
    ''' no filter the history is returned whole, as the current stats are.
    ''' </summary>
    Private Function FilterComputerPatchingStatsHistory(ByVal source As IQueryable(Of ComputerPatchingStatsHistory)) As IQueryable(Of ComputerPatchingStatsHistory)
        If CurrentPatchFilter Is Nothing Then Return source

        Dim computerIds As List(Of Integer) = FilterComputerPatchingStats(GetUnitOfWork().ComputerPatchingStats.GetAll()).Select(Function(cps) cps.ComputerID).ToList()
        Return source.Where(Function(history) computerIds.Contains(history.ComputerID))
    End Function

End Class
End Namespace
