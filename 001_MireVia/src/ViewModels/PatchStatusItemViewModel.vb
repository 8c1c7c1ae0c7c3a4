' Holds one status row's title, count and signed up/down change for WPF binding, and derives from
' the sign of that change which of two arrows shows.
Imports System.Windows
Imports IxbeDor

Namespace ViewModels
Public Class PatchStatusItemViewModel
    Inherits ViewModelBase

    Dim _titleText As String

    Public Property TitleText As String
        Get
            Return _titleText
        End Get
        Set
            ' The string argument repeats the property name, so renaming the property means
            ' updating this text too.
            SetProperty(_titleText, Value, "TitleText")
        End Set
    End Property

    Dim _statusCount As Integer

    Public Property StatusCount As Integer
        Get
            Return _statusCount
        End Get
        Set
            SetProperty(_statusCount, Value, "StatusCount")
        End Set
    End Property

    Dim _upDownCount As Integer

    Public Property UpDownCount As Integer
        Get
            Return _upDownCount
        End Get
        Set
            SetProperty(_upDownCount, Value, "UpDownCount")
        End Set
    End Property

    ''' <summary>
    ''' An unassigned field holds Visibility.Visible, the enum's default, and the constructor relies
    ''' on that for any arrow it leaves unset.
    ''' </summary>
    Dim _upArrowVisibility As Visibility

    Public Property UpArrowVisibility As Visibility
        Get
            Return _upArrowVisibility
        End Get
        Set
            SetProperty(_upArrowVisibility, Value, "UpArrowVisibility")
        End Set
    End Property


    Dim _downArrowVisibility As Visibility

    Public Property DownArrowVisibility As Visibility
        Get
            Return _downArrowVisibility
        End Get
        Set
            SetProperty(_downArrowVisibility, Value, "DownArrowVisibility")
        End Set
    End Property

    ''' <summary>
    ''' The sign of upDownCount picks the arrows: 3 leaves only the up arrow visible, -2 leaves only
    ''' the down arrow, and 0 hides both.
    ''' </summary>
    Public Sub New(statusCount As Integer, titleText As String, upDownCount As Integer)
        Me.StatusCount = statusCount
        Me.TitleText = titleText
        Me.UpDownCount = upDownCount

        If upDownCount > 0 Then
            DownArrowVisibility = Visibility.Collapsed
        Else
            If upDownCount = 0 Then
                DownArrowVisibility = Visibility.Collapsed
            End If
            UpArrowVisibility = Visibility.Collapsed
        End If
    End Sub

End Class
End Namespace
