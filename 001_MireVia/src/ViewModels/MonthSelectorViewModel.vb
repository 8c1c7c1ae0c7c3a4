' Keeps a set of months as one integer mask and mirrors it onto twelve Boolean month properties
' for check boxes, with a Title that sums up the choice. Assigning SelectedMonths is the load
' path: it raises _loading, sets each month flag from the mask and recomputes the title, so the
' month setters do not write back. A month setter called outside a load is the edit path: it flips
' that month in the mask, recomputes the title and invokes the callback given to the constructor.
' SetTitle reads month n as the value 2^n, so January is 2 and December is 4096.
Imports IxbeDor

Namespace ViewModels
    Public Class MonthSelectorViewModel
        Inherits IxbeDor.ViewModelBase

#Region " Declarations "
        ''' <summary>
        ''' Guard shared by SelectedMonths and every month setter; while True, a month setter only
        ''' stores its flag and skips the mask edit, the title and the change callback.
        ''' </summary>
        Private _loading As Boolean = False
        ''' <summary>
        ''' Invoked on every month toggle made outside a load; it is not checked for Nothing, so the
        ''' constructor must receive a real delegate before any month is edited.
        ''' </summary>
        Private _setChanges As Action
        ''' <summary>
        ''' Month mask, with month n at 2^n as SetTitle reads it; bit 0 belongs to no month, so a
        ''' mask such as 1 falls to "Some Months".
        ''' </summary>
        Private _selectedMonths As Integer
        Private _title As String
#End Region
#Region " Properties "
        ''' <summary>
        ''' Reading returns the mask as last loaded or edited; writing is the load path and never
        ''' invokes the change callback.
        ''' </summary>
        Public Property SelectedMonths As Integer
            Get
                Return Me._selectedMonths
            End Get
            Set
                ' Load
                _loading = True
                ' The field is set first so that SetTitle below, which reads only _selectedMonths,
                ' sees the new mask; the month flags are never read back into it.
                _selectedMonths = Value
                ' The month index 1 to 12 passed here and to ToggleOption is the same index
                ' SetTitle uses as the power of two, for example March is 3 and value 8.
                Me.January = modEnums.CheckBit(1, _selectedMonths)
                Me.February = modEnums.CheckBit(2, _selectedMonths)
                Me.March = modEnums.CheckBit(3, _selectedMonths)
                Me.April = modEnums.CheckBit(4, _selectedMonths)
                Me.May = modEnums.CheckBit(5, _selectedMonths)
                Me.June = modEnums.CheckBit(6, _selectedMonths)
                Me.July = modEnums.CheckBit(7, _selectedMonths)
                Me.August = modEnums.CheckBit(8, _selectedMonths)
                Me.September = modEnums.CheckBit(9, _selectedMonths)
                Me.October = modEnums.CheckBit(10, _selectedMonths)
                Me.November = modEnums.CheckBit(11, _selectedMonths)
                Me.December = modEnums.CheckBit(12, _selectedMonths)
                ' Title is recomputed once after all twelve flags, since the month setters skip
                ' SetTitle while _loading is True.
                Me.SetTitle()
                _loading = False
            End Set
        End Property
        ''' <summary>
        ''' Within this class it is set only by SetTitle.
        ''' </summary>
        Public Property Title As String
            Get
                Return _title
            End Get
            Set
                ' A value containing a period is dropped and the previous title kept; none of the
                ' strings SetTitle produces contains one, so all of them pass.
                If Not Value.Contains(".") Then SetProperty(_title, Value)
            End Set
        End Property
#Region "Month Checkboxes"
        'January
        Dim _january As Boolean
        Public Property January As Boolean
            Get
                Return _january
            End Get
            Set(value As Boolean)
                ' Write
                If Not (_loading) Then
                    ' Flips January in the mask instead of assigning value, so the mask follows
                    ' the check box only while each write is a real change of state. SetTitle and
                    ' the callback run before the field below is stored, so the callback sees the
                    ' new mask while January still returns the old flag.
                    _selectedMonths = modEnums.ToggleOption(1, _selectedMonths)
                    Me.SetTitle()
                    _setChanges.Invoke()
                End If
                ' Load
                SetProperty(_january, value)
            End Set
        End Property
        'February
        Dim _february As Boolean
        Public Property February As Boolean
            Get
                Return _february
            End Get
            Set(value As Boolean)
                ' Write
                If Not (_loading) Then
                    _selectedMonths = modEnums.ToggleOption(2, _selectedMonths)
                    Me.SetTitle()
                    _setChanges.Invoke()
                End If
                ' Load
                SetProperty(_february, value)
            End Set
        End Property
        'March
        Dim _march As Boolean
        Public Property March As Boolean
            Get
                Return _march
            End Get
            Set(value As Boolean)
                ' Write
                If Not (_loading) Then
                    _selectedMonths = modEnums.ToggleOption(3, _selectedMonths)
                    Me.SetTitle()
                    _setChanges.Invoke()
                End If
                ' Load
                SetProperty(_march, value)
            End Set
        End Property
        'April
        Dim _april As Boolean
        Public Property April As Boolean
            Get
                Return _april
            End Get
            Set(value As Boolean)
                ' Write
                If Not (_loading) Then
                    _selectedMonths = modEnums.ToggleOption(4, _selectedMonths)
                    Me.SetTitle()
                    _setChanges.Invoke()
                End If
                ' Load
                SetProperty(_april, value)
            End Set
        End Property
        'May
        Dim _may As Boolean
        Public Property May As Boolean
            Get
                Return _may
            End Get
            Set(value As Boolean)
                ' Write
                If Not (_loading) Then
                    _selectedMonths = modEnums.ToggleOption(5, _selectedMonths)
                    Me.SetTitle()
                    _setChanges.Invoke()
                End If
                ' Load
                SetProperty(_may, value)
            End Set
        End Property
        'June
        Dim _june As Boolean
        Public Property June As Boolean
            Get
                Return _june
            End Get
            Set(value As Boolean)
                ' Write
                If Not (_loading) Then
                    _selectedMonths = modEnums.ToggleOption(6, _selectedMonths)
                    Me.SetTitle()
                    _setChanges.Invoke()
                End If
                ' Load
                SetProperty(_june, value)
            End Set
        End Property
        'July
        Dim _july As Boolean
        Public Property July As Boolean
            Get
                Return _july
            End Get
            Set(value As Boolean)
                ' Write
                If Not (_loading) Then
                    _selectedMonths = modEnums.ToggleOption(7, _selectedMonths)
                    Me.SetTitle()
                    _setChanges.Invoke()
                End If
                ' Load
                SetProperty(_july, value)
            End Set
        End Property
        'August
        Dim _august As Boolean
        Public Property August As Boolean
            Get
                Return _august
            End Get
            Set(value As Boolean)
                ' Write
                If Not (_loading) Then
                    _selectedMonths = modEnums.ToggleOption(8, _selectedMonths)
                    Me.SetTitle()
                    _setChanges.Invoke()
                End If
                ' Load
                SetProperty(_august, value)
            End Set
        End Property
        'September
        Dim _september As Boolean
        Public Property September As Boolean
            Get
                Return _september
            End Get
            Set(value As Boolean)
                ' Write
                If Not (_loading) Then
                    _selectedMonths = modEnums.ToggleOption(9, _selectedMonths)
                    Me.SetTitle()
                    _setChanges.Invoke()
                End If
                ' Load
                SetProperty(_september, value)
            End Set
        End Property
        'October
        Dim _october As Boolean
        Public Property October As Boolean
            Get
                Return _october
            End Get
            Set(value As Boolean)
                ' Write
                If Not (_loading) Then
                    _selectedMonths = modEnums.ToggleOption(10, _selectedMonths)
                    Me.SetTitle()
                    _setChanges.Invoke()
                End If
                ' Load
                SetProperty(_october, value)
            End Set
        End Property
        'November
        Dim _november As Boolean
        Public Property November As Boolean
            Get
                Return _november
            End Get
            Set(value As Boolean)
                ' Write
                If Not (_loading) Then
                    _selectedMonths = modEnums.ToggleOption(11, _selectedMonths)
                    Me.SetTitle()
                    _setChanges.Invoke()
                End If
                ' Load
                SetProperty(_november, value)
            End Set
        End Property
        'December
        Dim _december As Boolean
        Public Property December As Boolean
            Get
                Return _december
            End Get
            Set(value As Boolean)
                ' Write
                If Not (_loading) Then
                    ' Same edit path as January with index 12; if the toggle clears December from
                    ' a mask of 4096, the mask becomes 0 and SetTitle picks "Never".
                    _selectedMonths = modEnums.ToggleOption(12, _selectedMonths)
                    Me.SetTitle()
                    _setChanges.Invoke()
                End If
                ' Load
                SetProperty(_december, value)
            End Set
        End Property
#End Region
#End Region
#Region " Constructors "
        ''' <summary>
        ''' The delegate is stored as given and runs only on the edit path, never while
        ''' SelectedMonths is being assigned.
        ''' </summary>
        Sub New(setChanges As Action)
            _setChanges = setChanges
        End Sub
#End Region
#Region " Methods "
        ''' <summary>
        ''' Maps the mask to one label by exact value, so only a mask holding exactly one month
        ''' value gets a month name.
        ''' </summary>
        Public Sub SetTitle()
            Select Case _selectedMonths
                ' 8190 is 2+4+...+4096, all twelve month values with bit 0 clear; 8191 would fall
                ' to "Some Months".
                Case 8190
                    Me.Title = "Every Month"
                Case 0
                    Me.Title = "Never"
                ' One case per single month: the value 2^n names month n.
                Case 2
                    Me.Title = "January"
                Case 4
                    Me.Title = "February"
                Case 8
                    Me.Title = "March"
                Case 16
                    Me.Title = "April"
                Case 32
                    Me.Title = "May"
                Case 64
                    Me.Title = "June"
                Case 128
                    Me.Title = "July"
                Case 256
                    Me.Title = "August"
                Case 512
                    Me.Title = "September"
                Case 1024
                    Me.Title = "October"
                Case 2048
                    Me.Title = "November"
                Case 4096
                    Me.Title = "December"
                ' Any other mask, for example 10 (January 2 plus March 8), gives "Some Months".
                Case Else
                    Me.Title = "Some Months"
            End Select
        End Sub
#End Region
    End Class
End Namespace
