' Code-behind for a WPF login window whose state lives in a LoginViewModel handed to the
' constructor and used as DataContext. The view model drives the window through PropertyChanged
' (dialog result, password) and RequestClose, while the window pushes password edits, load state
' and combo box refreshes back through properties and commands. The password is copied by hand in
' both directions, guarded by a flag against echo. Key-up events also track a fixed ten-key
' sequence that toggles two brush resources and a label.
Imports System.ComponentModel
Imports System.Windows.Input
Imports System.Windows.Media

Partial Public Class LoginWindow

    Private _viewModel As LoginViewModel
    Private _backgroundToggleActive As Boolean = False
    Private _currentKeyPresses As New List(Of System.Windows.Input.Key)
    ''' <summary>
    ''' Sequence that must be released in order; any wrong key restarts matching from empty.
    ''' </summary>
    Private _targetKeyPresses As Key() = {Key.Up, Key.Up, Key.Down, Key.Down, Key.Left, Key.Right, Key.Left, Key.Right, Key.B, Key.A}
    Public Sub New(ByVal loginViewModel As LoginViewModel)

        ' This call is required by the designer.
        InitializeComponent()

        _viewModel = loginViewModel

        With _viewModel
            AddHandler .PropertyChanged, AddressOf Me.HandlePropertyChanged
            ' The delegate wraps Close so the view model can shut the window without referencing
            ' it.
            AddHandler .RequestClose, New LoginViewModel.RequestCloseEventHandler(AddressOf Me.Close)
        End With

        ' Add any initialization after the InitializeComponent() call.
        Me.DataContext = loginViewModel

        ' PasswordBox.Password is not a dependency property and cannot be bound, so it is copied
        ' here and in HandlePropertyChanged.
        Password.Password = _viewModel.Password

    End Sub
    Private Sub HandlePropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        Select Case e.PropertyName
            Case "DialogResult"
                Me.DialogResult = _viewModel.DialogResult
            Case "Password"
                ' Skips the write-back while PasswordBox_PasswordChanged is itself updating the
                ' view model, so the box is not reset under the user's typing.
                If Not _passwordUpdating Then Password.Password = _viewModel.Password
        End Select
    End Sub

    Private Sub DragHeader(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs)
        ' DragMove only works while the left button is held, so both conditions are checked.
        If e.ChangedButton = MouseButton.Left And e.ButtonState = MouseButtonState.Pressed Then
            Me.DragMove()
        End If
    End Sub


    Private Sub LoginWindow_KeyUp(sender As System.Object, e As System.Windows.Input.KeyEventArgs) Handles Me.KeyUp
        _currentKeyPresses.Add(e.Key)
        ' Each new key is compared with the target at the same index; e.g. Up, Up, Up fails at
        ' index 2 (Down expected) and clears the list, so even that third Up does not count as a
        ' fresh start.
        If _currentKeyPresses.Count > _targetKeyPresses.Length OrElse _currentKeyPresses(_currentKeyPresses.Count - 1) <> _targetKeyPresses(_currentKeyPresses.Count - 1) Then
            _currentKeyPresses.Clear()
        End If

        If _currentKeyPresses.Count = _targetKeyPresses.Length Then
            If _backgroundToggleActive Then
                Me.Resources("WindowBackground") = New BrushConverter().ConvertFrom("#FFFFFFFF")
                Me.Resources("TextboxBackground") = New BrushConverter().ConvertFrom("#FFFFFFFF")
                DesignedByLabel.Visibility = Windows.Visibility.Hidden
            Else
                Me.Resources("WindowBackground") = New BrushConverter().ConvertFrom("#FFEB34F3")
                Me.Resources("TextboxBackground") = New BrushConverter().ConvertFrom("#FF0080FF")
                DesignedByLabel.Visibility = Windows.Visibility.Visible
            End If
            ' Each completed sequence flips between the two colour sets.
            _backgroundToggleActive = Not _backgroundToggleActive
            _currentKeyPresses.Clear()
        End If
    End Sub

    Private Sub LoginWindow_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        _viewModel.Loaded = True
        ' Moves keyboard focus to the first focusable control once the window is shown.
        Me.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
    End Sub

    Private Sub DelayedUpdatedComboBox_DropDownOpened(sender As Object, e As System.EventArgs)
        If sender Is LanguageComboBox AndAlso _viewModel.UpdateLanguagePacksCommand.CanExecute(Nothing) Then _viewModel.UpdateLanguagePacksCommand.Execute(Nothing)
        If sender Is AvailableDatabasesComboBox AndAlso _viewModel.UpdateDatabasesCommand.CanExecute(Nothing) Then _viewModel.UpdateDatabasesCommand.Execute(Nothing)
        Dim cbo = TryCast(sender, System.Windows.Controls.ComboBox)
        If cbo Is Nothing Then Return
        ' After the refresh command runs, the ItemsSource binding is re-read so the opened list
        ' shows the updated items.
        Dim bind = cbo.GetBindingExpression(System.Windows.Controls.ItemsControl.ItemsSourceProperty)
        bind.UpdateTarget()
    End Sub

    Private _passwordUpdating As Boolean = False
    Private Sub PasswordBox_PasswordChanged(sender As Object, e As System.Windows.RoutedEventArgs)
        _passwordUpdating = True
        _viewModel.Password = Password.Password
        _passwordUpdating = False
    End Sub

    Private Sub Password_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs)
        Password.SelectAll()
    End Sub
End Class
