' Supplies the buttons for a dialog that asks whether to use the default search engine or
' EventID.net, or to cancel. Each button's command does nothing, so the caller learns the choice
' from the DialogResult value carried by the chosen button.
Imports DevExpress.Mvvm
Imports IxbeDor
Imports IxbeDor.Services.Interfaces

Namespace ComputerScreen.Controls
    Public Class DialogModalViewModel
        Implements IPredefinedButtonsDialogViewModel

        Public Enum DialogResult
            DefaultSearchEngine
            EventIdDotNet
            Cancel
        End Enum

        Property Prompt As String

        ''' <summary>
        ''' A new array is built on every read. In the UICommand arguments, the first button is the
        ''' default (fourth argument) and Cancel is the cancel button (fifth argument).
        ''' </summary>
        ReadOnly Property UICommands As IEnumerable(Of UICommand) Implements IDialogViewModel.UICommands
            Get
                Return {
                    New UICommand(Nothing,
                    "Default Search Engine",
                    New RelayCommand(Sub(param) Return),
                    True,
                    False,
                    DialogResult.DefaultSearchEngine),
                    New UICommand(Nothing,
                    "EventID.net",
                    New RelayCommand(Sub(param) Return),
                    False,
                    False,
                    DialogResult.EventIdDotNet),
                    New UICommand(Nothing,
                    "Cancel",
                    New RelayCommand(Sub(param) Return),
                    False,
                    True,
                    DialogResult.Cancel)
                }
            End Get
        End Property
    End Class
End Namespace
