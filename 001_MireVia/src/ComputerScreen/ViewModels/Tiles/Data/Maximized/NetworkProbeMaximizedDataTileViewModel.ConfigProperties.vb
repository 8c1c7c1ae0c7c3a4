' Exposes a network probe's settings as bindable properties, with one set of values per ObjectId,
' so the same view model can switch between probes and keep each probe's edited values. Nearly
' every editable property follows one pattern. The getter returns the cached value for the current
' ObjectId; on the first read it seeds the cache from depot.ProbeConfigs(ObjectId) or from a fixed
' default. The setter writes the cache and then calls NotifyAndMarkDirty with the property's name.
' Some fields are converted on the way in: SNMPv3 passwords are decrypted, IP filters go from
' regex to address text, and integer flags become Booleans.
Imports EvvaLinCommon
Imports EvvaLinCommon.ManagedEnums
Imports System.Collections.ObjectModel
Imports EvvaLin.Data.Access.Models
Imports DevExpress.Mvvm
Imports System.Windows
Imports IxbeDor
Imports EvvaLin.Repositories.REST
Imports EvvaLin.Models
Imports EvvaLin.Repositories

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized
    Partial Public Class NetworkProbeMaximizedDataTileViewModel
        Inherits BaseClasses.ComputerScreenMaximizedDataTileViewModelBase

        ''' <summary>
        ''' The selected scan frequency is seeded on first read by passing the config's
        ''' ScanFrequency to ValueOrDefault with -1 as the fallback, then caching the
        ''' ScanFrequencies entry whose Value matches. First throws when nothing matches, so
        ''' ScanFrequencies must contain that value. With no config the first entry is taken, which
        ''' needs a non-empty list.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(GetType(ProbeConfig))>
        Public Property SelectedFrequency As ScanFrequencyViewModel
            Get
                ' A ContainsKey check guards every Add in this file, so Dictionary.Add never meets
                ' a duplicate key for an ObjectId.
                If _selectedFrequencies.ContainsKey(ObjectId) Then
                    Return _selectedFrequencies(ObjectId)
                Else
                    If depot.ProbeConfigs.ContainsKey(ObjectId) Then

                        _selectedFrequencies.Add(ObjectId, ScanFrequencies.First(Function(f) f.Value = Me.ValueOrDefault(Of Integer)(depot.ProbeConfigs(ObjectId).ScanFrequency, -1)))
                    Else
                        _selectedFrequencies.Add(ObjectId, ScanFrequencies.First())
                    End If
                    Return _selectedFrequencies(ObjectId)
                End If
            End Get
            Set(value As ScanFrequencyViewModel)
                ' The setter upserts: it overwrites an existing entry or adds a new one. A value
                ' set before any read therefore skips the config seed entirely for this ObjectId.
                If _selectedFrequencies.ContainsKey(ObjectId) Then
                    _selectedFrequencies(ObjectId) = value
                Else
                    _selectedFrequencies.Add(ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("SelectedFrequency")
            End Set
        End Property

        ''' <summary>
        ''' The ping timeout is seeded through ValueOrDefault with 50 as the fallback. A probe
        ''' without a config also starts at 50.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(GetType(ProbeConfig))>
        Public Property PingTimeout As Decimal
            Get
                If _pingTimeouts.ContainsKey(ObjectId) Then
                    Return _pingTimeouts(ObjectId)
                Else
                    If depot.ProbeConfigs.ContainsKey(ObjectId) Then
                        _pingTimeouts.Add(ObjectId, Me.ValueOrDefault(Of Integer)(depot.ProbeConfigs(ObjectId).PingTimeout, 50))
                    Else
                        _pingTimeouts.Add(ObjectId, 50)
                    End If
                    Return _pingTimeouts(ObjectId)
                End If
            End Get
            Set(value As Decimal)
                If _pingTimeouts.ContainsKey(ObjectId) Then
                    _pingTimeouts(ObjectId) = value
                Else
                    _pingTimeouts.Add(ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("PingTimeout")
            End Set
        End Property

        ''' <summary>
        ''' The port scan timeout follows the same rule as PingTimeout: ValueOrDefault with fallback
        ''' 50, or 50 when the probe has no config.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(GetType(ProbeConfig))>
        Public Property PortScanTimeout As Decimal
            Get
                If _portScanTimeouts.ContainsKey(ObjectId) Then
                    Return _portScanTimeouts(ObjectId)
                Else
                    If depot.ProbeConfigs.ContainsKey(ObjectId) Then
                        _portScanTimeouts.Add(ObjectId, Me.ValueOrDefault(Of Integer)(depot.ProbeConfigs(ObjectId).PortScanTimeout, 50))
                    Else
                        _portScanTimeouts.Add(ObjectId, 50)
                    End If
                    Return _portScanTimeouts(ObjectId)
                End If
            End Get
            Set(value As Decimal)
                If _portScanTimeouts.ContainsKey(ObjectId) Then
                    _portScanTimeouts(ObjectId) = value
                Else
                    _portScanTimeouts.Add(ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("PortScanTimeout")
            End Set
        End Property

        ''' <summary>
        ''' The config's CollectionEnabled flag is copied as is, with no conversion. A probe without
        ''' a config starts as False.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(GetType(ProbeConfig))>
        Public Property CollectionEnabled As Boolean
            Get
                If _collectionEnabledStates.ContainsKey(ObjectId) Then
                    Return _collectionEnabledStates(ObjectId)
                Else
                    If depot.ProbeConfigs.ContainsKey(ObjectId) Then
                        _collectionEnabledStates.Add(ObjectId, depot.ProbeConfigs(ObjectId).CollectionEnabled)
                    Else

                        _collectionEnabledStates.Add(ObjectId, False)
                    End If
                    Return _collectionEnabledStates(ObjectId)
                End If
            End Get
            Set(value As Boolean)
                If _collectionEnabledStates.ContainsKey(ObjectId) Then
                    _collectionEnabledStates(ObjectId) = value
                Else
                    _collectionEnabledStates.Add(ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("CollectionEnabled")
            End Set
        End Property

        ''' <summary>
        ''' Like CollectionEnabled, this copies the config's ScanWindowEnabled flag unchanged and
        ''' falls back to False.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(GetType(ProbeConfig))>
        Public Property ScanWindowEnabled As Boolean
            Get
                If _scanWindowEnabledStates.ContainsKey(ObjectId) Then
                    Return _scanWindowEnabledStates(ObjectId)
                Else
                    If depot.ProbeConfigs.ContainsKey(ObjectId) Then
                        _scanWindowEnabledStates.Add(ObjectId, depot.ProbeConfigs(ObjectId).ScanWindowEnabled)
                    Else

                        _scanWindowEnabledStates.Add(ObjectId, False)
                    End If
                    Return _scanWindowEnabledStates(ObjectId)
                End If
            End Get
            Set(value As Boolean)
                If _scanWindowEnabledStates.ContainsKey(ObjectId) Then
                    _scanWindowEnabledStates(ObjectId) = value
                Else
                    _scanWindowEnabledStates.Add(ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("ScanWindowEnabled")
            End Set
        End Property

        ''' <summary>
        ''' A probe with no config gets Date.MinValue, whose time of day is 00:00, so the window
        ''' start reads as midnight until it is set.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(GetType(ProbeConfig))>
        Public Property ScanWindowStartTime As Date
            Get
                If _scanWindowStartTimes.ContainsKey(ObjectId) Then
                    Return _scanWindowStartTimes(ObjectId)
                Else
                    If depot.ProbeConfigs.ContainsKey(ObjectId) Then
                        _scanWindowStartTimes.Add(ObjectId, depot.ProbeConfigs(ObjectId).ScanWindowStartTime)
                    Else
                        _scanWindowStartTimes.Add(ObjectId, Date.MinValue)
                    End If
                    Return _scanWindowStartTimes(ObjectId)
                End If
            End Get
            Set(value As Date)
                If _scanWindowStartTimes.ContainsKey(ObjectId) Then
                    _scanWindowStartTimes(ObjectId) = value
                Else
                    _scanWindowStartTimes.Add(ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("ScanWindowStartTime")
            End Set
        End Property

        ''' <summary>
        ''' The end time also defaults to Date.MinValue. Nothing here compares it with
        ''' ScanWindowStartTime, so the setter accepts any value, including one before the start.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(GetType(ProbeConfig))>
        Public Property ScanWindowEndTime As Date
            Get
                If _scanWindowEndTimes.ContainsKey(ObjectId) Then
                    Return _scanWindowEndTimes(ObjectId)
                Else
                    If depot.ProbeConfigs.ContainsKey(ObjectId) Then
                        _scanWindowEndTimes.Add(ObjectId, depot.ProbeConfigs(ObjectId).ScanWindowEndTime)
                    Else
                        _scanWindowEndTimes.Add(ObjectId, Date.MinValue)
                    End If
                    Return _scanWindowEndTimes(ObjectId)
                End If
            End Get
            Set(value As Date)
                If _scanWindowEndTimes.ContainsKey(ObjectId) Then
                    _scanWindowEndTimes(ObjectId) = value
                Else
                    _scanWindowEndTimes.Add(ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("ScanWindowEndTime")
            End Set
        End Property

        ''' <summary>
        ''' The display mask for the scan window times is chosen from the current culture: 12-hour
        ''' "hh:mm tt" when both designators are non-blank, otherwise 24-hour "H:mm". For en-US,
        ''' whose designators are AM and PM, 14:05 shows as 02:05 PM. A culture with a blank
        ''' designator shows 14:05.
        ''' </summary>
        Public ReadOnly Property ScanTimeWindowMask As String
            Get
                Return If(HasAmPmDesignators, "hh:mm tt", "H:mm")
            End Get
        End Property

        ''' <summary>
        ''' Both designators must be non-blank; a culture with only one of them set still gets the
        ''' 24-hour mask. CurrentCulture is read on every call, so the mask follows a culture change
        ''' on the next read.
        ''' </summary>
        Private ReadOnly Property HasAmPmDesignators As Boolean
            Get
                Return Not String.IsNullOrWhiteSpace(System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.AMDesignator) AndAlso
                    Not String.IsNullOrWhiteSpace(System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.PMDesignator)
            End Get
        End Property

        ''' <summary>
        ''' The candidate password list does not read depot.ProbeConfigs, and unlike the
        ''' config-backed properties its attribute carries Nothing.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(Nothing)>
        Public ReadOnly Property Passwords As ObservableCollection(Of PasswordViewModel)
            Get
                If Not _passwords.ContainsKey(ObjectId) Then
                    ' GetPasswords runs only on the first read per ObjectId. Later reads return
                    ' the same collection instance, so changes made to its items stay with that
                    ' probe.
                    _passwords.Add(ObjectId, GetPasswords())
                End If
                Return _passwords(ObjectId)
            End Get
        End Property

        ''' <summary>
        ''' The passwords chosen for this probe are built by GetProbePasswords from the config's
        ''' Usernames value, or an empty collection is cached when there is no config. The property
        ''' has no setter, so changes happen on the returned collection, and nothing here calls
        ''' NotifyAndMarkDirty for them.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(GetType(ProbeConfig))>
        Public ReadOnly Property PasswordsToAttempt As ObservableCollection(Of PasswordViewModel)
            Get
                If _passwordsToAttempt.ContainsKey(ObjectId) Then
                    Return _passwordsToAttempt(ObjectId)
                Else
                    If depot.ProbeConfigs.ContainsKey(ObjectId) Then
                        _passwordsToAttempt.Add(ObjectId, GetProbePasswords(depot.ProbeConfigs(ObjectId).Usernames))
                    Else
                        _passwordsToAttempt.Add(ObjectId, New ObservableCollection(Of PasswordViewModel))
                    End If
                    Return _passwordsToAttempt(ObjectId)
                End If
            End Get
        End Property

        ''' <summary>
        ''' The value is True only when the config's EvvalinPush equals 1; values such as 0 or 2
        ''' give False. With no cached value and no config, the getter reaches End Get and returns
        ''' the Boolean default False without caching it, so later reads check the config again.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(GetType(ProbeConfig))>
        Public Property AutoNetworkInstallation As Boolean
            Get
                If _autoNetworkInstallationStates.ContainsKey(ObjectId) Then
                    Return _autoNetworkInstallationStates(ObjectId)
                ElseIf depot.ProbeConfigs.ContainsKey(ObjectId) Then
                    _autoNetworkInstallationStates.Add(ObjectId, depot.ProbeConfigs(ObjectId).EvvalinPush = 1)
                    Return _autoNetworkInstallationStates(ObjectId)
                End If
            End Get
            Set(value As Boolean)
                If _autoNetworkInstallationStates.ContainsKey(ObjectId) Then
                    _autoNetworkInstallationStates(ObjectId) = value
                Else
                    _autoNetworkInstallationStates.Add(ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("AutoNetworkInstallation")
            End Set
        End Property

        ''' <summary>
        ''' This is True only when CommunityGetStrings is non-empty and SnmpTrapPort is not zero.
        ''' For example, "abc" with port 162 gives True, while an empty string or port 0 gives
        ''' False. Reading it seeds both caches as a side effect, and their setters notify only
        ''' their own property names.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(Nothing)>
        Public ReadOnly Property IsSnmpConfigured As Boolean
            Get
                Return Not String.IsNullOrEmpty(CommunityGetStrings) AndAlso Not SnmpTrapPort = 0
            End Get
        End Property

        ''' <summary>
        ''' The getter is seeded from the config's CommunityStrings field. With no cache entry and
        ''' no config it returns Nothing and stores nothing, and IsSnmpConfigured then treats the
        ''' value as empty.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(GetType(ProbeConfig))>
        Public Property CommunityGetStrings As String
            Get
                If _communityGetStrings.ContainsKey(ObjectId) Then
                    Return _communityGetStrings(ObjectId)
                ElseIf depot.ProbeConfigs.ContainsKey(ObjectId) Then
                    _communityGetStrings.Add(ObjectId, depot.ProbeConfigs(ObjectId).CommunityStrings)
                    Return _communityGetStrings(ObjectId)
                End If

            End Get
            Set(value As String)
                If _communityGetStrings.ContainsKey(ObjectId) Then
                    _communityGetStrings(ObjectId) = value
                Else
                    _communityGetStrings.Add(ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("CommunityGetStrings")
            End Set
        End Property


        ''' <summary>
        ''' The getter is seeded from the config's CommunitySetStrings. Like CommunityGetStrings, it
        ''' returns Nothing without caching when the probe has no config.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(GetType(ProbeConfig))>
        Public Property CommunitySetStrings As String
            Get
                If _communitySetStrings.ContainsKey(ObjectId) Then
                    Return _communitySetStrings(ObjectId)
                ElseIf depot.ProbeConfigs.ContainsKey(ObjectId) Then
                    _communitySetStrings.Add(ObjectId, depot.ProbeConfigs(ObjectId).CommunitySetStrings)
                    Return _communitySetStrings(ObjectId)
                End If

            End Get
            Set(value As String)
                If _communitySetStrings.ContainsKey(ObjectId) Then
                    _communitySetStrings(ObjectId) = value
                Else
                    _communitySetStrings.Add(ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("CommunitySetStrings")
            End Set
        End Property

        ''' <summary>
        ''' The trap port is seeded through ValueOrDefault with 0 as the fallback, and 0 is what
        ''' makes IsSnmpConfigured False. Without a config the getter returns 0 and caches nothing.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(GetType(ProbeConfig))>
        Public Property SnmpTrapPort As Decimal
            Get
                If _snmpTrapPorts.ContainsKey(ObjectId) Then
                    Return _snmpTrapPorts(ObjectId)
                ElseIf depot.ProbeConfigs.ContainsKey(ObjectId) Then
                    _snmpTrapPorts.Add(ObjectId, Me.ValueOrDefault(Of Integer)(depot.ProbeConfigs(ObjectId).SnmpTrapPort, 0))
                    Return _snmpTrapPorts(ObjectId)
                End If
            End Get
            Set(value As Decimal)
                If _snmpTrapPorts.ContainsKey(ObjectId) Then
                    _snmpTrapPorts(ObjectId) = value
                Else
                    _snmpTrapPorts.Add(ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("SnmpTrapPort")
            End Set
        End Property

        ''' <summary>
        ''' Unlike SnmpTrapPort, a missing config caches 0 here, so later reads are answered from
        ''' the cache.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(GetType(ProbeConfig))>
        Public Property SnmpTimeout As Decimal
            Get
                If _snmpTimeouts.ContainsKey(ObjectId) Then
                    Return _snmpTimeouts(ObjectId)
                Else
                    If depot.ProbeConfigs.ContainsKey(ObjectId) Then
                        _snmpTimeouts.Add(ObjectId, Me.ValueOrDefault(Of Integer)(depot.ProbeConfigs(ObjectId).SnmpTimeout, 0))
                    Else
                        _snmpTimeouts.Add(ObjectId, 0)
                    End If
                    Return _snmpTimeouts(ObjectId)
                End If
            End Get
            Set(value As Decimal)
                If _snmpTimeouts.ContainsKey(ObjectId) Then
                    _snmpTimeouts(ObjectId) = value
                Else
                    _snmpTimeouts.Add(ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("SnmpTimeout")
            End Set
        End Property

        ''' <summary>
        ''' The username is copied from the config's SnmpV3User, with String.Empty when the probe
        ''' has no config.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(GetType(ProbeConfig))>
        Public Property SnmpV3Username As String
            Get
                If _snmpV3Usernames.ContainsKey(ObjectId) Then
                    Return _snmpV3Usernames(ObjectId)
                Else
                    If depot.ProbeConfigs.ContainsKey(ObjectId) Then
                        _snmpV3Usernames.Add(ObjectId, depot.ProbeConfigs(ObjectId).SnmpV3User)
                    Else
                        _snmpV3Usernames.Add(ObjectId, String.Empty)
                    End If
                    Return _snmpV3Usernames(ObjectId)
                End If
            End Get
            Set(value As String)
                If _snmpV3Usernames.ContainsKey(ObjectId) Then
                    _snmpV3Usernames(ObjectId) = value
                Else
                    _snmpV3Usernames.Add(ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("SnmpV3Username")
            End Set
        End Property

        ''' <summary>
        ''' The stored value passes through LegacySecurity.Decrypt once, on first read, so the cache
        ''' and the bound editor hold the decrypted text. The setter stores what it receives as is,
        ''' without encrypting it.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(GetType(ProbeConfig))>
        Public Property SnmpV3AuthPassword As String
            Get
                If _snmpV3AuthPasswords.ContainsKey(ObjectId) Then
                    Return _snmpV3AuthPasswords(ObjectId)
                Else
                    If depot.ProbeConfigs.ContainsKey(ObjectId) Then
                        _snmpV3AuthPasswords.Add(ObjectId, LegacySecurity.Decrypt(depot.ProbeConfigs(ObjectId).SnmpV3AuthPassword))
                    Else
                        _snmpV3AuthPasswords.Add(ObjectId, String.Empty)
                    End If
                    Return _snmpV3AuthPasswords(ObjectId)
                End If
            End Get
            Set(value As String)
                If _snmpV3AuthPasswords.ContainsKey(ObjectId) Then
                    _snmpV3AuthPasswords(ObjectId) = value
                Else
                    _snmpV3AuthPasswords.Add(ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("SnmpV3AuthPassword")
            End Set
        End Property

        ''' <summary>
        ''' This follows the same decrypt-once pattern as SnmpV3AuthPassword, reading the config's
        ''' SnmpV3EncryptPassword.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(GetType(ProbeConfig))>
        Public Property SnmpV3EncPassword As String
            Get
                If _snmpV3EncPasswords.ContainsKey(ObjectId) Then
                    Return _snmpV3EncPasswords(ObjectId)
                Else
                    If depot.ProbeConfigs.ContainsKey(ObjectId) Then
                        _snmpV3EncPasswords.Add(ObjectId, LegacySecurity.Decrypt(depot.ProbeConfigs(ObjectId).SnmpV3EncryptPassword))
                    Else
                        _snmpV3EncPasswords.Add(ObjectId, String.Empty)
                    End If
                    Return _snmpV3EncPasswords(ObjectId)
                End If
            End Get
            Set(value As String)
                If _snmpV3EncPasswords.ContainsKey(ObjectId) Then
                    _snmpV3EncPasswords(ObjectId) = value
                Else
                    _snmpV3EncPasswords.Add(ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("SnmpV3EncPassword")
            End Set
        End Property

        ''' <summary>
        ''' The available auth methods come from one shared collection that is not keyed by
        ''' ObjectId, so every probe sees the same instance. Only the selection is kept per probe.
        ''' </summary>
        Public ReadOnly Property SnmpV3AuthMethods As System.Collections.ObjectModel.ObservableCollection(Of SnmpV3AuthType)
            Get
                Return _snmpV3AuthMethods
            End Get
        End Property

        ''' <summary>
        ''' Like SnmpV3AuthMethods, this is one shared list of encryption choices for all probes.
        ''' </summary>
        Public ReadOnly Property SnmpV3EncMethods As System.Collections.ObjectModel.ObservableCollection(Of SnmpV3EncryptionType)
            Get
                Return _snmpV3EncMethods
            End Get
        End Property

        ''' <summary>
        ''' The auth method is taken from the config's SnmpV3AuthMethod. A probe with no config
        ''' starts at SHA1.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(GetType(ProbeConfig))>
        Public Property SelectedAuthMethod As SnmpV3AuthType
            Get
                If _selectedAuthMethods.ContainsKey(ObjectId) Then
                    Return _selectedAuthMethods(ObjectId)
                Else
                    If depot.ProbeConfigs.ContainsKey(ObjectId) Then
                        _selectedAuthMethods.Add(ObjectId, depot.ProbeConfigs(ObjectId).SnmpV3AuthMethod)
                    Else
                        _selectedAuthMethods.Add(ObjectId, SnmpV3AuthType.SHA1)
                    End If
                    Return _selectedAuthMethods(ObjectId)
                End If
            End Get
            Set(value As SnmpV3AuthType)
                If _selectedAuthMethods.ContainsKey(ObjectId) Then
                    _selectedAuthMethods(ObjectId) = value
                Else
                    _selectedAuthMethods.Add(ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("SelectedAuthMethod")
            End Set
        End Property

        ''' <summary>
        ''' The encryption method is taken from the config's SnmpV3EncryptMethod. A probe with no
        ''' config starts at DES.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(GetType(ProbeConfig))>
        Public Property SelectedEncMethod As SnmpV3EncryptionType
            Get
                If _selectedEncMethods.ContainsKey(ObjectId) Then
                    Return _selectedEncMethods(ObjectId)
                Else
                    If depot.ProbeConfigs.ContainsKey(ObjectId) Then
                        _selectedEncMethods.Add(ObjectId, depot.ProbeConfigs(ObjectId).SnmpV3EncryptMethod)
                    Else
                        _selectedEncMethods.Add(ObjectId, SnmpV3EncryptionType.DES)
                    End If
                    Return _selectedEncMethods(ObjectId)
                End If
            End Get
            Set(value As SnmpV3EncryptionType)
                If _selectedEncMethods.ContainsKey(ObjectId) Then
                    _selectedEncMethods(ObjectId) = value
                Else
                    _selectedEncMethods.Add(ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("SelectedEncMethod")
            End Set
        End Property

        ''' <summary>
        ''' This returns True for every probe; unlike IsSnmpConfigured, it reads no settings.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(Nothing)>
        Public ReadOnly Property IsSyslogsConfigured As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' The port copies the config's TftpPort directly, without the ValueOrDefault step the
        ''' other ports use, and is 0 when the probe has no config.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(GetType(ProbeConfig))>
        Public Property TftpListeningPort As Decimal
            Get
                If _tftpListeningPorts.ContainsKey(ObjectId) Then
                    Return _tftpListeningPorts(ObjectId)
                Else
                    If depot.ProbeConfigs.ContainsKey(ObjectId) Then
                        _tftpListeningPorts.Add(ObjectId, depot.ProbeConfigs(ObjectId).TftpPort)
                    Else
                        _tftpListeningPorts.Add(ObjectId, 0)
                    End If
                    Return _tftpListeningPorts(ObjectId)
                End If
            End Get
            Set(value As Decimal)
                If _tftpListeningPorts.ContainsKey(ObjectId) Then
                    _tftpListeningPorts(ObjectId) = value
                Else
                    _tftpListeningPorts.Add(ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("TftpListeningPort")
            End Set
        End Property

        ''' <summary>
        ''' On first read, RegexToIpAddresses turns the config's TftpIpFilter into address text for
        ''' editing. The setter caches edited text unchanged, so the cache holds address text rather
        ''' than the config's stored form.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(GetType(ProbeConfig))>
        Public Property TftpIpFilter As String
            Get
                If _tftpIpFilters.ContainsKey(ObjectId) Then
                    Return _tftpIpFilters(ObjectId)
                Else
                    If depot.ProbeConfigs.ContainsKey(ObjectId) Then
                        _tftpIpFilters.Add(ObjectId, IpAddressRangeRegexConverter.RegexToIpAddresses(depot.ProbeConfigs(ObjectId).TftpIpFilter))
                    Else
                        _tftpIpFilters.Add(ObjectId, String.Empty)
                    End If
                    Return _tftpIpFilters(ObjectId)
                End If
            End Get
            Set(value As String)
                If _tftpIpFilters.ContainsKey(ObjectId) Then
                    _tftpIpFilters(ObjectId) = value
                Else
                    _tftpIpFilters.Add(ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("TftpIpFilter")
            End Set
        End Property

        ''' <summary>
        ''' The value is True only when the config's TFTPUpload equals 1. Any other number, such as
        ''' 0 or 2, reads as False, as does a missing config.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(GetType(ProbeConfig))>
        Public Property TftpAllowUpload As Boolean
            Get
                If _tftpAllowUploadStates.ContainsKey(ObjectId) Then
                    Return _tftpAllowUploadStates(ObjectId)
                Else
                    If depot.ProbeConfigs.ContainsKey(ObjectId) Then
                        _tftpAllowUploadStates.Add(ObjectId, depot.ProbeConfigs(ObjectId).TFTPUpload = 1)
                    Else
                        _tftpAllowUploadStates.Add(ObjectId, False)
                    End If
                    Return _tftpAllowUploadStates(ObjectId)
                End If
            End Get
            Set(value As Boolean)
                If _tftpAllowUploadStates.ContainsKey(ObjectId) Then
                    _tftpAllowUploadStates(ObjectId) = value
                Else
                    _tftpAllowUploadStates.Add(ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("TftpAllowUpload")
            End Set
        End Property

        ''' <summary>
        ''' The syslog port is seeded through ValueOrDefault with 0 as the fallback, and is also 0
        ''' when the probe has no config.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(GetType(ProbeConfig))>
        Public Property SyslogListeningPort As Decimal
            Get
                If _syslogListeningPorts.ContainsKey(ObjectId) Then
                    Return _syslogListeningPorts(ObjectId)
                Else
                    If depot.ProbeConfigs.ContainsKey(ObjectId) Then
                        _syslogListeningPorts.Add(ObjectId, Me.ValueOrDefault(Of Integer)(depot.ProbeConfigs(ObjectId).SyslogPort, 0))
                    Else
                        _syslogListeningPorts.Add(ObjectId, 0)
                    End If
                    Return _syslogListeningPorts(ObjectId)
                End If
            End Get
            Set(value As Decimal)
                If _syslogListeningPorts.ContainsKey(ObjectId) Then
                    _syslogListeningPorts(ObjectId) = value
                Else
                    _syslogListeningPorts.Add(ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("SyslogListeningPort")
            End Set
        End Property

        ''' <summary>
        ''' The config's SyslogIpFilter is converted to address text by RegexToIpAddresses on first
        ''' read, as TftpIpFilter is. The setter caches the edited text as given.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(GetType(ProbeConfig))>
        Public Property SyslogIpFilter As String
            Get
                If _syslogIpFilters.ContainsKey(ObjectId) Then
                    Return _syslogIpFilters(ObjectId)
                Else
                    If depot.ProbeConfigs.ContainsKey(ObjectId) Then
                        _syslogIpFilters.Add(ObjectId, IpAddressRangeRegexConverter.RegexToIpAddresses(depot.ProbeConfigs(ObjectId).SyslogIpFilter))
                    Else
                        _syslogIpFilters.Add(ObjectId, String.Empty)
                    End If
                    Return _syslogIpFilters(ObjectId)
                End If
            End Get
            Set(value As String)
                If _syslogIpFilters.ContainsKey(ObjectId) Then
                    _syslogIpFilters(ObjectId) = value
                Else
                    _syslogIpFilters.Add(ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("SyslogIpFilter")
            End Set
        End Property

        ''' <summary>
        ''' This getter never creates an entry. It returns Nothing until _networkDevices holds a
        ''' collection for this ObjectId, so bindings must cope with Nothing.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(Nothing)>
        Public ReadOnly Property NetworkDevices As System.Collections.ObjectModel.ObservableCollection(Of NetworkDeviceViewModel)
            Get
                If _networkDevices.ContainsKey(ObjectId) Then
                    Return _networkDevices(ObjectId)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' The found devices behave like NetworkDevices: Nothing until _foundDevices has an entry
        ''' for this ObjectId.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(Nothing)>
        Public ReadOnly Property FoundDevices As System.Collections.ObjectModel.ObservableCollection(Of FoundDeviceViewModel)
            Get
                If _foundDevices.ContainsKey(ObjectId) Then
                    Return _foundDevices(ObjectId)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' A new collection of eleven comparers is built on every read, so two reads never return
        ''' the same instance. The array's order is the order the bindings see.
        ''' </summary>
        Public ReadOnly Property Comparers As ObservableCollection(Of EvvaLinComparer.Comparers)
            Get
                Return New ObservableCollection(Of EvvaLinComparer.Comparers)(New EvvaLinComparer.Comparers() {EvvaLinComparer.Comparers.Equals, EvvaLinComparer.Comparers.NotEquals, EvvaLinComparer.Comparers.GreaterThan, EvvaLinComparer.Comparers.LessThan, EvvaLinComparer.Comparers.Contains, EvvaLinComparer.Comparers.Anything, EvvaLinComparer.Comparers.InSet, EvvaLinComparer.Comparers.Between, EvvaLinComparer.Comparers.NotContains, EvvaLinComparer.Comparers.RegexLike, EvvaLinComparer.Comparers.NotRegexLike})
            End Get
        End Property

        ''' <summary>
        ''' The trap acceptance criteria are read only from the per-object cache, and the property
        ''' returns Nothing when there is no entry for this ObjectId.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(Nothing)>
        Public ReadOnly Property SnmpTrapAcceptanceCriterias As System.Collections.ObjectModel.ObservableCollection(Of SnmpTrapAcceptanceCriteriaViewModel)
            Get
                If _snmpTrapAcceptanceCriterias.ContainsKey(ObjectId) Then
                    Return _snmpTrapAcceptanceCriterias(ObjectId)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' The received traps are read from the cache alone and are Nothing until a collection is
        ''' stored for the current ObjectId.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(Nothing)>
        Public ReadOnly Property ReceivedSnmpTraps As System.Collections.ObjectModel.ObservableCollection(Of ReceivedSnmpTrap)
            Get
                If _receivedSnmpTraps.ContainsKey(ObjectId) Then
                    Return _receivedSnmpTraps(ObjectId)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' The syslog monitors follow the same cache-only lookup and return Nothing when the
        ''' ObjectId has no entry.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(Nothing)>
        Public ReadOnly Property SyslogMonitors As System.Collections.ObjectModel.ObservableCollection(Of SyslogMonitorViewModel)
            Get
                If _syslogMonitors.ContainsKey(ObjectId) Then
                    Return _syslogMonitors(ObjectId)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' The received syslogs are cache-only as well, so the binding sees Nothing until an entry
        ''' exists for this ObjectId.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(Nothing)>
        Public ReadOnly Property ReceivedSyslogs As System.Collections.ObjectModel.ObservableCollection(Of ReceivedSyslogViewModel)
            Get
                If _receivedSyslogs.ContainsKey(ObjectId) Then
                    Return _receivedSyslogs(ObjectId)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' The file list is built by GetProbeFiles from the config's TFTPFiles value on first read
        ''' and cached per ObjectId; without a config an empty collection is cached. The property
        ''' has no setter, so files are added or removed through the returned collection.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(GetType(ProbeConfig))>
        Public ReadOnly Property ProbeFiles As ObservableCollection(Of MireVia.ComputerScreen.Classes.ElnoLinFileTargetObject)
            Get
                If _probeFiles.ContainsKey(ObjectId) Then
                    Return _probeFiles(ObjectId)
                Else
                    If depot.ProbeConfigs.ContainsKey(ObjectId) Then
                        _probeFiles.Add(ObjectId, GetProbeFiles(depot.ProbeConfigs(ObjectId).TFTPFiles))
                    Else

                        _probeFiles.Add(ObjectId, New ObservableCollection(Of MireVia.ComputerScreen.Classes.ElnoLinFileTargetObject))
                    End If
                    Return _probeFiles(ObjectId)
                End If
            End Get
        End Property

    End Class
End Namespace
