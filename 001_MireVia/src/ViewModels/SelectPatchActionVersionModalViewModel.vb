' Drives a modal list from which the user picks either a patch action or a patch version, chosen
' by the constructor used. The parameterless constructor lists the strings GetDescriptionList
' returns for ThirdPartyAction; the other lists the given versions and sets VersionFlag so the
' caller knows which kind was picked. SelectedValue starts at -1 for no selection and is expected
' to be bound to the list's index. On close, DialogResult is False for Cancel and True for Save,
' and the caller reads it after CloseAction runs.
Imports System.Collections.ObjectModel
Imports System.Windows.Input
Imports IxbeDor

Namespace ViewModels
Public Class SelectPatchActionVersionModalViewModel
    Inherits ViewModelBase

    Public Property DialogResult As Boolean
    Public Property SelectedValue As Integer
    Public Property VersionFlag As Boolean = False
    ''' <summary>
    ''' The initializer's empty collection is replaced by each constructor.
    ''' </summary>
    Public Property ValueCollection As New ObservableCollection(Of String)
    Public Property CloseAction() As Action

    Private _title As String
    Public Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal Value As String)
            SetProperty(_title, Value, "Title")
        End Set
    End Property

    Private _acceptButton As String
    Public Property AcceptButton() As String
        Get
            Return _acceptButton
        End Get
        Set(ByVal Value As String)
            SetProperty(_acceptButton, Value, "AcceptButton")
        End Set
    End Property

    Sub New()
        ' -1 marks that no entry is selected yet; Save does not check it, so the caller may still
        ' receive -1 with DialogResult True.
        SelectedValue = -1
        VersionFlag = False
        Title = "Select Patch Action"
        AcceptButton = "SAVE"
        ValueCollection = New ObservableCollection(Of String)(GetDescriptionList(GetType(ThirdPartyAction)))
    End Sub

    Sub New(versions As List(Of String))
        SelectedValue = -1
        VersionFlag = True
        Title = "Select Patch Version"
        AcceptButton = "SAVE"
        ' The versions are copied into a new collection in their given order; later changes to the
        ' caller's list are not seen here.
        ValueCollection = New ObservableCollection(Of String)(versions)
    End Sub

#Region "Commands"
    Private _closeWindow As New RelayCommand(AddressOf CloseWindowAction)
    Public ReadOnly Property CloseWindowCommand As ICommand
        Get
            Return _closeWindow
        End Get
    End Property

    Private Sub CloseWindowAction(prop As Object)
        DialogResult = False
        ' Raises NullReferenceException if the view never assigned CloseAction.
        _closeAction.Invoke()
    End Sub

    Private _saveWindow As New RelayCommand(AddressOf SaveWindowAction)
    Public ReadOnly Property SaveWindowCommand As ICommand
        Get
            Return _saveWindow
        End Get
    End Property

    Private Sub SaveWindowAction(prop As Object)
        DialogResult = True
        _closeAction.Invoke()
    End Sub
#End Region
End Class
End Namespace
