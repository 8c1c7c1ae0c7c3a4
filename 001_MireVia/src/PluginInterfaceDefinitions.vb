' Pairs plugin interfaces with key providers and offers a generic definition that filters and
' tracks plugin instances. A key provider is used in two steps: the Instance setter casts the
' incoming object to one interface and keeps it in a public field, then Key reads an identifying
' value from that object, which is an integer number, a string or a Guid. Reading Key before
' Instance is set throws a NullReferenceException. PluginInterfaceSimpleDefinition(Of T) tests
' types or instances against T and appends matching, not yet tracked instances to an ArrayList
' that the caller must assign first.
Option Strict On

Imports EvvaLin.Interfaces

''' <summary>
''' Keys a config-process plugin by its ConfigurationNumber, so two plugins with the same number
''' produce equal keys.
''' </summary>
Public Class PluginInterfaceConfigProcessKeyProvider
    Implements IPluginInterfaceKeyProvider(Of Integer)
    Public ConfigProcess As IConfigProcess 'EvvaLin.Interfaces.IConfigProcess
    Public ReadOnly Property Key As Integer Implements IPluginInterfaceKeyProvider(Of Integer).Key
        Get
            Return Me.ConfigProcess.ConfigurationNumber
        End Get
    End Property
    Public WriteOnly Property Instance As Object Implements IPluginInterfaceKeyProvider(Of Integer).Instance
        Set(value As Object)
            ' CType throws InvalidCastException when value does not implement IConfigProcess,
            ' while Nothing passes through and leaves the field empty.
            Me.ConfigProcess = CType(value, IConfigProcess)
        End Set
    End Property
End Class
''' <summary>
''' Same pattern as the config-process provider, but the instance must implement IConfig; its key is
''' also ConfigurationNumber.
''' </summary>
Public Class PluginInterfaceConfigKeyProvider
    Implements IPluginInterfaceKeyProvider(Of Integer)
    Public Config As IConfig 'EvvaLin.Interfaces.IConfig
    Public ReadOnly Property Key As Integer Implements IPluginInterfaceKeyProvider(Of Integer).Key
        Get
            Return Me.Config.ConfigurationNumber
        End Get
    End Property
    Public WriteOnly Property Instance As Object Implements IPluginInterfaceKeyProvider(Of Integer).Instance
        Set(value As Object)
            Me.Config = CType(value, IConfig)
        End Set
    End Property
End Class
''' <summary>
''' Gather plugins are keyed by ConfigurationNumber as well, so a gather and a config plugin can
''' yield the same integer key.
''' </summary>
Public Class PluginInterfaceGatherKeyProvider
    Implements IPluginInterfaceKeyProvider(Of Integer)
    Public Gather As IGather 'EvvaLin.Interfaces.IGather
    Public ReadOnly Property Key As Integer Implements IPluginInterfaceKeyProvider(Of Integer).Key
        Get
            Return Me.Gather.ConfigurationNumber
        End Get
    End Property
    Public WriteOnly Property Instance As Object Implements IPluginInterfaceKeyProvider(Of Integer).Instance
        Set(value As Object)
            Me.Gather = CType(value, IGather)
        End Set
    End Property
End Class
''' <summary>
''' Keys gather-process plugins by ConfigurationNumber; the cast in Instance accepts only
''' IGatherProcess implementations.
''' </summary>
Public Class PluginInterfaceGatherProcessKeyProvider
    Implements IPluginInterfaceKeyProvider(Of Integer)
    Public GatherProcess As IGatherProcess 'EvvaLin.Interfaces.IGatherProcess
    Public ReadOnly Property Key As Integer Implements IPluginInterfaceKeyProvider(Of Integer).Key
        Get
            Return Me.GatherProcess.ConfigurationNumber
        End Get
    End Property
    Public WriteOnly Property Instance As Object Implements IPluginInterfaceKeyProvider(Of Integer).Instance
        Set(value As Object)
            Me.GatherProcess = CType(value, IGatherProcess)
        End Set
    End Property
End Class
''' <summary>
''' Alert plugins use AlertNumber as their key rather than a configuration number.
''' </summary>
Public Class PluginInterfaceAlertKeyProvider
    Implements IPluginInterfaceKeyProvider(Of Integer)
    Public Alert As IAlert 'EvvaLin.Interfaces.IAlert
    Public ReadOnly Property Key As Integer Implements IPluginInterfaceKeyProvider(Of Integer).Key
        Get
            Return Me.Alert.AlertNumber
        End Get
    End Property
    Public WriteOnly Property Instance As Object Implements IPluginInterfaceKeyProvider(Of Integer).Instance
        Set(value As Object)
            Me.Alert = CType(value, IAlert)
        End Set
    End Property
End Class
''' <summary>
''' The brackets escape the keyword Function. The string key is FunctionGUID exactly as returned,
''' with no case folding, so keys differing only in letter case stay distinct.
''' </summary>
Public Class PluginInterfaceFunctionKeyProvider
    Implements IPluginInterfaceKeyProvider(Of String)
    Public [Function] As IFunction 'EvvaLin.Interfaces.IFunction
    Public ReadOnly Property Key As String Implements IPluginInterfaceKeyProvider(Of String).Key
        Get
            Return Me.[Function].FunctionGUID
        End Get
    End Property
    Public WriteOnly Property Instance As Object Implements IPluginInterfaceKeyProvider(Of String).Instance
        Set(value As Object)
            Me.[Function] = CType(value, IFunction)
        End Set
    End Property
End Class
Public Class PluginInterfaceMonitorKeyProvider
    Implements IPluginInterfaceKeyProvider(Of Integer)
    ''' <summary>
    ''' Typed as IControlMonitor, so Instance accepts only objects implementing that interface, and
    ''' Key gives the same MonitorNumber the control monitor provider below gives for the same
    ''' object.
    ''' </summary>
    Public Monitor As IControlMonitor 'EvvaLin.Interfaces.IMonitor
    Public ReadOnly Property Key As Integer Implements IPluginInterfaceKeyProvider(Of Integer).Key
        Get
            Return Me.Monitor.MonitorNumber
        End Get
    End Property
    Public WriteOnly Property Instance As Object Implements IPluginInterfaceKeyProvider(Of Integer).Instance
        Set(value As Object)
            Me.Monitor = CType(value, IControlMonitor)
        End Set
    End Property
End Class
Public Class PluginInterfaceControlMonitorKeyProvider
    Implements IPluginInterfaceKeyProvider(Of Integer)
    Public ControlMonitor As IControlMonitor 'EvvaLin.Interfaces.IControlMonitor
    Public ReadOnly Property Key As Integer Implements IPluginInterfaceKeyProvider(Of Integer).Key
        Get
            Return Me.ControlMonitor.MonitorNumber
        End Get
    End Property
    Public WriteOnly Property Instance As Object Implements IPluginInterfaceKeyProvider(Of Integer).Instance
        Set(value As Object)
            Me.ControlMonitor = CType(value, IControlMonitor)
        End Set
    End Property
End Class
''' <summary>
''' Job engines are keyed by EngineNumber.
''' </summary>
Public Class PluginInterfaceJobEngineKeyProvider
    Implements IPluginInterfaceKeyProvider(Of Integer)
    Public JobEngine As IJobEngine 'EvvaLin.Interfaces.IJobEngine
    Public ReadOnly Property Key As Integer Implements IPluginInterfaceKeyProvider(Of Integer).Key
        Get
            Return Me.JobEngine.EngineNumber
        End Get
    End Property
    Public WriteOnly Property Instance As Object Implements IPluginInterfaceKeyProvider(Of Integer).Instance
        Set(value As Object)
            Me.JobEngine = CType(value, IJobEngine)
        End Set
    End Property
End Class
''' <summary>
''' Keys service commands by CommandNumber; the control command provider below reads a property of
''' the same name from a different interface.
''' </summary>
Public Class PluginInterfaceServiceCommandKeyProvider
    Implements IPluginInterfaceKeyProvider(Of Integer)
    Public ServiceCommand As ISvcCommand 'EvvaLin.Interfaces.ISvcCommand
    Public ReadOnly Property Key As Integer Implements IPluginInterfaceKeyProvider(Of Integer).Key
        Get
            Return Me.ServiceCommand.CommandNumber
        End Get
    End Property
    Public WriteOnly Property Instance As Object Implements IPluginInterfaceKeyProvider(Of Integer).Instance
        Set(value As Object)
            Me.ServiceCommand = CType(value, ISvcCommand)
        End Set
    End Property
End Class
Public Class PluginInterfaceControlCommandKeyProvider
    Implements IPluginInterfaceKeyProvider(Of Integer)
    Public ControlCommand As EvvaLin.Interfaces.IControlCommand 'EvvaLin.Interfaces.IControlCommand
    Public ReadOnly Property Key As Integer Implements IPluginInterfaceKeyProvider(Of Integer).Key
        Get
            Return Me.ControlCommand.CommandNumber
        End Get
    End Property
    Public WriteOnly Property Instance As Object Implements IPluginInterfaceKeyProvider(Of Integer).Instance
        Set(value As Object)
            Me.ControlCommand = CType(value, EvvaLin.Interfaces.IControlCommand)
        End Set
    End Property
End Class
''' <summary>
''' Custom menus are keyed by the MenuGUID string as returned, not parsed into a Guid.
''' </summary>
Public Class PluginInterfaceCustomMenuKeyProvider
    Implements IPluginInterfaceKeyProvider(Of String)
    Public CustomMenu As ICustomMenu 'EvvaLin.Interfaces.ICustomMenu
    Public ReadOnly Property Key As String Implements IPluginInterfaceKeyProvider(Of String).Key
        Get
            Return Me.CustomMenu.MenuGUID
        End Get
    End Property
    Public WriteOnly Property Instance As Object Implements IPluginInterfaceKeyProvider(Of String).Instance
        Set(value As Object)
            Me.CustomMenu = CType(value, ICustomMenu)
        End Set
    End Property
End Class
''' <summary>
''' The key of an add-on's category explorer entry: its own Guid.
''' </summary>
Public Class PluginInterfaceCategoryExplorerItemKeyProvider
    Implements IPluginInterfaceKeyProvider(Of Guid)
    Public Item As IxbeDor.Integrations.Interfaces.ICategoryExplorerItem
    Public ReadOnly Property Key As Guid Implements IPluginInterfaceKeyProvider(Of Guid).Key
        Get
            ' Item must be set through Instance first; reading Key with no Item throws a
            ' NullReferenceException.
            Return Me.Item.MyGuid
        End Get
    End Property
    Public WriteOnly Property Instance As Object Implements IPluginInterfaceKeyProvider(Of Guid).Instance
        Set(value As Object)
            Me.Item = CType(value, IxbeDor.Integrations.Interfaces.ICategoryExplorerItem)
        End Set
    End Property
End Class
''' <summary>
''' The key of an add-on's New menu entry: its Guid.
''' </summary>
Public Class PluginInterfaceNewActionItemKeyProvider
    Implements IPluginInterfaceKeyProvider(Of Guid)
    Public Item As IxbeDor.Integrations.Interfaces.INewActionItem
    Public ReadOnly Property Key As Guid Implements IPluginInterfaceKeyProvider(Of Guid).Key
        Get
            Return Me.Item.Guid
        End Get
    End Property
    Public WriteOnly Property Instance As Object Implements IPluginInterfaceKeyProvider(Of Guid).Instance
        Set(value As Object)
            Me.Item = CType(value, IxbeDor.Integrations.Interfaces.INewActionItem)
        End Set
    End Property
End Class
''' <summary>
''' Custom permissions are keyed by their GUID property, a Guid value rather than a string.
''' </summary>
Public Class PluginInterfaceCustomPermissionKeyProvider
    Implements IPluginInterfaceKeyProvider(Of Guid)
    Public CustomPermission As ICustomPermissions 'EvvaLin.Interfaces.ICustomPermissions
    Public ReadOnly Property Key As Guid Implements IPluginInterfaceKeyProvider(Of Guid).Key
        Get
            Return Me.CustomPermission.GUID
        End Get
    End Property
    Public WriteOnly Property Instance As Object Implements IPluginInterfaceKeyProvider(Of Guid).Instance
        Set(value As Object)
            Me.CustomPermission = CType(value, ICustomPermissions)
        End Set
    End Property
End Class
''' <summary>
''' Remote schedules use the ScheduleGuid string as their key.
''' </summary>
Public Class PluginInterfaceRemoteScheduleKeyProvider
    Implements IPluginInterfaceKeyProvider(Of String)
    Public RemoteSchedule As IRemoteSchedule 'EvvaLin.Interfaces.IRemoteSchedule
    Public ReadOnly Property Key As String Implements IPluginInterfaceKeyProvider(Of String).Key
        Get
            Return Me.RemoteSchedule.ScheduleGuid
        End Get
    End Property
    Public WriteOnly Property Instance As Object Implements IPluginInterfaceKeyProvider(Of String).Instance
        Set(value As Object)
            Me.RemoteSchedule = CType(value, IRemoteSchedule)
        End Set
    End Property
End Class
Public Class PluginInterfacePluginUrlHandlerKeyProvider
    Implements IPluginInterfaceKeyProvider(Of String)
    Public PluginUrlHandler As IPlugInUrlHandler 'EvvaLin.Interfaces.IPlugInUrlHandler
    Public ReadOnly Property Key As String Implements IPluginInterfaceKeyProvider(Of String).Key
        Get
            ' Keyword is lowercased so keys ignore letter case: handlers with keywords Report and
            ' REPORT both get the key report and collide. ToLower follows the current culture, and
            ' a Nothing keyword throws.
            Return Me.PluginUrlHandler.Keyword.ToLower()
        End Get
    End Property
    Public WriteOnly Property Instance As Object Implements IPluginInterfaceKeyProvider(Of String).Instance
        Set(value As Object)
            Me.PluginUrlHandler = CType(value, IPlugInUrlHandler)
        End Set
    End Property
End Class
''' <summary>
''' Generic definition for plugin interface T: decides whether a type or object implements or
''' derives from T and records accepted objects once each in InstanceTracker.
''' </summary>
Public Class PluginInterfaceSimpleDefinition(Of T)
    Implements IPluginInterfaceDefinition
    ''' <summary>
    ''' Starts as Nothing; DoInterfaceCheckAndStore needs a list assigned through InstanceTracker
    ''' before its Contains and Add calls.
    ''' </summary>
    Private _InstanceTracker As ArrayList
    Private _LoadingName As String
    Private _CheckPermission As Boolean
    Public Sub New()
        ' New definitions start with the permission-check flag off, and callers turn it on through
        ' ChechPermission.
        Me.ChechPermission = False
    End Sub
    Public Property InstanceTracker As ArrayList Implements IPluginInterfaceDefinition.InstanceTracker
        Get
            Return _InstanceTracker
        End Get
        Set(value As ArrayList)
            ' Keeps the caller's list reference rather than a copy, so instances added here appear
            ' in the caller's list too.
            _InstanceTracker = value
        End Set
    End Property
    ''' <summary>
    ''' LoadingName is only stored and returned here.
    ''' </summary>
    Public Property LoadingName As String Implements IPluginInterfaceDefinition.LoadingName
        Get
            Return _LoadingName
        End Get
        Set(value As String)
            _LoadingName = value
        End Set
    End Property
    ''' <summary>
    ''' Exposes _CheckPermission under the interface's member name ChechPermission.
    ''' </summary>
    Public Property ChechPermission As Boolean Implements IPluginInterfaceDefinition.ChechPermission
        Get
            Return _CheckPermission
        End Get
        Set(value As Boolean)
            _CheckPermission = value
        End Set
    End Property
    ''' <summary>
    ''' True when objectType is T, inherits from T or implements T; with T as IAlert, a class
    ''' implementing IAlert gives True and String gives False.
    ''' </summary>
    Public Function IsAssignableFrom(objectType As Type) As Boolean Implements IPluginInterfaceDefinition.IsAssignableFrom
        Return GetType(T).IsAssignableFrom(objectType)
    End Function
    ''' <summary>
    ''' Returns True only for a newly stored instance. A type mismatch and an already-tracked object
    ''' both return False, so callers cannot tell them apart. Passing Nothing throws at
    ''' instance.GetType.
    ''' </summary>
    Public Function DoInterfaceCheckAndStore(instance As Object) As Boolean Implements IPluginInterfaceDefinition.DoInterfaceCheckAndStore
        ' Perform Check
        If Not GetType(T).IsAssignableFrom(instance.GetType) Then
            Return False
        End If
        ' Already Tracking
        If Me.InstanceTracker.Contains(instance) Then
            Return False
        End If
        ' Store
        Me.InstanceTracker.Add(instance)
        Return True
    End Function
End Class
