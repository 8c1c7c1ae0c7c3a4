' Carries one monitor's settings and status as settable properties, and flattens an optional
' MonitorHistory into read-only History values for display. Each History getter reads
' MonitorHistory at call time, so replacing that object updates all of them together. Reliability
' turns HistoryChecks and HistoryFails into a success percentage unless a value has been assigned
' to it directly. The remaining properties are plain storage with no checks.
Imports EvvaLinCommon
Imports System.Collections.Generic
Imports IxbeDor
Imports EvvaLin.Data.Access.Models

Namespace ComputerScreen.ViewModels
    Public Class MonitorViewModel : Inherits ViewModelBase

        Public Property MonitorId() As Int32
        Public Property MonitorName() As String
        Public Property DriveId() As String
        Public Property CheckAction() As EvvaLinCommon.ManagedEnums.AgentCheckAction
        Public Property AlertAction() As Int32
        Public Property AlertMessage() As String
        Public Property ContactId() As Int32
        Public Property Interval() As Int32
        Public Property Where() As String
        Public Property What() As String
        Public Property DataOut() As String
        Public Property Comparer() As Int32
        Public Property DataIn() As String
        Public Property LastScan() As DateTime
        Public Property LastFailed() As DateTime
        Public Property FailCount() As Int32
        Public Property IDField() As String
        Public Property AlertStyle() As Int32
        Public Property Changed() As Int32
        Public Property LastDate() As DateTime
        Public Property LastUser() As String
        Public Property ReportCategory() As Int32
        Public Property TicketCategory() As Int32
        Public Property Flags() As Int32

        Public Property GUID() As String
        Public Property AgentDefaultGUID() As String
        Public Property WarningCount() As Int32
        Public Property DeviceId() As Int32
        Public Property MonitorHistory() As EvvaLin.Data.Models.MonitorHistory

        ''' <summary>
        ''' Each History getter follows the same pattern. A missing MonitorHistory yields 0, 0.0 or
        ''' Nothing instead of an exception, so bindings can read them before history is attached.
        ''' </summary>
        Public ReadOnly Property HistoryFails() As Integer
            Get
                Return If(MonitorHistory Is Nothing, 0, MonitorHistory.Fails)
            End Get
        End Property

        Public ReadOnly Property HistoryChecks() As Integer
            Get
                Return If(MonitorHistory Is Nothing, 0, MonitorHistory.Checks)
            End Get
        End Property

        Public ReadOnly Property HistoryFailureRate() As Double
            Get
                Return If(MonitorHistory Is Nothing, 0.0, MonitorHistory.FailureRate)
            End Get
        End Property

        Public ReadOnly Property HistoryLastFailDate() As DateTime?
            Get
                ' The DateTime part of the history date is wrapped in a nullable so the
                ' missing-history case can return Nothing. The other date getters below do the
                ' same.
                Return If(MonitorHistory Is Nothing, Nothing, New DateTime?(MonitorHistory.LastFailDate.DateTime))
            End Get
        End Property

        Public ReadOnly Property HistoryLastFailData() As String
            Get
                Return If(MonitorHistory Is Nothing, Nothing, MonitorHistory.LastFailData)
            End Get
        End Property

        Public ReadOnly Property HistorySuccessDate() As DateTime?
            Get
                Return If(MonitorHistory Is Nothing, Nothing, New DateTime?(MonitorHistory.LastSuccessDate.DateTime))
            End Get
        End Property

        Public ReadOnly Property HistorySuccessData() As String
            Get
                Return If(MonitorHistory Is Nothing, Nothing, MonitorHistory.LastSuccessData)
            End Get
        End Property

        Public ReadOnly Property HistoryWarningDate() As DateTime?
            Get
                Return If(MonitorHistory Is Nothing, Nothing, New DateTime?(MonitorHistory.LastWarningDate.DateTime))
            End Get
        End Property

        Public ReadOnly Property HistoryWarningData() As String
            Get
                Return If(MonitorHistory Is Nothing, Nothing, MonitorHistory.LastWarningData)
            End Get
        End Property

        Public ReadOnly Property HistoryAgentStarted() As DateTime?
            Get
                Return If(MonitorHistory Is Nothing, Nothing, New DateTime?(MonitorHistory.AgentStarted.DateTime))
            End Get
        End Property

        Public ReadOnly Property HistoryLastComputerId() As Integer
            Get
                Return If(MonitorHistory Is Nothing, 0, MonitorHistory.LastComputerID)
            End Get
        End Property

        ''' <summary>
        ''' Holds an explicitly assigned reliability. While it has no value, the getter computes one
        ''' from the history counts.
        ''' </summary>
        Private _reliability As Double? = Nothing

        Public Property Reliability() As Double?
            Get
                Dim reliabilityResult As Double?
                If (Me._reliability.HasValue) Then
                    reliabilityResult = Me._reliability
                Else
                    ' Computes Checks / (Checks + Fails), rounds to three decimals, then scales to
                    ' a percentage, so at most one decimal place remains. For example, 97 checks
                    ' and 3 fails give 0.97 and then 97, while 2 checks and 1 fail give 0.667 and
                    ' then 66.7. The result is not stored in _reliability, so it is recomputed on
                    ' every read.
                    Dim r As Double? = New Double?(Math.Round(CDbl(Me.HistoryChecks) / CDbl(Me.HistoryChecks + Me.HistoryFails), 3) * 100)
                    ' With no history, or with zero checks and zero fails, the division is 0.0 /
                    ' 0.0, which gives NaN. In that case the getter returns an empty Double? so
                    ' callers see no value rather than NaN.
                    If Double.IsNaN(Math.Round(CDbl(Me.HistoryChecks) / CDbl(Me.HistoryChecks + Me.HistoryFails), 3) * 100) Then
                        Return New Double?()
                    End If

                    reliabilityResult = r
                End If
                Return reliabilityResult
            End Get
            Set(ByVal value As Double?)
                ' Assigning Nothing clears the override, and the getter then computes the value
                ' from history again.
                Me._reliability = value
            End Set
        End Property

        Public Property Service() As String
        Public Property Status() As String = Nothing
        Public Property Duration() As String = Nothing
        Public Property LastCheck() As String
        Public Property NextCheck() As String
        Public Property StatusInformation() As String

    End Class
End Namespace
