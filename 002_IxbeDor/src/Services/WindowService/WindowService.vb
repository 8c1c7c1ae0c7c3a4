Imports IxbeDor.Services.ViewFinder
Imports IxbeDor.Services.WindowService.Classes
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces
Imports IxbeDor.Services.WindowService.Templates.ViewModels

Namespace Services.WindowService
    ''' <summary>
    ''' Shows the console's modal dialogs (see IWindowService) in windows built by
    ''' ModalWindowHost, owned by the window given to SetParent.
    ''' </summary>
    Public Class WindowService
        Implements IWindowService

        Private _owner As Object

        Public Sub SetParent(owner As Object) Implements IWindowService.SetParent
            _owner = owner
        End Sub

        Public Sub RegisterType(Of TViewModel, TView As FrameworkElement)() Implements IWindowService.RegisterType
            ViewRegistry.Register(GetType(TViewModel), GetType(TView))
        End Sub

        Public Function ShowDialog(message As String, title As String, Optional buttons As DialogButtons = DialogButtons.OK) As DialogResult Implements IWindowService.ShowDialog
            Return AsResult(ModalWindowHost.Show(_owner, title, ModalWindowHost.MessageView(message), Nothing, ModalWindowHost.PresetButtons(buttons), True, False))
        End Function

        Public Function ShowDialog(message As String, title As String, buttonProvider As IDialogButtonProvider) As DialogResult Implements IWindowService.ShowDialog
            Return AsResult(ModalWindowHost.Show(_owner, title, ModalWindowHost.MessageView(message), buttonProvider,
                                                 ModalWindowHost.ProviderButtons(buttonProvider), buttonProvider.ShowClose, False))
        End Function

        Public Function ActionableResult(message As String, title As String, actionText As String) As Boolean Implements IWindowService.ActionableResult
            Dim provider = ButtonProviderGenerator.Generate({actionText, "CANCEL"}, {DialogResult.OK, DialogResult.Cancel})
            Return ShowDialog(message, title, provider) = DialogResult.OK
        End Function

        Public Function ShowModal(viewModel As Object, title As String, Optional resizable As Boolean = False) As DialogResult Implements IWindowService.ShowModal
            Dim provider = TryCast(viewModel, IDialogButtonProvider)
            If provider Is Nothing Then Return ShowModal(viewModel, title, DialogButtons.OKCancel, resizable)
            Return ShowModal(viewModel, CreateView(viewModel), title, provider, resizable)
        End Function

        Public Function ShowModal(viewModel As Object, title As String, buttons As DialogButtons, Optional resizable As Boolean = False) As DialogResult Implements IWindowService.ShowModal
            Return AsResult(ModalWindowHost.Show(_owner, title, CreateView(viewModel), viewModel, ModalWindowHost.PresetButtons(buttons), True, resizable))
        End Function

        Public Function ShowModal(viewModel As Object, view As FrameworkElement, title As String, buttonProvider As IDialogButtonProvider, Optional resizable As Boolean = False) As DialogResult Implements IWindowService.ShowModal
            If view.DataContext Is Nothing Then view.DataContext = viewModel
            Dim buttons = If(buttonProvider Is Nothing, ModalWindowHost.PresetButtons(DialogButtons.OKCancel), ModalWindowHost.ProviderButtons(buttonProvider))
            Return AsResult(ModalWindowHost.Show(_owner, title, view, viewModel, buttons, buttonProvider Is Nothing OrElse buttonProvider.ShowClose, resizable))
        End Function

        Public Function CreateWindow(viewModel As Object, title As String, Optional show As Boolean = True, Optional width As Double = Double.NaN, Optional height As Double = Double.NaN) As Window Implements IWindowService.CreateWindow
            Dim window As New Window() With {.Title = title, .Content = CreateView(viewModel), .DataContext = viewModel,
                                             .WindowStartupLocation = WindowStartupLocation.CenterOwner}
            If Double.IsNaN(width) OrElse Double.IsNaN(height) Then
                window.SizeToContent = SizeToContent.WidthAndHeight
            Else
                window.Width = width
                window.Height = height
            End If
            ModalWindowHost.SetOwner(window, _owner)
            If show Then window.Show()
            Return window
        End Function

        Public Function InputBox(prompt As String, title As String, defaultValue As String, Optional actionText As String = Nothing, Optional validate As Func(Of String, Boolean) = Nothing) As String Implements IWindowService.InputBox
            Return AskText(New InputBoxViewModel(InputBoxType.Text, prompt, defaultValue, validate, actionText), title)
        End Function

        Public Function MultiLineInputBox(prompt As String, title As String, defaultValue As String, Optional actionText As String = Nothing) As String Implements IWindowService.MultiLineInputBox
            Return AskText(New InputBoxViewModel(InputBoxType.MultilineText, prompt, defaultValue, Nothing, actionText), title)
        End Function

        Private Function AskText(box As InputBoxViewModel, title As String) As String
            If ShowModal(box, title, True) = DialogResult.OK Then Return box.Value
            Return Nothing
        End Function

        ''' <summary>
        ''' Input boxes get the library's own layout; other view models their registered view.
        ''' </summary>
        Private Shared Function CreateView(viewModel As Object) As FrameworkElement
            Dim box = TryCast(viewModel, InputBoxViewModel)
            If box IsNot Nothing Then Return ModalWindowHost.InputView(box)
            Return ViewRegistry.CreateView(viewModel)
        End Function

        Private Shared Function AsResult(result As Object) As DialogResult
            If TypeOf result Is DialogResult Then Return DirectCast(result, DialogResult)
            Return DialogResult.None
        End Function
    End Class
End Namespace
