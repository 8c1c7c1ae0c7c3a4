' Provides a base view model for in-app documentation links. Its Command asks the subclass for a
' URL through GetUrl and opens that URL in the default browser.
Imports System.Windows.Input
Imports IxbeDor

Namespace ControlCenter.Controls.InAppDoc
Public MustInherit Class InAppDocViewModel
    Inherits ViewModelBase

    Private ReadOnly _command As ICommand

    Public ReadOnly Property Command As ICommand
        Get
            Return _command
        End Get
    End Property


    Protected Sub New()
        ' The command is created once in the constructor, so every binding to Command shares this
        ' instance.
        _command = New RelayCommand(AddressOf OpenDocAction, Nothing, Nothing, False, Nothing)
    End Sub


    Private Sub OpenDocAction(param As Object)
        Dim url = GetUrl()
        ' A Nothing, empty or whitespace URL turns the action into a no-op instead of opening the
        ' browser.
        If (Not String.IsNullOrWhiteSpace(url)) Then
            g_WindowOpener.WebsiteInDefaultBrowser(url)
        End If
    End Sub

    Protected MustOverride Function GetUrl() As String
End Class
End Namespace
