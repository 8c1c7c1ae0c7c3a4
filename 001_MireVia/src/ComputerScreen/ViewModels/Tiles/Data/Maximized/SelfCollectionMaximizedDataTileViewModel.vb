' Backs the maximized self-collection tile for a computer. It lets the user pick a probe
' collection template and, if they choose, override the location's SNMP settings with a version, a
' community name or v3 credentials. Every editable value lives in a dictionary keyed by ObjectId.
' These are filled lazily by parsing a pipe-delimited community string, which SetProperties
' decrypts from the computer model and caches, so edits for one computer survive while another is
' shown. Setters write the entry for the current computer and flag pending changes, which enables
' both commands. Saving checks the required fields and publishes a ChangeSelfCollectionMessage,
' while cancelling asks the user, drops every cache for the computer and reloads.
Imports System.Collections.ObjectModel
Imports System.Reflection
Imports System.Windows.Input
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports EvvaLinCommon
Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.Localization
Imports MireVia.MessagingService
Imports MireVia.MessagingService.InternalCommands.Computer

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized
    Partial Public Class SelfCollectionMaximizedDataTileViewModel
        Inherits ComputerScreenMaximizedDataTileViewModelBase

        ''' <summary>
        ''' Filled once by SetProperties from the data layer and shared by all computers. It stays
        ''' Nothing when that query fails; SelectedTemplate then yields Nothing and AttemptSave
        ''' refuses to save.
        ''' </summary>
        Private _probeCollectionTemplates As ObservableCollection(Of ProbeCollectionTemplateViewModel)
        ''' <summary>
        ''' Decrypted community string for each computer id, the one source every getter parses when
        ''' it has no value of its own. A missing id means decryption has not run or failed, and the
        ''' getters return their defaults.
        ''' </summary>
        <DataTileBackingField>
        Private _communityStrings As IDictionary(Of Integer, String) = New Dictionary(Of Integer, String)
        ''' <summary>
        ''' Created on the first read of Snmp3AuthTypes and reused after that.
        ''' </summary>
        Private _snmp3AuthTypes As ObservableCollection(Of SnmpV3AuthType)
        Private _snmp3EncryptionTypes As ObservableCollection(Of SnmpV3EncryptionType)
        Private _snmpVersions As ObservableCollection(Of SnmpVersion)
        ''' <summary>
        ''' The view starts on the settings page; each flag keeps whatever value the view sets.
        ''' </summary>
        Private _isSettingsSelected As Boolean = True
        Private _isObjectsSelected As Boolean = False

        ''' <summary>
        ''' Object list for each computer id, built by GetObjects in SetProperties and replaced only
        ''' when getNewData is True.
        ''' </summary>
        <DataTileBackingField>
        Private _objects As IDictionary(Of Integer, ObservableCollection(Of SelfCollectionObjectViewModel)) = New Dictionary(Of Integer, ObservableCollection(Of SelfCollectionObjectViewModel))()
        ''' <summary>
        ''' In these dictionaries, a present key means the getter returns the stored value and no
        ''' longer parses the community string. CancelAction removes the keys so the values are
        ''' derived again.
        ''' </summary>
        <DataTileBackingField>
        Private _overrideLocationSettingsStates As IDictionary(Of Integer, Boolean) = New Dictionary(Of Integer, Boolean)()
        ''' <summary>
        ''' Holds a derived or edited community name. It is only derived while the version is not
        ''' v3.
        ''' </summary>
        <DataTileBackingField>
        Private _communityNames As IDictionary(Of Integer, String) = New Dictionary(Of Integer, String)()
        ''' <summary>
        ''' Holds the chosen template for each computer; its first entry comes from
        ''' GeneralComputerInfo or from the head of the template list.
        ''' </summary>
        <DataTileBackingField>
        Private _selectedTemplates As IDictionary(Of Integer, ProbeCollectionTemplateViewModel) = New Dictionary(Of Integer, ProbeCollectionTemplateViewModel)()
        <DataTileBackingField>
        Private _selectedVersions As IDictionary(Of Integer, SnmpVersion) = New Dictionary(Of Integer, SnmpVersion)()
        <DataTileBackingField>
        Private _selectedAuthTypes As IDictionary(Of Integer, SnmpV3AuthType) = New Dictionary(Of Integer, SnmpV3AuthType)()
        <DataTileBackingField>
        Private _selectedEncryptionTypes As IDictionary(Of Integer, SnmpV3EncryptionType) = New Dictionary(Of Integer, SnmpV3EncryptionType)()
        <DataTileBackingField>
        Private _snmp3Users As IDictionary(Of Integer, String) = New Dictionary(Of Integer, String)()
        <DataTileBackingField>
        Private _snmp3AuthPasses As IDictionary(Of Integer, String) = New Dictionary(Of Integer, String)()
        <DataTileBackingField>
        Private _snmp3EncPasses As IDictionary(Of Integer, String) = New Dictionary(Of Integer, String)()

        ''' <summary>
        ''' Display item for the template picker. ToString returns Name, so a control with no item
        ''' template shows the name.
        ''' </summary>
        Public Class ProbeCollectionTemplateViewModel
            ''' <summary>
            ''' GetProbeCollectionTemplates uses -1 for the disable entry and 0 for the
            ''' default-templates entry; every other id comes from the data layer.
            ''' </summary>
            Public Property Id As Integer
            Public Property Name As String

            Public Overrides Function ToString() As String
                Return Name
            End Function
        End Class

        ''' <summary>
        ''' Dependencies go straight to the base class; no data is read until SetProperties runs.
        ''' </summary>
        Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

        ''' <summary>
        ''' Has no setter, so SetProperties raises this property's change notification by name after
        ''' it fills the field.
        ''' </summary>
        Public ReadOnly Property ProbeCollectionTemplates As ObservableCollection(Of ProbeCollectionTemplateViewModel)
            Get
                Return _probeCollectionTemplates
            End Get
        End Property

        ''' <summary>
        ''' Returns the same dictionary instance as _communityStrings, so an Add made through this
        ''' accessor fills that field.
        ''' </summary>
        Private ReadOnly Property CommunityStrings As IDictionary(Of Integer, String)
            Get
                Return _communityStrings
            End Get
        End Property

        Public ReadOnly Property Snmp3AuthTypes As ObservableCollection(Of SnmpV3AuthType)
            Get
                ' Only MD5 and SHA1 are offered, in that order.
                If _snmp3AuthTypes Is Nothing Then
                    _snmp3AuthTypes = New ObservableCollection(Of SnmpV3AuthType)(New SnmpV3AuthType() {
                            SnmpV3AuthType.MD5,
                            SnmpV3AuthType.SHA1
                        })
                End If
                Return _snmp3AuthTypes
            End Get
        End Property

        Public Property IsSettingsSelected As Boolean
            Get
                Return _isSettingsSelected
            End Get
            Set(value As Boolean)
                SetProperty(_isSettingsSelected, value, "IsSettingsSelected")
            End Set
        End Property

        Public Property IsObjectsSelected As Boolean
            Get
                Return _isObjectsSelected
            End Get
            Set(value As Boolean)
                SetProperty(_isObjectsSelected, value, "IsObjectsSelected")
            End Set
        End Property

        <DataboundViewProperty(Nothing)>
        Public ReadOnly Property Objects As ObservableCollection(Of SelfCollectionObjectViewModel)
            Get
                ' Nothing until SetProperties has built the list for the current ObjectId.
                If _objects.ContainsKey(ObjectId) Then
                    Return _objects(ObjectId)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        <DataboundViewProperty(Nothing)>
        Public Property OverrideLocationSettings As Boolean
            Get
                ' Read order: the stored edit first, then a value derived from the community
                ' string, otherwise False. The False default is not cached, so a later successful
                ' load can still derive the real state.
                If _overrideLocationSettingsStates.ContainsKey(ObjectId) Then
                    Return _overrideLocationSettingsStates(ObjectId)
                ElseIf CommunityStrings.ContainsKey(ObjectId) Then
                    ' The derived value is cached, so later reads skip the parse even if the
                    ' community string is reloaded. CancelAction clears it.
                    _overrideLocationSettingsStates.Add(ObjectId, GetOverrideLocationSettingsState(CommunityStrings(ObjectId)))
                    Return _overrideLocationSettingsStates(ObjectId)
                Else
                    Return False
                End If
            End Get
            Set(value As Boolean)
                ' Every setter in this class follows the same pattern: overwrite or add the entry
                ' for ObjectId, then mark pending changes so CanSaveOrCancel enables Save and
                ' Cancel.
                If _overrideLocationSettingsStates.ContainsKey(ObjectId) Then
                    _overrideLocationSettingsStates(ObjectId) = value
                Else
                    _overrideLocationSettingsStates.Add(ObjectId, value)
                End If

                MarkPendingChangesAction(True)
            End Set
        End Property

        <DataboundViewProperty(Nothing)>
        Public Property CommunityName As String
            Get
                If _communityNames.ContainsKey(ObjectId) Then
                    Return _communityNames(ObjectId)
                ElseIf CommunityStrings.ContainsKey(ObjectId) AndAlso SelectedVersion <> SnmpVersion.v3 Then
                    _communityNames.Add(ObjectId, GetCommunityName(CommunityStrings(ObjectId)))
                    Return _communityNames(ObjectId)
                Else
                    Return Nothing
                End If
            End Get
            Set(value As String)
                If _communityNames.ContainsKey(ObjectId) Then
                    _communityNames(ObjectId) = value
                Else
                    _communityNames.Add(ObjectId, value)
                End If

                MarkPendingChangesAction(True)
            End Set
        End Property

        <DataboundViewProperty(Nothing)>
        Public Property SelectedTemplate As ProbeCollectionTemplateViewModel
            Get
                If _selectedTemplates.ContainsKey(ObjectId) Then
                    Return _selectedTemplates(ObjectId)
                ElseIf ProbeCollectionTemplates IsNot Nothing Then
                    ' Default choice: the template whose Id equals the one stored on
                    ' GeneralComputerInfo, so a stored 0 selects the default-templates entry. If
                    ' nothing matches, First returns the head of the list, which is the Id -1
                    ' disable entry when the list loaded normally.
                    Dim template = ProbeCollectionTemplates.FirstOrDefault(Function(t) t.Id = GeneralComputerInfo.ComputerSnmpCollectionTemplate)
                    If template IsNot Nothing Then
                        _selectedTemplates.Add(ObjectId, template)
                    Else
                        _selectedTemplates.Add(ObjectId, ProbeCollectionTemplates.First)
                    End If

                    Return _selectedTemplates(ObjectId)
                Else
                    ' Nothing only when the templates failed to load; AttemptSave then returns
                    ' False.
                    Return Nothing
                End If
            End Get
            Set(value As ProbeCollectionTemplateViewModel)
                If _selectedTemplates.ContainsKey(ObjectId) Then
                    _selectedTemplates(ObjectId) = value
                Else
                    _selectedTemplates.Add(ObjectId, value)
                End If

                MarkPendingChangesAction(True)
            End Set
        End Property

        <DataboundViewProperty(Nothing)>
        Public Property SelectedVersion As SnmpVersion
            Get
                If _selectedVersions.ContainsKey(ObjectId) Then
                    Return _selectedVersions(ObjectId)
                ElseIf CommunityStrings.ContainsKey(ObjectId) Then
                    ' Field 0 of the community string is the version as an integer. For example, a
                    ' string starting with 1| casts 1 to SnmpVersion.
                    _selectedVersions.Add(ObjectId, GetSelectedSnmpVersion(CommunityStrings(ObjectId)))
                    Return _selectedVersions(ObjectId)
                Else
                    ' With no community string the default is v1. It is not cached, so the real
                    ' version can be derived once the string is loaded.
                    Return SnmpVersion.v1
                End If
            End Get
            Set(value As SnmpVersion)
                If _selectedVersions.ContainsKey(ObjectId) Then
                    _selectedVersions(ObjectId) = value
                Else
                    _selectedVersions.Add(ObjectId, value)
                End If

                MarkPendingChangesAction(True)
                ' The version decides which inputs apply, so the bindings on these two names are
                ' told to read their values again.
                NotifyPropertyChanged("CanChangeSnmp3Settings")
                NotifyPropertyChanged("CanChangeCommunityName")
            End Set
        End Property

        <DataboundViewProperty(Nothing)>
        Public Property SelectedAuthType As SnmpV3AuthType
            Get
                If _selectedAuthTypes.ContainsKey(ObjectId) Then
                    Return _selectedAuthTypes(ObjectId)
                ElseIf CommunityStrings.ContainsKey(ObjectId) AndAlso SelectedVersion = SnmpVersion.v3 Then
                    _selectedAuthTypes.Add(ObjectId, GetSelectedAuthType(CommunityStrings(ObjectId)))
                    Return _selectedAuthTypes(ObjectId)
                Else
                    ' MD5 is the default and also the first entry in Snmp3AuthTypes.
                    Return SnmpV3AuthType.MD5
                End If
            End Get
            Set(value As SnmpV3AuthType)
                If _selectedAuthTypes.ContainsKey(ObjectId) Then
                    _selectedAuthTypes(ObjectId) = value
                Else
                    _selectedAuthTypes.Add(ObjectId, value)
                End If

                MarkPendingChangesAction(True)
            End Set
        End Property

        <DataboundViewProperty(Nothing)>
        Public Property SelectedEncryptionType As SnmpV3EncryptionType
            Get
                If _selectedEncryptionTypes.ContainsKey(ObjectId) Then
                    Return _selectedEncryptionTypes(ObjectId)
                ElseIf CommunityStrings.ContainsKey(ObjectId) AndAlso SelectedVersion = SnmpVersion.v3 Then
                    _selectedEncryptionTypes.Add(ObjectId, GetSelectedEncryptionType(CommunityStrings(ObjectId)))
                    Return _selectedEncryptionTypes(ObjectId)
                Else
                    ' NONE when there is no v3 string to parse.
                    Return SnmpV3EncryptionType.NONE
                End If
            End Get
            Set(value As SnmpV3EncryptionType)
                If _selectedEncryptionTypes.ContainsKey(ObjectId) Then
                    _selectedEncryptionTypes(ObjectId) = value
                Else
                    _selectedEncryptionTypes.Add(ObjectId, value)
                End If

                MarkPendingChangesAction(True)
            End Set
        End Property

        <DataboundViewProperty(Nothing)>
        Public Property Snmp3User As String
            Get
                If _snmp3Users.ContainsKey(ObjectId) Then
                    Return _snmp3Users(ObjectId)
                ElseIf CommunityStrings.ContainsKey(ObjectId) AndAlso SelectedVersion = SnmpVersion.v3 Then
                    _snmp3Users.Add(ObjectId, GetSnmp3User(CommunityStrings(ObjectId)))
                    Return _snmp3Users(ObjectId)
                Else
                    Return Nothing
                End If
            End Get
            Set(value As String)
                If _snmp3Users.ContainsKey(ObjectId) Then
                    _snmp3Users(ObjectId) = value
                Else
                    _snmp3Users.Add(ObjectId, value)
                End If

                MarkPendingChangesAction(True)
            End Set
        End Property

        <DataboundViewProperty(Nothing)>
        Public Property Snmp3AuthPass As String
            Get
                If _snmp3AuthPasses.ContainsKey(ObjectId) Then
                    Return _snmp3AuthPasses(ObjectId)
                ElseIf CommunityStrings.ContainsKey(ObjectId) AndAlso SelectedVersion = SnmpVersion.v3 Then
                    _snmp3AuthPasses.Add(ObjectId, GetAuthPassword(CommunityStrings(ObjectId)))
                    Return _snmp3AuthPasses(ObjectId)
                Else
                    Return Nothing
                End If
            End Get
            Set(value As String)
                If _snmp3AuthPasses.ContainsKey(ObjectId) Then
                    _snmp3AuthPasses(ObjectId) = value
                Else
                    _snmp3AuthPasses.Add(ObjectId, value)
                End If

                NotifyPropertyChanged("Snmp3AuthPass")
                MarkPendingChangesAction(True)
            End Set
        End Property

        <DataboundViewProperty(Nothing)>
        Public Property Snmp3EncPass As String
            Get
                If _snmp3EncPasses.ContainsKey(ObjectId) Then
                    Return _snmp3EncPasses(ObjectId)
                ElseIf CommunityStrings.ContainsKey(ObjectId) AndAlso SelectedVersion = SnmpVersion.v3 Then
                    _snmp3EncPasses.Add(ObjectId, GetEncryptionPassword(CommunityStrings(ObjectId)))
                    Return _snmp3EncPasses(ObjectId)
                Else
                    Return Nothing
                End If
            End Get
            Set(value As String)
                If _snmp3EncPasses.ContainsKey(ObjectId) Then
                    _snmp3EncPasses(ObjectId) = value
                Else
                    _snmp3EncPasses.Add(ObjectId, value)
                End If

                NotifyPropertyChanged("Snmp3EncPass")
                MarkPendingChangesAction(True)
            End Set
        End Property

        Public Enum SelfCollectionPage
            Settings
            Objects
        End Enum

        ''' <summary>
        ''' The canExecute delegate ties the command to HasPendingChanges, so Save stays disabled
        ''' until a setter calls MarkPendingChangesAction(True).
        ''' </summary>
        Private _saveChangesCommand As ICommand = New RelayCommand(AddressOf SaveAction, AddressOf CanSaveOrCancel, Nothing, False, Nothing)
        Public Overrides ReadOnly Property SaveChangesCommand As ICommand
            Get
                Return _saveChangesCommand
            End Get
        End Property

        ''' <summary>
        ''' A False result from AttemptSave and any thrown exception both end in the same localized
        ''' error dialog. The pending flag stays set in both cases, so the user can still retry or
        ''' cancel.
        ''' </summary>
        Private Sub SaveAction(param As Object)
            Try
                If AttemptSave() Then
                    MarkPendingChangesAction(False)
                Else
                    DialogService.ShowDialog(LocalizationService.Instance.GetString("SelfCollectionTile", "SaveErrorMessage", True), LocalizationService.Instance.GetString("Global", "Error", True), IxbeDor.Services.IDialogService.DialogButtons.Ok, Nothing)
                End If
            Catch ex As Exception
                DialogService.ShowDialog(LocalizationService.Instance.GetString("SelfCollectionTile", "SaveErrorMessage", True), LocalizationService.Instance.GetString("Global", "Error", True), IxbeDor.Services.IDialogService.DialogButtons.Ok, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' Shares CanSaveOrCancel with Save, so the two commands are enabled and disabled together.
        ''' </summary>
        Private _cancelChangesCommand As ICommand = New RelayCommand(AddressOf CancelAction, AddressOf CanSaveOrCancel, Nothing, False, Nothing)
        Public Overrides ReadOnly Property CancelChangesCommand As ICommand
            Get
                Return _cancelChangesCommand
            End Get
        End Property

        Private Function CanSaveOrCancel(param As Object) As Boolean
            Return HasPendingChanges
        End Function

        ''' <summary>
        ''' An override is assumed whenever the computer carries its own community string. A null or
        ''' empty string gives False.
        ''' </summary>
        Private Function GetOverrideLocationSettingsState(community As String) As Boolean
            Return Not String.IsNullOrEmpty(community)
        End Function

        ''' <summary>
        ''' Decodes field 1. Any failure, such as a string with no pipe where index 1 is out of
        ''' range, returns String.Empty instead of Nothing, and unlike the other parsers nothing is
        ''' logged.
        ''' </summary>
        Private Function GetCommunityName(community As String) As String
            Try
                Return StringUtilities.EvvaLinStringDecode(community.Split("|"c)(1))
            Catch ex As Exception
                Return String.Empty
            End Try
        End Function

        ''' <summary>
        ''' Field layout read by these parsers: 0 is the version, 1 the community name or v3 user, 2
        ''' the encryption type, 3 the encryption password, 4 the auth type and 5 the auth password.
        ''' Each parser catches its own failure, logs it with the computer id and returns a
        ''' fallback, so one bad field does not block the others.
        ''' </summary>
        Private Function GetSelectedSnmpVersion(community As String) As SnmpVersion
            Try
                Return CType(Integer.Parse(community.Split("|"c)(0)), SnmpVersion)
            Catch ex As Exception
                LogEvent($"Computer Screen: Self Collection: Maximized: {MethodBase.GetCurrentMethod().Name}: Computer {ObjectId}: {ex.Message}")
                Return SnmpVersion.v1
            End Try
        End Function

        ''' <summary>
        ''' Shares field 1 with GetCommunityName; which one runs depends on the version. Returns
        ''' Nothing on failure.
        ''' </summary>
        Private Function GetSnmp3User(community As String) As String
            Try
                Return StringUtilities.EvvaLinStringDecode(community.Split("|"c)(1))
            Catch ex As Exception
                LogEvent($"Computer Screen: Self Collection: Maximized: {MethodBase.GetCurrentMethod().Name}: Computer {ObjectId}: {ex.Message}")
                Return Nothing
            End Try
        End Function

        Private Function GetSelectedEncryptionType(community As String) As SnmpV3EncryptionType
            Try
                ' For a string of a|b|1, this casts 1 to SnmpV3EncryptionType. A string with only
                ' two fields throws at index 2, and NONE is returned.
                Return CType(Integer.Parse(community.Split("|"c)(2)), SnmpV3EncryptionType)
            Catch ex As Exception
                LogEvent($"Computer Screen: Self Collection: Maximized: {MethodBase.GetCurrentMethod().Name}: Computer {ObjectId}: {ex.Message}")
                Return SnmpV3EncryptionType.NONE
            End Try
        End Function

        Private Function GetEncryptionPassword(community As String) As String
            Try
                ' Decoded text from field 3. A failure returns Nothing, which AttemptSave treats
                ' as missing.
                Return StringUtilities.EvvaLinStringDecode(community.Split("|"c)(3))
            Catch ex As Exception
                LogEvent($"Computer Screen: Self Collection: Maximized: {MethodBase.GetCurrentMethod().Name}: Computer {ObjectId}: {ex.Message}")
                Return Nothing
            End Try
        End Function

        Private Function GetSelectedAuthType(community As String) As SnmpV3AuthType
            Try
                ' Integer parse of field 4. A non-numeric value or a missing field falls back to
                ' MD5.
                Return CType(Integer.Parse(community.Split("|"c)(4)), SnmpV3AuthType)
            Catch ex As Exception
                LogEvent($"Computer Screen: Self Collection: Maximized: {MethodBase.GetCurrentMethod().Name}: Computer {ObjectId}: {ex.Message}")
                Return SnmpV3AuthType.MD5
            End Try
        End Function

        Private Function GetAuthPassword(community As String) As String
            Try
                ' Field 5 is the last field read. A string with fewer than six fields returns
                ' Nothing here.
                Return StringUtilities.EvvaLinStringDecode(community.Split("|"c)(5))
            Catch ex As Exception
                LogEvent($"Computer Screen: Self Collection: Maximized: {MethodBase.GetCurrentMethod().Name}: Computer {ObjectId}: {ex.Message}")
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Returns False when a required value is missing, and callers turn that into an error
        ''' dialog. True only means a message was published.
        ''' </summary>
        Private Function AttemptSave() As Boolean
            If SelectedTemplate Is Nothing Then
                Return False
            End If
            ' The base message carries just the computer id and template id. The branches below
            ' add the SNMP details when the user overrides.
            Dim changeSelfCollectionMessage As New ChangeSelfCollectionMessage(ObjectId, SelectedTemplate.Id)

            ' If not overriding location settings, queue message and save
            If Not OverrideLocationSettings Then
                ' Without an override only the template choice is sent. The message's SNMP fields
                ' keep whatever values ChangeSelfCollectionMessage starts with.
                MessagingService.Publish(changeSelfCollectionMessage)
            ElseIf SelectedVersion = SnmpVersion.v3 Then
                ' All three v3 strings must be non-empty, including the encryption password
                ' whatever SelectedEncryptionType is. For example, user u, auth pass a and an
                ' empty encryption pass returns False, and nothing is published.
                If {Snmp3User, Snmp3AuthPass, Snmp3EncPass}.Any(Function(s) String.IsNullOrEmpty(s)) Then
                    Return False
                End If

                changeSelfCollectionMessage.Version = SelectedVersion
                changeSelfCollectionMessage.User = Snmp3User
                changeSelfCollectionMessage.AuthPass = Snmp3AuthPass
                changeSelfCollectionMessage.EncryptionPass = Snmp3EncPass
                changeSelfCollectionMessage.AuthType = SelectedAuthType
                changeSelfCollectionMessage.EncryptionType = SelectedEncryptionType
                ' This evaluates to False, because the branch runs only while overriding.
                changeSelfCollectionMessage.UseLocationSettings = Not OverrideLocationSettings

                MessagingService.Publish(changeSelfCollectionMessage)
            Else
                ' Any version other than v3 needs only a non-empty community name.
                If String.IsNullOrEmpty(CommunityName) Then
                    Return False
                End If

                changeSelfCollectionMessage.Version = SelectedVersion
                changeSelfCollectionMessage.UseLocationSettings = Not OverrideLocationSettings
                changeSelfCollectionMessage.CommunityName = CommunityName

                MessagingService.Publish(changeSelfCollectionMessage)
            End If

            Return True
        End Function

        ''' <summary>
        ''' Returns True when the edits may be discarded: nothing is pending, the user chose Yes and
        ''' the save succeeded, or the user chose No. Cancel or a failed save returns False and
        ''' keeps the edits.
        ''' </summary>
        Private Function AttemptCancel() As Boolean
            If HasPendingChanges = False Then
                Return True
            End If

            ' A Yes/No/Cancel prompt built from two localized strings separated by a blank line.
            Dim actionResult = DialogService.ShowDialog(LocalizationService.Instance.GetString("SelfCollectionTile", "SaveMessage", True) & Environment.NewLine & Environment.NewLine & LocalizationService.Instance.GetString("SelfCollectionTile", "SaveMessageWarning", True), LocalizationService.Instance.GetString("Global", "SaveChanges", True), IxbeDor.Services.IDialogService.DialogButtons.YesNoCancel, Nothing)
            If actionResult = IxbeDor.Services.IDialogService.DialogResult.Yes Then
                If AttemptSave() Then
                    Return True
                Else
                    DialogService.ShowDialog(LocalizationService.Instance.GetString("SelfCollectionTile", "SaveErrorMessage", True), LocalizationService.Instance.GetString("Global", "Error", True), IxbeDor.Services.IDialogService.DialogButtons.Ok, Nothing)
                    Return False
                End If
            ElseIf actionResult = IxbeDor.Services.IDialogService.DialogResult.No Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Declared Async Sub so it can serve as a command handler that awaits Load. The command
        ''' returns before the reload finishes.
        ''' </summary>
        Private Async Sub CancelAction(param As Object)
            If AttemptCancel() Then
                Dim communityString = CommunityStrings
                ' Each per-computer cache is dropped, including the decrypted community string.
                ' The next load decrypts it again, and the getters derive their values from stored
                ' data instead of the discarded edits.
                UtilityMethods.TryRemove(communityString, ObjectId)
                UtilityMethods.TryRemove(_overrideLocationSettingsStates, ObjectId)
                UtilityMethods.TryRemove(_communityStrings, ObjectId)
                UtilityMethods.TryRemove(_communityNames, ObjectId)
                UtilityMethods.TryRemove(_selectedVersions, ObjectId)
                UtilityMethods.TryRemove(_selectedTemplates, ObjectId)
                UtilityMethods.TryRemove(_selectedAuthTypes, ObjectId)
                UtilityMethods.TryRemove(_selectedEncryptionTypes, ObjectId)
                UtilityMethods.TryRemove(_snmp3Users, ObjectId)
                UtilityMethods.TryRemove(_snmp3AuthPasses, ObjectId)
                UtilityMethods.TryRemove(_snmp3EncPasses, ObjectId)

                ' The pending flag is cleared before the reload, so both commands disable at once.
                MarkPendingChangesAction(False)
                Await Load(False, False)
            End If
        End Sub

        ''' <summary>
        ''' Templates are sorted by name and then two fixed entries are placed on top: Id -1 for
        ''' disabling at index 0 and Id 0 for default templates at index 1. On any failure the error
        ''' is logged and Nothing is returned.
        ''' </summary>
        Private Async Function GetProbeCollectionTemplates(uow As IUnitOfWork) As Task(Of ObservableCollection(Of ProbeCollectionTemplateViewModel))
            Dim templateOption As ObservableCollection(Of ProbeCollectionTemplateViewModel) = Nothing
            Try
                Dim templates = (Await uow.ProbeCollectionTemplates.GetComputerTargetedTemplates()) _
                    .OrderBy(Function(t) t.TemplateName) _
                    .Select(Function(t) New ProbeCollectionTemplateViewModel() With {.Id = t.Id, .Name = t.TemplateName}) _
                    .ToList()

                templateOption = New ObservableCollection(Of ProbeCollectionTemplateViewModel)(templates)
                templateOption.Insert(0, New ProbeCollectionTemplateViewModel() With {.Id = -1, .Name = "<Disable Collection>"})
                templateOption.Insert(1, New ProbeCollectionTemplateViewModel() With {.Id = 0, .Name = "<Use Default Template(s)>"})
            Catch ex As Exception
                LogEvent($"Computer Screen: Self Collection: Maximized: {MethodBase.GetCurrentMethod().Name}: Computer {ObjectId}: {ex.Message}")
            End Try

            Return templateOption
        End Function

        ''' <summary>
        ''' Runs on each data refresh. It stamps DataAccessDate, loads the templates once, makes
        ''' sure a decrypted community string is cached for the current computer and builds that
        ''' computer's object list. An exception is logged, and the Finally block still raises the
        ''' view notifications so the bindings pick up what did load.
        ''' </summary>
        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
            DataAccessDate = DateTime.Now
            Try
                Dim uow As IUnitOfWork = GetUnitOfWork()
                ' A failed template load leaves the field Nothing, so the next call tries again.
                If _probeCollectionTemplates Is Nothing Then
                    _probeCollectionTemplates = Await GetProbeCollectionTemplates(uow)
                    NotifyPropertyChanged("ProbeCollectionTemplates")
                End If

                Dim computerModel As EvvaLin.Data.Access.Models.Computer = Nothing
                ' Decrypted only on the first visit to a computer or after CancelAction removed
                ' the entry. Later refreshes reuse the cached copy even when getNewData is True.
                If Not CommunityStrings.ContainsKey(ObjectId) Then
                    ' Depot's cache is checked first; on a miss the computer is refreshed and
                    ' looked up a second time.
                    If Not Depot.Computers.TryGetValue(ObjectId, computerModel) Then
                        Await Depot.RefreshComputerAsync(ObjectId, False)
                        Depot.Computers.TryGetValue(ObjectId, computerModel)
                    End If

                    Try
                        ' If the computer is still not found, computerModel is Nothing and this
                        ' access throws. The inner Catch logs it and adds no entry, so the getters
                        ' use their defaults and the next call tries again.
                        Dim community = EvvaLinHash.Decrypt(computerModel.SNMPCommunity, "", "YOUR_DECRYPTION_KEY")
                        CommunityStrings.Add(ObjectId, community)
                    Catch ex As Exception
                        LogEvent($"Computer Screen: Self Collection: Maximized: {MethodBase.GetCurrentMethod().Name}: Computer {ObjectId}: {ex.Message}")
                    End Try
                End If

                ' The object list is built once per computer and rebuilt only when getNewData is
                ' True.
                If Not _objects.ContainsKey(ObjectId) Then
                    _objects.Add(ObjectId, GetObjects(uow))
                ElseIf getNewData Then
                    _objects(ObjectId) = GetObjects(uow)
                End If
            Catch ex As Exception
                UtilityMethods.LogException("SelfCollectionMaximizedTile.SetProperties", ex, False)
            Finally
                ' Runs after both success and failure, so the bound properties are always re-read.
                NotifyViewPropertiesChanged()
            End Try
        End Function
    End Class
End Namespace
