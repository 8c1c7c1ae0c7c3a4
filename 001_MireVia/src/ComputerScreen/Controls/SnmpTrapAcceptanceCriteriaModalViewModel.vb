' Backs a modal form that creates or edits an SNMP trap acceptance filter. The filter holds a
' name, an evaluation order, an IP address, an OID with a comparison and expected result, generic
' and specific comparisons with their results, and an alert template with a message. Both
' constructors call Init, which loads the alert templates through the factory with an N/A entry
' first. The editing constructor then copies an existing filter's values over the defaults.
' Editing and creating templates open WinForms dialogs, a successful creation reloads the list
' while keeping the current selection, and ValidateFields decides when Save is enabled.
Imports System.Collections.ObjectModel
Imports System.Windows.Input
Imports DevExpress.Mvvm
Imports DevExpress.Mvvm.UI
Imports DevExpress.Mvvm.DataAnnotations
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Services

Namespace ComputerScreen.Controls

Public Class SnmpTrapAcceptanceCriteriaModalViewModel : Inherits IxbeDor.ViewModelBase : Implements IxbeDor.Services.Interfaces.IPredefinedButtonsDialogViewModel

    Private Property DialogService As New IxbeDor.Services.DialogService

    ''' <summary>
    ''' Each read builds a new list of the allowed orders 1 through 20; the default order of 10 lies
    ''' inside this range.
    ''' </summary>
    Public ReadOnly Property EvaluationOrders As IList(Of Integer)
        Get
            Return New List(Of Integer)({1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20})
        End Get
    End Property
    Public ReadOnly Property AlertTemplates As ObservableCollection(Of AlertTemplateViewModel)
    ''' <summary>
    ''' The comparisons offered for the OID, generic and specific values.
    ''' </summary>
    Public ReadOnly Property Comparers As IEnumerable(Of EvvaLinComparer.Comparers)
        Get
            ' Lists every member of the enum, Invalid included; ValidateFields treats Invalid as
            ' "no OID comparison chosen".
            Return [Enum].GetValues(GetType(EvvaLinComparer.Comparers)).Cast(Of EvvaLinComparer.Comparers)()
        End Get
    End Property

    ''' <summary>
    ''' Each rebuild of the template list asks this factory for a fresh unit of work.
    ''' </summary>
    Private Property UnitOfWorkFactory As IUnitOfWorkFactory
    Public Property Name As String
    Public Property SelectedEvaluationOrder As Integer = 10
    Public Property IpAddress As String = String.Empty
    Public Property Oid As String = String.Empty
    Public Property SelectedOidComparison As EvvaLinComparer.Comparers = EvvaLinComparer.Comparers.Invalid
    Public Property OidComparisonResult As String = String.Empty

    Public Property SelectedGenericComparison As EvvaLinComparer.Comparers = EvvaLinComparer.Comparers.Invalid
    Public Property GenericComparisonResult As String = String.Empty

    Public Property SelectedSpecificComparison As EvvaLinComparer.Comparers = EvvaLinComparer.Comparers.Invalid
    Public Property SpecificComparisonResult As String = String.Empty

    Public Property AlertMessage As String = String.Empty
    ''' <summary>
    ''' Holds one of the entries in AlertTemplates; the entry with id 0 stands for no template.
    ''' </summary>
    Public Property SelectedAlertTemplate As AlertTemplateViewModel

    ' COMMANDS
    Public ReadOnly Property EditAlertsCommand As ICommand = New RelayCommand(AddressOf EditAlertsAction)

    Private Sub EditAlertsAction(sender As Object)
        ' There is nothing to edit when no template is chosen or when the N/A entry (id 0) is
        ' selected.
        If (SelectedAlertTemplate Is Nothing OrElse SelectedAlertTemplate.AlertActionId = 0) Then
            Exit Sub
        End If

        ' The WinForms form is modal and the Using block disposes it once it closes; the template
        ' list is not rebuilt afterwards.
        Using f = getAlertTemplateItemsForm(SelectedAlertTemplate.AlertActionId, "")
            f.ShowDialog()
        End Using
    End Sub

    Public ReadOnly Property CreateNewTemplateCommand As ICommand = New RelayCommand(AddressOf CreateNewTemplateAction)

    Private Sub CreateNewTemplateAction(sender As Object)
        ' The result is captured inside the Using block so it is still available after the form is
        ' disposed.
        Dim result As Windows.Forms.DialogResult
        Using f = getAlertTemplateForm(0)
            result = f.ShowDialog()
        End Using

        ' Only OK reloads the templates, so a cancelled creation leaves both the list and the
        ' selection as they were.
        If (result = Windows.Forms.DialogResult.OK) Then
            BuildAlertTemplates()
        End If
    End Sub


    Public ReadOnly Property SelectOidCommand As ICommand = New RelayCommand(AddressOf SelectOidAction)

    Private Sub SelectOidAction(sender As Object)
        ' Checks a global loading flag so the selector is not opened before the MIB table is
        ' ready.
        If (g_IsMIBTableLoading) Then
            DialogService.ShowDialog("The global MIB table has not finished loading. This operation requires the process to complete first. Please try again soon.", "MIB Loading Incomplete", IxbeDor.Services.IDialogService.DialogButtons.OK, Nothing)
            Exit Sub
        End If

        Using f = New frmOidSelector
            ' An empty Oid leaves the selector at its own starting choice instead of preselecting
            ' a blank value.
            If Me.Oid.Length > 0 Then
                f.SelectedOid = Me.Oid
            End If

            If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The new value is read from ReportingOid and is kept only when the selector
                ' returns OK.
                Me.Oid = f.ReportingOid
            End If
        End Using
    End Sub


    ''' <summary>
    ''' Serves as the Save button's can-execute check. Name must not be empty, and the OID text and
    ''' its comparison must either both be set or both be unset. For example, Oid "1.3.6" with
    ''' Invalid fails, while an empty Oid with Invalid passes. The generic and specific comparisons
    ''' and their results are not checked.
    ''' </summary>
    Private Function ValidateFields(sender As Object) As Boolean
        ' Name is always required
        If String.IsNullOrEmpty(Me.Name) Then Return False

        ' If OID Text is set, but condition is invalid
        If Not String.IsNullOrEmpty(Me.Oid) AndAlso Me.SelectedOidComparison = EvvaLinComparer.Comparers.Invalid Then
            Return False
        End If

        ' If OID text is not set
        If String.IsNullOrEmpty(Me.Oid) AndAlso Me.SelectedOidComparison <> EvvaLinComparer.Comparers.Invalid Then
            Return False
        End If

        Return True
    End Function

    Public ReadOnly Property UICommands As IEnumerable(Of UICommand) Implements IxbeDor.Services.Interfaces.IPredefinedButtonsDialogViewModel.UICommands
        Get
            ' Save has an empty execute body and is enabled only while ValidateFields returns
            ' True; Cancel has no command. Both captions come from the localization service's
            ' Global strings.
            Return {
                New UICommand() With {
                    .Command = New RelayCommand(
                        Sub(sender As Object)

                        End Sub,
                        AddressOf ValidateFields), .IsDefault = True, .Caption = Localization.LocalizationService.Instance.GetString("Global", "Save", True)},
                New UICommand() With {
                    .IsCancel = True, .Caption = Localization.LocalizationService.Instance.GetString("Global", "Cancel", True)}
                    }
        End Get
    End Property


    Private Sub BuildAlertTemplates()
        Dim selectedActionId As Integer = 0

        If (SelectedAlertTemplate IsNot Nothing) Then
            selectedActionId = SelectedAlertTemplate.AlertActionId
        End If

        ' The read-only property is refilled through its backing field, so the change notification
        ' has to be raised by hand; templates are ordered by name.
        _AlertTemplates = New ObservableCollection(Of AlertTemplateViewModel)(From aT In UnitOfWorkFactory.CreateUnitOfWork().AlertTemplates.GetAll().ToList Order By aT.Name Select New AlertTemplateViewModel() With {.AlertActionId = aT.AlertActionId, .Name = aT.Name})
        ' The N/A placeholder with id 0 always sits first, so a selection id of 0 always has a
        ' match in the rebuilt list.
        _AlertTemplates.Insert(0, New AlertTemplateViewModel() With {.AlertActionId = 0, .Name = "N/A"})
        NotifyPropertyChanged("AlertTemplates")

        ' Restores the previous choice by id, or N/A when nothing was chosen; First throws if the
        ' previous id is missing from the reloaded templates.
        SelectedAlertTemplate = AlertTemplates.First(Function(a) a.AlertActionId = selectedActionId)
        NotifyPropertyChanged("SelectedAlertTemplate")
    End Sub

    ''' <summary>
    ''' Shared by both constructors; the template list must exist before either constructor sets
    ''' SelectedAlertTemplate.
    ''' </summary>
    Private Sub Init(factory As IUnitOfWorkFactory)
        UnitOfWorkFactory = factory

        BuildAlertTemplates()
    End Sub

    Public Sub New(factory As IUnitOfWorkFactory)
        Init(factory)
    End Sub

    Public Sub New(existingFilter As MireVia.ComputerScreen.ViewModels.SnmpTrapAcceptanceCriteriaViewModel, factory As IUnitOfWorkFactory)
        Init(factory)

        Name = existingFilter.Name
        Oid = existingFilter.Oid
        IpAddress = existingFilter.IpAddress
        SelectedEvaluationOrder = existingFilter.EvaluationOrder

        ' Each stored comparison is mapped to the matching enum member; First throws if the stored
        ' value matches no member.
        SelectedOidComparison = Comparers.First(Function(c) c = existingFilter.OidComparison)
        SelectedGenericComparison = Comparers.First(Function(c) c = existingFilter.GenericComparison)
        SelectedSpecificComparison = Comparers.First(Function(c) c = existingFilter.SpecificComparison)

        OidComparisonResult = existingFilter.OidComparisonResult
        GenericComparisonResult = existingFilter.GenericResult
        SpecificComparisonResult = existingFilter.SpecificResult

        ' Falls back to the first entry, the N/A placeholder, when the filter's alert action id is
        ' not among the loaded templates.
        SelectedAlertTemplate = AlertTemplates.FirstOrDefault(Function(a) a.AlertActionId = existingFilter.AlertActionId)
        If (SelectedAlertTemplate Is Nothing) Then
            SelectedAlertTemplate = AlertTemplates.FirstOrDefault()
        End If

        AlertMessage = existingFilter.AlertMessage
    End Sub

    ''' <summary>
    ''' A plain id and name pair for the template list; id 0 marks the N/A entry.
    ''' </summary>
    Public Class AlertTemplateViewModel
        Property AlertActionId As Integer
        Property Name As String
    End Class
End Class

End Namespace
