' Backs a modal that shows a header above a list of strings. The constructor sets ModalHeader and
' copies the given list into ItemCollection. CloseWindowCommand calls the CloseAction the view
' supplies.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Collections.ObjectModel
Imports System.Windows
Imports IxbeDor

Namespace ViewModels
    Public Class ListBoxTextModalViewModel
        Inherits ViewModelBase


        Private _itemCollection As ObservableCollection(Of String)
        Public Property ItemCollection As ObservableCollection(Of String)
            Get
                Return _itemCollection
            End Get
            Set(value As ObservableCollection(Of String))
                SetProperty(_itemCollection, value, NameOf(ItemCollection))
            End Set
        End Property

        Private _modalheader As String
        Public Property ModalHeader As String
            Get
                Return _modalheader
            End Get
            Set(value As String)
                SetProperty(_modalheader, value, NameOf(ModalHeader))
            End Set
        End Property

        Public Sub New(stringItems As List(Of String), header As String)
            ModalHeader = header
            ' The items are copied into a new ObservableCollection, so later changes to the
            ' caller's list do not reach the view; a Nothing list throws.
            ItemCollection = New ObservableCollection(Of String)(stringItems)
        End Sub

        Private _closeAction As Action

        ''' <summary>
        ''' Must be set before CloseWindowCommand executes, because CloseWindowAction invokes it
        ''' without checking for Nothing.
        ''' </summary>
        Public Property CloseAction As Action
            Get
                Return _closeAction
            End Get
            Set(value As Action)
                _closeAction = value
            End Set
        End Property

        Dim _closeWindow As New RelayCommand(AddressOf CloseWindowAction)
        Public ReadOnly Property CloseWindowCommand As Input.ICommand
            Get
                Return _closeWindow
            End Get
        End Property

        ''' <summary>
        ''' Ignores the command parameter; the view decides what closing means through CloseAction.
        ''' </summary>
        Private Sub CloseWindowAction(prop As Object)
            _closeAction.Invoke
        End Sub

    End Class
End Namespace
