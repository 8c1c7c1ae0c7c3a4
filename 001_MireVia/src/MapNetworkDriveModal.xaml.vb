''' <summary>
''' Loads the XAML of the dialog view of MapNetworkDriveModalViewModel; MapNetworkDriveModal.vb declares the class
''' without members.
''' </summary>
Partial Public Class MapNetworkDriveModal

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
