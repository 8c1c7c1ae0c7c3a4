' Gives view models change notification in which every name parameter carries CallerMemberName, so
' a call made from a property setter without a name reports that property's name. SetProperty
' stores a value and notifies only when the default comparer sees a change.
Imports System.ComponentModel
Imports System.Collections.Generic
Public MustInherit Class ViewModelBase
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub NotifyPropertyChanged(<System.Runtime.CompilerServices.CallerMemberName> Optional ByVal propertyName As String = Nothing)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raises the same event as the non-generic overload, for the caller's member name.
    ''' </summary>
    Protected Sub NotifyPropertyChanged(Of T)(ByVal value As T, <System.Runtime.CompilerServices.CallerMemberName> Optional ByVal propertyName As String = Nothing)
        NotifyPropertyChanged(propertyName)
    End Sub

    Protected Function SetProperty(Of T)(ByRef field As T, ByVal value As T, <System.Runtime.CompilerServices.CallerMemberName> Optional ByVal name As String = Nothing) As Boolean
        If EqualityComparer(Of T).Default.Equals(field, value) Then
            Return False
        End If
        field = value
        NotifyPropertyChanged(name)
        Return True
    End Function

End Class
