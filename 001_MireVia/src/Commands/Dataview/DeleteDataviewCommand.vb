' Deletes user dataviews after the user confirms. Execute accepts one dataview or a sequence,
' prompts, drops system dataviews and hands the rest to DeleteAsync. It then shows up to two
' dialogs: one counting skipped system dataviews and one counting failed deletions. MayExecute
' gates on the manage-dataviews permission, while CanExecute only checks that ids are positive, so
' system dataviews reach Execute and are filtered out there.
Imports EvvaLin.Models
Imports EvvaLinCommon.PermissionsManager
Imports IxbeDor.Services.WindowService.Enums
Imports System.Threading.Tasks
Imports IxbeDor.Services.WindowService.Interfaces
Imports EvvaLin.Interfaces.Localization
Imports MireVia.Interfaces

Namespace Commands.Dataview
Partial Public Class DeleteDataviewCommand
    Inherits CommandBase

    ''' <summary>
    ''' This comes from the localization singleton rather than the constructor, unlike the window
    ''' service and the data layer.
    ''' </summary>
    Private ReadOnly _localizationService As ILocalizationService = Localization.LocalizationService.Instance
    Private ReadOnly _windowService As IWindowService
    Private ReadOnly _restDal As IControlCenterDAL

    Private ReadOnly Property LocalizationService As ILocalizationService
        Get
            Return Me._localizationService
        End Get
    End Property

    Public Sub New(ByVal windowService As IWindowService, ByVal restDal As IControlCenterDAL)
        _windowService = windowService
        _restDal = restDal
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Delete Dataview"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return IxbeDor.Classes.Constants.DeleteDataviewCommandGuid
        End Get
    End Property

    Public Overrides Function MayExecute(ByVal parameter As Object) As Boolean
        Return g_Permissions.SystemAccess(UserPermissions.ManageDataviews)
    End Function

    ''' <summary>
    ''' A sequence passes only if it is non-empty and every id converts to a positive integer. For
    ''' example, ids 5 and 0 give False, while ids 5 and 7 give True. A single dataview needs a
    ''' positive id, and any other parameter type gives False.
    ''' </summary>
    Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
        If TypeOf parameter Is IEnumerable(Of EvvaLin.Models.DataView) Then
            Dim dataviews As IEnumerable(Of EvvaLin.Models.DataView) = CType(parameter, IEnumerable(Of EvvaLin.Models.DataView))

            If dataviews.Count = 0 Then
                Return False
            End If

            For Each dataview As EvvaLin.Models.DataView In dataviews
                If Convert.ToInt32(dataview.Id) <= 0 Then
                    Return False
                End If
            Next

            Return True
        ElseIf TypeOf parameter Is EvvaLin.Models.DataView Then
            Return Convert.ToInt32(CType(parameter, EvvaLin.Models.DataView).Id) > 0
        End If

        Return False
    End Function

    Public Overrides Async Sub Execute(ByVal parameter As Object)
        Dim dataviews As IEnumerable(Of EvvaLin.Models.DataView)

        If TypeOf parameter Is IEnumerable(Of EvvaLin.Models.DataView) Then
            dataviews = CType(parameter, IEnumerable(Of EvvaLin.Models.DataView))
        ElseIf TypeOf parameter Is EvvaLin.Models.DataView Then
            ' A single dataview is wrapped in a one-element array so that the rest of the method
            ' handles both shapes the same way.
            dataviews = {DirectCast(parameter, EvvaLin.Models.DataView)}
        Else
            Throw New ArgumentException("An invalid parameter was given to the DeleteDataviewCommand.Execute function.", "parameter")
        End If

        ' One dataview gets a prompt naming it with its id, several get a prompt showing the
        ' count, and an empty sequence skips confirmation. Declining either prompt ends the
        ' command before anything is deleted.
        If dataviews.Count() = 1 Then
            If Not _windowService.ActionableResult(String.Format(Me.LocalizationService.GetString("Global", "DeleteDataviewSingleSelectionPromptFormatted", True), dataviews(0).Name, dataviews(0).Id), Me.LocalizationService.GetString("Global", "DeleteDataviewSingleSelectionTitle", True), Me.LocalizationService.GetString("Global", "Delete", True)) Then
                Return
            End If
        ElseIf dataviews.Count() > 1 Then
            If Not _windowService.ActionableResult(String.Format(Me.LocalizationService.GetString("Global", "DeleteDataviewMultipleSelectionPromptFormatted", True), dataviews.Count()), Me.LocalizationService.GetString("Global", "DeleteDataviewMultipleSelectionTitle", True), Me.LocalizationService.GetString("Global", "Delete", True)) Then
                Return
            End If
        End If

        Dim input As List(Of EvvaLin.Models.DataView) = New List(Of EvvaLin.Models.DataView)
        Dim errorCountSystemViews As Integer = 0

        '*******************************************************************
        ' System dataviews may not be deleted by end users
        For Each dataview As EvvaLin.Models.DataView In dataviews
            ' Ids strictly below MAX_SYSTEM_DATAVIEW_ID are counted and left out of the delete
            ' request, while an id equal to it is still deleted.
            If Convert.ToInt32(dataview.Id) < (MAX_SYSTEM_DATAVIEW_ID) Then
                errorCountSystemViews += 1
                Continue For
            End If

            input.Add(dataview)
        Next
        '*******************************************************************

        Dim result As Integer = Await Me.DeleteAsync(input)

        ' Both dialogs can appear. The system-dataview notice comes first, then the failure count,
        ' which is the number of delete calls that returned False.
        If errorCountSystemViews > 0 Then
            '...show error message
            _windowService.ShowDialog(String.Format(Me.LocalizationService.GetString("Global", "DeleteDataviewErrorDeletingSystemDataviewPromptFormatted", True), errorCountSystemViews), Me.LocalizationService.GetString("Global", "DeleteDataviewErrorDeletingSystemDataviewTitle", True), DialogButtons.Ok)
        End If

        If result > 0 Then
            _windowService.ShowDialog(String.Format(Me.LocalizationService.GetString("Global", "DeleteDataviewErrorGenericMessageFormatted", True), result), Me.LocalizationService.GetString("Global", "Error", True), DialogButtons.Ok)
        End If
    End Sub

    ''' <summary>
    ''' Every delete call is started before any is awaited, so the deletes run concurrently. Each
    ''' finished task is removed from the list and awaited to read its result, and the number of
    ''' False results is returned. An empty input returns 0 at once. A delete that faults rethrows
    ''' from its Await, which ends the loop and leaves the remaining tasks unread.
    ''' </summary>
    Public Async Function DeleteAsync(ByVal dataviewsToDelete As IEnumerable(Of EvvaLin.Models.DataView)) As Task(Of Integer)
        Dim tasks As List(Of Task(Of Boolean)) = New List(Of Task(Of Boolean))()
        Dim errors As Integer = 0

        For Each lDataView In dataviewsToDelete
            tasks.Add(_restDal.DeleteDataviewAsync(lDataView))
        Next

        Do Until tasks.Count() < 1
            Dim finishedTask As Task(Of Boolean) = Await Task.WhenAny(tasks)
            tasks.Remove(finishedTask)

            If Not Await finishedTask Then
                errors += 1
            End If
        Loop

        Return errors
    End Function
End Class
End Namespace
