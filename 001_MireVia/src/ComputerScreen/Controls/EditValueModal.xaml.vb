' Code-behind that loads the XAML markup through InitializeComponent.
Namespace ComputerScreen.Controls

    Public Class EditValueModal
        Inherits System.Windows.Controls.UserControl

        Public Sub New()
            InitializeComponent()
        End Sub


    End Class

End Namespace
