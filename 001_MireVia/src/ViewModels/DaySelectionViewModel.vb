' Keeps two integer masks, one for days of the week and one for which occurrences in a month are
' picked, in step with a set of Boolean properties, one per day and one per occurrence. Assigning
' Days or Occurences fills in the Booleans through CheckBit. Setting a single Boolean from outside
' updates its mask through ToggleOption and then invokes the callback given to the constructor.
' The _loading flag, shared by all these setters, tells the two paths apart so that filling from a
' mask does not write back into that mask.
Imports IxbeDor

Namespace ViewModels
Public Class DaySelectionViewModel
    Inherits ViewModelBase

#Region "Private Declarations"

    ''' <summary>
    ''' True only while the Days or Occurences setter is copying its mask into the Booleans. The
    ''' per-flag setters check it so that they leave the mask alone and do not invoke _setChanges
    ''' during that copy.
    ''' </summary>
    Private _loading As Boolean = False
    ''' <summary>
    ''' Supplied by the constructor and invoked after each change to a mask that comes through a
    ''' single Boolean setter. Nothing checks it for Nothing, so it must be set before any such
    ''' setter runs while _loading is False.
    ''' </summary>
    Private _setChanges As Action
    ''' <summary>
    ''' Day-of-week mask read by CheckBit and rewritten by ToggleOption with the DaysOfTheWeek
    ''' flags.
    ''' </summary>
    Private _days As Int32
    ''' <summary>
    ''' Occurrence mask handled the same way with the DayOccurences flags.
    ''' </summary>
    Private _occurences As Int32
    ''' <summary>
    ''' Backing fields for the bound Booleans. SetProperty updates them, and they are not read back
    ''' when a mask is computed.
    ''' </summary>
    Private _sunday As Boolean
    Private _monday As Boolean
    Private _tuesday As Boolean
    Private _wednesday As Boolean
    Private _thursday As Boolean
    Private _friday As Boolean
    Private _saturday As Boolean
    Private _first As Boolean
    Private _second As Boolean
    Private _third As Boolean
    Private _fourth As Boolean
    Private _last As Boolean

#End Region

#Region "Inherited Properties"

#End Region


#Region "Public Properties"


#Region "Bound"

#Region "Primary Fields"

    Public Property Days As Int32
        Get
            Return _days
        End Get
        Set(value As Int32)
            ' Raise the flag before the day setters run, so that each one skips ToggleOption and
            ' the callback and the new mask is taken as it is.
            _loading = True
            ' Store the mask first, because every CheckBit call below reads _days.
            _days = value
            Sunday = CheckBit(DaysOfTheWeek.Sunday, _days)
            Monday = CheckBit(DaysOfTheWeek.Monday, _days)
            Tuesday = CheckBit(DaysOfTheWeek.Tuesday, _days)
            Wednesday = CheckBit(DaysOfTheWeek.Wednesday, _days)
            Thursday = CheckBit(DaysOfTheWeek.Thursday, _days)
            Friday = CheckBit(DaysOfTheWeek.Friday, _days)
            Saturday = CheckBit(DaysOfTheWeek.Saturday, _days)
            ' Cleared at the end, so later changes to single days count as user edits again. If a
            ' setter above throws, the flag stays True.
            _loading = False
        End Set
    End Property

    Public Property Occurences As Int32
        Get
            Return _occurences
        End Get
        Set(value As Int32)
            ' Same loading guard as Days, here for the five occurrence flags.
            _loading = True
            _occurences = value
            First = CheckBit(DayOccurences.First, _occurences)
            Second = CheckBit(DayOccurences.Second, _occurences)
            Third = CheckBit(DayOccurences.Third, _occurences)
            Fourth = CheckBit(DayOccurences.Fourth, _occurences)
            Last = CheckBit(DayOccurences.Last, _occurences)
            _loading = False
        End Set
    End Property


#End Region

#Region "Days of the Week"


    Public Property Sunday As Boolean
        Get
            Return _sunday
        End Get
        Set(value As Boolean)
            ' The mask update passes only the flag and the current mask to ToggleOption, so value
            ' itself does not affect the new _days.
            If Not _loading Then
                _days = ToggleOption(DaysOfTheWeek.Sunday, _days)
                ' The callback runs before SetProperty below, so any code in it that reads Sunday
                ' still sees the old value.
                _setChanges()
            End If

            ' SetProperty from ViewModelBase gets the backing field, the new value and the
            ' property name. Every other day and occurrence setter follows this same order.
            Me.SetProperty(_sunday, value, "Sunday")
        End Set
    End Property

    Public Property Monday As Boolean
        Get
            Return _monday
        End Get
        Set(value As Boolean)
            If Not _loading Then
                _days = ToggleOption(DaysOfTheWeek.Monday, _days)
                _setChanges()
            End If
            Me.SetProperty(_monday, value, "Monday")
        End Set
    End Property

    Public Property Tuesday As Boolean
        Get
            Return _tuesday
        End Get
        Set(value As Boolean)
            If Not _loading Then
                _days = ToggleOption(DaysOfTheWeek.Tuesday, _days)
                _setChanges()
            End If
            Me.SetProperty(_tuesday, value, "Tuesday")
        End Set
    End Property

    Public Property Wednesday As Boolean
        Get
            Return _wednesday
        End Get
        Set(value As Boolean)
            If Not _loading Then
                _days = ToggleOption(DaysOfTheWeek.Wednesday, _days)
                _setChanges()
            End If
            Me.SetProperty(_wednesday, value, "Wednesday")
        End Set
    End Property

    Public Property Thursday As Boolean
        Get
            Return _thursday
        End Get
        Set(value As Boolean)
            If Not _loading Then
                _days = ToggleOption(DaysOfTheWeek.Thursday, _days)
                _setChanges()
            End If
            Me.SetProperty(_thursday, value, "Thursday")
        End Set
    End Property

    Public Property Friday As Boolean
        Get
            Return _friday
        End Get
        Set(value As Boolean)
            If Not _loading Then
                _days = ToggleOption(DaysOfTheWeek.Friday, _days)
                _setChanges()
            End If
            Me.SetProperty(_friday, value, "Friday")
        End Set
    End Property

    Public Property Saturday As Boolean
        Get
            Return _saturday
        End Get
        Set(value As Boolean)
            If Not _loading Then
                _days = ToggleOption(DaysOfTheWeek.Saturday, _days)
                _setChanges()
            End If
            Me.SetProperty(_saturday, value, "Saturday")
        End Set
    End Property


#End Region

#Region "Day Occurences"

    Public Property First As Boolean
        Get
            Return _first
        End Get
        Set(value As Boolean)
            If Not _loading Then
                ' Occurrence setters work like the day setters, but on _occurences with the
                ' DayOccurences flags.
                _occurences = ToggleOption(DayOccurences.First, _occurences)
                _setChanges()
            End If

            Me.SetProperty(_first, value, "First")
        End Set
    End Property

    Public Property Second As Boolean
        Get
            Return _second
        End Get
        Set(value As Boolean)
            If Not _loading Then
                _occurences = ToggleOption(DayOccurences.Second, _occurences)
                _setChanges()
            End If
            Me.SetProperty(_second, value, "Second")
        End Set
    End Property

    Public Property Third As Boolean
        Get
            Return _third
        End Get
        Set(value As Boolean)
            If Not _loading Then
                _occurences = ToggleOption(DayOccurences.Third, _occurences)
                _setChanges()
            End If
            Me.SetProperty(_third, value, "Third")
        End Set
    End Property

    Public Property Fourth As Boolean
        Get
            Return _fourth
        End Get
        Set(value As Boolean)
            If Not _loading Then
                _occurences = ToggleOption(DayOccurences.Fourth, _occurences)
                _setChanges()
            End If
            Me.SetProperty(_fourth, value, "Fourth")
        End Set
    End Property

    Public Property Last As Boolean
        Get
            Return _last
        End Get
        Set(value As Boolean)
            If Not _loading Then
                _occurences = ToggleOption(DayOccurences.Last, _occurences)
                _setChanges()
            End If
            Me.SetProperty(_last, value, "Last")
        End Set
    End Property


#End Region

#End Region

#End Region

#Region "Inherited Methods"


#End Region


#Region "Public Methods"

    ''' <summary>
    ''' Stores the callback only. Both masks begin at zero and every Boolean begins at False until
    ''' Days or Occurences is assigned.
    ''' </summary>
    Public Sub New(setChanges As Action)
        _setChanges = setChanges
    End Sub


#End Region


End Class
End Namespace
