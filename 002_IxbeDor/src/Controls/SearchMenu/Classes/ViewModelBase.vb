' Supplies property-change notification for the search menu view models, plus a nested command
' type that forwards to a delegate.
Imports System.ComponentModel
Imports System.Windows.Input

Namespace Controls.SearchMenu.Classes
Public MustInherit Class ViewModelBase : Implements INotifyPropertyChanged

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub NotifyPropertyChanged(ByVal PropertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropertyName))
    End Sub

    ''' <summary>
    ''' Writes through ByRef to the caller's backing field and raises PropertyChanged only when the
    ''' default comparer sees a different value, so repeated sets are silent.
    ''' </summary>
    Protected Sub SetProperty(Of T)(ByRef field As T, value As T, name As String)
        If EqualityComparer(Of T).[Default].Equals(field, value) Then
            Return
        Else
            field = value
            NotifyPropertyChanged(name)
        End If
    End Sub

    Public Class RelayCommand
        Implements ICommand

#Region "Implements ICommand"

        Public Event CanExecuteChanged(sender As Object, e As EventArgs) Implements ICommand.CanExecuteChanged

        ''' <summary>
        ''' Always executable; CanExecuteChanged is never raised within this class.
        ''' </summary>
        Public Function CanExecute(parameter As Object) As Boolean Implements ICommand.CanExecute
            Return True
        End Function

        Public Sub Execute(parameter As Object) Implements ICommand.Execute
            ' The constructor's delegate must not be Nothing, or this call throws.
            _execute.Invoke(parameter)
        End Sub

#End Region

        Public Sub New(ByVal execute As System.Action(Of Object))
            _execute = execute
        End Sub
        Private _execute As System.Action(Of Object)

    End Class

End Class
End Namespace
