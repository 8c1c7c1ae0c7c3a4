''' <summary>
''' Windows Forms dialog hosting a service catalog control; Init must supply the repository before
''' the form loads, since OnLoad passes it on.
''' </summary>
Public Class ManagedServiceCatalogForm
    Private Property Repository As IManagedServiceRepository

    Public Sub New()
        InitializeComponent()

    End Sub

    Public Sub Init(ByVal ServiceRepository As IManagedServiceRepository)
        Repository = ServiceRepository
    End Sub

    Private Sub OnLoad() Handles MyBase.Load
        ' Uses branding entry 4 as the icon when present, otherwise hides the icon.
        If objConfig.Branding.ContainsKey(4) Then
            Me.Icon = objConfig.Branding(4)
        Else
            Me.ShowIcon = False
        End If

        ServiceCatalogControl.Init(Repository)
        ServiceCatalogControl.OptionBar.ViewFlowLayoutPanel.Visible = False
        Me.ServiceCatalogControl.OptionBar.ExportButton.Visible = False
    End Sub
End Class
