Imports System.ComponentModel
Imports System.Windows.Input

Namespace WizardControl
    ''' <summary>
    ''' One of a wizard page's buttons (Next, Previous, Cancel, Finish): whether it is shown and
    ''' enabled, and the command the button runs. Running it raises ActionExecuted; a handler that
    ''' sets Cancel keeps the wizard where it is.
    ''' </summary>
    Public Class WizardAction
        Inherits ViewModelBase

        Private _isVisible As Boolean
        Private _isEnabled As Boolean = True
        Private ReadOnly _command As ICommand

        Public Sub New(Optional isVisible As Boolean = False)
            _isVisible = isVisible
            _command = New RelayCommand(Sub(p) Execute(), Function(p) _isEnabled AndAlso _isVisible)
        End Sub

        Public Event ActionExecuted(sender As Object, e As CancelEventArgs)

        Public Property IsVisible As Boolean
            Get
                Return _isVisible
            End Get
            Set(value As Boolean)
                SetProperty(_isVisible, value, "IsVisible")
            End Set
        End Property

        Public Property IsEnabled As Boolean
            Get
                Return _isEnabled
            End Get
            Set(value As Boolean)
                SetProperty(_isEnabled, value, "IsEnabled")
            End Set
        End Property

        Public ReadOnly Property Command As ICommand
            Get
                Return _command
            End Get
        End Property

        ''' <summary>
        ''' Raises ActionExecuted; returns False when a handler cancelled the action.
        ''' </summary>
        Public Function Execute() As Boolean
            Dim e As New CancelEventArgs()
            RaiseEvent ActionExecuted(Me, e)
            Return Not e.Cancel
        End Function
    End Class
End Namespace
