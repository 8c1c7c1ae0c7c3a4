Namespace ComputerScreen.Controls

    Public Class SyslogMonitorModal

        ''' <summary>
        ''' Only loads the XAML with its five criteria toggles; no logic.
        ''' </summary>
        Public Sub New()

            ' This call is required by the designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.

        End Sub

    End Class

End Namespace
