Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data

Namespace ControlCenter.Views.Misc
    ''' <summary>
    ''' Shows how strong the new password of the change-password view is: it binds to the
    ''' NewPassword of the inherited DataContext (ChangePasswordViewModel) and scores it 0 to 5,
    ''' one point each for 8 or more characters, a lower-case letter, an upper-case letter, a
    ''' digit and any other character.
    ''' </summary>
    Public Class PasswordStrengthControl
        Inherits UserControl

        Public Shared ReadOnly PasswordProperty As DependencyProperty =
            DependencyProperty.Register("Password", GetType(String), GetType(PasswordStrengthControl),
                                        New PropertyMetadata(Nothing, AddressOf OnPasswordChanged))

        Private ReadOnly m_Bar As New ProgressBar With {.Minimum = 0, .Maximum = 5, .Height = 8}
        Private ReadOnly m_Text As New TextBlock With {.Margin = New Thickness(0, 2, 0, 0)}

        Public Sub New()
            Dim panel As New StackPanel
            panel.Children.Add(m_Bar)
            panel.Children.Add(m_Text)
            Content = panel
            SetBinding(PasswordProperty, New Binding("NewPassword"))
            Update()
        End Sub

        Public Property Password As String
            Get
                Return CStr(GetValue(PasswordProperty))
            End Get
            Set(value As String)
                SetValue(PasswordProperty, value)
            End Set
        End Property

        Public Shared Function Score(password As String) As Integer
            If String.IsNullOrEmpty(password) Then Return 0
            Dim points As Integer = If(password.Length >= 8, 1, 0)
            If password.Any(Function(c) Char.IsLower(c)) Then points += 1
            If password.Any(Function(c) Char.IsUpper(c)) Then points += 1
            If password.Any(Function(c) Char.IsDigit(c)) Then points += 1
            If password.Any(Function(c) Not Char.IsLetterOrDigit(c)) Then points += 1
            Return points
        End Function

        Private Shared Sub OnPasswordChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            DirectCast(d, PasswordStrengthControl).Update()
        End Sub

        Private Sub Update()
            Dim points As Integer = Score(Password)
            m_Bar.Value = points
            m_Text.Text = If(points <= 2, "Weak", If(points <= 3, "Fair", "Strong"))
        End Sub
    End Class
End Namespace
