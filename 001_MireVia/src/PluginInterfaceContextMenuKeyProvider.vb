' Adapts either a root or a child context menu provider to the plugin key provider contract. Both
' are keyed by the ProviderGuid they expose as IContextMenuItemProvider. Instance fills whichever
' field matches, and Key prefers the root field.
Imports IxbeDor.Integrations.Interfaces

Public Class PluginInterfaceContextMenuKeyProvider
    Implements IPluginInterfaceKeyProvider(Of Guid)

    Public RootControlCenterContextMenu As IRootContextMenuItemProvider

    Public ChildControlCenterContextMenu As IChildContextMenuItemProvider

    Public WriteOnly Property Instance As Object Implements IPluginInterfaceKeyProvider(Of Guid).Instance
        Set(value As Object)
            ' Root is tested first, so a value that implements both interfaces fills only the root
            ' field.
            If TypeOf value Is IRootContextMenuItemProvider Then
                RootControlCenterContextMenu = CType(value, IRootContextMenuItemProvider)
                Return
            End If

            ' A value of neither type is ignored and leaves both fields unchanged.
            If TypeOf value Is IChildContextMenuItemProvider Then
                ChildControlCenterContextMenu = CType(value, IChildContextMenuItemProvider)
            End If
        End Set
    End Property

    Public ReadOnly Property Key As Guid Implements IPluginInterfaceKeyProvider(Of Guid).Key
        Get
            ' Once a root provider is stored, it wins even if a child is set later.
            If RootControlCenterContextMenu IsNot Nothing Then
                Return CType(RootControlCenterContextMenu, IContextMenuItemProvider).ProviderGuid
            ElseIf ChildControlCenterContextMenu IsNot Nothing Then
                Return CType(ChildControlCenterContextMenu, IContextMenuItemProvider).ProviderGuid
            Else
                ' Reached only when Instance was never given a root or child provider.
                Throw New Exception("Invalid state.")
            End If
        End Get
    End Property
End Class
