' History entity for the h_Agents table, keyed by the same AgentID column as Monitor. It holds
' check and failure counts plus the last success, failure and warning timestamps and data. The
' four date properties pass each value through DateTime.SpecifyKind in their setters, so whatever
' Kind the provider or caller supplies, the stored value is marked Local.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Models

    <Table("h_Agents")>
    Public Class MonitorHistory
        ''' <summary>
        ''' These are the backing fields for the four dates whose Kind is adjusted; all other
        ''' members are auto-properties.
        ''' </summary>
        Private _agentStarted As Date
        Private _lastSuccessDate As Date
        Private _lastFailDate As DateTime
        Private _lastWarningDate As Date

        <Key()>
        <Column("AgentID")>
        Public Property MonitorID As Integer
        Public Property Checks As Integer
        Public Property Fails As Integer
        ''' <summary>
        ''' FailureRate is stored as given; nothing here works it out from Checks and Fails.
        ''' </summary>
        Public Property FailureRate As Double
        Public Property LastFailDate As DateTime
            Get
                Return _lastFailDate
            End Get
            Set(value As Date)
                ' SpecifyKind only relabels the Kind and keeps the ticks. For example, 12:00
                ' marked Utc is stored as 12:00 marked Local, with no time-zone conversion.
                _lastFailDate = DateTime.SpecifyKind(value, DateTimeKind.Local)
            End Set
        End Property

        Public Property LastFailData As String
        Public Property LastSuccessDate As Date
            Get
                Return _lastSuccessDate
            End Get
            Set(value As Date)
                _lastSuccessDate = DateTime.SpecifyKind(value, DateTimeKind.Local)
            End Set
        End Property

        Public Property LastSuccessData As String
        Public Property LastWarningData As String
        Public Property LastWarningDate As Date
            Get
                Return _lastWarningDate
            End Get
            Set(value As Date)
                _lastWarningDate = DateTime.SpecifyKind(value, DateTimeKind.Local)
            End Set
        End Property

        ''' <summary>
        ''' Timestamp that the agent last started
        ''' </summary>
        Public Property AgentStarted As Date
            Get
                Return _agentStarted
            End Get
            Set(value As Date)
                _agentStarted = DateTime.SpecifyKind(value, DateTimeKind.Local)
            End Set
        End Property

        Public Property LastComputerID As Integer
    End Class

End Namespace
