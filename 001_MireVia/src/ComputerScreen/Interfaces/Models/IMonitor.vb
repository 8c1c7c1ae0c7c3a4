' Read-only view of one monitor: its state, timing, alert settings, owning computer or device, and
' where it came from.
Imports EvvaLinCommon
Imports EvvaLinCommon.ManagedEnums

Namespace ComputerScreen.Interfaces.Models
Public Interface IMonitor

    ''' <summary>
    ''' Origin of a monitor; Group is bracketed because it is a Visual Basic keyword.
    ''' </summary>
    Enum Source
        LocalAgent
        [Group]
        Plugin
    End Enum

    ReadOnly Property Name As String

    ReadOnly Property Host As String

    ReadOnly Property Service As String

    ReadOnly Property State As EvvaLinCommon.ManagedEnums.MonitorState

    ReadOnly Property IsCollectingData As Boolean

    ''' <summary>
    ''' The nullable dates, spans and reliability may carry no value, so readers must check HasValue
    ''' before use.
    ''' </summary>
    ReadOnly Property LastCheck As DateTime?

    ReadOnly Property AlertTemplate As IAlertTemplate

    ''' <summary>
    ''' Tri-state: True, False, or no value at all.
    ''' </summary>
    ReadOnly Property IsOverridden As Boolean?

    ReadOnly Property IsPluginMonitor As Boolean

    ReadOnly Property IsGroupMonitor As Boolean

    ReadOnly Property StatusInformation As String

    ReadOnly Property NextCheckDate As DateTime?

    ReadOnly Property Duration As TimeSpan?

    ReadOnly Property Interval As TimeSpan?

    ReadOnly Property AlertStyle As AlertStyle

    ReadOnly Property Reliability As Double?

    ReadOnly Property MonitorSource As Source

    ReadOnly Property MonitorId As Integer

    ReadOnly Property MonitorSourceName As String

    ReadOnly Property ComputerId As Integer

    ReadOnly Property DeviceId As Integer

End Interface
End Namespace
