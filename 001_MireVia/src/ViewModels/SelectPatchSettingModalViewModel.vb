' Backs a modal that lists patch approval setting titles and asks the user to confirm before
' saving. The list is filled from PatchApprovalSettingTitles at construction, and
' SelectedPatchSetting starts at -1 until the view sets it. Save shows a warning with OK and
' Cancel and closes with DialogResult True unless Cancel is chosen. Close records False. Both
' commands call the CloseAction, which the view must supply first.
Imports System.Collections.ObjectModel
Imports System.Windows.Input
Imports IxbeDor
Imports IxbeDor.Services
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Models.Profiles
Imports MireVia.models

Namespace ViewModels
Public Class SelectPatchSettingModalViewModel
    Inherits ViewModelBase

#Region " Properties "

    ''' <summary>
    ''' Define dialog result
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Private _dialogResult As Boolean
    Public Property DialogResult() As Boolean
        Get
            Return _dialogResult
        End Get
        Set(value As Boolean)
            _dialogResult = value
        End Set
    End Property

    Private _selectedPatchSetting As Integer
    ''' <summary>
    ''' Set without change notification; the constructor starts it at -1.
    ''' </summary>
    Public Property SelectedPatchSetting() As Integer
        Get
            Return _selectedPatchSetting
        End Get
        Set(value As Integer)
            _selectedPatchSetting = value
        End Set
    End Property

    Private ReadOnly _policyCollection As ObservableCollection(Of String)
    ''' <summary>
    ''' ReadOnly fixes the collection instance at construction, though its contents can still
    ''' change.
    ''' </summary>
    Public ReadOnly Property PolicyCollection() As ObservableCollection(Of String)
        Get
            Return _policyCollection
        End Get
    End Property

    Private _closeAction As Action
    Public Property CloseAction() As Action
        Get
            Return _closeAction
        End Get
        Set(value As Action)
            _closeAction = value
        End Set
    End Property

#End Region

#Region " Constructor "

    'Constructor
    Public Sub New()
        'Populate the policy collection
        _policyCollection = New ObservableCollection(Of String)(PatchApprovalSettingTitles)

        SelectedPatchSetting = -1
    End Sub

#End Region

#Region " Close Window "

    Private ReadOnly _closeWindow As RelayCommand = New RelayCommand(AddressOf CloseWindowAction)

    Public ReadOnly Property CloseWindowCommand As ICommand
        Get
            Return _closeWindow
        End Get
    End Property
    ''' <summary>
    ''' Closes the current modal.
    ''' </summary>
    ''' <param name="prop"></param>
    ''' <remarks> Uses the _closeAction from the View
    ''' to Close the modal in the UI.</remarks>
    Private Sub CloseWindowAction(prop As Object)
        ' Records False whatever setting was chosen.
        DialogResult = False
        _closeAction.Invoke()
    End Sub
#End Region

#Region " Save Window "
    Private ReadOnly _saveWindow As New RelayCommand(AddressOf SaveWindowAction)

    Public ReadOnly Property SaveWindowCommand As ICommand
        Get
            Return _saveWindow
        End Get
    End Property

    Private Sub SaveWindowAction(prop As Object)
        Dim dlg As New DialogService
        ' Any answer other than Cancel counts as confirmation.
        If dlg.ShowDialog(
            String.Format("This change will impact all systems in the patch group where the approval policy is applied.", Environment.NewLine),
            "Warning", IDialogService.DialogButtons.OkCancel) = IDialogService.DialogResult.Cancel Then
            ' Cancelling leaves the modal open and DialogResult unchanged.
            Exit Sub
        End If

        DialogResult = True

        ' DialogResult is set before closing, so the caller sees True once the window is gone.
        _closeAction.Invoke()
    End Sub
#End Region

End Class
End Namespace
