''' <summary>
''' Two plain value holders: a colour with start, end and current values plus a per-tick step, which
''' raises CurrentColorChanged on every CurrentColor assignment, and a target width and height with
''' separate per-tick steps; neither class applies the steps itself.
''' </summary>
Public Class TimeAffectedColor

    Public StartColor As Color = Nothing
    Public EndColor As Color = Nothing
    Public FadePerTimerTick As Integer = 15

    Private _currentColor As Color = Nothing
    Public Delegate Sub CurrentColorChangedEventHandler()
    Public Event CurrentColorChanged As CurrentColorChangedEventHandler
    Public Property CurrentColor As Color
        Get
            Return _currentColor
        End Get
        Set(value As Color)
            _currentColor = value
            RaiseEvent CurrentColorChanged()
        End Set
    End Property

    Public Sub New(argStartColor As Color, argEndColor As Color, argCurrentColor As Color)
        StartColor = argStartColor
        EndColor = argEndColor
        ' Setting this through the property raises the event, but no handler can be attached yet
        ' while the constructor runs.
        CurrentColor = argCurrentColor
    End Sub

End Class
Public Class ExpandCollapseState

    Public EndWidth As Integer = 0
    Public EndHeight As Integer = 0
    Public FadePerTimerTickWidth As Integer = 80
    Public FadePerTimerTickHeight As Integer = 30

    Public Sub New(argEndWidth As Integer, argEndHeight As Integer)
        EndWidth = argEndWidth
        EndHeight = argEndHeight
    End Sub

End Class
