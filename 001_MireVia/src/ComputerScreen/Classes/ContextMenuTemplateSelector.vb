Imports System.Windows
Imports System.Windows.Controls
Imports MireVia.ComputerScreen.ViewModels

Namespace ComputerScreen.Classes
    
    ''' <summary>
    ''' WPF calls SelectTemplate for each bound item, so one menu can mix command entries and
    ''' submenu entries.
    ''' </summary>
    Public Class ContextMenuTemplateSelector
        Inherits DataTemplateSelector

        Public Property CommandTemplate As DataTemplate

        ''' <summary>
        ''' Left unset, SelectTemplate returns Nothing for submenu items.
        ''' </summary>
        Public Property SubItemTemplate As DataTemplate

        ''' <summary>
        ''' Only NavigationSubMenuViewModel gets SubItemTemplate. Every other item, including
        ''' Nothing, falls back to CommandTemplate.
        ''' </summary>
        Public Overrides Function SelectTemplate(item As Object, container As DependencyObject) As DataTemplate
            ' TypeOf also matches subclasses of NavigationSubMenuViewModel. The container argument
            ' is ignored, so the choice depends on the item alone.
            If Not TypeOf item Is NavigationSubMenuViewModel Then
                Return CommandTemplate
            Else
                Return SubItemTemplate
            End If
        End Function
    End Class

End Namespace
