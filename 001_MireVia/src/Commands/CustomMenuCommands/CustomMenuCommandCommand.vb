Option Strict On
Option Explicit On
Option Infer Off

Imports MireVia.Classes.CustomMenus
Imports IxbeDor.Classes

Namespace Commands.CustomMenuCommands
    ''' <summary>
    ''' Adapts a custom menu item to the CommandBase contract, forwarding the CustomMenuViewModel
    ''' passed to Execute to the shared CustomMenuBehavior.CustomMenuCommand.
    ''' </summary>
    Public Class CustomMenuCommandCommand
        Inherits CommandBase

        Private Property _commandName As String

#Region "Overrides"
        Public Overrides ReadOnly Property CommandName As String
            Get
                Return _commandName
            End Get
        End Property

        ''' <summary>
        ''' Every instance reports the same key from Constants, whatever its command name.
        ''' </summary>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return Constants.CustomMenuCommandGuid
            End Get
        End Property

        Public Overrides Sub Execute(parameter As Object)

            ' A Nothing parameter casts to Nothing and returns on the next line. Any other type
            ' throws InvalidCastException.
            Dim customMenuItemViewModel As CustomMenuViewModel = DirectCast(parameter, CustomMenuViewModel)
            If customMenuItemViewModel Is Nothing Then Return
            ' All handling of the item is delegated here; this method adds only the type cast and
            ' the Nothing guard.
            CustomMenuBehavior.CustomMenuCommand.Execute(customMenuItemViewModel)
        End Sub


#End Region
    End Class
End Namespace
