Imports EvvaLin.Data.Access.Models

Namespace Access.Interfaces
    ''' <summary>
    ''' The patch dashboard's compliance figures for the devices and patches the filter items leave.
    ''' </summary>
    Public Interface IHotfixComplianceDataRepository
        Function GetSeverityStats(filterItems As IEnumerable(Of PatchingFilterItem)) As Task(Of SeverityStats)
        Function GetCVSSStats(filterItems As IEnumerable(Of PatchingFilterItem)) As Task(Of CVSSStats)
        Function GetPatchComplianceItemCount(filterItems As IEnumerable(Of PatchingFilterItem)) As Task(Of Integer)
        Function GetGroupedByKBComplianceData(filterItems As IEnumerable(Of PatchingFilterItem), take As Integer, skip As Integer, sort As Integer) As Task(Of List(Of PatchComplianceItem))
    End Interface
End Namespace

Namespace Access.Models
    ''' <summary>
    ''' Patch installations by severity: how many (device, patch) pairs there are and how many are
    ''' installed.
    ''' </summary>
    Public Class SeverityStats
        Public Property CriticalTotal As Integer
        Public Property CriticalInstalled As Integer
        Public Property ImportantTotal As Integer
        Public Property ImportantInstalled As Integer
        Public Property ModerateTotal As Integer
        Public Property ModerateInstalled As Integer
        Public Property LowTotal As Integer
        Public Property LowInstalled As Integer
        Public Property UnspecifiedTotal As Integer
        Public Property UnspecifiedInstalled As Integer
    End Class

    ''' <summary>
    ''' Patch installations by CVSS band.
    ''' </summary>
    Public Class CVSSStats
        Public Property HighTotal As Integer
        Public Property HighInstalled As Integer
        Public Property MediumTotal As Integer
        Public Property MediumInstalled As Integer
        Public Property LowTotal As Integer
        Public Property LowInstalled As Integer
    End Class

    ''' <summary>
    ''' One patch (per OS) of the compliance list.
    ''' </summary>
    Public Class PatchComplianceItem
        Public Property HotFixID As String
        Public Property OS As String
        Public Property Title As String
        Public Property FailedCount As Integer
        Public Property PushedCount As Integer
        Public Property NotAttemptedCount As Integer
        Public Property SuccessCount As Integer
        Public Property Compliance As Double
    End Class
End Namespace
