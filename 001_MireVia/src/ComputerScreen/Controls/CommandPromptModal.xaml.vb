Namespace ComputerScreen.Controls

    ''' <summary>
    ''' The command prompt window of a computer (view of CommandPromptModalViewModel): the output
    ''' of the commands sent, and the input line; Enter sends the line, Up and Down go through the
    ''' commands given before (the view model's InputKeyUpHandler).
    ''' </summary>
    Public Class CommandPromptModal
        Inherits System.Windows.Window

        Public Sub New()
            InitializeComponent()
        End Sub

        Private Sub InputTextBox_PreviewKeyUp(sender As Object, e As System.Windows.Input.KeyEventArgs)
            If DataContext IsNot Nothing Then DataContext.InputKeyUpHandler(sender, e)
        End Sub

        Private Sub Output_TextChanged(sender As Object, e As System.Windows.Controls.TextChangedEventArgs)
            CType(sender, System.Windows.Controls.TextBox).ScrollToEnd()
        End Sub

        Private Sub CommandPromptModal_Activated(sender As Object, e As EventArgs) Handles Me.Activated
            InputTextBox.Focus()
        End Sub

    End Class

End Namespace
