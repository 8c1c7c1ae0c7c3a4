Imports System.ComponentModel
Imports System.Collections.Generic
Public MustInherit Class ViewModelBase
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub NotifyPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Returns False and raises nothing when the values are equal by the default comparer. For
    ''' lists, that comparison is reference identity.
    ''' </summary>
    Protected Function SetProperty(Of T)(ByRef field As T, ByVal value As T, ByVal name As String) As Boolean
        If EqualityComparer(Of T).Default.Equals(field, value) Then
            Return False
        End If
        field = value
        NotifyPropertyChanged(name)
        Return True
    End Function

End Class
