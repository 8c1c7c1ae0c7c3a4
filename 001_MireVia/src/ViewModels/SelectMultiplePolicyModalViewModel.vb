' Backs a modal in which the user ticks any number of approval policies. The constructor builds
' PolicyCollection from the given policies. It marks policies that require approval with a leading
' asterisk and pre-ticks those whose IDs are in currentlySelected. The view must set CloseAction
' before either command runs. Save records DialogResult True, captures the ticked items into
' SelectedPolicies and strips the asterisks, while Close only records False.
Imports System.Collections.ObjectModel
Imports System.Windows.Input
Imports EvvaLin.Data.Access.Models
Imports IxbeDor

Namespace ViewModels
Public Class SelectMultiplePolicyModalViewModel
    Inherits ViewModelBase

#Region " Properties "
    Private _dialogResult As Boolean
    ''' <summary>
    ''' Set without change notification, unlike Name and PolicyCollection.
    ''' </summary>
    Public Property DialogResult() As Boolean
        Get
            Return _dialogResult
        End Get
        Set(value As Boolean)
            _dialogResult = value
        End Set
    End Property

    Private _selectedPolicies As List(Of CheckListItem)
    ''' <summary>
    ''' Nothing until Save runs; Close leaves it unchanged.
    ''' </summary>
    Public ReadOnly Property SelectedPolicies() As List(Of CheckListItem)
        Get
            Return _selectedPolicies
        End Get
    End Property

    Private _name As String
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(value As String)
            SetProperty(_name, value, "Name")
        End Set
    End Property

    Private _policyCollection As ObservableCollection(Of CheckListItem)
    Public Property PolicyCollection() As ObservableCollection(Of CheckListItem)
        Get
            Return _policyCollection
        End Get
        Set(value As ObservableCollection(Of CheckListItem))
            SetProperty(_policyCollection, value, "PolicyCollection")
        End Set
    End Property

    Private _selectedPolicy As Integer
    Public Property SelectedPolicy() As Integer
        Get
            Return _selectedPolicy
        End Get
        Set(value As Integer)
            SetProperty(_selectedPolicy, value, "SelectedPolicy")
        End Set
    End Property

    Private _closeAction As Action
    Public Property CloseAction() As Action
        Get
            Return _closeAction
        End Get
        Set(value As Action)
            _closeAction = value
        End Set
    End Property

#End Region

#Region " Constructor "

    'Constructor
    Public Sub New(policyType As String, policies As List(Of ApprovalPolicy), currentlySelected As List(Of Integer))
        PolicyCollection = New ObservableCollection(Of CheckListItem)
        Name = policyType

        'Populate the policy collection
        For Each policy In policies.OrderBy(Function(first As ApprovalPolicy) Not first.RequiresApproval).ThenBy(Function(second As ApprovalPolicy) second.Name)
            Dim tPolicy As New CheckListItem
            tPolicy.ID = policy.ID
            ' Adds the asterisk only once, so a name that already starts with * is kept as it is.
            tPolicy.Name = If(policy.RequiresApproval AndAlso Not policy.Name.StartsWith("*"), "*" + policy.Name, policy.Name)
            tPolicy.RequiresApproval = policy.RequiresApproval
            ' An empty selection list leaves every item unticked.
            If currentlySelected.Count > 0 Then
                tPolicy.Value = currentlySelected.Contains(tPolicy.ID)
            Else
                tPolicy.Value = False
            End If

            PolicyCollection.Add(tPolicy)
        Next
    End Sub

#End Region

#Region " Close Window "

    Private ReadOnly _closeWindow as RelayCommand = New RelayCommand(AddressOf CloseWindowAction)

    Public ReadOnly Property CloseWindowCommand As ICommand
        Get
            Return _closeWindow
        End Get
    End Property
    ''' <summary>
    ''' Closes the current modal.
    ''' </summary>
    ''' <param name="prop"></param>
    ''' <remarks> Uses the _closeAction from the View
    ''' to Close the modal in the UI.</remarks>
    Private Sub CloseWindowAction(prop As Object)
        DialogResult = False
        _closeAction.Invoke()
    End Sub
#End Region

#Region " Save Window "
    Private ReadOnly _saveWindow As New RelayCommand(AddressOf SaveWindowAction)

    Public ReadOnly Property SaveWindowCommand As ICommand
        Get
            Return _saveWindow
        End Get
    End Property

    Private Sub SaveWindowAction(prop As Object)
        DialogResult = True

        ' Taken before the names are trimmed below, so it holds the items ticked at the moment of
        ' saving.
        _selectedPolicies = PolicyCollection.Where(Function(x) x.Value).ToList()

        For Each colItem In PolicyCollection
            ' TrimStart removes every leading asterisk, including any that were part of a policy's
            ' own name, so **Core becomes Core.
            colItem.Name = colItem.Name.TrimStart("*"c)
        Next

        _closeAction.Invoke()
    End Sub
#End Region

End Class
End Namespace
