Imports DevExpress.Mvvm

Namespace Services.Interfaces
    ''' <summary>
    ''' A dialog view model that brings its own buttons as UICommands; the dialog returns the one
    ''' pressed.
    ''' </summary>
    Public Interface IDialogViewModel
        ReadOnly Property UICommands As IEnumerable(Of UICommand)
    End Interface

    ''' <summary>
    ''' A dialog view model whose buttons are fixed by the view model itself, not by the caller.
    ''' </summary>
    Public Interface IPredefinedButtonsDialogViewModel
        Inherits IDialogViewModel
    End Interface

    ''' <summary>
    ''' A dialog view model that may refuse to let its window close (unsaved changes, ...).
    ''' </summary>
    Public Interface IWindowClosingValidator
        Function CanClose() As Boolean
    End Interface
End Namespace
