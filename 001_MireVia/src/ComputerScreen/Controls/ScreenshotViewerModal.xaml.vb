Namespace ComputerScreen.Controls
    Public Class ScreenshotViewerModal

        ''' <summary>
        ''' Only loads the XAML with its image selector; no logic here.
        ''' </summary>
        Public Sub New()

            ' This call is required by the designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.

        End Sub

    End Class
End Namespace
