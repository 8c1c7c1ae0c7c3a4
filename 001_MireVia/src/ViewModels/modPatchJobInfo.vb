Imports System.Collections.ObjectModel
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models

Namespace ViewModels
''' <summary>
''' Fills the patch job panel (PatchJobInfoPanelViewModel) with the entry its combo box has
''' selected. The combo lists, as BuildPatchJobCollection makes it, the patch jobs by StartDate,
''' the running commands as "*" and their DateUpdated, then the patching history by QueuedDate.
''' </summary>
Public Module modPatchJobInfo

    ''' <summary>
    ''' Shows the selected entry: a patch job (queued, not finished), a running patch command
    ''' (its parameters are the patches) or a history row (its patches, finish date, result and
    ''' success). An entry that matches nothing clears the panel.
    ''' </summary>
    Public Sub ShowPatchJob(vm As PatchJobInfoPanelViewModel, patchJobs As List(Of EvvaLinCommon.PatchJob), hotfixHistory As List(Of HotfixHistory), runningCommands As List(Of Command), unitOfWork As IUnitOfWork)
        If vm.PatchJobCollection Is Nothing OrElse vm.SelectedPatchJob < 0 OrElse vm.SelectedPatchJob >= vm.PatchJobCollection.Count Then Return
        Dim entry As String = vm.PatchJobCollection(vm.SelectedPatchJob)
        vm.SelectedPatchJobDate = entry.TrimStart("*"c)

        If entry.StartsWith("*") Then
            Dim cmd As Command = If(runningCommands, New List(Of Command)).FirstOrDefault(Function(c) c.DateUpdated.ToString() = entry.Substring(1))
            If cmd IsNot Nothing Then
                vm.Status = "Running"
                vm.FinishedDate = String.Empty
                vm.Patches = SplitPatches(cmd.Parameters)
                vm.Results = cmd.Output
                vm.ErrorMessage = String.Empty
                vm.SuccessStatus = 2
                Return
            End If
        End If

        Dim job As EvvaLinCommon.PatchJob = If(patchJobs, New List(Of EvvaLinCommon.PatchJob)).FirstOrDefault(Function(j) j.StartDate.ToString() = entry)
        If job IsNot Nothing Then
            ' A job is a queued or running install command (JobId is its CmdID); its parameters
            ' name the patches.
            Dim jobCommand As Command = unitOfWork.Commands.GetAll().Where(Function(c) c.CmdID = job.JobId).FirstOrDefault()
            vm.Status = If(job.StartDate > DateTimeOffset.MinValue, "Running", "Queued")
            vm.FinishedDate = String.Empty
            vm.Patches = SplitPatches(If(jobCommand Is Nothing, String.Empty, jobCommand.Parameters))
            vm.Results = String.Empty
            vm.ErrorMessage = String.Empty
            vm.SuccessStatus = 2
            Return
        End If

        Dim history As HotfixHistory = If(hotfixHistory, New List(Of HotfixHistory)).FirstOrDefault(Function(h) h.QueuedDate.ToString() = entry)
        If history IsNot Nothing Then
            vm.Status = If(history.Success = 1, "Success", "Failed")
            vm.FinishedDate = history.FinishedDate.ToString()
            vm.Patches = SplitPatches(history.Patches)
            vm.Results = history.Result
            vm.ErrorMessage = If(history.Success = 1, String.Empty, history.Result)
            vm.SuccessStatus = history.Success
            Return
        End If

        vm.Status = String.Empty
        vm.FinishedDate = String.Empty
        vm.Patches = New ObservableCollection(Of String)
        vm.Results = String.Empty
        vm.ErrorMessage = String.Empty
    End Sub

    ''' <summary>
    ''' The history rows that name patches, each row once (by HisId): rows of other commands and
    ''' repeats of a row are left out.
    ''' </summary>
    Public Function SanitizeList(historyList As List(Of HotfixHistory)) As List(Of HotfixHistory)
        If historyList Is Nothing Then Return New List(Of HotfixHistory)
        Return historyList.Where(Function(h) h IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(h.Patches)) _
                          .GroupBy(Function(h) h.HisId).Select(Function(g) g.First()).ToList()
    End Function

    ''' <summary>
    ''' A patch list as the panel's Patches, blanks left out: "id,id" of a history row, or the
    ''' "install|id,id" parameters of an install command.
    ''' </summary>
    Private Function SplitPatches(patches As String) As ObservableCollection(Of String)
        If String.IsNullOrWhiteSpace(patches) Then Return New ObservableCollection(Of String)
        If patches.Contains("|"c) Then patches = patches.Substring(patches.IndexOf("|"c) + 1)
        Return New ObservableCollection(Of String)(patches.Split(","c).Select(Function(p) p.Trim()).Where(Function(p) p.Length > 0))
    End Function
End Module
End Namespace
