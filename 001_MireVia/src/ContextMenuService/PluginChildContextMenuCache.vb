' Keeps an in-memory index of child context menu items supplied by the plugin's child providers,
' grouped by the Guid of the parent menu item they attach to. LoadAllProviders rebuilds the whole
' index from a snapshot of the provider table. InvalidateProvider and TryInvalidateProvider remove
' one provider's items and fetch them again. Two dictionaries are shared state: one maps parent
' Guid to items, the other maps provider Guid to what that provider last returned. A single
' reader-writer lock guards both: the public readers take the read lock, and the rebuild and
' invalidation paths take the write lock around the private "Unsafe" helpers.
Imports IxbeDor.Integrations.Interfaces

Namespace ContextMenuService
    Public Class PluginChildContextMenuCache
        Implements MireVia.ContextMenuService.Interfaces.IClientChildContextMenuItemCache
        Private _objPlugin As clsPlugin = Nothing
        ''' <summary>
        ''' Parent Guid to the set of child items attached under it; the HashSet stops the same item
        ''' from being added twice under one parent.
        ''' </summary>
        Private _childContextMenus As Dictionary(Of Guid, HashSet(Of IChildContextMenuItem))
        ''' <summary>
        ''' Provider Guid to the materialized list that provider returned, kept so that unloading
        ''' can find exactly which entries to take out of the parent map.
        ''' </summary>
        Private _childProviderGuidToChildMenuItems As Dictionary(Of Guid, IEnumerable(Of IChildContextMenuItem))
        ''' <summary>
        ''' Non-recursive by default, so the "Unsafe" helpers must never take it themselves; they
        ''' rely on the caller already holding the write lock.
        ''' </summary>
        Private _childContextMenuLock As System.Threading.ReaderWriterLockSlim

        ''' <summary>
        ''' ExecutionAndPublication means the constructor runs at most once even when several
        ''' threads read Instance at the same moment.
        ''' </summary>
        Private Shared ReadOnly _instance As New Lazy(Of MireVia.ContextMenuService.Interfaces.IClientChildContextMenuItemCache)(Function() New PluginChildContextMenuCache(objPlugin), Threading.LazyThreadSafetyMode.ExecutionAndPublication)

        Private Sub New(ByVal objPlugin As clsPlugin)
            _objPlugin = objPlugin

            _childContextMenus = New Dictionary(Of Guid, HashSet(Of IChildContextMenuItem))
            _childProviderGuidToChildMenuItems = New Dictionary(Of Guid, IEnumerable(Of IChildContextMenuItem))
            _childContextMenuLock = New System.Threading.ReaderWriterLockSlim
        End Sub

        Public Shared ReadOnly Property Instance As MireVia.ContextMenuService.Interfaces.IClientChildContextMenuItemCache
            Get
                Return _instance.Value
            End Get
        End Property

        ''' <summary>
        ''' Flattens every parent's set into one new list under the read lock, so callers can
        ''' enumerate it after the lock is released; an item filed under two parents appears twice.
        ''' </summary>
        Public Function GetItems() As IEnumerable(Of IChildContextMenuItem) Implements MireVia.ContextMenuService.Interfaces.IClientChildContextMenuItemCache.GetItems
            Me._childContextMenuLock.EnterReadLock()
            Dim results As IEnumerable(Of IChildContextMenuItem)
            Try
                results = Me._childContextMenus.SelectMany(Function(x) x.Value).ToList()
            Catch exception As Exception
                ' On failure the caller gets Nothing rather than an empty list.
                g_Logger.LogEvent(String.Format("An exception occurred while retrieving all child context menu items. Message: {0}", exception.Message), EventLogEntryType.Error, 1, False)
                results = Nothing
            Finally
                Me._childContextMenuLock.ExitReadLock()
            End Try

            Return results
        End Function

        Public Sub LoadAllProviders() Implements MireVia.ContextMenuService.Interfaces.IClientChildContextMenuItemCache.LoadAllProviders
            ' A missing plugin or provider table leaves the current index untouched instead of
            ' clearing it.
            If objPlugin Is Nothing OrElse objPlugin.ChildContextMenuProviders Is Nothing Then
                Return
            End If

            ' Works on a shallow copy of the Hashtable, so changes made to the plugin's table
            ' while the loop runs do not disturb the enumeration.
            Dim providers = DirectCast(objPlugin.ChildContextMenuProviders.Clone(), Hashtable)
            If providers Is Nothing OrElse providers.Count = 0 Then
                Return
            End If

            Me._childContextMenuLock.EnterWriteLock()
            Try

                ' Both maps are cleared together so that stale items and stale provider lists
                ' never outlive a full reload.
                Me._childContextMenus.Clear()
                Me._childProviderGuidToChildMenuItems.Clear()

                For Each key In providers.Keys
                    ' A key that is not a boxed Guid, or a value that is not a provider, throws
                    ' here, outside the inner Try; the outer Catch then logs it and stops loading
                    ' the remaining providers.
                    Dim providerKey = DirectCast(key, Guid)
                    Dim provider As IChildContextMenuItemProvider = Nothing
                    provider = DirectCast(providers.Item(providerKey), IChildContextMenuItemProvider)
                    ' A provider that throws is logged and skipped so the other providers still
                    ' load.
                    Try
                        LoadProviderUnsafe(provider)
                    Catch exception As Exception
                        g_Logger.LogEvent(String.Format("An exception occurred while loading child provider with Guid {0}. Message: {1}", providerKey, exception.Message), EventLogEntryType.Error, 1, False)
                    End Try
                Next

            Catch exception As Exception
                g_Logger.LogEvent(String.Format("An exception occurred while loading child providers. Message: {0}", exception.Message), EventLogEntryType.Error, 1, False)
            Finally
                Me._childContextMenuLock.ExitWriteLock()
            End Try
        End Sub

        ''' <summary>
        ''' Returns Nothing, not an empty list, when no children are registered under parentGuid;
        ''' otherwise it returns a copy made under the read lock.
        ''' </summary>
        Public Function GetChildContextMenuItems(ByVal parentGuid As Guid) As IEnumerable(Of IChildContextMenuItem) Implements MireVia.ContextMenuService.Interfaces.IClientChildContextMenuItemCache.GetChildContextMenuItems
            Me._childContextMenuLock.EnterReadLock()
            Dim results As IEnumerable(Of IChildContextMenuItem)
            Try
                If Not _childContextMenus.ContainsKey(parentGuid) Then
                    results = Nothing
                Else
                    results = _childContextMenus(parentGuid).ToList()
                End If
            Catch exception As Exception
                g_Logger.LogEvent(String.Format("An exception occurred while retrieving root context menu items with parent {0}. Message: {1}", parentGuid, exception.Message), EventLogEntryType.Error, 1, False)
                results = Nothing
            Finally
                Me._childContextMenuLock.ExitReadLock()
            End Try

            Return results
        End Function

        ''' <summary>
        ''' The caller must hold the write lock, because this writes to both dictionaries without
        ''' locking.
        ''' </summary>
        Private Sub LoadProviderUnsafe(ByVal provider As IChildContextMenuItemProvider)
            Dim providerItems As IEnumerable(Of IChildContextMenuItem) = Nothing
            Try
                ' A throwing provider is logged and the exception is then passed on to the caller.
                providerItems = provider.CreateChildren(EvvaLin.Interfaces.ServiceLocator.Locator)
            Catch exception As Exception
                g_Logger.LogEvent(String.Format("An exception occurred while loading plugin child context menu items for root provider with Guid {0}. Message: {1}", provider.ProviderGuid, exception.Message), EventLogEntryType.Error, 1, False)
                Throw
            End Try

            ' Count() already enumerates once; a provider returning nothing leaves no entry in
            ' either map.
            If providerItems Is Nothing OrElse providerItems.Count() = 0 Then
                g_Logger.LogEvent(String.Format("No context menu items loaded for child context menu item provider with Guid {0}", provider.ProviderGuid), EventLogEntryType.Information, 1, False)
                Return
            End If

            'Enumerate results immediately so it is not triggering the import more than once.
            providerItems = providerItems.ToList()

            ' The list is stored even when some of its items are rejected below, so unloading
            ' iterates over those too; they are simply not found in the parent map.
            _childProviderGuidToChildMenuItems(provider.ProviderGuid) = providerItems

            For Each childMenuItem In providerItems
                ' An item whose parent is itself, or whose parent Guid is Guid.Empty, has nowhere
                ' to attach. For example, an item with Guid G and ParentGuid G is logged and
                ' skipped.
                If childMenuItem.ParentGuid = DirectCast(childMenuItem, IContextMenuItem).Guid OrElse childMenuItem.ParentGuid = Guid.Empty Then
                    'Not a valid parent attach node
                    g_Logger.LogEvent(String.Format("An invalid parent Guid ({0}) was provided for a Child Menu Item from provider with Guid {1}", childMenuItem.ParentGuid, provider.ProviderGuid), EventLogEntryType.Information, 1, False)
                    Continue For
                End If

                If Not _childContextMenus.ContainsKey(childMenuItem.ParentGuid) Then
                    _childContextMenus.Item(childMenuItem.ParentGuid) = New HashSet(Of IChildContextMenuItem)
                End If

                If Not _childContextMenus.Item(childMenuItem.ParentGuid).Contains(childMenuItem) Then
                    _childContextMenus.Item(childMenuItem.ParentGuid).Add(childMenuItem)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Undoes LoadProviderUnsafe using the stored list. For example, items A and B both under
        ''' parent P are removed, and once P's set is empty the P key is dropped, so
        ''' GetChildContextMenuItems(P) returns Nothing again.
        ''' </summary>
        Private Sub UnloadProviderUnsafe(ByVal provider As IChildContextMenuItemProvider)
            Dim childItems As IEnumerable(Of IChildContextMenuItem) = Nothing
            If _childProviderGuidToChildMenuItems.ContainsKey(provider.ProviderGuid) Then
                childItems = _childProviderGuidToChildMenuItems.Item(provider.ProviderGuid)
            End If

            If childItems IsNot Nothing Then
                For Each childItem In childItems
                    If _childContextMenus.ContainsKey(childItem.ParentGuid) Then
                        If _childContextMenus(childItem.ParentGuid).Contains(childItem) Then
                            _childContextMenus.Item(childItem.ParentGuid).Remove(childItem)
                        End If

                        If _childContextMenus(childItem.ParentGuid).Count = 0 Then
                            _childContextMenus.Remove(childItem.ParentGuid)
                        End If
                    End If
                Next

                ' Only reached when an entry existed, so unloading a provider that was never
                ' loaded does nothing.
                _childProviderGuidToChildMenuItems.Remove(provider.ProviderGuid)
            End If
        End Sub

        ''' <summary>
        ''' If reloading throws, the old items have already been removed, so the provider is left
        ''' with no items in the index.
        ''' </summary>
        Private Sub InvalidateProviderUnsafe(ByVal provider As IChildContextMenuItemProvider)
            UnloadProviderUnsafe(provider)
            LoadProviderUnsafe(provider)
        End Sub

        Public Sub InvalidateProvider(ByVal provider As IChildContextMenuItemProvider) Implements MireVia.ContextMenuService.Interfaces.IClientChildContextMenuItemCache.InvalidateProvider
            ' All validation happens before the write lock is taken, so rejected requests never
            ' block readers.
            If provider Is Nothing Then
                Throw New ArgumentNullException("provider")
            End If

            If Not objPlugin.ChildContextMenuProviders.ContainsKey(provider.ProviderGuid) Then
                Throw New Exception(String.Format("Child Context Menu Provider with Guid {0} not found!", provider.ProviderGuid))
            End If

            ' The provider passed in must be the same one registered under its Guid; this stops
            ' one provider from replacing another provider's entries.
            If objPlugin.ChildContextMenuProviders.Item(provider.ProviderGuid).Equals(provider) = False Then
                Throw New Exception(String.Format("Child Context Menu Provider with Guid {0} was found, but invalidation request is attempting to replace another provider's data.", provider.ProviderGuid))
            End If
            _childContextMenuLock.EnterWriteLock()
            Try
                InvalidateProviderUnsafe(provider)
            Finally
                ' Exceptions from the reload propagate to the caller, but the lock is still
                ' released.
                _childContextMenuLock.ExitWriteLock()
            End Try
        End Sub

        Public Function TryInvalidateProvider(ByVal provider As IChildContextMenuItemProvider) As Boolean Implements MireVia.ContextMenuService.Interfaces.IClientChildContextMenuItemCache.TryInvalidateProvider
            If provider Is Nothing OrElse objPlugin Is Nothing OrElse objPlugin.ChildContextMenuProviders Is Nothing Then
                ' Logs Guid.Empty when provider is Nothing, because there is no Guid to report.
                g_Logger.LogEvent(String.Format("Child Context Menu Provider with Guid {0} not found!", If(provider Is Nothing, Guid.Empty, provider.ProviderGuid)), EventLogEntryType.Error, 1, False)
                Return False
            End If

            ' Checks the same two conditions as InvalidateProvider but returns False instead of
            ' throwing, and logs one message for both cases.
            If Not objPlugin.ChildContextMenuProviders.ContainsKey(provider.ProviderGuid) OrElse objPlugin.ChildContextMenuProviders.Item(provider.ProviderGuid).Equals(provider) = False Then
                g_Logger.LogEvent(String.Format("Child Context Menu Provider with Guid {0} was found, but invalidation request is attempting to replace another provider's data.", provider.ProviderGuid), EventLogEntryType.Error, 1, False)
                Return False
            End If

            Me._childContextMenuLock.EnterWriteLock()
            Try
                InvalidateProviderUnsafe(provider)
                ' The Finally block still releases the write lock after this Return.
                Return True
            Catch exception As Exception
                g_Logger.LogEvent(String.Format("An exception occurred while invalidating a child context menu provider with Guid {0}. Message: {1}", provider.ProviderGuid, exception.Message), EventLogEntryType.Error, 1, False)
                Return False
            Finally
                Me._childContextMenuLock.ExitWriteLock()
            End Try
        End Function
    End Class
End Namespace
