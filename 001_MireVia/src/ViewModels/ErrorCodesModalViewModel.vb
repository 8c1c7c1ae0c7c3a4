' Backs a modal that lists error codes. The constructor splits a comma-separated string into
' ErrorCollection. CloseWindowCommand runs whatever CloseAction the view assigned.
' OpenErrorsCommand opens a web search for an HRESULT passed as the command parameter.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Input
Imports IxbeDor

Namespace ViewModels
    Public Class ErrorCodesModalViewModel
        Inherits ViewModelBase


        Private _errorCollection As ObservableCollection(Of String)
        Public Property ErrorCollection As ObservableCollection(Of String)
            Get
                Return _errorCollection
            End Get
            Set(value As ObservableCollection(Of String))
                SetProperty(_errorCollection, value, NameOf(ErrorCollection))
            End Set
        End Property

        Public Sub New(ErrorCodes As String)
            ' Split keeps empty and space-padded entries, so "0x1, 0x2," gives "0x1", " 0x2" and
            ' an empty string; a Nothing argument throws here.
            ErrorCollection = New ObservableCollection(Of String)(ErrorCodes.Split(","c))
        End Sub

        Private _closeAction As Action

        ''' <summary>
        ''' Must be assigned before CloseWindowCommand executes, because CloseWindowAction invokes
        ''' it without checking for Nothing.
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

        Private Sub CloseWindowAction(prop As Object)
            _closeAction.Invoke()
        End Sub

        Dim _openErrors As New RelayCommand(AddressOf OpenErrorsAction)
        Public ReadOnly Property OpenErrorsCommand As Input.ICommand
            Get
                Return _openErrors
            End Get
        End Property

        Private Sub OpenErrorsAction(prop As Object)
            ' The parameter's ToString text is appended to a fixed search address and started as a
            ' process, so the command parameter must not be Nothing.
            System.Diagnostics.Process.Start("http://answers.microsoft.com/en-us/search/search?SearchTerm=HRESULT " + prop.ToString)
        End Sub

    End Class
End Namespace
