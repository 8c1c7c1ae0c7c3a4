Imports System.ComponentModel

Namespace ComputerScreen.Controls

    ''' <summary>
    ''' The maintenance windows of a computer (view of MaintenanceSettingsModalViewModel): the
    ''' list of windows and the fields of the one selected or being added. The window closes when
    ''' the view model sets CloseSignal (Cancel outside an add).
    ''' </summary>
    Public Class MaintenanceSettingsModal
        Inherits System.Windows.Window

        Public Sub New()
            InitializeComponent()
        End Sub

        Private Sub MaintenanceSettingsModal_DataContextChanged(sender As Object, e As System.Windows.DependencyPropertyChangedEventArgs) Handles Me.DataContextChanged
            Dim oldModel = TryCast(e.OldValue, INotifyPropertyChanged)
            If oldModel IsNot Nothing Then RemoveHandler oldModel.PropertyChanged, AddressOf ViewModel_PropertyChanged
            Dim newModel = TryCast(e.NewValue, INotifyPropertyChanged)
            If newModel IsNot Nothing Then AddHandler newModel.PropertyChanged, AddressOf ViewModel_PropertyChanged
        End Sub

        Private Sub ViewModel_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
            If e.PropertyName = "CloseSignal" AndAlso CBool(sender.CloseSignal) Then Close()
        End Sub

    End Class

End Namespace
