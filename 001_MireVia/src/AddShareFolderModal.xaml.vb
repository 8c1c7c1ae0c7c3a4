''' <summary>
''' Loads the XAML of the dialog view of AddShareFolderModalViewModel (share name and folder
''' path); AddShareFolderModal.vb declares the class without members.
''' </summary>
Partial Public Class AddShareFolderModal

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
