' Adapts a WinForms MenuItem or ToolStripItem to the command base class so the side navigation can
' trigger it. Execute simulates a click on whichever item was supplied. The class is nested
' privately in ControlCenterSideNavViewModel, so only that view model can create these wrappers.
Imports System.Windows.Forms

Namespace ControlCenter.ViewModels
    Public Class ControlCenterSideNavViewModel
        Inherits IxbeDor.ViewModelBase

        Private Class WinFormItemSupportCommand
            Inherits MireVia.Commands.CommandBase

            ''' <summary>
            ''' Only one of these two fields is set, depending on which constructor ran; the other
            ''' stays Nothing.
            ''' </summary>
            Private ReadOnly _menuItem As MenuItem
            Private ReadOnly _toolStripItem As ToolStripItem

            Public Sub New(item As MenuItem)
                _menuItem = item
            End Sub

            Public Sub New(item As ToolStripItem)
                _toolStripItem = item
            End Sub

            Public Overrides ReadOnly Property CommandKey As Guid
                Get
                    ' This wrapper has no command key, so reading CommandKey always throws.
                    Throw New NotImplementedException("WinFormItemSupportCommand does not have a GUID assigned to the class.")
                End Get
            End Property

            Public Overrides ReadOnly Property CommandName As String
                Get
                    ' The menu item is checked first. If neither item was supplied, the name
                    ' reports the wrapper as invalid.
                    If _menuItem IsNot Nothing Then
                        Return $"WinFormItemSupportCommand - Type: MenuItem - Name: {_menuItem.Name} - Text: {_menuItem.Text}"
                    End If
                    If _toolStripItem IsNot Nothing Then
                        Return $"WinFormItemSupportCommand - Type: ToolStripItem - Name: {_toolStripItem.Name} - Text: {_toolStripItem.Text}"
                    End If
                    Return "Invalid WinFormItemSupportCommand"
                End Get
            End Property

            Public Overrides Sub Execute(parameter As Object)
                ' The parameter is ignored, and nothing happens when neither item is present.
                If _menuItem IsNot Nothing Then
                    _menuItem.PerformClick()
                ElseIf _toolStripItem IsNot Nothing Then
                    _toolStripItem.PerformClick()
                End If
            End Sub
        End Class
    End Class
End Namespace
