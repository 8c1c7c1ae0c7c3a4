Imports System.ComponentModel.DataAnnotations

Namespace Access.Models
    ''' <summary>
    ''' A process running on a computer, as its agent last reported it (processes).
    ''' </summary>
    <Table("processes")>
    Public Class Process
        <Key()>
        Public Property ProcessID As Long
        Public Property ComputerID As Integer
        Public Property Name As String
        Public Property ProcID As Integer
        Public Property Priority As Integer
        ''' <summary>
        ''' The start time as the agent wrote it (text).
        ''' </summary>
        Public Property CreationDate As String
        <Column("procpath")>
        Public Property ProcPath As String
        Public Property CPUTime As Integer
        Public Property MemSize As Long
        Public Property Modules As String
    End Class

    ''' <summary>
    ''' A process classification (processlist): the process name and executable it applies to,
    ''' its description and how it is classed (Status holds the ProcessClassification value).
    ''' </summary>
    <Table("processlist")>
    Public Class ProcessDefinition
        <Key()>
        <Column("ID")>
        Public Property ProcID As Integer
        Public Property Name As String
        Public Property ProcName As String
        Public Property Exename As String
        <Column("Description")>
        Public Property Information As String
        Public Property Status As Integer

        <NotMapped>
        Public ReadOnly Property ProcessClassification As EvvaLinCommon.ManagedEnums.ProcessClassification
            Get
                Return CType(Status, EvvaLinCommon.ManagedEnums.ProcessClassification)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' View: a patching group with its policies (by ID and by name) and the number of approval
    ''' policies set on it, one row per group (the rows of patchgrouppolicies that are no device's
    ''' own override).
    ''' </summary>
    <Table("v_patchgroupinfo")>
    Public Class V_PatchGroupInfo
        <Key()>
        <DatabaseGenerated(DatabaseGeneratedOption.None)>
        Public Property GroupID As Integer
        Public Property GroupName As String
        Public Property FullName As String
        Public Property Membership As Integer
        Public Property Priority As Integer
        Public Property InstallPolicy As Integer
        Public Property InstallPolicyName As String
        Public Property SoftwarePolicy As Integer
        Public Property SoftWarePolicyName As String
        Public Property RebootPolicy As Integer
        Public Property RebootPolicyName As String
        ''' <summary>The number of approval policies set on the group (a COUNT: BIGINT).</summary>
        Public Property ApprovalPolicies As Long
    End Class
End Namespace

Namespace Access.Models
    ''' <summary>
    ''' An event of a computer's event logs (eventlogs). The table has no key column: an event is
    ''' told apart by all it holds, so those columns together are its key (as in EvvaLin.Data's
    ''' EventLog).
    ''' </summary>
    <Table("eventlogs")>
    Public Class EventLog
        <Key, Column("ComputerID", Order:=0)>
        Public Property ComputerID As Integer
        <Key, Column(Order:=1)>
        Public Property LogName As String
        <Key, Column("EventID", Order:=2)>
        Public Property EventId As Integer
        <Key, Column(Order:=3)>
        Public Property EventType As Integer
        <Key, Column("Source", Order:=4)>
        Public Property EventSource As String
        <Key, Column(Order:=5)>
        Public Property TimeGen As Date
        <Key, Column(Order:=6)>
        Public Property Message As String
    End Class
End Namespace
