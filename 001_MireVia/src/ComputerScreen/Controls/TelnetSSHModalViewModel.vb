' Holds the computer id passed at construction for a dialog view model and supplies no predefined
' buttons, since UICommands returns an empty array.
Imports IxbeDor
Imports IxbeDor.Services.Interfaces
Imports DevExpress.Mvvm
Imports EvvaLin.Data.Access
Imports EvvaLinCommon.ManagedEnums
Imports MireVia.ComputerScreen.ViewModels
Imports MireVia.Localization
Imports DevExpress.Mvvm.DataAnnotations

Namespace ComputerScreen.Controls
    Public Class TelnetSSHModalViewModel
        Inherits IxbeDor.ViewModelBase
        Implements IPredefinedButtonsDialogViewModel

        ''' <summary>
        '''     Gets the computer id.
        ''' </summary>
        Public ReadOnly Property ComputerId As Integer

        Public Sub New(ComputerId As Integer)
            ' Assigns the read-only auto property's backing field, so the id is fixed after
            ' construction.
            _ComputerId = ComputerId
        End Sub

        Public ReadOnly Property UICommands As IEnumerable(Of UICommand) Implements IPredefinedButtonsDialogViewModel.UICommands
            Get
                Return New UICommand() {}
            End Get
        End Property

    End Class
End Namespace
