' Backs a modal dialog for choosing one install-software or reboot policy from a list. Each
' constructor puts a "Not set" entry with ID -1 at the front of the given list and builds the
' displayed names from that same list, so a list index and a name index always match.
' SelectedPolicy maps the chosen index back to an ID in PolicyID. The close and save commands set
' DialogResult and call CloseAction, which the caller must assign first.
Imports System.Collections.ObjectModel
Imports System.Windows.Input
Imports EvvaLin.Data.Access.Models
Imports IxbeDor

Namespace ViewModels
    Public Class SelectSinglePolicyModalViewModel
        Inherits ViewModelBase
        ''' <summary>
        ''' Only one of these two lists is set, depending on which constructor ran. The
        ''' SelectedPolicy setter uses that to choose its lookup list.
        ''' </summary>
        Private _installSoftwarePolicies As List(Of InstallSoftwarePolicy)
        Private _rebootPolicies As List(Of RebootPolicy)

        Private _dialogResult As Boolean
        Public Property DialogResult As Boolean
            Get
                Return _dialogResult
            End Get
            Set(value As Boolean)
                _dialogResult = value
            End Set
        End Property

        Private _policyID As Integer
        Public Property PolicyID As Integer
            Get
                Return _policyID
            End Get
            Set(value As Integer)
                _policyID = value
            End Set
        End Property

        Private _name As String
        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                SetProperty(Of String)(_name, value, "Name")
            End Set
        End Property

        Private _policyCollection As ObservableCollection(Of String)
        Public Property PolicyCollection As ObservableCollection(Of String)
            Get
                Return _policyCollection
            End Get
            Set(value As ObservableCollection(Of String))
                SetProperty(Of ObservableCollection(Of String))(_policyCollection, value, "GroupCollection")
            End Set
        End Property

        Private _selectedPolicy As Integer
        ''' <summary>
        ''' An index into PolicyCollection. A value of -1, meaning no selection or an ID not found,
        ''' leaves PolicyID as it was.
        ''' </summary>
        Public Property SelectedPolicy As Integer
            Get
                Return _selectedPolicy
            End Get
            Set(value As Integer)
                SetProperty(Of Integer)(_selectedPolicy, value, "SelectedPolicy")
                If _installSoftwarePolicies IsNot Nothing Then
                    If value >= 0 Then
                        PolicyID = _installSoftwarePolicies(value).ID
                    End If
                Else
                    If value >= 0 Then
                        PolicyID = _rebootPolicies(value).ID
                    End If
                End If
            End Set
        End Property

        Private _closeAction As Action
        Public Property CloseAction As Action
            Get
                Return _closeAction
            End Get
            Set(value As Action)
                _closeAction = value
            End Set
        End Property

        ''' <summary>
        ''' The policies list passed in is the one that gets the "Not set" entry inserted, so the
        ''' caller's list grows by one.
        ''' </summary>
        Public Sub New(ByVal policyType As String, ByVal policies As List(Of InstallSoftwarePolicy), ByVal currentlySelected As Integer)
            Dim o = New InstallSoftwarePolicy With {
                .ID = -1,
                .Name = "Not set"
            }
            _installSoftwarePolicies = policies
            _installSoftwarePolicies.Insert(0, o)
            ' The names are taken after the insert, so "Not set" is at index 0. Example: [A (ID
            ' 7), B (ID 9)] becomes "Not set", "A", "B".
            Me.PolicyCollection = New ObservableCollection(Of String)(policies.Select(Function(x) x.Name).ToList)
            Me.Name = policyType
            ' Continuing the example, currentlySelected 9 gives index 2 and PolicyID 9. Any
            ' negative value selects index 0, so PolicyID becomes -1. An unknown ID gives -1, so
            ' PolicyID keeps its default of 0.
            If currentlySelected > -1 Then
                Me.SelectedPolicy = _installSoftwarePolicies.FindIndex(Function(x) x.ID = currentlySelected)
            Else
                Me.SelectedPolicy = 0
            End If

        End Sub

        ''' <summary>
        ''' Same steps as the install-software constructor, using the reboot policy list.
        ''' </summary>
        Public Sub New(ByVal policyType As String, ByVal policies As List(Of RebootPolicy), ByVal currentlySelected As Integer)
            Dim o = New RebootPolicy With {
                .ID = -1,
                .Name = "Not set"
            }
            _rebootPolicies = policies
            _rebootPolicies.Insert(0, o)
            Me.PolicyCollection = New ObservableCollection(Of String)(policies.Select(Function(x) x.Name).ToList)
            Me.Name = policyType
            If currentlySelected > -1 Then
                Me.SelectedPolicy = _rebootPolicies.FindIndex(Function(x) x.ID = currentlySelected)
            Else
                Me.SelectedPolicy = 0
            End If
        End Sub

        Private _closeWindow As RelayCommand = New RelayCommand(AddressOf CloseWindowAction)
        Public ReadOnly Property CloseWindowCommand As ICommand
            Get
                Return _closeWindow
            End Get
        End Property
        ''' <summary>
        ''' This closes without saving. It needs CloseAction to be set, or the Invoke call throws.
        ''' </summary>
        Private Sub CloseWindowAction(prop As Object)
            Me.DialogResult = False
            _closeAction.Invoke()
        End Sub

        Private _saveWindow As RelayCommand = New RelayCommand(AddressOf SaveWindowAction)
        Public ReadOnly Property SaveWindowCommand As ICommand
            Get
                Return _saveWindow
            End Get
        End Property
        ''' <summary>
        ''' This confirms the dialog, so the caller can then read PolicyID.
        ''' </summary>
        Private Sub SaveWindowAction(prop As Object)
            Me.DialogResult = True
            _closeAction.Invoke()
        End Sub

    End Class
End Namespace
