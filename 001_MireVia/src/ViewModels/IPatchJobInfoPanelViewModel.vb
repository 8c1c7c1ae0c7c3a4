' Bindable state for a patch job info panel: a list of job entries, an integer selection, commands
' to load a job or open its error, and text fields describing the loaded job.
#Region " Imports "
Imports EvvaLin.Data.Access.Models
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Diagnostics.CodeAnalysis
Imports System.Windows.Input


#End Region

Namespace ViewModels
Public Interface IPatchJobInfoPanelViewModel
#Region " Properties "

    Property PatchJobsVisibility As Visibility

    ''' <summary>
    ''' Despite its name this is a Boolean, while PatchJobsVisibility and ErrorVisibility use the
    ''' WPF Visibility type.
    ''' </summary>
    Property PatchJobErrorVisibility As Boolean

    Property PatchJobCollection As ObservableCollection(Of String)

    Property SelectedPatchJob As Integer

    ReadOnly Property LoadPatchJobCommand As ICommand

    ReadOnly Property OpenErrorCommand As ICommand

    ReadOnly Property PatchesConcat As String

    Property FinishedDate As String

    Property Status As String

    Property ErrorVisibility As Visibility

    Property ErrorMessage As String

    Property Results As String

    ''' <summary>
    ''' SuccessStatus is an integer, while Status is text.
    ''' </summary>
    Property SuccessStatus As Integer

#End Region

#Region " Methods "

#End Region

End Interface
End Namespace
