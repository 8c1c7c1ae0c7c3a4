' Caches the root context menu items built by the plugin's root providers and indexes them two
' ways: by (item object type, menu category) for menu lookup, and by provider Guid for listing
' everything and for removing one provider's items. LoadAllProviders rebuilds both maps from a
' copy of objPlugin.RootContextMenuProviders, while InvalidateProvider and TryInvalidateProvider
' unload and then reload one registered provider. A single ReaderWriterLockSlim guards both
' dictionaries: the public methods take the read or write lock, and the private methods ending in
' Unsafe expect their caller to hold the write lock already. Readers receive copied lists, so they
' can enumerate them after the lock is released.
Imports EvvaLin.Interfaces
Imports EvvaLin.Settings
Imports EvvaLin.VisualBasic
Imports IxbeDor.Integrations.Interfaces
Imports MireVia.ContextMenuService.Interfaces

Namespace ContextMenuService
    Public Class PluginRootContextMenuCache
        Implements IClientRootContextMenuItemCache

        ''' <summary>
        ''' ExecutionAndPublication makes concurrent first reads of Instance run the factory only
        ''' once, so every caller shares one cache. The factory reads objPlugin at that first
        ''' access.
        ''' </summary>
        Private Shared ReadOnly _instance As Lazy(Of IClientRootContextMenuItemCache) = New Lazy(Of IClientRootContextMenuItemCache)(Function() New PluginRootContextMenuCache(objPlugin), Threading.LazyThreadSafetyMode.ExecutionAndPublication)

        Private _objPlugin As clsPlugin = Nothing

        ''' <summary>
        ''' Lookup index: each bucket holds the items whose ObjectType and ContextMenuCategory form
        ''' its key. Tuple keys compare by value, so a new Tuple.Create with the same pair finds the
        ''' same bucket. UnloadProviderUnsafe removes a bucket once it becomes empty.
        ''' </summary>
        Private _rootContextMenus As Dictionary(Of Tuple(Of IContextMenuItem.Type, Guid), HashSet(Of IRootContextMenuItem)) = New Dictionary(Of Tuple(Of IContextMenuItem.Type, Guid), HashSet(Of IRootContextMenuItem))()
        ''' <summary>
        ''' The exact list each provider produced, kept so that GetItems can flatten it and
        ''' UnloadProviderUnsafe knows which items to take out of the buckets.
        ''' </summary>
        Private _rootProviderGuidToRootMenuItems As Dictionary(Of Guid, IEnumerable(Of IRootContextMenuItem)) = New Dictionary(Of Guid, IEnumerable(Of IRootContextMenuItem))()
        ''' <summary>
        ''' Guards both dictionaries. It uses the default no-recursion policy, so the Unsafe helpers
        ''' must not take it again, because entering it twice on the same thread throws.
        ''' </summary>
        Private _rootContextMenuLock As Threading.ReaderWriterLockSlim = New Threading.ReaderWriterLockSlim()

        Private Sub New(objPlugin As clsPlugin)
            Me._objPlugin = objPlugin
        End Sub

        Public Shared ReadOnly Property Instance As IClientRootContextMenuItemCache
            Get
                Return _instance.Value
            End Get
        End Property

        Public Function GetItems() As IEnumerable(Of IRootContextMenuItem) Implements IClientRootContextMenuItemCache.GetItems
            _rootContextMenuLock.EnterReadLock()

            Try
                ' ToList copies the items while the read lock is held. Returning from inside Try
                ' still runs Finally, so the lock is released before the caller enumerates the
                ' copy.
                Return _rootProviderGuidToRootMenuItems.SelectMany(Function(x) x.Value).ToList()
            Catch ex As Exception
                g_Logger.LogEvent(String.Format("An exception occurred while retrieving all root context menu items. Message: {0}",
                                                ex.Message),
                                  EventLogEntryType.Error, 1, False)
            Finally
                _rootContextMenuLock.ExitReadLock()
            End Try

            ' Reached only after an exception has been logged, so a failure gives Nothing rather
            ' than an empty list.
            Return Nothing
        End Function

        Public Sub LoadAllProviders() Implements IClientRootContextMenuItemCache.LoadAllProviders
            If (Not objPlugin Is Nothing AndAlso
                Not objPlugin.RootContextMenuProviders Is Nothing) Then
                ' Iterating a clone means changes to the plugin's table cannot break the loop, and
                ' the write lock is not held while the table is read.
                Dim rootProviders As Hashtable = CType(objPlugin.RootContextMenuProviders.Clone(), Hashtable)

                ' With no providers, the method returns before taking the lock, so the existing
                ' cache is left as it is instead of being emptied.
                If (Not rootProviders Is Nothing AndAlso
                    rootProviders.Count <> 0) Then
                    _rootContextMenuLock.EnterWriteLock()

                    Try
                        ' Both maps are cleared under the same write lock, so readers see either
                        ' the old contents or the rebuilt ones, never a mix.
                        _rootContextMenus.Clear()
                        _rootProviderGuidToRootMenuItems.Clear()

                        For Each providerGuid As Guid In rootProviders.Keys
                            Dim provider As IRootContextMenuItemProvider = Nothing
                            provider = CType(rootProviders(providerGuid), IRootContextMenuItemProvider)

                            ' A provider that fails to load is logged and skipped, and the loop
                            ' continues with the rest. Because of the earlier clear, that provider
                            ' simply has no entries.
                            Try
                                LoadProviderUnsafe(provider)
                            Catch ex As Exception
                                g_Logger.LogEvent(String.Format("An exception occurred while loading root provider with Guid {0}. Message: {1}",
                                                                providerGuid,
                                                                ex.Message),
                                                  EventLogEntryType.Error, 1, False)
                            End Try
                        Next
                    Catch ex As Exception
                        g_Logger.LogEvent(String.Format("An exception occurred while loading root providers. Message: {0}",
                                                        ex.Message),
                          EventLogEntryType.Error, 1, False)
                    Finally
                        _rootContextMenuLock.ExitWriteLock()
                    End Try
                End If
            End If
        End Sub

        Public Function GetRootContextMenuItems(type As IContextMenuItem.Type, category As Guid) As IEnumerable(Of IRootContextMenuItem) Implements IClientRootContextMenuItemCache.GetRootContextMenuItems
            Dim key = Tuple.Create(type, category)

            _rootContextMenuLock.EnterReadLock()

            Try
                ' A missing key means no provider supplied items for this type and category, and
                ' the result is Nothing rather than an empty list. The Unsafe helpers never leave
                ' an empty bucket behind.
                If (Not _rootContextMenus.ContainsKey(key)) Then
                    Return Nothing
                End If

                ' Returns a copy so the caller can enumerate without holding the lock.
                Return _rootContextMenus(key).ToList()
            Catch ex As Exception
                g_Logger.LogEvent(String.Format("An exception occurred while retrieving root context menu items with key ({0}, {1}). Message: {2}",
                                                type,
                                                category,
                                                ex.Message),
                                  EventLogEntryType.Error, 1, False)

                Return Nothing
            Finally
                _rootContextMenuLock.ExitReadLock()
            End Try
        End Function

        ''' <summary>
        ''' Runs under the caller's write lock. If LoadProviderUnsafe throws, the unload has already
        ''' happened, so the provider ends up with no items and the exception reaches the caller.
        ''' </summary>
        Private Sub InvalidateProviderUnsafe(provider As IRootContextMenuItemProvider)
            UnloadProviderUnsafe(provider)
            LoadProviderUnsafe(provider)
        End Sub

        Public Sub InvalidateProvider(provider As IRootContextMenuItemProvider) Implements IClientRootContextMenuItemCache.InvalidateProvider
            ' The provider must also implement IContextMenuItemProvider to supply its Guid, and
            ' CType throws if it does not.
            If (provider Is Nothing) Then Throw New ArgumentNullException("provider")

            ' Only the exact provider object registered under its Guid may replace that Guid's
            ' data. Equals also turns away a different provider that reuses a registered Guid.
            If (Not objPlugin.RootContextMenuProviders.ContainsKey(CType(provider, IContextMenuItemProvider).ProviderGuid)) Then
                Throw New Exception(String.Format("Root Context Menu Provider with Guid {0} not found!",
                                                   CType(provider, IContextMenuItemProvider).ProviderGuid))
            ElseIf (Not objPlugin.RootContextMenuProviders(CType(provider, IContextMenuItemProvider).ProviderGuid).Equals(provider)) Then
                Throw New Exception(String.Format("Root Context Menu Provider with Guid {0} was found, but invalidation request is attempting to replace another provider's data.",
                                                   CType(provider, IContextMenuItemProvider).ProviderGuid))
            End If

            _rootContextMenuLock.EnterWriteLock()

            Try
                ' Any exception from loading passes through to the caller after Finally releases
                ' the lock.
                InvalidateProviderUnsafe(provider)
            Finally
                _rootContextMenuLock.ExitWriteLock()
            End Try
        End Sub

        ''' <summary>
        ''' Non-throwing form of InvalidateProvider. It checks the same things, logs instead of
        ''' throwing, and returns True only when the unload and reload finish.
        ''' </summary>
        Public Function TryInvalidateProvider(provider As IRootContextMenuItemProvider) As Boolean Implements IClientRootContextMenuItemCache.TryInvalidateProvider
            If (provider Is Nothing OrElse
                objPlugin Is Nothing OrElse
                objPlugin.RootContextMenuProviders Is Nothing) Then

                g_Logger.LogEvent(String.Format("Root Context Menu Provider with Guid {0} not found!",
                                                    If(provider Is Nothing, Guid.Empty, CType(provider, IContextMenuItemProvider).ProviderGuid)),
                                      EventLogEntryType.Error, 1, False)

                Return False
            ElseIf (Not objPlugin.RootContextMenuProviders.ContainsKey(CType(provider, IContextMenuItemProvider).ProviderGuid) OrElse
                    Not objPlugin.RootContextMenuProviders(CType(provider, IContextMenuItemProvider).ProviderGuid).Equals(provider)) Then

                g_Logger.LogEvent(String.Format("Root Context Menu Provider with Guid {0} was found, but invalidation request is attempting to replace another provider's data.",
                                                    CType(provider, IContextMenuItemProvider).ProviderGuid),
                                      EventLogEntryType.Error, 1, False)

                Return False
            End If

            _rootContextMenuLock.EnterWriteLock()

            Try
                InvalidateProviderUnsafe(provider)

                Return True
            Catch ex As Exception
                g_Logger.LogEvent(String.Format("An exception occurred while invalidating a root context menu provider with Guid {0}. Message: {1}",
                                                    CType(provider, IContextMenuItemProvider).ProviderGuid,
                                                    ex.Message),
                                      EventLogEntryType.Error, 1, False)
            Finally
                _rootContextMenuLock.ExitWriteLock()
            End Try

            Return False
        End Function

        ''' <summary>
        ''' Caller holds the write lock. An exception from CreateRoots is logged and then passed on
        ''' to the caller.
        ''' </summary>
        Private Sub LoadProviderUnsafe(provider As IRootContextMenuItemProvider)
            ' roots ends up Nothing only when CreateRoots returns Nothing, because a throwing call
            ' is rethrown.
            Dim roots As IEnumerable(Of IRootContextMenuItem) = Nothing

            Try
                roots = provider.CreateRoots(EvvaLin.Interfaces.ServiceLocator.Locator)
            Catch ex As Exception
                g_Logger.LogEvent(String.Format("An exception occurred while loading plugin root context menu items for root provider with Guid {0}. Message: {1}",
                                                    CType(provider, IContextMenuItemProvider).ProviderGuid,
                                                    ex.Message),
                                      EventLogEntryType.Error, 1, False)
                Throw
            End Try

            ' Count on an IEnumerable enumerates the sequence. A provider with no items is logged
            ' at Information level and leaves both maps untouched for its Guid.
            If (roots Is Nothing OrElse
                roots.Count = 0) Then

                g_Logger.LogEvent(String.Format("No context menu items loaded for root context menu item provider with Guid {0}",
                              CType(provider, IContextMenuItemProvider).ProviderGuid),
                              EventLogEntryType.Information, 1, False)

                Exit Sub
            End If

            ' Materialising the sequence once means the stored list and the bucket entries are
            ' built from the same item objects. A lazy sequence could yield different items on
            ' each pass, and unloading would then miss them.
            roots = roots.ToList()

            Dim updateRoots As IEnumerator(Of IRootContextMenuItem) = Nothing

            ' The indexer adds or overwrites, so a stale entry under this Guid is replaced.
            ' InvalidateProviderUnsafe removes that entry first so that its items also leave the
            ' buckets.
            _rootProviderGuidToRootMenuItems(CType(provider, IContextMenuItemProvider).ProviderGuid) = roots

            updateRoots = roots.GetEnumerator()

            Using updateRoots

                While updateRoots.MoveNext()

                    Dim rootMenuItem As IRootContextMenuItem = updateRoots.Current
                    ' Example: items A and B of type T1 and C of type T2, all in category K, give
                    ' bucket (T1, K) = {A, B} and bucket (T2, K) = {C}.
                    Dim updateKey = Tuple.Create(CType(rootMenuItem, IContextMenuItem).ObjectType, rootMenuItem.ContextMenuCategory)

                    If (Not _rootContextMenus.ContainsKey(updateKey)) Then
                        _rootContextMenus(updateKey) = New HashSet(Of IRootContextMenuItem)
                    End If

                    ' A HashSet stores an equal item only once, so an item repeated in roots, or
                    ' an equal one from another provider, appears once in its bucket.
                    If (Not _rootContextMenus(updateKey).Contains(rootMenuItem)) Then
                        _rootContextMenus(updateKey).Add(rootMenuItem)
                    End If
                End While

            End Using
        End Sub

        Private Sub UnloadProviderUnsafe(provider As IRootContextMenuItemProvider)
            Dim roots As IEnumerable(Of IRootContextMenuItem) = Nothing

            ' A provider that was never loaded, or that returned no items, has no entry here, and
            ' the method does nothing.
            If (_rootProviderGuidToRootMenuItems.ContainsKey(CType(provider, IContextMenuItemProvider).ProviderGuid)) Then
                roots = _rootProviderGuidToRootMenuItems(CType(provider, IContextMenuItemProvider).ProviderGuid)
            End If

            Dim updateRoots As IEnumerator(Of IRootContextMenuItem) = Nothing

            If (Not roots Is Nothing) Then

                updateRoots = roots.GetEnumerator()

                Using updateRoots

                    While updateRoots.MoveNext()
                        Dim rootMenuItem As IRootContextMenuItem = updateRoots.Current
                        ' The key is rebuilt from the item's current ObjectType and
                        ' ContextMenuCategory, so it matches the bucket used at load time only if
                        ' those values have not changed since.
                        Dim updateKey = Tuple.Create(CType(rootMenuItem, IContextMenuItem).ObjectType, rootMenuItem.ContextMenuCategory)

                        If (_rootContextMenus.ContainsKey(updateKey)) Then
                            If (_rootContextMenus(updateKey).Contains(rootMenuItem)) Then
                                _rootContextMenus(updateKey).Remove(rootMenuItem)
                            End If

                            ' Dropping an emptied bucket lets GetRootContextMenuItems return
                            ' Nothing for the key instead of an empty list.
                            If (_rootContextMenus(updateKey).Count = 0) Then
                                _rootContextMenus.Remove(updateKey)
                            End If
                        End If
                    End While

                End Using

                ' Removed last, after every item has left its bucket, so GetItems stops listing
                ' this provider's items.
                _rootProviderGuidToRootMenuItems.Remove(CType(provider, IContextMenuItemProvider).ProviderGuid)

            End If
        End Sub

    End Class
End Namespace
