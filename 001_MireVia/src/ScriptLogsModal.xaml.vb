''' <summary>
''' Loads the XAML of the dialog view of ScriptLogsModalViewModel; ScriptLogsModal.vb declares the class
''' without members.
''' </summary>
Partial Public Class ScriptLogsModal

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
