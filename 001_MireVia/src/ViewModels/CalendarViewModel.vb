Imports IxbeDor

Namespace ViewModels
    ''' <summary>
    ''' Day-of-month picker. SelectedDays is a mask where Day N uses bit N-1, and the Day1 to Day31
    ''' checkboxes are kept in step with it. _setChanges is called whenever the user edits the
    ''' selection.
    ''' </summary>
    Public Class CalendarViewModel
        Inherits ViewModelBase

        ''' <summary>
        ''' True only while SelectedDays pushes the mask into the checkboxes. While it is set, the
        ''' Day setters leave the mask alone and do not report a change.
        ''' </summary>
        Private _loading As Boolean = False
        ''' <summary>
        ''' Callback supplied by the owner. It is invoked by each Day setter while _loading is False
        ''' and by each LastDay assignment that differs from OrigLastDay. A load through
        ''' SelectedDays never invokes it from the Day setters, because they skip it while _loading
        ''' is True.
        ''' </summary>
        Private _setChanges As Action

        ''' <summary>
        ''' The callback is stored as given, with no check. Every Day setter outside loading and
        ''' LastDay's change path call Invoke on it directly, so passing Nothing makes the first
        ''' such edit throw a NullReferenceException.
        ''' </summary>
        Public Sub New(setChanges As Action)
            _setChanges = setChanges
        End Sub

        ''' <summary>
        ''' Example: 5 (binary 101) checks Day1 and Day3. All 31 days give 2147483647, which is
        ''' Integer.MaxValue, so the sign bit is never used.
        ''' </summary>
        Public Property SelectedDays As Integer
            Get
                ' Returns the backing field, not a value rebuilt from the checkboxes. The Day
                ' setters edit _selectedDays directly rather than through this property. A user
                ' edit therefore changes what this returns without re-running the setter below and
                ' re-pushing all 31 boxes. Neither path raises a change notification for
                ' SelectedDays itself.
                Return _selectedDays
            End Get
            Set(value As Integer)
                ' Set before any Day property is written. Without it, each Day setter would flip
                ' its bit again and call _setChanges during a plain load.
                _loading = True
                ' The mask is stored before the checkboxes are refreshed, so each CheckBit call
                ' below reads the new value.
                _selectedDays = value
                ' Day N reads index N-1, so the indexes run from 0 to 30. The order of these 31
                ' assignments does not affect the result: each reads the stored mask, and none of
                ' them writes it while _loading is True. No Day maps to bit 31, so whatever that
                ' bit holds in value stays in _selectedDays untouched.
                Day1 = CheckBit(0, _selectedDays)
                Day2 = CheckBit(1, _selectedDays)
                Day3 = CheckBit(2, _selectedDays)
                Day4 = CheckBit(3, _selectedDays)
                Day5 = CheckBit(4, _selectedDays)
                Day6 = CheckBit(5, _selectedDays)
                Day7 = CheckBit(6, _selectedDays)
                Day8 = CheckBit(7, _selectedDays)
                Day9 = CheckBit(8, _selectedDays)
                Day10 = CheckBit(9, _selectedDays)
                Day11 = CheckBit(10, _selectedDays)
                Day12 = CheckBit(11, _selectedDays)
                Day13 = CheckBit(12, _selectedDays)
                Day14 = CheckBit(13, _selectedDays)
                Day15 = CheckBit(14, _selectedDays)
                Day16 = CheckBit(15, _selectedDays)
                Day17 = CheckBit(16, _selectedDays)
                Day18 = CheckBit(17, _selectedDays)
                Day19 = CheckBit(18, _selectedDays)
                Day20 = CheckBit(19, _selectedDays)
                Day21 = CheckBit(20, _selectedDays)
                Day22 = CheckBit(21, _selectedDays)
                Day23 = CheckBit(22, _selectedDays)
                Day24 = CheckBit(23, _selectedDays)
                Day25 = CheckBit(24, _selectedDays)
                Day26 = CheckBit(25, _selectedDays)
                Day27 = CheckBit(26, _selectedDays)
                Day28 = CheckBit(27, _selectedDays)
                Day29 = CheckBit(28, _selectedDays)
                Day30 = CheckBit(29, _selectedDays)
                ' Index 30 is the last one read. Per the mapping above, 2147483647 leaves every
                ' box checked and 0 leaves every box cleared.
                Day31 = CheckBit(30, _selectedDays)
                ' Cleared only after all 31 checkboxes are refreshed; from here on, checkbox edits
                ' change the mask again.
                _loading = False
            End Set
        End Property
        ''' <summary>
        ''' Starts at 0, and the 31 Day fields start False, so a new instance's mask and checkboxes
        ''' agree before SelectedDays is ever assigned.
        ''' </summary>
        Private _selectedDays As Integer

        ''' <summary>
        ''' Compared with CInt of LastDay, and VB makes CInt(True) -1 and CInt(False) 0. After the
        ''' first differing value it becomes -99. Since -99 matches neither, every later assignment
        ''' to LastDay calls _setChanges.
        ''' </summary>
        Public OrigLastDay As Integer

        ''' <summary>
        ''' Not part of the mask and not guarded by _loading, so every assignment runs the
        ''' OrigLastDay comparison, including one made during a load. A load stays silent only if
        ''' OrigLastDay already holds CInt of the value being assigned. OrigLastDay therefore has to
        ''' be set before LastDay.
        ''' </summary>
        Public Property LastDay As Boolean
            Get
                ' Returns the checkbox state only; it has no link to SelectedDays.
                Return _lastDay
            End Get
            Set(ByVal value As Boolean)
                ' The backing field and notification are updated before the change check, so the
                ' callback sees the new value.
                SetProperty(_lastDay, value, "LastDay")
                ' Example: with OrigLastDay at its default 0, assigning False matches CInt(False)
                ' and reports nothing. Assigning True gives -1, which differs, so the field drops
                ' to -99 and the change is reported. With OrigLastDay set to -1, assigning True
                ' stays silent any number of times until a False assignment breaks the match.
                If OrigLastDay <> CInt(value) Then
                    ' Nothing in this class puts the field back to 0 or -1; only outside code
                    ' assigning the public field can restore the comparison.
                    OrigLastDay = -99
                    _setChanges.Invoke()
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing field for LastDay, written through SetProperty. OrigLastDay, not this field,
        ''' decides whether a change is reported.
        ''' </summary>
        Private _lastDay As Boolean

        ''' <summary>
        ''' All 31 Day properties share this shape. While _loading is False, a set edits the mask
        ''' and reports a change, then updates the checkbox field. While _loading is True, only the
        ''' checkbox field is updated.
        ''' </summary>
        Public Property Day1 As Boolean
            Get
                Return _day1
            End Get
            Set(ByVal value As Boolean)
                ' Outside loading, the bit is flipped, not set from value. The mask therefore
                ' matches the checkboxes only while each such call really changes the box.
                If Not _loading Then
                    ' Bit 0 is Day1. The other Day setters use bit N-1 the same way, up to bit 30
                    ' for Day31.
                    _selectedDays = ToggleOption(0, _selectedDays)
                    ' The change is reported before SetProperty raises Day1's notification.
                    _setChanges.Invoke()
                End If
                ' SetProperty runs in both modes, so the checkbox is updated during loading too.
                SetProperty(_day1, value, "Day1")
            End Set
        End Property
        ''' <summary>
        ''' Holds the checkbox state only; the mask in _selectedDays is tracked separately and is
        ''' changed by the toggle above, not by this field.
        ''' </summary>
        Private _day1 As Boolean

        ''' <summary>
        ''' Bit 1, value 2. Example: with mask 5 (Day1 and Day3), checking Day2 flips bit 1 and
        ''' leaves 7.
        ''' </summary>
        Public Property Day2 As Boolean
            Get
                Return _day2
            End Get
            Set(ByVal value As Boolean)
                ' No comparison between value and _day2 is made; only the _loading flag decides
                ' whether the mask changes and the callback runs.
                If Not _loading Then
                    _selectedDays = ToggleOption(1, _selectedDays)
                    ' When this callback runs, SelectedDays already returns the new mask, but Day2
                    ' still returns its old value, because SetProperty below has not run yet.
                    ' Every Day setter uses this order, unlike LastDay, where the callback sees
                    ' the new value.
                    _setChanges.Invoke()
                End If
                SetProperty(_day2, value, "Day2")
            End Set
        End Property
        Private _day2 As Boolean

        Public Property Day3 As Boolean
            Get
                Return _day3
            End Get
            Set(ByVal value As Boolean)
                ' Example: with mask 0, assigning True to Day3 outside loading gives mask 4. A
                ' second True assignment flips bit 2 back and gives 0, and the callback runs both
                ' times.
                If Not _loading Then
                    _selectedDays = ToggleOption(2, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day3, value, "Day3")
            End Set
        End Property
        Private _day3 As Boolean

        Public Property Day4 As Boolean
            Get
                Return _day4
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    _selectedDays = ToggleOption(3, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day4, value, "Day4")
            End Set
        End Property
        Private _day4 As Boolean

        Public Property Day5 As Boolean
            Get
                Return _day5
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    _selectedDays = ToggleOption(4, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day5, value, "Day5")
            End Set
        End Property
        Private _day5 As Boolean

        Public Property Day6 As Boolean
            Get
                Return _day6
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    _selectedDays = ToggleOption(5, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day6, value, "Day6")
            End Set
        End Property
        Private _day6 As Boolean

        Public Property Day7 As Boolean
            Get
                Return _day7
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    _selectedDays = ToggleOption(6, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day7, value, "Day7")
            End Set
        End Property
        Private _day7 As Boolean

        Public Property Day8 As Boolean
            Get
                Return _day8
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    _selectedDays = ToggleOption(7, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day8, value, "Day8")
            End Set
        End Property
        Private _day8 As Boolean

        Public Property Day9 As Boolean
            Get
                Return _day9
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    _selectedDays = ToggleOption(8, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day9, value, "Day9")
            End Set
        End Property
        Private _day9 As Boolean

        Public Property Day10 As Boolean
            Get
                Return _day10
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    _selectedDays = ToggleOption(9, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day10, value, "Day10")
            End Set
        End Property
        Private _day10 As Boolean

        Public Property Day11 As Boolean
            Get
                Return _day11
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    _selectedDays = ToggleOption(10, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day11, value, "Day11")
            End Set
        End Property
        Private _day11 As Boolean

        Public Property Day12 As Boolean
            Get
                Return _day12
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    _selectedDays = ToggleOption(11, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day12, value, "Day12")
            End Set
        End Property
        Private _day12 As Boolean

        Public Property Day13 As Boolean
            Get
                Return _day13
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    ' Bit 12, value 4096.
                    _selectedDays = ToggleOption(12, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day13, value, "Day13")
            End Set
        End Property
        Private _day13 As Boolean

        Public Property Day14 As Boolean
            Get
                Return _day14
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    _selectedDays = ToggleOption(13, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day14, value, "Day14")
            End Set
        End Property
        Private _day14 As Boolean

        Public Property Day15 As Boolean
            Get
                Return _day15
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    _selectedDays = ToggleOption(14, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day15, value, "Day15")
            End Set
        End Property
        Private _day15 As Boolean

        Public Property Day16 As Boolean
            Get
                Return _day16
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    ' Bit 15, value 32768. A mask of 65535 covers exactly Day1 to Day16.
                    _selectedDays = ToggleOption(15, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day16, value, "Day16")
            End Set
        End Property
        Private _day16 As Boolean

        Public Property Day17 As Boolean
            Get
                Return _day17
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    _selectedDays = ToggleOption(16, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day17, value, "Day17")
            End Set
        End Property
        Private _day17 As Boolean

        Public Property Day18 As Boolean
            Get
                Return _day18
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    _selectedDays = ToggleOption(17, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day18, value, "Day18")
            End Set
        End Property
        Private _day18 As Boolean

        Public Property Day19 As Boolean
            Get
                Return _day19
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    _selectedDays = ToggleOption(18, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day19, value, "Day19")
            End Set
        End Property
        Private _day19 As Boolean

        Public Property Day20 As Boolean
            Get
                Return _day20
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    _selectedDays = ToggleOption(19, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day20, value, "Day20")
            End Set
        End Property
        Private _day20 As Boolean

        Public Property Day21 As Boolean
            Get
                Return _day21
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    ' Bit 20, value 1048576. The callback runs once per edited day, so a user
                    ' checking several boxes triggers it once for each box.
                    _selectedDays = ToggleOption(20, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day21, value, "Day21")
            End Set
        End Property
        Private _day21 As Boolean

        Public Property Day22 As Boolean
            Get
                Return _day22
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    _selectedDays = ToggleOption(21, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day22, value, "Day22")
            End Set
        End Property
        Private _day22 As Boolean

        Public Property Day23 As Boolean
            Get
                Return _day23
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    _selectedDays = ToggleOption(22, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day23, value, "Day23")
            End Set
        End Property
        Private _day23 As Boolean

        Public Property Day24 As Boolean
            Get
                Return _day24
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    _selectedDays = ToggleOption(23, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day24, value, "Day24")
            End Set
        End Property
        Private _day24 As Boolean

        Public Property Day25 As Boolean
            Get
                Return _day25
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    _selectedDays = ToggleOption(24, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day25, value, "Day25")
            End Set
        End Property
        Private _day25 As Boolean

        Public Property Day26 As Boolean
            Get
                Return _day26
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    _selectedDays = ToggleOption(25, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day26, value, "Day26")
            End Set
        End Property
        Private _day26 As Boolean

        Public Property Day27 As Boolean
            Get
                Return _day27
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    _selectedDays = ToggleOption(26, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day27, value, "Day27")
            End Set
        End Property
        Private _day27 As Boolean

        Public Property Day28 As Boolean
            Get
                Return _day28
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    _selectedDays = ToggleOption(27, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day28, value, "Day28")
            End Set
        End Property
        Private _day28 As Boolean

        Public Property Day29 As Boolean
            Get
                Return _day29
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    ' Bit 28, value 268435456. No day is checked against a month length, so Day29
                    ' to Day31 behave exactly like the lower days.
                    _selectedDays = ToggleOption(28, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day29, value, "Day29")
            End Set
        End Property
        Private _day29 As Boolean

        Public Property Day30 As Boolean
            Get
                Return _day30
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    _selectedDays = ToggleOption(29, _selectedDays)
                    _setChanges.Invoke()
                End If
                SetProperty(_day30, value, "Day30")
            End Set
        End Property
        Private _day30 As Boolean

        Public Property Day31 As Boolean
            Get
                Return _day31
            End Get
            Set(ByVal value As Boolean)
                If Not _loading Then
                    ' Bit 30 is the highest bit used (value 1073741824).
                    _selectedDays = ToggleOption(30, _selectedDays)
                    ' Outside loading, each assignment to Day31 calls the callback once, whether
                    ' or not value differs from the current box.
                    _setChanges.Invoke()
                End If
                ' This also runs during loading. It is the last Day write made by the SelectedDays
                ' setter, just before _loading is cleared.
                SetProperty(_day31, value, "Day31")
            End Set
        End Property
        ''' <summary>
        ''' Last of the 31 checkbox fields; like the others, it starts False.
        ''' </summary>
        Private _day31 As Boolean

    End Class
End Namespace
