' View model for a disconnect confirmation dialog, exposing a change-notifying IsConfirmed flag
' and two dialog buttons. The disconnect button is given a function that reads IsConfirmed, while
' the stay button gets Nothing.
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Interfaces
Imports IxbeDor.Services.WindowService.Classes
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces

Namespace SSO.Controls.WPF
Public Class ConfirmationViewModel
    Inherits ViewModelBase
    Implements IDialogButtonProvider

    Public Sub New()
        Dim disconnectButton As New DialogButton("DISCONNECT", DialogResult.Yes, Function() IsConfirmed)
        Dim stayButton As New DialogButton("STAY CONNECTED", DialogResult.No, Nothing)

        Buttons.AddRange({disconnectButton, stayButton}, True)
    End Sub

    Private _isConfirmed As Boolean
    Public Property IsConfirmed As Boolean
        Get
            Return _isConfirmed
        End Get
        Set(value As Boolean)
            SetProperty(_isConfirmed, value, NameOf(IsConfirmed))
        End Set
    End Property

    Public ReadOnly Property Buttons As IBindableCollection(Of IDialogButton) = New BindableCollection(Of IDialogButton) Implements IDialogButtonProvider.Buttons

    Public ReadOnly Property ShowClose As Boolean = False Implements IDialogButtonProvider.ShowClose

    Public Sub Dispose()
        ' The buttons are copied to an array before being disposed, so the collection is not
        ' enumerated while it is being disposed and cleared.
        For Each button In Buttons.ToArray
            button.Dispose()
        Next

        Buttons.Clear()
    End Sub
End Class
End Namespace
