' Backs a dialog that edits one string: ReturnString starts as the old value, and the OK and
' Cancel commands record in DialogResult which one was used.
Imports EvvaLin.Data.Interfaces

Namespace ComputerScreen.Controls
    Public Class EditValueModalViewModel

#Region "Ctor"


        Public Sub New(OldValue As String)
            ReturnString = OldValue
        End Sub

#End Region

        Property ReturnString As String
        Property DialogResult As IxbeDor.Services.IDialogService.DialogResult

#Region "Commands"

        Public Overloads ReadOnly Property OkCommand As System.Windows.Input.ICommand = New RelayCommand(AddressOf OkAction)
        Private Overloads Sub OkAction(sender As Object)
            DialogResult = IxbeDor.Services.IDialogService.DialogResult.OK
        End Sub

        Public Overloads ReadOnly Property CancelCommand As System.Windows.Input.ICommand = New RelayCommand(AddressOf CancelAction)
        ''' <summary>
        ''' Only DialogResult changes here, and ReturnString keeps any edit even on Cancel, so
        ''' DialogResult decides whether to use it.
        ''' </summary>
        Private Overloads Sub CancelAction(sender As Object)
            DialogResult = IxbeDor.Services.IDialogService.DialogResult.Cancel
        End Sub

#End Region
    End Class
End Namespace
