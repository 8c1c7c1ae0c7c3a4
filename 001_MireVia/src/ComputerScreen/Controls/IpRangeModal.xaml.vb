Namespace ComputerScreen.Controls

    ''' <summary>
    ''' The view of IpRangeModalViewModel: the XAML binds StartIpText and EndIpText; the dialog
    ''' service adds the view model's OK/Cancel buttons.
    ''' </summary>
    Public Class IpRangeModal
        Inherits System.Windows.Controls.UserControl

        Public Sub New()
            InitializeComponent()
        End Sub

    End Class

End Namespace
