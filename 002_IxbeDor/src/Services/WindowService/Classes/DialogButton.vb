Imports System.Windows.Input
Imports IxbeDor.Interfaces
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces

Namespace Services.WindowService.Classes
    ''' <summary>
    ''' A dialog button. canExecute (Nothing: always) is asked each time WPF requeries commands,
    ''' so the button follows the view model's state.
    ''' </summary>
    Public Class DialogButton
        Implements IDialogButton

        Private _command As RelayCommand

        Public Sub New(caption As String, result As DialogResult, Optional canExecute As Func(Of Boolean) = Nothing)
            Me.Caption = caption
            Me.Result = result
            _command = New RelayCommand(Sub(p) RaiseEvent Clicked(Me, EventArgs.Empty),
                                        If(canExecute Is Nothing, Nothing, New Predicate(Of Object)(Function(p) canExecute())))
        End Sub

        Public ReadOnly Property Caption As String Implements IDialogButton.Caption
        Public ReadOnly Property Result As DialogResult Implements IDialogButton.Result

        Public ReadOnly Property Command As ICommand Implements IDialogButton.Command
            Get
                Return _command
            End Get
        End Property

        Public Event Clicked As EventHandler Implements IDialogButton.Clicked

        Public Sub Dispose() Implements IDisposable.Dispose
            _command = Nothing
        End Sub
    End Class

    ''' <summary>
    ''' Builds a button row from captions. results pairs with the captions by position; without
    ''' results the row reads like a question: a lone button gives OK, otherwise the first gives
    ''' Yes, the second No, the third Cancel (and a fourth Button4).
    ''' </summary>
    Public NotInheritable Class ButtonProviderGenerator
        Private Sub New()
        End Sub

        Public Shared Function Generate(labels As IEnumerable(Of String), results As IEnumerable(Of DialogResult)) As IDialogButtonProvider
            Dim provider As New GeneratedButtonProvider()
            Dim labelList = labels.ToList()
            Dim resultList = If(results Is Nothing, New List(Of DialogResult), results.ToList())
            Dim defaults As DialogResult() = If(labelList.Count = 1, {DialogResult.OK}, {DialogResult.Yes, DialogResult.No, DialogResult.Cancel, DialogResult.Button4})
            Dim index As Integer = 0
            For Each label In labelList
                Dim result As DialogResult = If(index < resultList.Count, resultList(index), defaults(Math.Min(index, defaults.Length - 1)))
                provider.Buttons.Add(New DialogButton(label, result))
                index += 1
            Next
            Return provider
        End Function

        Private Class GeneratedButtonProvider
            Implements IDialogButtonProvider

            Private ReadOnly _buttons As New IxbeDor.Classes.BindableCollection(Of IDialogButton)

            Public ReadOnly Property Buttons As IBindableCollection(Of IDialogButton) Implements IDialogButtonProvider.Buttons
                Get
                    Return _buttons
                End Get
            End Property

            Public ReadOnly Property ShowClose As Boolean Implements IDialogButtonProvider.ShowClose
                Get
                    Return False
                End Get
            End Property
        End Class
    End Class
End Namespace
