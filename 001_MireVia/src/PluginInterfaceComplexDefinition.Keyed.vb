''' <summary>
''' A plugin interface whose instances are kept by key (command number, function name, url
''' scheme ...): the key provider reads the key from the instance.
''' </summary>
Public Class PluginInterfaceComplexDefinition(Of TInterface, TKey, TKeyProvider As {IPluginInterfaceKeyProvider(Of TKey), New})
    Implements IPluginInterfaceDefinition

    ''' <summary>key -> plugin instance.</summary>
    Public Property InstanceTracker As Hashtable
    Public Property LoadingName As String Implements IPluginInterfaceDefinition.LoadingName
    Public Property ChechPermission As Boolean Implements IPluginInterfaceDefinition.ChechPermission

    ''' <summary>
    ''' The loaded instances as a list (the definition's view of InstanceTracker).
    ''' </summary>
    Private Property Instances As ArrayList Implements IPluginInterfaceDefinition.InstanceTracker
        Get
            Return If(InstanceTracker Is Nothing, New ArrayList, New ArrayList(InstanceTracker.Values))
        End Get
        Set(value As ArrayList)
            InstanceTracker = New Hashtable
            If value Is Nothing Then Return
            For Each instance As Object In value
                DoInterfaceCheckAndStore(instance)
            Next
        End Set
    End Property

    Public Function IsAssignableFrom(objectType As Type) As Boolean Implements IPluginInterfaceDefinition.IsAssignableFrom
        Return GetType(TInterface).IsAssignableFrom(objectType)
    End Function

    ''' <summary>
    ''' Stores the instance under its key; False when it isn't of the interface or the key is taken.
    ''' </summary>
    Public Function DoInterfaceCheckAndStore(instance As Object) As Boolean Implements IPluginInterfaceDefinition.DoInterfaceCheckAndStore
        If instance Is Nothing OrElse Not GetType(TInterface).IsAssignableFrom(instance.GetType()) Then Return False
        Dim provider As New TKeyProvider()
        provider.Instance = instance
        Dim key As TKey = provider.Key
        If key Is Nothing Then Return False
        If InstanceTracker Is Nothing Then InstanceTracker = New Hashtable
        If InstanceTracker.ContainsKey(key) Then Return False
        InstanceTracker.Add(key, instance)
        Return True
    End Function
End Class
