' Represents one event log entry for display and search. Setting EventType also sets Level through
' GetLevel, and setting BlackListId also sets Blacklisted. The derived values therefore follow the
' last assignment to their source, and assigning Level or Blacklisted directly can leave them out
' of step. The log message serves as the search string.
Imports MireVia.ComputerScreen.Interfaces
Imports IxbeDor

Namespace ComputerScreen.ViewModels
Public Class LogViewModel
    Inherits ViewModelBase
    Implements ISearchEngineItem

#Region " Constructor "

    Public Sub New()

    End Sub

#End Region

#Region " Public Properties "

    Public Property Level As String

    Public Property LogDate As DateTime

    Public Property Source As String

    Public Property EventID As Integer

    Public Property LogMessage As String

    Public Property LogName As String

    Public Property LogTimes As Integer

    Private _blacklisted As Boolean
    Public Property Blacklisted As Boolean
        Get
            Return _blacklisted
        End Get
        Set(value As Boolean)
            ' Routed through SetProperty with the name "Blacklisted", unlike the auto-properties
            ' above.
            SetProperty(_blacklisted, value, "Blacklisted")
        End Set
    End Property

    Private _blackListId As Integer
    Public Property BlackListId As Integer
        Get
            Return _blackListId
        End Get
        Set(value As Integer)
            _blackListId = value
            ' Any positive id marks the entry blacklisted, so 7 gives True, while 0 or a negative
            ' id clears the flag.
            Blacklisted = (value > 0)
        End Set
    End Property

    Private _eventType As Integer
    Public Property EventType As Integer
        Get
            Return _eventType
        End Get
        Set(value As Integer)
            _eventType = value
            ' Level is rewritten on every EventType assignment, so a value of 3 sets it to
            ' "Warning".
            Level = GetLevel(value)
        End Set
    End Property

    ''' <summary>
    ''' Maps codes 1 to 5 to level names. Any other code, including 0, matches no Case and returns
    ''' Nothing.
    ''' </summary>
    Private Function GetLevel(eventType As Integer) As String
        Dim logLevel As String = Nothing

        Select Case eventType
            Case 1
                logLevel = "Error"
            Case 2
                logLevel = "Information"
            Case 3
                logLevel = "Warning"
            Case 4
                logLevel = "Security Denied"
            Case 5
                logLevel = "Security Granted"
        End Select

        Return logLevel
    End Function

#End Region

#Region " ISearchEngineItem Implementations "

    Public ReadOnly Property SearchString() As String Implements ISearchEngineItem.SearchString
        Get
            ' Returns the message unchanged, so a Nothing message gives a Nothing search string,
            ' unlike the device entries, which substitute String.Empty.
            Return Me.LogMessage
        End Get
    End Property

#End Region

End Class
End Namespace
