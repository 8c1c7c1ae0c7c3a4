Imports System.Windows.Input
Imports IxbeDor.Interfaces
Imports IxbeDor.Services.WindowService.Enums

Namespace Services.WindowService.Interfaces
    ''' <summary>
    ''' One button of a dialog: its caption, the result it closes the dialog with, and the command
    ''' that decides whether it is enabled.
    ''' </summary>
    Public Interface IDialogButton
        Inherits IDisposable

        ReadOnly Property Caption As String
        ReadOnly Property Result As DialogResult
        ReadOnly Property Command As ICommand
        ''' <summary>
        ''' Raised when the button is pressed while it is enabled.
        ''' </summary>
        Event Clicked As EventHandler
    End Interface

    ''' <summary>
    ''' A view model (or a generated row) that brings its own dialog buttons. ShowClose False hides
    ''' the window's own close box, so one of the buttons must be used.
    ''' </summary>
    Public Interface IDialogButtonProvider
        ReadOnly Property Buttons As IBindableCollection(Of IDialogButton)
        ReadOnly Property ShowClose As Boolean
    End Interface
End Namespace
