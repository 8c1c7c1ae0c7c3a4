' Holds red and yellow threshold percentages for a slider-style editor and keeps them ordered
' under a fixed green value of 100. Each value setter clamps its input against its neighbours,
' then derives a bar length, a percentage label and a label offset. It reports a change through
' the supplied action whenever the value differs from the original captured at construction. The
' constructor records the originals before setting the values, so building the model does not
' report a change.
Imports System.ComponentModel
Imports System.Windows.Input
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Models
Imports IxbeDor

Namespace ViewModels

    Public Class ThresholdViewModel
        Inherits ViewModelBase

        ''' <summary>
        ''' Each percentage point maps to 5 length units, so 100% gives a length of 500.
        ''' </summary>
        Private _tickSpace As Integer = 5
        ''' <summary>
        ''' This is the minimum gap between neighbouring thresholds, and also red's lower bound.
        ''' </summary>
        Private _thresholdBuffer As Integer = 5

        Private _origRed As Integer
        Public Property OrigRed As Integer
            Get
                Return _origRed
            End Get
            Set(value As Integer)
                _origRed = value
            End Set
        End Property

        Private _redValue As Integer = 40
        Public Property RedValue As Integer
            Get
                Return _redValue
            End Get
            Set(value As Integer)
                ' Red is kept between 5 and YellowValue - 5. With yellow at 90, a request of 88
                ' becomes 85 and a request of 2 becomes 5. If both limits conflict, the upper one
                ' is checked first and wins.
                If value >= YellowValue - _thresholdBuffer Then
                    value = YellowValue - _thresholdBuffer
                ElseIf value <= _thresholdBuffer Then
                    value = _thresholdBuffer
                End If

                Me.RedLength = value * _tickSpace
                Me.RedPercentage = value.ToString + "%"
                ' The label sits 7 units past the bar's end. Red 40 gives RedLength 200 and
                ' RedPercentageDistance 207.
                Me.RedPercentageDistance = Me.RedLength + 7
                SetProperty(Of Integer)(_redValue, value, "RedValue")
                ' The comparison is with the value captured in the constructor, not with the
                ' previous value. Every set that leaves red away from its original calls the
                ' action again.
                If value <> Me.OrigRed Then
                    ' notify change action
                    _setChanges.Invoke()
                End If
            End Set
        End Property

        Private _redLength As Integer
        Public Property RedLength As Integer
            Get
                Return _redLength
            End Get
            Set(value As Integer)
                SetProperty(Of Integer)(_redLength, value, "RedLength")
            End Set
        End Property

        Private _redPercentageDistance As Integer
        Public Property RedPercentageDistance As Integer
            Get
                Return _redPercentageDistance
            End Get
            Set(value As Integer)
                SetProperty(Of Integer)(_redPercentageDistance, value, "RedPercentageDistance")
            End Set
        End Property

        Private _redPercentage As String
        Public Property RedPercentage As String
            Get
                Return _redPercentage
            End Get
            Set(value As String)
                SetProperty(Of String)(_redPercentage, value, "RedPercentage")
            End Set
        End Property

        Private _origYellow As Integer
        Public Property OrigYellow As Integer
            Get
                Return _origYellow
            End Get
            Set(value As Integer)
                _origYellow = value
            End Set
        End Property

        Private _yellowValue As Integer = 90
        Public Property YellowValue As Integer
            Get
                Return _yellowValue
            End Get
            Set(value As Integer)
                ' Yellow is kept between RedValue + 5 and GreenValue - 5. With red 40 and green
                ' 100, 30 becomes 45 and 99 becomes 95.
                If value <= RedValue + _thresholdBuffer Then
                    value = RedValue + _thresholdBuffer
                ElseIf value >= GreenValue - _thresholdBuffer Then
                    value = GreenValue - _thresholdBuffer
                End If

                Me.YellowLength = value * _tickSpace
                Me.YellowPercentage = value.ToString + "%"
                Me.YellowPercentageDistance = Me.YellowLength + 7
                SetProperty(Of Integer)(_yellowValue, value, "YellowValue")
                If value <> Me.OrigYellow Then
                    ' notify change action
                    _setChanges.Invoke()
                End If
            End Set
        End Property

        Private _yellowLength As Integer
        Public Property YellowLength As Integer
            Get
                Return _yellowLength
            End Get
            Set(value As Integer)
                SetProperty(Of Integer)(_yellowLength, value, "YellowLength")
            End Set
        End Property

        Private _yellowPercentage As String
        Public Property YellowPercentage As String
            Get
                Return _yellowPercentage
            End Get
            Set(value As String)
                SetProperty(Of String)(_yellowPercentage, value, "YellowPercentage")
            End Set
        End Property

        Private _yellowPercentageDistance As Integer
        Public Property YellowPercentageDistance As Integer
            Get
                Return _yellowPercentageDistance
            End Get
            Set(value As Integer)
                SetProperty(Of Integer)(_yellowPercentageDistance, value, "YellowPercentageDistance")
            End Set
        End Property

        Private _greenValue As Integer = 100
        Public Property GreenValue As Integer
            Get
                Return _greenValue
            End Get
            Set(value As Integer)
                SetProperty(Of Integer)(_greenValue, value, "GreenValue")
            End Set
        End Property

        ''' <summary>
        ''' This must be assigned before any threshold setter runs, because those setters may invoke
        ''' it.
        ''' </summary>
        Private _setChanges As Action

        Public Sub New(ByVal setChanges As Action)
            ' The action is stored first because the assignments below go through setters that may
            ' call it.
            _setChanges = setChanges

            ' Setting OrigRed before RedValue makes the initial value 40 equal its original, so no
            ' change is reported. The same holds for yellow at 90.
            Me.OrigRed = _redValue
            Me.RedValue = _redValue
            Me.OrigYellow = _yellowValue
            Me.YellowValue = _yellowValue
            ' Sending the same value through the setter only passes it to SetProperty. Green has
            ' no clamping or derived values.
            Me.GreenValue = Me.GreenValue
        End Sub

        Private _resetCommand As RelayCommand = New RelayCommand(AddressOf ResetAction)
        Public ReadOnly Property ResetCommand As ICommand
            Get
                Return _resetCommand
            End Get
        End Property
        Private Sub ResetAction(ByVal prop As Object)
            ' Red is set before yellow, so red may first be clamped by the old yellow. With red 40
            ' and yellow 50, red 60 is clamped to 45, yellow then becomes 80, and the recheck
            ' below lifts red to 60.
            Me.RedValue = 60
            Me.RedPercentage = "60%"
            Me.YellowValue = 80
            Me.YellowPercentage = "80%"

            ' This second pass puts a clamped value right once both neighbours hold their final
            ' positions.
            If Me.RedValue <> 60 Then
                Me.RedValue = 60
            End If
            If Me.YellowValue <> 80 Then
                Me.YellowValue = 80
            End If
        End Sub
    End Class
End Namespace
