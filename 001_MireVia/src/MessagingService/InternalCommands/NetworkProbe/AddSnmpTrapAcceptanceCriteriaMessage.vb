' Carries the settings for one new SNMP trap acceptance rule on a network probe: a source IP
' address, an OID test and generic and specific tests, each a Comparers value beside an expected
' string, plus the alert action and message. The constructor copies each argument into its
' property and gives ProbeId to the network probe base. UpdateSnmpTrapAcceptanceCriteriaMessage
' derives from this class and reuses this constructor.
Imports EvvaLinCommon
Imports MireVia.EvvaLinComparer
Imports MireVia.MessagingService.InternalCommands.Abstract

Namespace MessagingService.InternalCommands.NetworkProbe
    
    Public Class AddSnmpTrapAcceptanceCriteriaMessage
        Inherits NetworkProbeInternalCommandMessageBase

        Public Property Id As Integer

        Public Property Name As String

        Public Property EvaluationOrder As Integer

        Public Property IpAddress As String

        Public Property Oid As String
        ''' <summary>
        ''' OidComparison, GenericComparison and SpecificComparison each sit beside a result string,
        ''' and the constructor sets each pair together.
        ''' </summary>
        Public Property OidComparison As Comparers
        Public Property OidComparisonResult As String

        Public Property GenericComparison As Comparers
        Public Property GenericResult As String
        Public Property SpecificComparison As Comparers
        Public Property SpecificResult As String

        Public Property AlertActionId As Integer
        Public Property AlertMessage As String

        ''' <summary>
        ''' UpdateSnmpTrapAcceptanceCriteriaMessage overrides this again, so the same fields report
        ''' UpdateSnmpTrapAcceptanceCriteria instead.
        ''' </summary>
        Public Overrides ReadOnly Property InternalCommandId As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.AddSnmpTrapAcceptanceCriteria
            End Get
        End Property

        Public Sub New(ProbeId As Integer, Name As String, EvaluationOrder As Integer, IpAddress As String, Oid As String, OidComparison As Comparers, OidComparisonResult As String, GenericComparison As Comparers, GenericResult As String, SpecificComparison As Comparers, SpecificResult As String, AlertActionId As Integer, AlertMessage As String)
            ' ProbeId goes only to the base constructor and is not kept as a property of this
            ' class.
            MyBase.New(ProbeId)
            
            Me.Name = Name
            Me.EvaluationOrder = EvaluationOrder
            Me.IpAddress = IpAddress
            Me.Oid = Oid

            Me.OidComparison = OidComparison
            Me.OidComparisonResult = OidComparisonResult

            Me.GenericComparison = GenericComparison
            Me.GenericResult = GenericResult

            Me.SpecificComparison = SpecificComparison
            Me.SpecificResult = SpecificResult

            Me.AlertActionId = AlertActionId
            Me.AlertMessage = AlertMessage
        End Sub

    End Class

End Namespace
