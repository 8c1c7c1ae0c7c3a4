Namespace ControlCenter.Views.GridControls.ColumnViews
    ''' <summary>
    ''' Grid cell; the uptime text comes from AgentUptimeToStringConverter in its XAML.
    ''' </summary>
    Public Class AgentUptimeView
        Public Sub New()
            InitializeComponent()
        End Sub
    End Class
End Namespace
