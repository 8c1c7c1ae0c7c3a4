Imports System.Windows.Input
Imports IxbeDor

Namespace ViewModels
''' <summary>
''' Lets the user pick a patch stage, Test, Pilot or Production, through three flags and reports the
''' choice as SelectedPatchStage 0, 1 or 2. Setting any flag to True writes its number; setting one
''' to False changes nothing, so the value follows the last flag turned on. The constructor starts
''' from -1 and turns on the flag for the current stage. When isPatch is True it also disables the
''' earlier stages, so a patch can only stay at its stage or move forward. The caller reads
''' SelectedPatchStage after CloseAction runs; DialogResult is True only for Save.
''' </summary>
Public Class SelectPatchStageModalViewModel
    Inherits ViewModelBase

    Public Property DialogResult As Boolean
    Public Property SelectedPatchStage As Integer

    Private _test As Boolean
    Public Property Test() As Boolean
        Get
            Return _test
        End Get
        Set(ByVal value As Boolean)
            SetProperty(_test, value, "Test")
            ' Only a True value writes the stage; with radio-button binding the old flag turning
            ' False does not reset it.
            If value Then SelectedPatchStage = 0
        End Set
    End Property

    ''' <summary>
    ''' All stages start enabled; only the constructor turns them off.
    ''' </summary>
    Private _testEnabled As Boolean = True
    Public Property TestEnabled() As Boolean
        Get
            Return _testEnabled
        End Get
        Set(ByVal value As Boolean)
            SetProperty(_testEnabled, value, "TestEnabled")
        End Set
    End Property

    Private _pilot As Boolean
    Public Property Pilot() As Boolean
        Get
            Return _pilot
        End Get
        Set(ByVal value As Boolean)
            SetProperty(_pilot, value, "Pilot")
            If value Then SelectedPatchStage = 1
        End Set
    End Property

    Private _pilotEnabled As Boolean = True
    Public Property PilotEnabled() As Boolean
        Get
            Return _pilotEnabled
        End Get
        Set(ByVal value As Boolean)
            SetProperty(_pilotEnabled, value, "PilotEnabled")
        End Set
    End Property

    Private _production As Boolean
    Public Property Production() As Boolean
        Get
            Return _production
        End Get
        Set(ByVal value As Boolean)
            SetProperty(_production, value, "Production")
            If value Then SelectedPatchStage = 2
        End Set
    End Property

    Public Property CloseAction() As Action

    Sub New(currentStage As Integer, Optional isPatch As Boolean = False)
        ' Any currentStage outside 0 to 2 matches no case, so no flag is set, every stage stays
        ' enabled, and SelectedPatchStage remains -1 unless the user picks one.
        SelectedPatchStage = -1

        Select Case currentStage
            Case 0
                Test = True
            Case 1
                Pilot = True
                ' Example: a patch at stage 1 opens with Pilot chosen and Test disabled, so only 1
                ' or 2 can be saved.
                If isPatch Then TestEnabled = False
            Case 2
                Production = True
                ' At stage 2 a patch can only be saved as Production, since both earlier stages
                ' are disabled.
                If isPatch Then
                    TestEnabled = False
                    PilotEnabled = False
                End If
        End Select
    End Sub

#Region "Commands"
    Private _closeWindow As New RelayCommand(AddressOf CloseWindowAction)
    Public ReadOnly Property CloseWindowCommand As ICommand
        Get
            Return _closeWindow
        End Get
    End Property

    Private Sub CloseWindowAction(prop As Object)
        ' SelectedPatchStage may already reflect a new choice; callers must check DialogResult
        ' before using it.
        DialogResult = False
        _closeAction.Invoke()
    End Sub

    Private _saveWindow As New RelayCommand(AddressOf SaveWindowAction)
    Public ReadOnly Property SaveWindowCommand As ICommand
        Get
            Return _saveWindow
        End Get
    End Property

    Private Sub SaveWindowAction(prop As Object)
        ' Saves whatever stage is chosen, which may be -1 if currentStage matched no case and the
        ' user picked nothing.
        DialogResult = True
        _closeAction.Invoke()
    End Sub
#End Region
End Class
End Namespace
