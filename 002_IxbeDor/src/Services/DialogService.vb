Imports DevExpress.Mvvm
Imports IxbeDor.Services.Interfaces
Imports IxbeDor.Services.ViewFinder
Imports IxbeDor.Services.WindowService.Classes

Namespace Services
    ''' <summary>
    ''' IDialogService over the same modal window as WindowService. View models are shown in the
    ''' view registered for their type (RegisterType); the buttons come from the caller's preset,
    ''' the caller's UICommands or the view model's own (IDialogViewModel).
    ''' </summary>
    Public Class DialogService
        Implements IDialogService

        Private _window As Window

        Public Shared Sub RegisterType(Of TViewModel, TView As FrameworkElement)()
            ViewRegistry.Register(GetType(TViewModel), GetType(TView))
        End Sub

        Public Property UseWinUI As Boolean Implements IDialogService.UseWinUI

        ''' <summary>
        ''' The window the next dialogs belong to.
        ''' </summary>
        Public Sub SetView(window As Window) Implements IDialogService.SetView
            _window = window
        End Sub

        ''' <summary>
        ''' Opens the view model in its view in a window of its own and returns at once.
        ''' </summary>
        Public Sub OpenWindow(viewModel As Object, Optional title As String = Nothing) Implements IDialogService.OpenWindow
            OpenWindow(viewModel, title, False)
        End Sub

        ''' <summary>
        ''' A modal window is shown with ShowDialog and returns when the user closes it.
        ''' </summary>
        Public Sub OpenWindow(viewModel As Object, title As String, isModal As Boolean) Implements IDialogService.OpenWindow
            Dim window As New Window() With {.Title = title, .Content = ViewRegistry.CreateView(viewModel), .DataContext = viewModel,
                                             .SizeToContent = SizeToContent.WidthAndHeight, .WindowStartupLocation = WindowStartupLocation.CenterOwner}
            ModalWindowHost.SetOwner(window, _window)
            If isModal Then
                window.ShowDialog()
            Else
                window.Show()
            End If
        End Sub

        Public Function ShowDialog(dialogCommands As IEnumerable(Of UICommand), title As String, viewModel As Object, Optional UseWin8Style As Boolean? = Nothing) As UICommand Implements IDialogService.ShowDialog
            Dim commands = If(dialogCommands, If(TryCast(viewModel, IDialogViewModel)?.UICommands, Enumerable.Empty(Of UICommand)))
            Dim buttons = commands.Select(Function(c) New ModalWindowHost.ButtonSpec With {
                                              .Caption = If(c.Caption Is Nothing, String.Empty, c.Caption.ToString()), .Result = c,
                                              .Command = c.Command, .IsDefault = c.IsDefault, .IsCancel = c.IsCancel}).ToList()
            Dim content = If(TypeOf viewModel Is String, ModalWindowHost.MessageView(CStr(viewModel)), ViewRegistry.CreateView(viewModel))
            Return TryCast(ModalWindowHost.Show(_window, title, content, viewModel, buttons, True, False), UICommand)
        End Function

        Public Function ShowDialog(title As String, viewModel As Object, Optional UseWin8Style As Boolean? = Nothing) As UICommand Implements IDialogService.ShowDialog
            Return ShowDialog(CType(Nothing, IEnumerable(Of UICommand)), title, viewModel, UseWin8Style)
        End Function

        Public Function ShowDialog(title As String, buttons As IDialogService.DialogButtons, viewModel As Object, Optional UseWin8Style As Boolean? = Nothing) As IDialogService.DialogResult Implements IDialogService.ShowDialog
            Return Show(title, ViewRegistry.CreateView(viewModel), viewModel, buttons)
        End Function

        Public Function ShowDialog(message As String, Optional title As String = Nothing, Optional buttons As IDialogService.DialogButtons = IDialogService.DialogButtons.Ok, Optional UseWin8Style As Boolean? = Nothing) As IDialogService.DialogResult Implements IDialogService.ShowDialog
            Return Show(title, ModalWindowHost.MessageView(message), Nothing, buttons)
        End Function

        Public Function ShowDialog(message As String, title As String, buttons As IDialogService.DialogButtons, defaultResult As IDialogService.DialogResult, UseWin8Style As Boolean?) As IDialogService.DialogResult Implements IDialogService.ShowDialog
            Return Show(title, ModalWindowHost.MessageView(message), Nothing, buttons, defaultResult)
        End Function

        Public Function ShowDialog(message As String, title As String, buttons As Integer) As IDialogService.DialogResult Implements IDialogService.ShowDialog
            Return ShowDialog(message, title, CType(buttons, IDialogService.DialogButtons))
        End Function

        ''' <summary>
        ''' The window's close box counts as Cancel (No for Yes/No), like the cancel button, unless
        ''' a default result is given: that button is the default one and closing gives it.
        ''' </summary>
        Private Function Show(title As String, content As FrameworkElement, viewModel As Object, buttons As IDialogService.DialogButtons,
                              Optional defaultResult As IDialogService.DialogResult? = Nothing) As IDialogService.DialogResult
            Dim results As IDialogService.DialogResult()
            Select Case buttons
                Case IDialogService.DialogButtons.OkCancel : results = {IDialogService.DialogResult.Ok, IDialogService.DialogResult.Cancel}
                Case IDialogService.DialogButtons.YesNo : results = {IDialogService.DialogResult.Yes, IDialogService.DialogResult.No}
                Case IDialogService.DialogButtons.YesNoCancel : results = {IDialogService.DialogResult.Yes, IDialogService.DialogResult.No, IDialogService.DialogResult.Cancel}
                Case IDialogService.DialogButtons.Continue : results = {IDialogService.DialogResult.Continue, IDialogService.DialogResult.Cancel}
                Case Else : results = {IDialogService.DialogResult.Ok}
            End Select
            Dim specs = results.Select(Function(r, i) New ModalWindowHost.ButtonSpec With {
                                           .Caption = r.ToString().ToUpperInvariant(), .Result = r,
                                           .IsDefault = If(defaultResult.HasValue, r = defaultResult.Value, i = 0),
                                           .IsCancel = i = results.Length - 1 AndAlso results.Length > 1}).ToList()
            Dim result = ModalWindowHost.Show(_window, title, content, viewModel, specs, True, False)
            If result Is Nothing Then Return If(defaultResult, results(results.Length - 1))
            Return DirectCast(result, IDialogService.DialogResult)
        End Function
    End Class
End Namespace
