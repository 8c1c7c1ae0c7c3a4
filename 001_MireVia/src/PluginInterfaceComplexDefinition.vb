Imports System.Reflection

''' <summary>
''' Instances are tracked under a key computed by KeyProviderType, so two instances giving the same
''' key count as one.
''' </summary>
Public Class PluginInterfaceComplexDefinition(Of ConsumedEvvaLinInterface, InitializationInterface, KeyType, KeyProviderType As {IPluginInterfaceKeyProvider(Of KeyType), New})
    Implements IPluginInterfaceDefinition(Of InitializationInterface)
    ''' <summary>
    '''  the instance tracker for the plugin instances satisfying the interfacetype requirement
    ''' </summary>
    Public Property InstanceTracker As System.Collections.Hashtable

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
        ChechPermission = False
        SkipInitDecom = False
        Dim tmpType As Type = GetType(ConsumedEvvaLinInterface)
        'better use the interface class itself, not the instance. for better checks can be made
        _initializeMethod = tmpType.GetMethod("Initialize")

        ' Three spellings are tried in this order and the first found is used. The simple
        ' definition tries them in a different order, so an interface with two spellings gets
        ' different methods in each class. The method must take no parameters, since Invoke passes
        ' none.
        _decommissionMethod = tmpType.GetMethod("Decommision")
        If _decommissionMethod Is Nothing Then
            _decommissionMethod = tmpType.GetMethod("Decomission")
        End If
        If _decommissionMethod Is Nothing Then
            _decommissionMethod = tmpType.GetMethod("Decommission")
        End If

        _nameProperty = tmpType.GetProperty("Name")
    End Sub

    ''' <summary>
    ''' method to check if the object is handled by the interface and whether it shoud be stored by the interface
    ''' </summary>
    ''' <returns>True/False, shows whether the instance is a part of interface and can be handled</returns>

    Public Function DoInterfaceCheckAndStore(ByVal instance As Object) As Boolean Implements IPluginInterfaceDefinition(Of InitializationInterface).DoInterfaceCheckAndStore
        'cannot use generics here, as there is no dynamic generic type creation and plugin definition 
        'and consequently plugin interface defintions have no generic placeholders left
        'so using internal type property and casted objects
        If Not (GetType(ConsumedEvvaLinInterface).IsAssignableFrom(instance.GetType)) Then
            Return (False)
        Else
            Dim key As KeyProviderType
            ' A fresh provider is created per call and handed the instance to derive the key.
            Dim keyProvider As KeyProviderType = Activator.CreateInstance(Of KeyProviderType)()
            keyProvider.Instance = instance
            key = keyProvider
            ' InstanceTracker is never created here and must be assigned before the first call.
            ' The instance must not be Nothing.
            If InstanceTracker.ContainsKey(key.Key) Then
                Return (False)
            Else
                InstanceTracker.Add(key.Key, instance)
                Return (True)
            End If
        End If
    End Function

    Public Function GetInstances() As ICollection Implements IPluginInterfaceDefinition(Of InitializationInterface).GetInstances
        If InstanceTracker Is Nothing Then
            ' An unset tracker gives an empty collection rather than Nothing.
            Return (New Collection)
        Else
            ' This is the Hashtable's live values view, not a copy.
            Return (InstanceTracker.Values)
        End If
    End Function

    Public Sub Decomission(instance As Object) Implements IPluginInterfaceDefinition(Of InitializationInterface).Decomission
        ' Does nothing when no method was found or SkipInitDecom is set. Exceptions thrown by the
        ' plugin arrive wrapped in TargetInvocationException.
        If _decommissionMethod IsNot Nothing AndAlso Not SkipInitDecom Then _decommissionMethod.Invoke(CType(instance, ConsumedEvvaLinInterface), Nothing)
    End Sub

    Public ReadOnly Property GetName(instance As Object) As String
        Get
            ' Without a Name property on the interface, every instance's name is Nothing.
            If _nameProperty Is Nothing Then Return Nothing
            Return CType(_nameProperty.GetValue(CType(instance, ConsumedEvvaLinInterface), Nothing), String)
        End Get
    End Property

    Public Sub Initialize(ByVal instance As Object, ByVal pluginHost As InitializationInterface) Implements IPluginInterfaceDefinition(Of InitializationInterface).Initialize
        ' pluginHost is the only argument, so the interface's Initialize must take exactly one
        ' parameter of a type that accepts it.
        If _initializeMethod IsNot Nothing AndAlso Not SkipInitDecom Then _initializeMethod.Invoke(CType(instance, ConsumedEvvaLinInterface), New Object() {pluginHost})
    End Sub

    ''' <summary>
    ''' True even when SkipInitDecom suppresses the call.
    ''' </summary>
    Public ReadOnly Property HasInitialize As Boolean
        Get
            Return (_initializeMethod IsNot Nothing)
        End Get
    End Property
End Class
