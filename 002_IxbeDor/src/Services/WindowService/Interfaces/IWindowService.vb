Imports IxbeDor.Services.WindowService.Enums

Namespace Services.WindowService.Interfaces
    ''' <summary>
    ''' Shows the console's dialogs: messages, confirmations, input boxes and view models in modal
    ''' windows. Every method waits until the dialog is closed.
    ''' </summary>
    Public Interface IWindowService
        ''' <summary>
        ''' Windows shown afterwards belong to owner (a WPF Window or a WinForms form).
        ''' </summary>
        Sub SetParent(owner As Object)
        Sub RegisterType(Of TViewModel, TView As FrameworkElement)()

        Function ShowDialog(message As String, title As String, Optional buttons As DialogButtons = DialogButtons.OK) As DialogResult
        Function ShowDialog(message As String, title As String, buttonProvider As IDialogButtonProvider) As DialogResult
        ''' <summary>
        ''' A confirmation whose button names the action ("DELETE"); True when that button is used.
        ''' </summary>
        Function ActionableResult(message As String, title As String, actionText As String) As Boolean

        ''' <summary>
        ''' Shows the view model in its registered view. Its own buttons (IDialogButtonProvider)
        ''' are used, otherwise OK and Cancel.
        ''' </summary>
        Function ShowModal(viewModel As Object, title As String, Optional resizable As Boolean = False) As DialogResult
        Function ShowModal(viewModel As Object, title As String, buttons As DialogButtons, Optional resizable As Boolean = False) As DialogResult
        Function ShowModal(viewModel As Object, view As FrameworkElement, title As String, buttonProvider As IDialogButtonProvider, Optional resizable As Boolean = False) As DialogResult

        ''' <summary>
        ''' Returns the text entered, or Nothing when the box is cancelled. actionText names the
        ''' confirming button (OK when Nothing); validate, when given, must accept the text first.
        ''' </summary>
        Function InputBox(prompt As String, title As String, defaultValue As String, Optional actionText As String = Nothing, Optional validate As Func(Of String, Boolean) = Nothing) As String
        ''' <summary>
        ''' Opens the view model in its registered view in a window of its own (shown at once when
        ''' show is True) and returns the window.
        ''' </summary>
        Function CreateWindow(viewModel As Object, title As String, Optional show As Boolean = True, Optional width As Double = Double.NaN, Optional height As Double = Double.NaN) As Window
        Function MultiLineInputBox(prompt As String, title As String, defaultValue As String, Optional actionText As String = Nothing) As String
    End Interface
End Namespace
