' Backs a small modal where the user types a filter name under a caller-supplied title. The Save
' button is shown only while DialogResult holds non-empty text, and DialogResult is what the
' caller reads after CloseAction runs: Cancel clears it to an empty string, while Save leaves the
' typed name in place.
Imports System.Windows
Imports System.Windows.Input
Imports IxbeDor

Namespace ViewModels
Public Class FilterNameModalViewModel
    Inherits ViewModelBase

    Private _dialogResult As String
    Public Property DialogResult As String
        Get
            Return _dialogResult
        End Get
        Set
            _dialogResult = Value
            ' Any non-empty text, even whitespace, makes Save visible; an empty string hides it
            ' again.
            If Value <> "" Then SaveVisible = Visibility.Visible Else SaveVisible = Visibility.Hidden
        End Set
    End Property

    Public Property CloseAction() As Action

    Private _saveVisible As Visibility = Visibility.Hidden
    Public Property SaveVisible() As Visibility
        Get
            Return _saveVisible
        End Get
        Set(ByVal value As Visibility)
            SetProperty(_saveVisible, value, "SaveVisible")
        End Set
    End Property

    Private _title As String
    Public Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            SetProperty(_title, value, "Title")
        End Set
    End Property

    Sub New(titleValue As String)
        Title = titleValue
    End Sub


    Private _closeWindow As New RelayCommand(AddressOf CloseWindowAction)
    Public ReadOnly Property CloseWindowCommand As ICommand
        Get
            Return _closeWindow
        End Get
    End Property

    Private Sub CloseWindowAction(prop As Object)
        ' Clearing the result before closing lets the caller treat an empty string as cancelled.
        DialogResult = ""
        _closeAction.Invoke()
    End Sub

    Private _saveWindow As New RelayCommand(AddressOf SaveWindowAction)
    Public ReadOnly Property SaveWindowCommand As ICommand
        Get
            Return _saveWindow
        End Get
    End Property

    Private Sub SaveWindowAction(prop As Object)
        ' Closes without touching DialogResult, so the caller receives the name as typed.
        _closeAction.Invoke()
    End Sub
End Class
End Namespace
