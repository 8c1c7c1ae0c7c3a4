' Stand-in for DevExpress.Mvvm.UICommand (DevExpress MVVM): one button of a dialog, with its
' caption, the command it runs, whether it is the default or the cancel button, and a tag the
' caller reads back from the clicked command.
Imports System.Windows.Input

Namespace DevExpress.Mvvm
    Public Class UICommand
        Public Sub New()
        End Sub

        Public Sub New(id As Object, caption As Object, command As ICommand, Optional isDefault As Boolean = False, Optional isCancel As Boolean = False, Optional tag As Object = Nothing)
            Me.Id = id
            Me.Caption = caption
            Me.Command = command
            Me.IsDefault = isDefault
            Me.IsCancel = isCancel
            Me.Tag = tag
        End Sub

        Public Property Id As Object
        Public Property Caption As Object
        Public Property Command As ICommand
        Public Property IsDefault As Boolean
        Public Property IsCancel As Boolean
        Public Property Tag As Object
    End Class
End Namespace
