' Defines a user control with a Command dependency property. By default, the property is bound to
' a Command property on the control's DataContext, so the surrounding view model supplies the
' command.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Input

Namespace ControlCenter.Controls.InAppDoc
Public Class InAppDoc
    Inherits UserControl

    Public Shared ReadOnly CommandProperty As DependencyProperty =
        DependencyProperty.Register("Command", GetType(ICommand), GetType(InAppDoc))

    Public Property Command() As ICommand
        Get
            Return CType(GetValue(CommandProperty), ICommand)
        End Get
        Set(value As ICommand)
            SetValue(CommandProperty, value)
        End Set
    End Property


    Public Sub New()
        InitializeComponent()
        ' This binding has no explicit source, so it resolves Command against the DataContext.
        ' Setting Command locally replaces the binding.
        SetBinding(CommandProperty, New Binding With {.Path = New PropertyPath(NameOf(Command))})
    End Sub
End Class
End Namespace
