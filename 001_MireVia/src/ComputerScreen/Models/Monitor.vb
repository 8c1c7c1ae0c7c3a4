' Read-only model of one monitor on a computer, filled entirely through its constructor and
' exposed through both the monitor interface and the data-collection-point holder interface. The
' constructor works out from two flags whether the monitor comes from the local agent, a plugin or
' a group, and picks the matching source name. Historical data points are not held in the object.
' GetDataCollectionPointsAsync fetches them on demand through a repository shared by all
' instances, keyed on this monitor's ComputerId and MonitorId.
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Graphs.DataCollection
Imports IxbeDor.Graphs.DataCollection.Models
Imports IxbeDor.Graphs.DataCollection.Repositories

Namespace ComputerScreen.Models
Public Class Monitor
    Inherits ViewModelBase
    Implements ComputerScreen.Interfaces.Models.IMonitor, IDataCollectionPointHolder

#Region "Model Properties"

    Private _monitorId As Integer
    Private _name As String
    Private _host As String
    Private _service As String
    ''' <summary>
    ''' The initializers on this and the other defaulted fields are overwritten by the only
    ''' constructor, so they never show through.
    ''' </summary>
    Private _state As ManagedEnums.MonitorState = ManagedEnums.MonitorState.None
    Private _isCollectingData As Boolean
    Private _lastCheck As Date?
    Private _alertTemplate As EvvaLinCommon.IAlertTemplate
    ''' <summary>
    ''' Ends up Nothing for local-agent monitors whatever the caller passes, because the constructor
    ''' clears it in that branch.
    ''' </summary>
    Private _isOverridden As Boolean? = Nothing
    Private _isPluginMonitor As Boolean = False
    Private _isGroupMonitor As Boolean = False
    Private _statusInformation As String
    Private _nextCheckDate As Date? = Nothing
    Private _duration As TimeSpan? = Nothing
    Private _interval As TimeSpan?
    Private _alertStyle As ManagedEnums.AlertStyle = ManagedEnums.AlertStyle.Eventlog
    Private _reliability As Double? = Nothing
    Private _monitorSource As ComputerScreen.Interfaces.Models.IMonitor.Source
    ''' <summary>
    ''' Stays Nothing for local-agent monitors; otherwise it holds the plugin name or the group's
    ''' full name.
    ''' </summary>
    Private _monitorSourceName As String
    Private _computerId As Integer
    Private _deviceId As Integer
    ''' <summary>
    ''' Created once for the class and shared by every Monitor, so all instances query through the
    ''' same connection factory and objConfig. A failure here surfaces as a
    ''' TypeInitializationException when the class is used.
    ''' </summary>
    Private Shared ReadOnly _dataCollectionPointRepository As New DataCollectionPointRepository(New MireVia.EvvaLinConnection.EvvaLinConnectionFactory, objConfig)

#End Region

#Region "Public Properties"

    Public ReadOnly Property MonitorId As Integer Implements ComputerScreen.Interfaces.Models.IMonitor.MonitorId
        Get
            Return _monitorId
        End Get
    End Property

    ''' <summary>
    ''' One property serves both interfaces, so the monitor view and the data-collection holder
    ''' always report the same name.
    ''' </summary>
    Public ReadOnly Property Name As String Implements ComputerScreen.Interfaces.Models.IMonitor.Name,
                                                       IDataCollectionPointHolder.Name
        Get
            Return _name
        End Get
    End Property

    Public ReadOnly Property Host As String Implements ComputerScreen.Interfaces.Models.IMonitor.Host
        Get
            Return _host
        End Get
    End Property

    Public ReadOnly Property Service As String Implements ComputerScreen.Interfaces.Models.IMonitor.Service
        Get
            Return _service
        End Get
    End Property

    Public ReadOnly Property State As ManagedEnums.MonitorState Implements ComputerScreen.Interfaces.Models.IMonitor.State
        Get
            Return _state
        End Get
    End Property

    ''' <summary>
    ''' Derived from State on each read rather than stored, so it always agrees with State. It is
    ''' not part of the IMonitor implementation.
    ''' </summary>
    Public ReadOnly Property IsInstalling As Boolean
        Get
            Return (State = ManagedEnums.MonitorState.Installing)
        End Get
    End Property

    ''' <summary>
    ''' Shared by both interfaces in the same way as Name, so both report one flag.
    ''' </summary>
    Public ReadOnly Property IsCollectingData As Boolean Implements ComputerScreen.Interfaces.Models.IMonitor.IsCollectingData,
                                                                    IDataCollectionPointHolder.IsCollectingData
        Get
            Return _isCollectingData
        End Get
    End Property

    Public ReadOnly Property LastCheck As Date? Implements ComputerScreen.Interfaces.Models.IMonitor.LastCheck
        Get
            Return _lastCheck
        End Get
    End Property

    Public ReadOnly Property AlertTemplate As EvvaLinCommon.IAlertTemplate Implements ComputerScreen.Interfaces.Models.IMonitor.AlertTemplate
        Get
            Return _alertTemplate
        End Get
    End Property

    Public ReadOnly Property IsOverridden As Boolean? Implements ComputerScreen.Interfaces.Models.IMonitor.IsOverridden
        Get
            Return _isOverridden
        End Get
    End Property

    Public ReadOnly Property IsPluginMonitor As Boolean Implements ComputerScreen.Interfaces.Models.IMonitor.IsPluginMonitor
        Get
            Return _isPluginMonitor
        End Get
    End Property

    Public ReadOnly Property IsGroupMonitor As Boolean Implements ComputerScreen.Interfaces.Models.IMonitor.IsGroupMonitor
        Get
            Return _isGroupMonitor
        End Get
    End Property

    Public ReadOnly Property StatusInformation As String Implements ComputerScreen.Interfaces.Models.IMonitor.StatusInformation
        Get
            Return _statusInformation
        End Get
    End Property

    Public ReadOnly Property NextCheckDate As Date? Implements ComputerScreen.Interfaces.Models.IMonitor.NextCheckDate
        Get
            Return _nextCheckDate
        End Get
    End Property

    Public ReadOnly Property Duration As TimeSpan? Implements ComputerScreen.Interfaces.Models.IMonitor.Duration
        Get
            Return _duration
        End Get
    End Property

    Public ReadOnly Property Interval As TimeSpan? Implements ComputerScreen.Interfaces.Models.IMonitor.Interval
        Get
            Return _interval
        End Get
    End Property

    Public ReadOnly Property AlertStyle As ManagedEnums.AlertStyle Implements ComputerScreen.Interfaces.Models.IMonitor.AlertStyle
        Get
            Return _alertStyle
        End Get
    End Property

    Public ReadOnly Property Reliability As Double? Implements ComputerScreen.Interfaces.Models.IMonitor.Reliability
        Get
            Return _reliability
        End Get
    End Property

    Public ReadOnly Property MonitorSource As ComputerScreen.Interfaces.Models.IMonitor.Source Implements ComputerScreen.Interfaces.Models.IMonitor.MonitorSource
        Get
            Return _monitorSource
        End Get
    End Property

    Public ReadOnly Property MonitorSourceName As String Implements ComputerScreen.Interfaces.Models.IMonitor.MonitorSourceName
        Get
            Return _monitorSourceName
        End Get
    End Property

    Public ReadOnly Property ComputerId As Integer Implements ComputerScreen.Interfaces.Models.IMonitor.ComputerId
        Get
            Return _computerId
        End Get
    End Property

    Public ReadOnly Property DeviceId As Integer Implements ComputerScreen.Interfaces.Models.IMonitor.DeviceId
        Get
            Return _deviceId
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Takes every value up front. Nothing can change afterwards, because all public properties are
    ''' read-only and no field is written outside this constructor.
    ''' </summary>
    Public Sub New(
        monitorId As Integer,
        name As String,
        host As String,
        service As String,
        state As ManagedEnums.MonitorState,
        isCollectingData As Boolean,
        lastCheck As Date?,
        alertTemplate As EvvaLinCommon.IAlertTemplate,
        isOverridden As Boolean?,
        isPluginMonitor As Boolean,
        isGroupMonitor As Boolean,
        statusInfo As String,
        nextCheck As Date?,
        duration As TimeSpan?,
        interval As TimeSpan?,
        alertStyle As ManagedEnums.AlertStyle,
        reliability As Double?,
        pluginSourceName As String,
        groupSourceFullName As String,
        computerId As Integer,
        deviceId As Integer
    )
        _monitorId = monitorId
        _name = name
        _host = host
        _service = service
        _state = state
        _isCollectingData = isCollectingData
        _lastCheck = lastCheck
        _alertTemplate = alertTemplate
        ' Stored first, then cleared again in the local-agent branch below.
        _isOverridden = isOverridden

        'Set source
        If Not isPluginMonitor AndAlso Not isGroupMonitor Then
            'Local agent
            _isOverridden = Nothing
            ' Reached only when both flags are False. The source name stays Nothing.
            _monitorSource = ComputerScreen.Interfaces.Models.IMonitor.Source.LocalAgent
        ElseIf isPluginMonitor Then
            ' Plugin wins when both flags are True. For example, isPluginMonitor=True with
            ' isGroupMonitor=True gives Source.Plugin with pluginSourceName, and
            ' groupSourceFullName is ignored.
            _monitorSource = ComputerScreen.Interfaces.Models.IMonitor.Source.Plugin
            _monitorSourceName = pluginSourceName
        ElseIf isGroupMonitor Then
            _monitorSource = ComputerScreen.Interfaces.Models.IMonitor.Source.Group
            _monitorSourceName = groupSourceFullName
        End If

        ' The raw flags are kept as passed even when they conflict, so IsPluginMonitor and
        ' IsGroupMonitor can both read True while MonitorSource says Plugin.
        _isPluginMonitor = isPluginMonitor
        _isGroupMonitor = isGroupMonitor

        _statusInformation = statusInfo
        _nextCheckDate = nextCheck

        _duration = duration
        _interval = interval

        _alertStyle = alertStyle

        _reliability = reliability

        _computerId = computerId
        _deviceId = deviceId
    End Sub

    ''' <summary>
    ''' Fetches points for the given period afresh on every call; nothing is cached on the instance.
    ''' </summary>
    Public Async Function GetDataCollectionPointsAsync(period As IxbeDor.Graphs.DataCollection.Models.IDataCollectionPoint.Period) As Task(Of IEnumerable(Of IDataCollectionPoint))

        ' The repository call is synchronous, so it is moved onto a thread-pool thread to keep the
        ' awaiting caller free while the query runs. Exceptions from the repository come back
        ' through the awaited task.
        Dim c = Await Task.Run(Function()
                                   Return _dataCollectionPointRepository.GetDataCollectionPoints(ComputerId, MonitorId, period)
                               End Function)

        Return c
    End Function
End Class
End Namespace
