' Combines a provider picker, a folder selector and an allow-local check box into one settings
' control. Init passes the config to both children, then subscribes to their StateChanged events
' and raises them again from this control. TunnelChanges passes updates down to both children. The
' folder panel is visible only while the SSO radio is checked, and the check box is enabled only
' while folders have selected items.
Imports MireVia.SSO.DomainModels
Imports MireVia.SSO.Helpers

Namespace SSO.Controls
Public Class CommonConfig
    Implements ISsoControl

    Public Event StateChanged As EventHandler(Of StateChangedEventArgs) Implements ISsoControl.StateChanged

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub Init(config As SsoConfig) Implements ISsoControl.Init
        SuspendLayout()
        DirectCast(ProviderPicker1, ISsoControl).Init(config)
        DirectCast(FolderSelector1, ISsoControl).Init(config)
        AllowLocalCheckBox.Checked = config.AllowLocal
        EvaluateFolderPanelVisibility()
        EvaluateAllowLocalCheckBoxState()

        ' The handlers are attached only after the initial values are set, so setting Checked and
        ' any unchecking above raise no StateChanged during Init.
        AddHandler ProviderPicker1.StateChanged, AddressOf ProviderPicker_SelectedItemChanged
        AddHandler FolderSelector1.StateChanged, AddressOf FolderSelector_SelectedItemsChanged

        AddHandler AllowLocalCheckBox.CheckedChanged, AddressOf AllowLocalCheckBox_CheckedChanged
        ResumeLayout()
    End Sub

    ''' <summary>
    ''' Removes the handlers added in Init before disposing both children and the base control, so
    ''' child events no longer reach these handlers.
    ''' </summary>
    Private Sub RemoveHandlers() Implements IDisposable.Dispose
        RemoveHandler ProviderPicker1.StateChanged, AddressOf ProviderPicker_SelectedItemChanged
        RemoveHandler FolderSelector1.StateChanged, AddressOf FolderSelector_SelectedItemsChanged

        RemoveHandler AllowLocalCheckBox.CheckedChanged, AddressOf AllowLocalCheckBox_CheckedChanged

        DirectCast(ProviderPicker1, IDisposable).Dispose()
        DirectCast(FolderSelector1, IDisposable).Dispose()
        MyBase.Dispose()
    End Sub

    Private Sub TunnelChanges(Of T)(propertyName As String, propertyValue As T) Implements ISsoControl.TunnelChanges
        DirectCast(ProviderPicker1, ISsoControl).TunnelChanges(Of T)(propertyName, propertyValue)
        DirectCast(FolderSelector1, ISsoControl).TunnelChanges(Of T)(propertyName, propertyValue)
    End Sub

    Private Sub FolderSelector_SelectedItemsChanged(sender As Object, e As StateChangedEventArgs)
        OnStateChanged(e)
        ' Re-evaluating may uncheck the box, which fires CheckedChanged and raises a second
        ' StateChanged, for AllowLocal, after the forwarded one.
        EvaluateAllowLocalCheckBoxState()
    End Sub

    Private Sub ProviderPicker_SelectedItemChanged(sender As Object, e As StateChangedEventArgs)
        EvaluateFolderPanelVisibility()
        OnStateChanged(e)
    End Sub

    Private Sub AllowLocalCheckBox_CheckedChanged(sender As Object, e As EventArgs)
        OnStateChanged(New StateChangedEventArgs("AllowLocal", AllowLocalCheckBox.Checked))
    End Sub

    Private Sub OnStateChanged(e As StateChangedEventArgs)
        RaiseEvent StateChanged(Me, e)
    End Sub

    Private Sub EvaluateFolderPanelVisibility()
        SsoPanel.Visible = ProviderPicker1.SsoRadio.Checked
    End Sub

    Private Sub EvaluateAllowLocalCheckBoxState()
        ' Example: if the box is checked and the last item is deselected, usersSelected is False,
        ' so the box is unchecked and disabled; selecting again enables it but leaves it
        ' unchecked.
        Dim usersSelected = FolderSelector1.SelectedItems.Any()
        AllowLocalCheckBox.Checked = AllowLocalCheckBox.Checked AndAlso usersSelected
        AllowLocalCheckBox.Enabled = usersSelected
    End Sub

End Class
End Namespace
