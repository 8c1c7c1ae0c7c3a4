' Backs a modal dialog for creating or editing a syslog monitor filter. It exposes the choice
' lists: evaluation orders 1–20, facilities and severities sorted by display text, and alert
' templates. It also holds the values entered for the filter. The constructors call
' BuildAlertTemplates to load templates from the unit of work, and the create command rebuilds the
' list; selection is matched by AlertActionId, with an N/A entry of id 0 meaning no template. The
' second constructor copies an existing filter's values after the first has loaded the lists, and
' UICommands supplies Save and Cancel buttons.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows.Input
Imports DevExpress.Mvvm
Imports DevExpress.Mvvm.DataAnnotations
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Interfaces
Imports MireVia.Localization
Imports EvvaLinCommon
Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor
Imports IxbeDor.Services.Interfaces
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels

Namespace ComputerScreen.Controls

    Public Class SyslogMonitorModalViewModel
        Inherits ViewModelBase
        Implements IPredefinedButtonsDialogViewModel

        Private Property UnitOfWork As IUnitOfWork

        Private _alertTemplates As ObservableCollection(Of AlertTemplateViewModel)

        ''' <summary>
        '''     Gets the list of Evaluation Orders.
        ''' </summary>
        Public ReadOnly Property EvaluationOrders As IEnumerable(Of Integer)
            Get
                ' A new array is built on every read; it is the only source of valid evaluation
                ' orders, so the default and the copied order are both looked up in it.
                Return New Integer() {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20}
            End Get
        End Property

        ''' <summary>
        '''     Gets the list of available facilities.
        ''' </summary>
        Public ReadOnly Property Facilities As IEnumerable(Of SyslogMonitorFacility)
            Get
                ' Sorted by the text GetDisplayTextAttribute returns rather than by numeric enum
                ' value, so the list order follows what the user reads.
                Return [Enum].GetValues(GetType(SyslogMonitorFacility)) _
                                                               .Cast(Of SyslogMonitorFacility)() _
                                                               .OrderBy(Function(e) e.GetDisplayTextAttribute)
            End Get
        End Property

        ''' <summary>
        '''     Gets the list of available severities.
        ''' </summary>
        Public ReadOnly Property Severities As IEnumerable(Of SyslogMonitorSeverity)
            Get
                Return [Enum].GetValues(GetType(SyslogMonitorSeverity)) _
                                                                           .Cast(Of SyslogMonitorSeverity)() _
                                                                           .OrderBy(Function(e) e.GetDisplayTextAttribute)
            End Get
        End Property

        ''' <summary>
        '''     Gets or sets the name of the syslog monitor filter.
        ''' </summary>
        Public Property Name As String = String.Empty

        ''' <summary>
        '''     Gets or sets the evaluation order.
        ''' </summary>
        Public Property SelectedEvaluationOrder As Integer = EvaluationOrders.First(Function(e) e = 10)

        ''' <summary>
        '''     Gets or sets the IP address.
        ''' </summary>
        Public Property IpAddress As String = String.Empty

        ''' <summary>
        '''     Gets the list of available alert templates.
        ''' </summary>
        Public ReadOnly Property AlertTemplates As ObservableCollection(Of AlertTemplateViewModel)
            Get
                Return _alertTemplates
            End Get
        End Property

        ''' <summary>
        '''     Gets or sets the selected facility.
        ''' </summary>
        Public Property SelectedFacility As SyslogMonitorFacility = -1

        ''' <summary>
        '''     Gets or sets the selected Severity.
        ''' </summary>
        Public Property SelectedSeverity As SyslogMonitorSeverity = -1

        ''' <summary>
        '''     Gets or sets the selected comparison.
        ''' </summary>
        Public Property SelectedComparison As EvvaLinComparer.Comparers = 0

        ''' <summary>
        '''     Gets or sets the comparison result.
        ''' </summary>
        ''' <example>
        '''     <c>NEVER</c> in "%impacteddevicedomainhostname% = NEVER"
        ''' </example>
        Public Property ComparisonResult As String = String.Empty

        ''' <summary>
        '''     Gets or sets the AlertTemplate to use.
        ''' </summary>
        Public Property SelectedAlertTemplate As AlertTemplateViewModel

        ''' <summary>
        '''     Gets or sets the AlertMessage to use.
        ''' </summary>
        Public Property AlertMessage As String = String.Empty

        Public ReadOnly Property EditAlertsCommand As ICommand = New RelayCommand(AddressOf EditAlertsAction)

        ''' <summary>
        ''' Does nothing when no template or the N/A placeholder (id 0) is selected, otherwise opens
        ''' the item form for that template modally and disposes it; unlike creating a template, it
        ''' does not rebuild the list afterwards.
        ''' </summary>
        Private Sub EditAlertsAction(sender As Object)
            If SelectedAlertTemplate Is Nothing Then Return
            If SelectedAlertTemplate.AlertActionId = 0 Then Return
            Using f = modAlerts.getAlertTemplateItemsForm(Me.SelectedAlertTemplate.AlertActionId, "")
                f.ShowDialog()
            End Using
        End Sub

        Public ReadOnly Property CreateNewTemplateCommand As ICommand = New RelayCommand(AddressOf CreateNewTemplateAction)

        Private Sub CreateNewTemplateAction(sender As Object)
            ' Id 0 opens the template form for a new template; only an OK result triggers a
            ' rebuild, so the new template appears while the current selection is kept by id.
            Using f = modAlerts.getAlertTemplateForm(0)
                If f.ShowDialog = DialogResult.OK Then
                    BuildAlertTemplates()
                End If
            End Using
        End Sub

        ''' <summary>
        ''' Serves as the Save command's can-execute check, so Save is enabled only while Name is
        ''' non-empty; a name of spaces still passes.
        ''' </summary>
        Private Function ValidateFields(sender As Object) As Boolean
            If String.IsNullOrEmpty(Name) Then Return False
            Return True
        End Function

        Public ReadOnly Property UICommands As IEnumerable(Of UICommand) Implements IPredefinedButtonsDialogViewModel.UICommands
            Get
                ' A new pair of commands is built on each read, with captions localized from the
                ' "Global" group; Save's execute delegate does nothing itself, and Cancel has no
                ' command, relying on IsCancel.
                Return New UICommand() {
                   New UICommand() With {.Caption = LocalizationService.Instance.GetString("Global", "Save", True) _
                                                                             , .Command = New RelayCommand(Sub(param)
                                                                                                               'do nothing
                                                                                                           End Sub, AddressOf ValidateFields) _
                                                                             , .IsDefault = True
                                                                             },
                   New UICommand() With {.Caption = LocalizationService.Instance.GetString("Global", "Cancel", True) _
                                                                               , .IsCancel = True
                                                                               }
                       }
            End Get
        End Property

        ''' <summary>
        ''' Flat list item pairing a template id with its display name; id 0 is reserved for the N/A
        ''' placeholder that BuildAlertTemplates inserts.
        ''' </summary>
        Public Class AlertTemplateViewModel
            Public Property AlertActionId As Integer
            Public Property Name As String
        End Class

        ''' <summary>
        ''' Remembers the selected id, with 0 when nothing is selected, then replaces the collection
        ''' with every template sorted by name. The N/A entry goes at index 0, and the same id is
        ''' selected again in the new items. For example, if id 7 was selected, the new instance
        ''' with id 7 is chosen; on the first call N/A is chosen.
        ''' </summary>
        Private Sub BuildAlertTemplates()
            Dim _selectedActionID As Integer = 0
            If Me.SelectedAlertTemplate IsNot Nothing Then _selectedActionID = Me.SelectedAlertTemplate.AlertActionId
            Me._alertTemplates = New ObservableCollection(Of AlertTemplateViewModel)(UnitOfWork.AlertTemplates.GetAll().OrderBy(Function(a) a.Name).Select(Function(a) New AlertTemplateViewModel() With {.AlertActionId = a.AlertActionId, .Name = a.Name}))
            Me._alertTemplates.Insert(0, New AlertTemplateViewModel() With {.AlertActionId = 0, .Name = "N/A"})
            ' Needed because the backing field is assigned directly and AlertTemplates has no
            ' setter that would raise the change.
            Me.NotifyPropertyChanged("AlertTemplates")
            ' First throws if the remembered id is no longer among the loaded templates; with no
            ' prior selection the N/A entry always matches.
            Me.SelectedAlertTemplate = Me.AlertTemplates.First(Function(a) a.AlertActionId = _selectedActionID)
            Me.NotifyPropertyChanged("SelectedAlertTemplate")
        End Sub

        ''' <summary>
        '''     Creates a new view for a new filter.
        ''' </summary>
        Public Sub New(UnitOfWork As IUnitOfWork)
            ' Must be set before BuildAlertTemplates, which queries UnitOfWork.AlertTemplates.
            Me.UnitOfWork = UnitOfWork
            Me.BuildAlertTemplates()
        End Sub

        ''' <summary>
        '''     Creates a new view from an existing filter.
        ''' </summary>
        Public Sub New(ExistingFilter As SyslogMonitorViewModel, UnitOfWork As IUnitOfWork)
            ' Loads the template list and selects N/A first, so the lookups below have items to
            ' match against before the filter's values overwrite the defaults.
            Me.New(UnitOfWork)
            Name = ExistingFilter.Name
            ' The existing order must be within 1–20, otherwise First throws.
            SelectedEvaluationOrder = EvaluationOrders.First(Function(e) e = ExistingFilter.EvaluationOrder)
            IpAddress = ExistingFilter.IpAddress
            ' FirstOrDefault leaves the selection Nothing when the filter's template id is not in
            ' the list; EditAlertsAction then returns without opening anything.
            SelectedAlertTemplate = AlertTemplates.FirstOrDefault(Function(a) a.AlertActionId = ExistingFilter.AlertActionId)
            AlertMessage = ExistingFilter.AlertMessage
            SelectedFacility = ExistingFilter.Facility
            SelectedSeverity = ExistingFilter.Severity
            SelectedComparison = ExistingFilter.Comparison
            ComparisonResult = ExistingFilter.Result
        End Sub

    End Class
End Namespace
