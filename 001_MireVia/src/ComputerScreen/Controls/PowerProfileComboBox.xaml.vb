' Keeps a combo box of power profile names in step with a PowerProfilesViewModel held in its
' DataContext. When the DataContext changes, the items and selection are reloaded from the view
' model while a flag mutes the selection handler. After that, each selection the user makes is
' written back to the view model's SelectedProfile.
Imports System.Windows

Namespace ComputerScreen.Controls
NotInheritable Class PowerProfileComboBox
    Inherits Windows.Controls.ComboBox

    ''' <summary>
    ''' Set only around the reload, so that the selection changes the reload causes are not written
    ''' back to the view model.
    ''' </summary>
    Private Silent As Boolean = False

    Shared Sub New()
        ' Overriding the metadata registers a shared callback that runs on every DataContext
        ' change of this control type.
        FrameworkElement.DataContextProperty.OverrideMetadata(GetType(PowerProfileComboBox), New FrameworkPropertyMetadata(AddressOf PowerProfileComboBox_DataContextChanged))
    End Sub

    Private ReadOnly Property ViewModel As ViewModels.PowerProfilesViewModel
        Get
            Return TryCast(Me.DataContext, ViewModels.PowerProfilesViewModel)
        End Get
    End Property

    Private Sub PowerProfileComboBox_SelectionChanged(sender As Object, e As EventArgs) Handles MyBase.SelectionChanged
        If Silent OrElse Me.SelectedIndex <= -1 Then
            Exit Sub
        End If
        ViewModel.SelectedProfile = CStr(Me.SelectedItem)
    End Sub

    Private Shared Sub PowerProfileComboBox_DataContextChanged(dp As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim comp As PowerProfileComboBox = dp
        If comp.ViewModel Is Nothing Then
            Exit Sub
        End If
        comp.Silent = True
        comp.ItemsSource = comp.ViewModel.Profiles
        ' IndexOf returns -1 when SelectedProfile is not in Profiles, which leaves the box with
        ' nothing selected.
        comp.SelectedIndex = comp.ViewModel.Profiles.IndexOf(comp.ViewModel.SelectedProfile)
        comp.Silent = False
    End Sub

End Class
End Namespace
