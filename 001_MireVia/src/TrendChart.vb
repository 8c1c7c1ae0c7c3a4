' Builds a bindable, time-ordered list of trend samples from the first table of a supplied
' DataSet. Each row there is keyed by a period index, computed as 1 + day*24 + hour. Changing the
' period selection rebuilds the list from matching rows. Changing the smoothing coefficient only
' recomputes exponential smoothing over the samples already loaded. Raw mode expands each row's
' ten sample slots into separate points, sorts them by time and smooths them; the other mode
' places one stored smoothed value per period at an hour offset. Either way, bound consumers get a
' single Reset notification.
Imports System.ComponentModel

''' <summary>
''' Samples are ordered by SampleTime alone, so sorting a collection of them gives chronological
''' order regardless of Value or SmoothValue.
''' </summary>
Public Class TrendSample
    Implements IComparable(Of TrendSample)

    Public Property Value() As Double

    Public Property SampleTime() As Date

    Public Property SmoothValue() As Double

    Public Property OriginalTime() As Date

    ''' <summary>
    ''' Passing Nothing for the optional Double gives 0, so SmoothValue starts at 0 until
    ''' CalculateSmoothing runs.
    ''' </summary>
    Sub New(dataValue As Double, timeValue As Date, Optional smoothedDataValue As Double = Nothing)
        Value = dataValue
        SampleTime = timeValue
        OriginalTime = timeValue
        SmoothValue = smoothedDataValue
    End Sub

    Public Function CompareTo(other As TrendSample) As Integer Implements IComparable(Of TrendSample).CompareTo

        If other.SampleTime > SampleTime Then
            Return -1
        ElseIf other.SampleTime = SampleTime Then
            Return 0
        Else
            Return 1
        End If
    End Function

End Class

Public Class TrendingData
    Inherits BindingList(Of TrendSample)

    ''' <summary>
    ''' A day's position in this list is the day number used in the period formula: Continuous is 0,
    ''' so Sunday is 1 and Saturday is 7.
    ''' </summary>
    Public Shared ReadOnly Days As New List(Of String)(New String() {"Continuous", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})

    ''' <summary>
    ''' Each day occupies a block of 24 hourly indices starting at 1 + day*24; for example, Monday
    ''' 03:00 is 1 + 2*24 + 3 = 52.
    ''' </summary>
    Public Enum HourIndex
        Continuous = 0
        AggregateDay = 1
        Sunday = 1 + (1 * 24)
        Monday = 1 + (2 * 24)
        Tuesday = 1 + (3 * 24)
        Wednesday = 1 + (4 * 24)
        Thursday = 1 + (5 * 24)
        Friday = 1 + (6 * 24)
        Saturday = 1 + (7 * 24)
    End Enum

    ''' <summary>
    ''' These suffixes are appended to "SampleDate" and "DataPoint" to name the ten sample slots
    ''' read from each row in raw mode.
    ''' </summary>
    Private ReadOnly indices() As String = {"Zero", "One", "Two", "Three", "Four", "Five", "Six", "Seven", "Eight", "Nine"}

    Private ReadOnly data As DataSet = Nothing

#Region " Properties "

    Public ReadOnly Property MaxInverval As TimeSpan
        Get
            ' Nothing for a Date is the minimum date, which FirstDate and LastDate return for an
            ' empty list, so an empty list yields a zero span.
            Return If(LastDate > Nothing And FirstDate > Nothing, LastDate.Subtract(FirstDate), New TimeSpan(0))
        End Get
    End Property

    ''' <summary>
    ''' Takes the smallest gap between neighbouring items in list order, so the result reflects
    ''' spacing in time only when the items are sorted; fewer than two items gives zero.
    ''' </summary>
    Public ReadOnly Property MinInterval As TimeSpan
        Get
            Dim timeDifferences As New List(Of TimeSpan)
            If Items.Count > 1 Then
                For pointZero As Int32 = 0 To Items.Count - 2
                    timeDifferences.Add(Items(pointZero + 1).OriginalTime.Subtract(Items(pointZero).OriginalTime))
                Next
                If timeDifferences.Count > 0 Then
                    Return timeDifferences.Min
                Else
                    Return New TimeSpan(0)
                End If
            Else
                Return New TimeSpan(0)
            End If
        End Get
    End Property

    Public ReadOnly Property FirstDate() As Date
        Get
            If Items.Count > 0 Then
                Dim begin As Date = Items.Min(Function(i) i.OriginalTime)
                Return If(begin > Nothing, begin, Nothing)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property LastDate() As Date
        Get
            If Items.Count > 0 Then
                Dim first As Date = Items.Max(Function(i) i.OriginalTime)
                Return If(first > Nothing, first, Nothing)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' The initial selection of -1 lies outside every range the SetPeriod and SetDay overloads
    ''' accept.
    ''' </summary>
    Private _selectedPeriods As List(Of Integer) = New List(Of Integer)(New Integer() {-1})

    Public Property SelectedPeriods() As Integer()
        Get
            Return _selectedPeriods.ToArray
        End Get
        Set(value As Integer())
            ' Compares the two selections as sets, so {3,5} and {5,3} count as the same and cause
            ' no rebuild. Only the total counts must match, so {3,3,5} and {3,5,5} are also
            ' treated as the same.
            Dim same As Boolean = True
            If value.Count <> _selectedPeriods.Count Then
                same = False
            Else
                For Each period As Integer In value
                    If Not _selectedPeriods.Contains(period) Then
                        same = False
                    End If
                Next
                For Each period As Integer In _selectedPeriods
                    If Not value.Contains(period) Then
                        same = False
                    End If
                Next
            End If
            If Not same Then
                _selectedPeriods.Clear()
                _selectedPeriods.AddRange(value)
                ' A new selection rebuilds the list only when AllowUpdate is set.
                If AllowUpdate Then GenerateList()
            End If
        End Set
    End Property

    Private k As Double = 0.5

    Public Property KVal() As Double
        Get
            Return k
        End Get
        Set(value As Double)
            If value <> k Then
                k = value
                ' Re-smooths the currently loaded items with the new coefficient and raises a
                ' Reset, without rereading the DataSet.
                CalculateSmoothing(True)
            End If
        End Set
    End Property

    Public Property UseRawSamples() As Boolean = True

    Private Property AllowUpdate() As Boolean = True

#End Region

    ''' <summary>
    ''' Only the DataSet reference and coefficient are stored here; no samples are loaded until a
    ''' selection changes.
    ''' </summary>
    Public Sub New(ByRef dbData As DataSet, Optional coefficient As Double = 0.5)
        k = coefficient
        data = dbData
    End Sub

    'Initialize Trending Data with selections
    Public Sub SetPeriod(newDay As String, newPeriod As Int32)
        If Days.Contains(newDay) Then
            If newPeriod >= 0 AndAlso newPeriod <= 23 Then
                SetPeriod(Days.IndexOf(newDay), newPeriod)
            Else
                Throw New ArgumentOutOfRangeException("newPeriod", "not in range 0-23")
            End If
        Else
            Throw New ArgumentOutOfRangeException("newDay", "not in 'Sunday' thru 'Saturday' or 'Continuous'")
        End If
    End Sub

    'Initialize Trending Data with selections
    Public Sub SetPeriod(newDay As Int32, newPeriod As Int32)
        If newDay >= 0 AndAlso newDay < Days.Count Then
            If newPeriod >= 0 AndAlso newPeriod <= 23 Then
                ' Converts a day number and hour into one period index; for example, Tuesday (3)
                ' at hour 10 gives 1 + 72 + 10 = 83.
                SelectedPeriods = New Integer() {1 + (newDay * 24) + newPeriod}
            Else
                Throw New ArgumentOutOfRangeException("newPeriod", "not in 0 thru 23")
            End If
        Else
            Throw New ArgumentOutOfRangeException("newDay", "not in 0 thru 8")
        End If
    End Sub

    Public Sub SetPeriod(newPeriod As Int32)
        ' 192 is the highest index, Saturday at hour 23: 1 + 7*24 + 23.
        If newPeriod >= 0 And newPeriod <= 192 Then
            SelectedPeriods = New Integer() {newPeriod}
        Else
            Throw New ArgumentOutOfRangeException("newPeriod", "not in 0 thru " & CStr(192))
        End If
    End Sub

    ''' <summary>
    ''' Unknown day names are ignored silently, whereas the string overload of SetPeriod throws.
    ''' </summary>
    Public Sub SetDay(newDay As String)
        If Days.Contains(newDay) Then
            SetDay(Days.IndexOf(newDay))
        End If
    End Sub

    Public Sub SetDay(newDay As Integer)
        If newDay >= 0 AndAlso newDay < Days.Count Then
            ' Selects all 24 hourly indices of the day; for example, Monday (2) gives Range(49,
            ' 24), which is 49 through 72.
            SelectedPeriods = Enumerable.Range(1 + (newDay * 24), 24).ToArray
        End If
    End Sub

    Private Sub GenerateList()
        Try
            Items.Clear()
            If data IsNot Nothing Then
                If UseRawSamples Then
                    Dim dataRows() As DataRow
                    Dim Begin As Date
                    For Each period As Integer In _selectedPeriods
                        ' Only the first row matching each period is used; periods with no row
                        ' contribute nothing.
                        dataRows = data.Tables(0).Select("PeriodId = " & period)
                        If dataRows.Count > 0 Then
                            Dim row As DataRow = dataRows(0)
                            For Each index As String In indices
                                Begin = CDate(row("SampleDate" & index))
                                ' Slots whose date is in year 2000 or earlier are skipped as
                                ' unused.
                                If Begin.Year > 2000 Then
                                    Items.Add(New TrendSample(CDbl(row("DataPoint" & index)), Begin))
                                End If
                            Next
                        End If
                    Next
                    ' Periods and slots are read in selection order, not time order, so the list
                    ' is sorted before smoothing, which depends on chronological order. Refilling
                    ' Items directly avoids per-item notifications ahead of the single Reset.
                    Dim sortedData As List(Of TrendSample) = (From s As TrendSample In Items Order By s.SampleTime).ToList
                    Items.Clear()
                    For Each s As TrendSample In sortedData
                        Items.Add(s)
                    Next
                    CalculateSmoothing(False)
                Else
                    Dim dataRows() As DataRow
                    ' Each point is placed at midnight of the row's first sample date plus (period
                    ' - Base) hours; for example, with periods 49 to 72, period 52 lands at +3
                    ' hours.
                    Dim Base As Int32 = _selectedPeriods.Min
                    Dim Begin As Date
                    For Each period As Integer In _selectedPeriods
                        dataRows = data.Tables(0).Select("PeriodId = " & period)
                        If dataRows.Count > 0 Then
                            Dim row As DataRow = dataRows(0)
                            Begin = CDate(row("SampleDateZero"))
                            If Begin.Year > 2000 Then
                                Items.Add(New TrendSample(CDbl(row("SmoothedValue")), Begin.Date.AddHours(period - Base)))
                            End If
                        End If
                    Next
                End If
                ' The Reset is raised only when a DataSet is present; otherwise the list is just
                ' left empty.
                OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, 0))
            End If
        Catch ex As Exception
            ' Any failure is logged and still followed by a Reset, so bound views show whatever
            ' items were added before the error.
            LogEvent("Error TrendChart.vb TrendingData.GenList() " & ex.Message)
            OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, 0))
        End Try
    End Sub

    Private Sub CalculateSmoothing(ByVal raiseListChanged As Boolean)
        For i As Integer = 0 To Items.Count - 1
            If i = 0 Then
                Items(i).SmoothValue = Items(i).Value
            Else
                ' Exponential smoothing: each smoothed value moves a fraction k toward the new
                ' value. For example, with k = 0.5 and values 10 and 20, the smoothed values are
                ' 10 and 15.
                Items(i).SmoothValue = Items(i - 1).SmoothValue + k * (Items(i).Value - Items(i - 1).SmoothValue)
            End If
        Next
        If raiseListChanged Then OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, 0))
    End Sub

End Class
