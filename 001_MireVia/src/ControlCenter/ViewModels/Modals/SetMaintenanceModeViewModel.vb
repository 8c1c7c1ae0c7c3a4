' Holds the inputs of a maintenance-mode form: comments, a start date, a duration, the acting user
' id, and two check boxes that IgnoredType combines into one integer. The constructor fills in
' defaults, including the local UTC offset as text for TimeZoneCode.
Imports IxbeDor

Namespace ControlCenter.ViewModels.Modals
Public Class SetMaintenanceModeViewModel
    Inherits ViewModelBase

    Private _comments As String = ""
    Private _timeZoneCode As String = ""
    Private _modeUser As Integer
    Private _isAlertSelected As Boolean
    Private _isScriptSelected As Boolean

    Public Property Comments As String
        Get
            Return _comments
        End Get
        Set(value As String)
            SetProperty(_comments, value, "Comments")
        End Set
    End Property

    Public Property TimeZoneCode As String
        Get
            Return _timeZoneCode
        End Get
        Set(value As String)
            SetProperty(_timeZoneCode, value, "TimeZoneCode")
        End Set
    End Property

    Public Property ModeUser As Integer
        Get
            Return _modeUser
        End Get
        Set(value As Integer)
            SetProperty(_modeUser, value, "ModeUser")
        End Set
    End Property

    Public Property IsAlertsSelected As Boolean
        Get
            Return _isAlertSelected
        End Get
        Set(value As Boolean)
            SetProperty(_isAlertSelected, value, "IsAlertsSelected")
        End Set
    End Property

    Public Property IsScriptsSelected As Boolean
        Get
            Return _isScriptSelected
        End Get
        Set(value As Boolean)
            SetProperty(_isScriptSelected, value, "IsScriptsSelected")
        End Set
    End Property

    ''' <summary>
    ''' Works as two bit flags, alerts as 1 and scripts as 2. Both selected gives 3 (1 Or 2), and
    ''' neither gives 0.
    ''' </summary>
    Public ReadOnly Property IgnoredType As Integer
        Get
            Dim alertType As Integer
            If IsAlertsSelected AndAlso IsScriptsSelected Then
                alertType = 3
            ElseIf IsAlertsSelected Then
                alertType = 1
            ElseIf IsScriptsSelected Then
                alertType = 2
            Else
                alertType = 0
            End If
            Return alertType
        End Get
    End Property

    Private _startDate As Date
    Public Property StartDate As Date
        Get
            Return _startDate
        End Get
        Set(value As Date)
            SetProperty(_startDate, value, "StartDate")
        End Set
    End Property

    Private _duration As Integer
    Public Property Duration As Integer
        Get
            Return _duration
        End Get
        Set(value As Integer)
            SetProperty(_duration, value, "Duration")
        End Set
    End Property

    Public Sub New(UserID As Integer)
        ' Sets the defaults: duration 60, alerts checked, scripts unchecked, and a start at the
        ' current local time.
        ModeUser = UserID
        Duration = 60
        IsAlertsSelected = True
        StartDate = Date.Now
        ' GetUtcOffset returns a TimeSpan whose text ends in ":ss", and removing the last three
        ' characters leaves hours and minutes. An offset of -05:00:00 becomes "-05:00", and +05:30
        ' becomes "05:30" with no plus sign.
        TimeZoneCode = TimeZone.CurrentTimeZone.GetUtcOffset(Date.Now).ToString().Remove(TimeZone.CurrentTimeZone.GetUtcOffset(Date.Now).ToString().Length - 3)
    End Sub
End Class
End Namespace
