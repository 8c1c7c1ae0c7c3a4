Namespace ComputerScreen.Controls

    ''' <summary>
    ''' The view of AddRoleModalViewModel: the role to add and how it is administered; the dialog
    ''' service adds OK/Cancel.
    ''' </summary>
    Public Class AddRoleModal
        Inherits System.Windows.Controls.UserControl

        Public Sub New()
            InitializeComponent()
        End Sub

    End Class

End Namespace
