Imports System.Collections.Generic
Imports DevExpress.Mvvm

Namespace Services
    ''' <summary>
    ''' Enums are nested, so callers write IDialogService.DialogButtons and
    ''' IDialogService.DialogResult.
    ''' </summary>
    Public Interface IDialogService

        ''' <summary>
        ''' Opens window with view-model as DataContext.
        ''' </summary>
        ''' <param name="viewModel">View-model which will be used as DataContext.</param>
        ''' <param name="title">Dialog title.</param>
        Sub OpenWindow(viewModel As Object, Optional title As String = Nothing)

        ''' <summary>
        ''' As above; a modal window returns only when it is closed.
        ''' </summary>
        Sub OpenWindow(viewModel As Object, title As String, isModal As Boolean)

        ''' <summary>
        ''' Gets or sets boolean variable which specifies whether to use WinUI window to show dialog.
        ''' </summary>
        Property UseWinUI() As Boolean

        ''' <summary>
        ''' Shows dialog with specified title and DataContext assigned to the specified view-model. View and ViewModel will be used according to <see cref="ViewType" /> and <see cref="ViewModelType" /> attributes.
        ''' </summary>
        ''' <param name="dialogCommands">Dialog commands collection which will be shown in dialog window.</param>
        ''' <param name="title">Dialog title.</param>
        ''' <param name="viewModel">View-model which will be used as DataContext.</param>
        ''' <param name="UseWin8Style">Specifies either to use Windows 8 style or not. Null is default value, means 'custom style is not used'.</param>
        ''' <returns>Clicked command.</returns>
        Function ShowDialog(dialogCommands As IEnumerable(Of UICommand), title As String, viewModel As Object, Optional UseWin8Style As Boolean? = Nothing) As UICommand

        ''' <summary>
        ''' Shows the view model with the buttons it brings itself (IDialogViewModel.UICommands)
        ''' and returns the one clicked.
        ''' </summary>
        Function ShowDialog(title As String, viewModel As Object, Optional UseWin8Style As Boolean? = Nothing) As UICommand

        ''' <summary>
        ''' Returns a DialogResult from preset buttons instead of the clicked UICommand. Here the
        ''' title comes first and buttons second, unlike the message overload below, where the title
        ''' is second and buttons third.
        ''' </summary>
        Function ShowDialog(title As String, buttons As DialogButtons, viewModel As Object, Optional UseWin8Style As Boolean? = Nothing) As DialogResult

        ''' <summary>
        ''' Shows message dialog with specified title, content and dialog command set. View and ViewModel will be used according to <see cref="ViewType" /> and <see cref="ViewModelType" /> attributes.
        ''' </summary>
        ''' <param name="message">Message content.</param>
        ''' <param name="title">Dialog title.</param>
        ''' <param name="buttons">Buttons which will be shown in dialog window.</param>
        ''' <param name="UseWin8Style">Specifies either to use Windows 8 style or not. Null is default value, means 'custom style is not used'.</param>
        ''' <returns>Clicked command.</returns>
        Function ShowDialog(message As String, Optional title As String = Nothing, Optional buttons As DialogButtons = DialogButtons.Ok, Optional UseWin8Style As Boolean? = Nothing) As DialogResult

        ''' <summary>
        ''' As above; defaultResult is the default button's result and what closing the window
        ''' without a button gives.
        ''' </summary>
        Function ShowDialog(message As String, title As String, buttons As DialogButtons, defaultResult As DialogResult, UseWin8Style As Boolean?) As DialogResult

        ''' <summary>
        ''' The message overload for callers that give the buttons by their number (2 = YesNo).
        ''' </summary>
        Function ShowDialog(message As String, title As String, buttons As Integer) As DialogResult

        ''' <summary>
        ''' Initializes window object which will be used to show dialog. View will be loaded into window. Set this value if you need to use <see cref="Window.ShowDialogInOwner" /> or <see cref="ShowDialog(System.Collections.Generic.IEnumerable{DevExpress.Mvvm.UICommand},string,object,System.Nullable{bool})" /> extension methods.
        ''' </summary>
        ''' <param name="window">Window which will be used to show dialog.</param>
        Sub SetView(window As System.Windows.Window)
        ''' <summary>
        ''' Ok is the first member, so it is also the default value (0) of an unset DialogButtons.
        ''' </summary>
        Enum DialogButtons
            Ok
            OkCancel
            YesNo
            YesNoCancel
            [Continue]
        End Enum

        ''' <summary>
        ''' Ok is the first member, so a DialogResult that was never assigned reads as Ok (0), not
        ''' Cancel.
        ''' </summary>
        Enum DialogResult
            Ok
            Cancel
            Yes
            No
            [Continue]
        End Enum
    End Interface
End Namespace
