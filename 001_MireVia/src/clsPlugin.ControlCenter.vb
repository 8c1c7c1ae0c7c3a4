Imports IxbeDor.Integrations.Interfaces

''' <summary>
''' The plugin items of the WPF Control Center: one ControlCenterPlugin per loaded plugin file
''' (keyed by the plugin's database GUID, with the file's IMenu/IMenu2 objects for the side
''' navigation), the grid header items and the root/child context menu providers (keyed by
''' ProviderGuid) that the files offer.
''' </summary>
Partial Public Class clsPlugin

    Friend ControlCenterPlugins As Dictionary(Of Guid, ControlCenter.Classes.ControlCenterPlugin)
    Friend GridControlHeaderItems As List(Of IGridControlHeaderItem)
    Friend RootContextMenuProviders As Hashtable
    Friend ChildContextMenuProviders As Hashtable

    Private Sub InitControlCenterItems()
        ControlCenterPlugins = New Dictionary(Of Guid, ControlCenter.Classes.ControlCenterPlugin)
        GridControlHeaderItems = New List(Of IGridControlHeaderItem)
        RootContextMenuProviders = New Hashtable
        ChildContextMenuProviders = New Hashtable
    End Sub

    ''' <summary>
    ''' Collects the Control Center items of one loaded plugin file. The IMenu object is the one the
    ''' menu loading stored for the file, when it did.
    ''' </summary>
    Private Sub LoadControlCenterItems(pluginAssembly As Reflection.Assembly, fileName As String, pluginGuids As Dictionary(Of String, Guid), pluginId As Integer)
        Dim menu As EvvaLin.Interfaces.IMenu = Nothing
        Dim menu2 As EvvaLin.Interfaces.IMenu2 = Nothing
        For Each stored As Object In MenuPlugin
            If stored.GetType().Assembly Is pluginAssembly Then menu = DirectCast(stored, EvvaLin.Interfaces.IMenu) : Exit For
        Next
        For Each pluginType As Type In pluginAssembly.GetTypes()
            If Not pluginType.IsPublic OrElse pluginType.IsAbstract OrElse pluginType.IsInterface Then Continue For
            Try
                Dim wanted As Boolean = GetType(IGridControlHeaderItem).IsAssignableFrom(pluginType) OrElse
                    GetType(IRootContextMenuItemProvider).IsAssignableFrom(pluginType) OrElse
                    GetType(IChildContextMenuItemProvider).IsAssignableFrom(pluginType) OrElse
                    (menu2 Is Nothing AndAlso GetType(EvvaLin.Interfaces.IMenu2).IsAssignableFrom(pluginType))
                If Not wanted Then Continue For
                Dim instance As Object = If(menu IsNot Nothing AndAlso menu.GetType() Is pluginType, menu, Activator.CreateInstance(pluginType))
                If TypeOf instance Is IGridControlHeaderItem Then GridControlHeaderItems.Add(DirectCast(instance, IGridControlHeaderItem))
                If TypeOf instance Is IRootContextMenuItemProvider Then RootContextMenuProviders(DirectCast(instance, IRootContextMenuItemProvider).ProviderGuid) = instance
                If TypeOf instance Is IChildContextMenuItemProvider Then ChildContextMenuProviders(DirectCast(instance, IChildContextMenuItemProvider).ProviderGuid) = instance
                If menu2 Is Nothing AndAlso TypeOf instance Is EvvaLin.Interfaces.IMenu2 Then menu2 = DirectCast(instance, EvvaLin.Interfaces.IMenu2)
            Catch ex As Exception
                LogEvent("Plugin Control Center item error: " & fileName & " " & pluginType.Name & " " & ex.Message)
            End Try
        Next

        Dim pluginGuid As Guid
        If Not pluginGuids.TryGetValue(fileName, pluginGuid) OrElse ControlCenterPlugins.ContainsKey(pluginGuid) Then Return
        Dim name As String = IO.Path.GetFileNameWithoutExtension(fileName)
        If objdbfrm IsNot Nothing Then
            Dim q As New EvvaLin.Interfaces.ParameterizedQuery3 With {.Query = "SELECT Name FROM plugins WHERE PluginID=@id"}
            q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", pluginId.ToString()))
            Dim dbName As String = objdbfrm.ParameterizedScalar(q, "")
            If dbName.Length > 0 Then name = dbName
        End If
        ControlCenterPlugins.Add(pluginGuid, New ControlCenter.Classes.ControlCenterPlugin(pluginGuid, name, fileName, pluginId, menu, menu2))
    End Sub

End Class
