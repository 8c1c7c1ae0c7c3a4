Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Interop
Imports IxbeDor.Services.Interfaces
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces
Imports IxbeDor.Services.WindowService.Templates.ViewModels

Namespace Services.WindowService.Classes
    ''' <summary>
    ''' Builds the modal window every dialog of WindowService and DialogService uses: the content
    ''' on top, a right-aligned row of buttons below. The window closes with the result of the
    ''' button used; a view model that is an IWindowClosingValidator can keep it open.
    ''' </summary>
    Friend NotInheritable Class ModalWindowHost
        Private Sub New()
        End Sub

        ''' <summary>
        ''' One button of the row: its caption, what it closes the dialog with, and its command.
        ''' </summary>
        Friend Class ButtonSpec
            Public Caption As String
            Public Result As Object
            Public Command As Input.ICommand
            Public IsDefault As Boolean
            Public IsCancel As Boolean
            Public Source As IDialogButton
        End Class

        Public Shared Function PresetButtons(buttons As DialogButtons) As List(Of ButtonSpec)
            Dim results As DialogResult()
            Select Case buttons
                Case DialogButtons.OKCancel : results = {DialogResult.OK, DialogResult.Cancel}
                Case DialogButtons.YesNo : results = {DialogResult.Yes, DialogResult.No}
                Case DialogButtons.YesNoCancel : results = {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
                Case DialogButtons.NoYes : results = {DialogResult.No, DialogResult.Yes}
                Case DialogButtons.Cancel : results = {DialogResult.Cancel}
                Case DialogButtons.Accept_Reject_Cancel : results = {DialogResult.Accept, DialogResult.Reject, DialogResult.Cancel}
                Case Else : results = {DialogResult.OK}
            End Select
            Dim specs As New List(Of ButtonSpec)
            For Each r In results
                specs.Add(New ButtonSpec With {.Caption = r.ToString().ToUpperInvariant(), .Result = r,
                                               .IsDefault = specs.Count = 0,
                                               .IsCancel = (r = DialogResult.Cancel OrElse (r = DialogResult.No AndAlso Not results.Contains(DialogResult.Cancel)))})
            Next
            Return specs
        End Function

        Public Shared Function ProviderButtons(provider As IDialogButtonProvider) As List(Of ButtonSpec)
            Return provider.Buttons.Select(Function(b, i) New ButtonSpec With {.Caption = b.Caption, .Result = b.Result, .Command = b.Command,
                                                                                .IsDefault = i = 0, .IsCancel = b.Result = DialogResult.Cancel, .Source = b}).ToList()
        End Function

        Public Shared Function MessageView(message As String) As FrameworkElement
            Return New TextBlock() With {.Text = message, .TextWrapping = TextWrapping.Wrap, .MaxWidth = 480, .Margin = New Thickness(4)}
        End Function

        Public Shared Function InputView(box As InputBoxViewModel) As FrameworkElement
            Dim panel As New StackPanel()
            If Not String.IsNullOrEmpty(box.Prompt) Then panel.Children.Add(MessageView(box.Prompt))
            Dim text As New TextBox() With {.IsReadOnly = box.IsReadOnly, .MinWidth = 320, .Margin = New Thickness(4)}
            If box.IsMultiline Then
                text.AcceptsReturn = True
                text.TextWrapping = TextWrapping.Wrap
                text.MinHeight = 160
                text.VerticalScrollBarVisibility = ScrollBarVisibility.Auto
            End If
            text.SetBinding(TextBox.TextProperty, New Binding("Value") With {.Source = box, .Mode = BindingMode.TwoWay, .UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged})
            panel.Children.Add(text)
            panel.DataContext = box
            Return panel
        End Function

        ''' <summary>
        ''' Shows the dialog and returns the Result of the button used, or Nothing when the window
        ''' was closed another way.
        ''' </summary>
        Public Shared Function Show(owner As Object, title As String, content As FrameworkElement, viewModel As Object,
                                    buttons As IList(Of ButtonSpec), showClose As Boolean, resizable As Boolean) As Object
            Dim window As New Window() With {
                .Title = title,
                .SizeToContent = SizeToContent.WidthAndHeight,
                .ResizeMode = If(resizable, ResizeMode.CanResizeWithGrip, ResizeMode.NoResize),
                .WindowStartupLocation = WindowStartupLocation.CenterOwner,
                .ShowInTaskbar = False,
                .DataContext = viewModel}
            If Not showClose Then window.WindowStyle = WindowStyle.ToolWindow
            SetOwner(window, owner)

            Dim layout As New DockPanel() With {.Margin = New Thickness(8)}
            Dim row As New StackPanel() With {.Orientation = Orientation.Horizontal, .HorizontalAlignment = HorizontalAlignment.Right, .Margin = New Thickness(0, 8, 0, 0)}
            DockPanel.SetDock(row, Dock.Bottom)
            layout.Children.Add(row)
            layout.Children.Add(content)
            window.Content = layout

            Dim result As Object = Nothing
            ' Handlers hooked on the view model's own buttons, unhooked once the window is closed.
            Dim hooked As New List(Of Tuple(Of IDialogButton, EventHandler))
            For Each spec In buttons
                Dim s = spec
                Dim button As New Button() With {.Content = s.Caption, .MinWidth = 80, .Margin = New Thickness(4, 0, 0, 0),
                                                 .IsDefault = s.IsDefault, .IsCancel = s.IsCancel}
                If s.Command IsNot Nothing AndAlso s.Source Is Nothing Then
                    ' A UICommand's own command runs first; the dialog closes only when it may.
                    button.Command = s.Command
                ElseIf s.Source IsNot Nothing Then
                    button.Command = s.Source.Command
                End If
                Dim close = Sub()
                                result = s.Result
                                window.DialogResult = Not s.IsCancel
                            End Sub
                If s.Source IsNot Nothing Then
                    Dim handler As EventHandler = Sub(sender, e) close()
                    AddHandler s.Source.Clicked, handler
                    hooked.Add(Tuple.Create(s.Source, handler))
                Else
                    AddHandler button.Click, Sub(sender, e) close()
                End If
                row.Children.Add(button)
            Next

            AddHandler window.Closing, Sub(sender, e)
                                           Dim validator = TryCast(viewModel, IWindowClosingValidator)
                                           If validator IsNot Nothing AndAlso Not validator.CanClose() Then
                                               e.Cancel = True
                                               result = Nothing
                                           End If
                                       End Sub
            Try
                window.ShowDialog()
            Finally
                For Each entry In hooked
                    RemoveHandler entry.Item1.Clicked, entry.Item2
                Next
            End Try
            Return result
        End Function

        ''' <summary>
        ''' A WPF owner is set directly; a WinForms form (anything with a window Handle) through
        ''' WindowInteropHelper.
        ''' </summary>
        Public Shared Sub SetOwner(window As Window, owner As Object)
            If owner Is Nothing Then
                If Application.Current IsNot Nothing AndAlso Application.Current.MainWindow IsNot Nothing AndAlso
                   Application.Current.MainWindow IsNot window AndAlso Application.Current.MainWindow.IsVisible Then
                    window.Owner = Application.Current.MainWindow
                End If
                Return
            End If
            Dim wpfOwner = TryCast(owner, Window)
            If wpfOwner IsNot Nothing Then
                window.Owner = wpfOwner
                Return
            End If
            Dim handleProperty = owner.GetType().GetProperty("Handle")
            If handleProperty IsNot Nothing AndAlso handleProperty.PropertyType Is GetType(IntPtr) Then
                Dim helper As New WindowInteropHelper(window)
                helper.Owner = DirectCast(handleProperty.GetValue(owner, Nothing), IntPtr)
            End If
        End Sub
    End Class
End Namespace
