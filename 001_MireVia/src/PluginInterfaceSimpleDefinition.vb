Imports System.Reflection
''' <summary>
''' Instances are tracked in a list, and duplicates are detected through Equals rather than by key.
''' </summary>
Public Class PluginInterfaceSimpleDefinition(Of ConsumedEvvaLinInterface, InitializationInterface)
    Implements IPluginInterfaceDefinition(Of InitializationInterface)
    ''' <summary>
    '''  the instance tracker for the plugin instances satisfying the interfacetype requirement
    ''' </summary>
    Public Property InstanceTracker As ArrayList

    ''' <summary>
    ''' allows plugins to define a loading name of the plugin, used as its descriptor when the term
    ''' stands by itself. Plugin extensions use it where the plugin interface definitions and
    ''' implementations are extended by the same dll as the plugin definitions.
    ''' </summary>
    ''' <remarks>if name is empty, empty is used or in current functionality the pluginname is taaken anyway.</remarks>
    Public Property LoadingName As String

    Private _CheckPermission As Boolean

    ''' <summary>
    ''' checking the permission security of the plugin (to whether to enable or not). The plugin
    ''' definition keeps plugin interface definitions and instances, and the plugin interface
    ''' definitions hold the permissions.
    ''' </summary>
    Public Property ChechPermission As Boolean Implements IPluginInterfaceDefinition(Of InitializationInterface).ChechPermission
        Get
            Return _CheckPermission
        End Get
        Set(value As Boolean)
            _CheckPermission = value
        End Set
    End Property

    ''' <summary>
    ''' flag to indicate not executing initialize / decommission method calls
    ''' </summary>
    Public Property SkipInitDecom As Boolean
    Public Function IsAssignableFrom(ByVal objectType As Type) As Boolean Implements IPluginInterfaceDefinition(Of InitializationInterface).IsAssignableFrom
        Return (GetType(ConsumedEvvaLinInterface).IsAssignableFrom(objectType))
    End Function

    Private _nameProperty As PropertyInfo
    Private _initializeMethod As MethodInfo
    Private _decommissionMethod As MethodInfo

    ''' <summary>
    ''' Constructor for interface definition object. 
    ''' Allows a plugin to define its defintion of the interface and how to handle its assigned instances.
    ''' </summary>

    Public Sub New()
        ' SkipInitDecom is not set here and keeps its default of False.
        ChechPermission = False
        Dim tmpType As Type = GetType(ConsumedEvvaLinInterface)
        'better use the interface class itself, not the instance. for better checks can be made
        _initializeMethod = tmpType.GetMethod("Initialize")

        ' The order here differs from the complex definition's. With more than one spelling
        ' present, the first found in this order wins. The method must take no parameters.
        _decommissionMethod = tmpType.GetMethod("Decommision")
        If _decommissionMethod Is Nothing Then
            _decommissionMethod = tmpType.GetMethod("Decommission")
        End If
        If _decommissionMethod Is Nothing Then
            _decommissionMethod = tmpType.GetMethod("Decomission")
        End If

        _nameProperty = tmpType.GetProperty("Name")
    End Sub

    ''' <summary>
    ''' method to check if the object is handled by the interface and whether it shoud be stored by the interface
    ''' </summary>
    ''' <returns>True/False, shows whether the instance is a part of interface and can be handled</returns>

    Public Function DoInterfaceCheckAndStore(ByVal instance As Object) As Boolean Implements IPluginInterfaceDefinition(Of InitializationInterface).DoInterfaceCheckAndStore
        ' InstanceTracker must be assigned before the first call, and the instance must not be
        ' Nothing.
        If Not GetType(ConsumedEvvaLinInterface).IsAssignableFrom(instance.GetType) Then
            Return (False)
        ElseIf InstanceTracker.Contains(instance) Then
            Return (False)
        Else
            InstanceTracker.Add(instance)
            Return (True)
        End If
    End Function

    Public Function GetInstances() As ICollection Implements IPluginInterfaceDefinition(Of InitializationInterface).GetInstances
        ' Returns the list itself, not a copy, and Nothing if it was never assigned.
        Return (InstanceTracker)
    End Function

    Public Sub Decomission(ByVal instance As Object) Implements IPluginInterfaceDefinition(Of InitializationInterface).Decomission
        ' Does nothing when no method was found or SkipInitDecom is set. Plugin exceptions arrive
        ' wrapped in TargetInvocationException.
        If _decommissionMethod IsNot Nothing AndAlso Not SkipInitDecom Then _decommissionMethod.Invoke(CType(instance, ConsumedEvvaLinInterface), Nothing)
    End Sub

    Public ReadOnly Property GetName(instance As Object) As String
        Get
            If _nameProperty Is Nothing Then Return Nothing
            Return CType(_nameProperty.GetValue(CType(instance, ConsumedEvvaLinInterface), Nothing), String)
        End Get
    End Property

    Public Overloads Sub Initialize(ByVal instance As Object, ByVal pluginHost As InitializationInterface) Implements IPluginInterfaceDefinition(Of InitializationInterface).Initialize
        ' pluginHost is passed as the only argument.
        If _initializeMethod IsNot Nothing AndAlso Not SkipInitDecom Then _initializeMethod.Invoke(CType(instance, ConsumedEvvaLinInterface), New Object() {pluginHost})
    End Sub

    ''' <summary>
    ''' True even when SkipInitDecom suppresses the call.
    ''' </summary>
    Public ReadOnly Property HasInitialize As Boolean
        Get
            Return _initializeMethod IsNot Nothing
        End Get
    End Property
End Class
