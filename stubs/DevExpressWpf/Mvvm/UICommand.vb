' Stand-in for DevExpress.Mvvm.UICommand (DevExpress MVVM): one button of a dialog, with its
' caption, the command it runs and whether it is the default or the cancel button.
Imports System.ComponentModel
Imports System.Windows.Input

Namespace DevExpress.Mvvm
    Public Class UICommand
        Implements INotifyPropertyChanged

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Private _id As Object
        Private _caption As Object
        Private _command As ICommand
        Private _isDefault As Boolean
        Private _isCancel As Boolean
        Private _tag As Object

        Public Sub New()
        End Sub

        Public Sub New(id As Object, caption As Object, command As ICommand, Optional isDefault As Boolean = False, Optional isCancel As Boolean = False, Optional tag As Object = Nothing)
            _id = id
            _caption = caption
            _command = command
            _isDefault = isDefault
            _isCancel = isCancel
            _tag = tag
        End Sub

        Public Property Id As Object
            Get
                Return _id
            End Get
            Set(value As Object)
                _id = value
                OnPropertyChanged("Id")
            End Set
        End Property

        Public Property Caption As Object
            Get
                Return _caption
            End Get
            Set(value As Object)
                _caption = value
                OnPropertyChanged("Caption")
            End Set
        End Property

        Public Property Command As ICommand
            Get
                Return _command
            End Get
            Set(value As ICommand)
                _command = value
                OnPropertyChanged("Command")
            End Set
        End Property

        Public Property IsDefault As Boolean
            Get
                Return _isDefault
            End Get
            Set(value As Boolean)
                _isDefault = value
                OnPropertyChanged("IsDefault")
            End Set
        End Property

        Public Property IsCancel As Boolean
            Get
                Return _isCancel
            End Get
            Set(value As Boolean)
                _isCancel = value
                OnPropertyChanged("IsCancel")
            End Set
        End Property

        Public Property Tag As Object
            Get
                Return _tag
            End Get
            Set(value As Object)
                _tag = value
                OnPropertyChanged("Tag")
            End Set
        End Property

        Protected Sub OnPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
