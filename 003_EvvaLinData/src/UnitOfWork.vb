Imports EvvaLin.Data.Interfaces.Repositories
Imports EvvaLin.Data.Interfaces
Imports EvvaLin.Data.Models

''' <summary>
''' Every repository handed out here shares one MySQLDBContext, so edits made through any of them
''' are tracked together and written in a single SaveChanges call by CommitChanges. This object owns
''' that context and disposes it in Dispose, which leaves every repository it created unusable.
''' </summary>
Public Class UnitOfWork
    Implements Interfaces.IUnitOfWork

    ''' <summary>
    ''' Each repository field stays Nothing until its property is first read. After that, the same
    ''' instance is returned for the life of this object, so state a repository keeps is shared by
    ''' all callers of that property.
    ''' </summary>
    Private _contactPasswordTokens As IContactPasswordTokenRepository
    ''' <summary>
    ''' Fields declared as IRepository(Of T) are filled with GenericRepository(Of T) by their
    ''' getters. The exceptions are the Monitors and Hotfixes fields, which receive their own
    ''' repository classes. Fields declared with a named interface receive that interface's specific
    ''' class.
    ''' </summary>
    Private _pendingScripts As IRepository(Of PendingScript)
    Private _runningScripts As IRepository(Of RunningScript)
    ''' <summary>
    ''' Holds the repository for the h_scripts entity, which ScriptHistories hands out, so the
    ''' field, property and type names all differ.
    ''' </summary>
    Private _scriptHistories As IRepository(Of h_scripts)
    Private _permissions As IRepository(Of Permission)
    Private _networkDrives As IRepository(Of NetworkDrive)
    Private _defragmentationItems As IRepository(Of Defragmentation)
    Private _services As IRepository(Of Service)
    Private _processDefinitions As IRepository(Of ProcessDefinition)
    Private _processes As IRepository(Of Process)
    Private _printers As IRepository(Of Printer)
    Private _autoStartups As IRepository(Of AutoStartup)
    Private _locations As IRepository(Of Location)
    Private _computers As IRepository(Of Computer)
    ''' <summary>
    ''' Typed as the generic interface, yet its getter, Monitors, assigns a MonitorsRepository into
    ''' it.
    ''' </summary>
    Private _remoteMonitors As IRepository(Of Monitor)
    ''' <summary>
    ''' Specialized repositories like this one are built from the same two arguments as the generic
    ''' ones: the shared context and the permissions object.
    ''' </summary>
    Private _users As IUsersRepository
    Private _clients As IRepository(Of Client)
    Private _userclasses As IUserclassesRepository
    Private _tickets As IRepository(Of Ticket)
    Private _ticketData As IRepository(Of TicketData)
    Private _plugins As IPluginsRepository
    Private _ltProperties As ILtPropertiesRepository
    Private _userProperties As IUserPropertiesRepository
    ''' <summary>
    ''' ScriptStat is a different entity type from ScriptState on the next line. The two fields
    ''' differ by one letter and must stay paired with their own getters.
    ''' </summary>
    Private _scriptStats As IRepository(Of ScriptStat)
    Private _scriptStates As IRepository(Of ScriptState)
    Private _extraFieldData As IExtraFieldDataRepository
    Private _extraField As IRepository(Of ExtraField)
    Private _commands As IRepository(Of Command)
    Private _contacts As IContactsRepository
    Private _mobileConfigs As IMobileConfigRepository
    Private _reports As IRepository(Of Report)
    Private _userSec As IUserSecRepository
    Private _masterGroups As IRepository(Of MasterGroup)
    Private _timeSlips As IRepository(Of TimeSlip)
    Private _ticketPriorities As IRepository(Of TicketPriority)
    Private _ticketStatuses As IRepository(Of TicketStatus)
    ''' <summary>
    ''' Qualified with the full model namespace, as the Timers property is, so the field and that
    ''' property name one and the same Timer type.
    ''' </summary>
    Private _timers As IRepository(Of EvvaLin.Data.Models.Timer)
    Private _timeCategories As IRepository(Of TimeCategory)
    Private _remoteCommands As IRepository(Of RemoteCommand)
    Private _drives As IRepository(Of Drive)
    ''' <summary>
    ''' Software is the first getter in the class and uses the specialized SoftwareRepository rather
    ''' than the generic one.
    ''' </summary>
    Private _software As ISoftwareRepository
    Private _alerts As IRepository(Of Alert)
    Private _hotfixes As IRepository(Of Hotfix)
    Private _currentScripts As ICurrentScriptsRepository
    Private _scriptFolders As IRepository(Of ScriptFolder)
    Private _scheduledScripts As IRepository(Of ScheduledScript)
    Private _configs As IConfigRepository
    Private _webControlCenterProperties As IWebControlCenterPropertiesRepository
    Private _fileLibrary As IRepository(Of FileLibraryFile)
    Private _reportFolders As IRepository(Of ReportFolder)
    Private _productKeys As IRepository(Of ProductKey)
    Private _virusScanners As IRepository(Of VirusScanner)
    Private _computerRoleDefinitions As IRepository(Of ComputerRoleDefinition)
    Private _roleDefinitions As IRepository(Of RoleDefinition)
    Private _eventLogs As IRepository(Of EventLog)
    Private _passwords As IPasswordRepository
    Private _outGoingEmails As IOutGoingEmailsRepository
    Private _workspaces As IWorkspacesRepository
    Private _workspacePermissions As IWorkspacePermissionsRepository
    Private _workspaceDataTileRelations As IWorkspaceDataTileRelationsRepository
    ''' <summary>
    ''' The interface is spelled with Blacklist, while the class assigned in AutoServicesBlackList
    ''' is AutoServiceBlackListRepository. Renaming either must keep the pairing intact.
    ''' </summary>
    Private _autoServicesBlackList As IAutoServiceBlacklistRepository
    Private _smartAttributes As IRepository(Of SmartAttribute)
    Private _smartAttributeNames As IRepository(Of SmartAttributeName)
    Private _infoCategories As IRepository(Of InfoCategory)
    Private _localizations As IRepository(Of Localization)
    Private _localizationResources As IRepository(Of LocalizationResource)
    Private _languagePacks As IRepository(Of LanguagePack)
    Private _ignoredAlerts As IRepository(Of IgnoredAlert)
    Private _ipservices As IRepository(Of IPServices)
    Private _dependencies As IRepository(Of Dependency)
    ''' <summary>
    ''' Holds HotfixHistory records under a name that follows the PatchingHistory property rather
    ''' than the type.
    ''' </summary>
    Private _patchingHistory As IRepository(Of HotfixHistory)
    Private _igniteGuids As IRepository(Of IgniteGuid)
    Private _probeCollectionTemplates As IRepository(Of ProbeCollectionTemplate)
    Private _computerCollectedSnmp As IRepository(Of ComputerCollectedSnmp)
    ''' <summary>
    ''' Written with a Models prefix, while the ApplicationBlacklist getter omits it. Both spellings
    ''' must resolve to the same type for that getter's assignment to compile.
    ''' </summary>
    Private _applicationBlacklist As IRepository(Of Models.ApplicationBlackList)
    Private _applicationWhitelist As IRepository(Of Models.ApplicationWhiteList)
    ''' <summary>
    ''' Set only in the constructor and never Nothing afterwards. Every repository is built on this
    ''' one context.
    ''' </summary>
    Private ReadOnly _context As MySQLDBContext
    ''' <summary>
    ''' One permissions object is passed to every repository and is also used by CommitChanges for
    ''' the final check before saving.
    ''' </summary>
    Private ReadOnly _accessPermissions As IAccessPermissions
    ''' <summary>
    ''' Declared after the context and permission fields, but filled lazily like the fields above,
    ''' by the Projects and CommandHistory getters.
    ''' </summary>
    Private _projects As IRepository(Of Project)
    Private _commandHistory As IRepository(Of CommandHistory)

    ''' <summary>
    ''' Both arguments are required. Rejecting Nothing here means no repository getter or commit can
    ''' later fail on a missing context or permission object.
    ''' </summary>
    Public Sub New(context As MySQLDBContext, permissions As IAccessPermissions)
        ' Checked before any field is set, so a failed construction never yields an object for a
        ' caller to hold.
        If context Is Nothing Then Throw New ArgumentNullException(NameOf(context))
        ' Checked second, so when both arguments are Nothing the exception names context, not
        ' permissions.
        If permissions Is Nothing Then Throw New ArgumentNullException(NameOf(permissions))

        ' Only the reference is stored, so this object and the caller share one context instance.
        ' Disposing this object disposes the caller's context too.
        _context = context
        ' Every getter and CommitChanges read this same reference, and no setter exists to replace
        ' it.
        _accessPermissions = permissions
    End Sub


    ''' <summary>
    ''' Acts on the shared context, so it changes loading for every repository from this object,
    ''' including ones already created.
    ''' </summary>
    Public Sub DisableLazyLoading() Implements Interfaces.IUnitOfWork.DisableLazyLoading
        ' Nothing is recorded on this object; the setting lives only in the context. No method
        ' here turns lazy loading back on.
        _context.DisableLazyLoading()
    End Sub

    ''' <summary>
    ''' All-or-nothing save. If any changed entity fails the permission check, nothing is written
    ''' and pending changes are rolled back, including changes that would have passed on their own.
    ''' The caller then gets EvvaLinDataPermissionsException instead of a partial save.
    ''' </summary>
    Public Sub CommitChanges() Implements Interfaces.IUnitOfWork.CommitChanges
        'We will verify all changed items before committing, if access is not permitted we'll revert'
        Dim failValidation As Boolean = False
        ' Every entry is checked rather than stopping at the first denial, so each denied entry is
        ' marked before the rollback runs.
        For Each item In _context.ModifiedEntities
            ' OkToModify receives the entity object itself, not a typed record. It has to answer
            ' for every entity type any repository here can track.
            If Not _accessPermissions.OkToModify(item.Entity) Then
                ' Marking the denied entry Unchanged keeps its pending write out of any later save
                ' on this context.
                item.State = EntityState.Unchanged
                ' The flag records only that some denial occurred. With two denials out of five
                ' entries it is set to True twice, and neither the count nor the denied entities
                ' reach the exception message.
                failValidation = True
            End If
        Next

        ' The rollback runs before the throw, so the shared context holds no pending changes if
        ' the caller catches the exception and keeps using this object. Example: with three
        ' modified entities where only the second is denied, the second is already Unchanged here,
        ' the first and third are reloaded from the database, and none of the three is saved.
        If failValidation Then
            'revert any changes
            For Each item In _context.ChangeTracker.Entries
                ' Unchanged and Detached entries need no action and fall through.
                Select Case item.State
                    ' A pending delete is cancelled here too, so the row stays in the database and
                    ' the entity stays tracked as Unchanged rather than removed.
                    Case EntityState.Modified, EntityState.Deleted
                        ' Reload queries the database and overwrites the in-memory values, leaving
                        ' the entry Unchanged. This costs one round trip per modified or deleted
                        ' entry.
                        item.Reload()
                    ' Example: an entity in the Added state when another entry is denied ends up
                    ' detached. A later CommitChanges will not insert it unless it is attached or
                    ' added again.
                    Case EntityState.Added
                        ' A new entity has no database row to reload from, so it is dropped from
                        ' tracking instead. The caller's object still exists but is no longer
                        ' attached to the context.
                        item.State = EntityState.Detached
                End Select
            Next
            ' Thrown only after the rollback. SaveChanges below is never reached, so no part of
            ' this batch is written.
            Throw New EvvaLinDataPermissionsException("Update failed. Access denied.")
        End If

        ' Reached only when every entity checked above passed OkToModify.
        _context.SaveChanges()
    End Sub

    ''' <summary>
    ''' Returns the same object given to the constructor. The getters below use this property and
    ''' the field interchangeably.
    ''' </summary>
    Public ReadOnly Property AccessPermissions As IAccessPermissions Implements IUnitOfWork.AccessPermissions
        Get
            ' Unlike the repository properties below, no lazy step is needed, because the value
            ' exists from construction on.
            Return _accessPermissions
        End Get
    End Property

    ''' <summary>
    ''' Specialized repository, created on first access. Later reads return the same instance.
    ''' </summary>
    Public ReadOnly Property Software As ISoftwareRepository Implements IUnitOfWork.Software
        Get
            ' The field is assigned only inside this getter. Once the first read has stored a
            ' SoftwareRepository, this test fails and no second one is built.
            If _software Is Nothing Then
                ' Receives the shared context and permissions, so its reads and writes go through
                ' the same tracking that CommitChanges checks.
                _software = New Repositories.SoftwareRepository(_context, AccessPermissions)
            End If
            ' Returned as ISoftwareRepository, so callers reach only the members that interface
            ' declares.
            Return _software
        End Get
    End Property

    ''' <summary>
    ''' Written with the full namespace so the name refers to the model type.
    ''' </summary>
    Public ReadOnly Property Timers As IRepository(Of EvvaLin.Data.Models.Timer) Implements IUnitOfWork.Timers
        Get
            ' Same lazy pattern as Software. From here on the getters differ only in entity type,
            ' in which repository class is built, and in which permissions expression is passed.
            If _timers Is Nothing Then
                ' Built from GenericRepository, so timers get only the members of IRepository(Of
                ' Timer).
                _timers = New Repositories.GenericRepository(Of EvvaLin.Data.Models.Timer)(_context, AccessPermissions)
            End If
            ' After the first read, this return is the only step the getter takes.
            Return _timers
        End Get
    End Property

    ''' <summary>
    ''' TicketPriorities, TicketStatuses, TimeSlips and TimeCategories hold separate repositories,
    ''' but all track entities in the one context. Edits made through several of them are therefore
    ''' saved or refused together by CommitChanges.
    ''' </summary>
    Public ReadOnly Property TicketPriorities As IRepository(Of TicketPriority) Implements IUnitOfWork.TicketPriorities
        Get
            If _ticketPriorities Is Nothing Then
                _ticketPriorities = New Repositories.GenericRepository(Of TicketPriority)(_context, AccessPermissions)
            End If
            Return _ticketPriorities
        End Get
    End Property

    ''' <summary>
    ''' Example: the first read builds a GenericRepository(Of TicketStatus) and stores it. The
    ''' second read finds _ticketStatuses set and returns that object without constructing anything.
    ''' </summary>
    Public ReadOnly Property TicketStatuses As IRepository(Of TicketStatus) Implements IUnitOfWork.TicketStatuses
        Get
            If _ticketStatuses Is Nothing Then
                _ticketStatuses = New Repositories.GenericRepository(Of TicketStatus)(_context, AccessPermissions)
            End If
            Return _ticketStatuses
        End Get
    End Property

    ''' <summary>
    ''' A denied TimeSlip edit makes CommitChanges also discard any Ticket or TicketData edit
    ''' pending in the same context, because the rollback walks every tracked entry.
    ''' </summary>
    Public ReadOnly Property TimeSlips As IRepository(Of TimeSlip) Implements IUnitOfWork.TimeSlips
        Get
            If _timeSlips Is Nothing Then
                _timeSlips = New Repositories.GenericRepository(Of TimeSlip)(_context, AccessPermissions)
            End If
            Return _timeSlips
        End Get
    End Property
    ''' <summary>
    ''' Built on first read with the shared context, like the ticket and time getters around it.
    ''' </summary>
    Public ReadOnly Property TimeCategories As IRepository(Of TimeCategory) Implements IUnitOfWork.TimeCategories
        Get
            If _timeCategories Is Nothing Then
                _timeCategories = New Repositories.GenericRepository(Of TimeCategory)(_context, AccessPermissions)
            End If
            Return _timeCategories
        End Get
    End Property

    ''' <summary>
    ''' The property shares its name with its entity type. In the type arguments of this getter, the
    ''' name TicketData refers to the model type.
    ''' </summary>
    Public ReadOnly Property TicketData As IRepository(Of TicketData) Implements IUnitOfWork.TicketData
        Get
            If _ticketData Is Nothing Then
                _ticketData = New Repositories.GenericRepository(Of TicketData)(_context, AccessPermissions)
            End If
            Return _ticketData
        End Get
    End Property
    ''' <summary>
    ''' Receives the permissions object through the AccessPermissions property, which returns the
    ''' constructor argument unchanged.
    ''' </summary>
    Public ReadOnly Property MasterGroups As IRepository(Of MasterGroup) Implements IUnitOfWork.MasterGroups
        Get
            If _masterGroups Is Nothing Then
                _masterGroups = New Repositories.GenericRepository(Of MasterGroup)(_context, AccessPermissions)
            End If
            Return _masterGroups
        End Get
    End Property
    ''' <summary>
    ''' UserSecRepository is reached through IUserSecRepository, so callers can use its own members.
    ''' Monitors and Hotfixes differ: their classes are exposed only as IRepository.
    ''' </summary>
    Public ReadOnly Property UserSec As IUserSecRepository Implements IUnitOfWork.UserSec
        Get
            If _userSec Is Nothing Then
                _userSec = New Repositories.UserSecRepository(_context, AccessPermissions)
            End If
            Return _userSec
        End Get
    End Property
    ''' <summary>
    ''' Reports and ReportFolders are separate repositories over the same context.
    ''' </summary>
    Public ReadOnly Property Reports As IRepository(Of Report) Implements IUnitOfWork.Reports
        Get
            If _reports Is Nothing Then
                _reports = New Repositories.GenericRepository(Of Report)(_context, AccessPermissions)
            End If
            Return _reports
        End Get
    End Property
    ''' <summary>
    ''' The interface and class names use the singular MobileConfig, while the property and field
    ''' use the plural.
    ''' </summary>
    Public ReadOnly Property MobileConfigs As IMobileConfigRepository Implements IUnitOfWork.MobileConfigs
        Get
            If _mobileConfigs Is Nothing Then
                _mobileConfigs = New Repositories.MobileConfigRepository(_context, AccessPermissions)
            End If
            Return _mobileConfigs
        End Get
    End Property
    ''' <summary>
    ''' Contacts and ContactPasswordTokens are separate repositories over the same context, so
    ''' changes made through both are checked and saved by a single CommitChanges.
    ''' </summary>
    Public ReadOnly Property Contacts As IContactsRepository Implements IUnitOfWork.Contacts
        Get
            If _contacts Is Nothing Then
                _contacts = New Repositories.ContactsRepository(_context, AccessPermissions)
            End If
            Return _contacts
        End Get
    End Property

    ''' <summary>
    ''' Command entities go through the generic repository. CommandHistory near the end of the class
    ''' is a separate repository for a separate type.
    ''' </summary>
    Public ReadOnly Property Commands As IRepository(Of Command) Implements IUnitOfWork.Commands
        Get
            If _commands Is Nothing Then
                _commands = New Repositories.GenericRepository(Of Command)(_context, AccessPermissions)
            End If
            Return _commands
        End Get
    End Property
    ''' <summary>
    ''' Drive entities, like Computers, Printers and the other device data below, share the one
    ''' tracked context.
    ''' </summary>
    Public ReadOnly Property Drives As IRepository(Of Drive) Implements IUnitOfWork.Drives
        Get
            If _drives Is Nothing Then
                _drives = New Repositories.GenericRepository(Of Drive)(_context, AccessPermissions)
            End If
            Return _drives
        End Get
    End Property
    ''' <summary>
    ''' ExtraFieldData has a specialized repository, while ExtraField below uses the generic one.
    ''' The two property names differ only by the Data suffix.
    ''' </summary>
    Public ReadOnly Property ExtraFieldData As IExtraFieldDataRepository Implements IUnitOfWork.ExtraFieldData
        Get
            If _extraFieldData Is Nothing Then
                _extraFieldData = New Repositories.ExtraFieldDataRepository(_context, AccessPermissions)
            End If
            Return _extraFieldData
        End Get
    End Property

    ''' <summary>
    ''' Built lazily with GenericRepository(Of ExtraField), so only the generic members apply.
    ''' </summary>
    Public ReadOnly Property ExtraField As IRepository(Of ExtraField) Implements IUnitOfWork.ExtraField
        Get
            If _extraField Is Nothing Then
                _extraField = New Repositories.GenericRepository(Of ExtraField)(_context, AccessPermissions)
            End If
            Return _extraField
        End Get
    End Property

    ''' <summary>
    ''' ScriptStates and ScriptStats below map to different entity types, ScriptState and
    ''' ScriptStat. A copied getter must keep each field with its own type.
    ''' </summary>
    Public ReadOnly Property ScriptStates As IRepository(Of ScriptState) Implements IUnitOfWork.ScriptStates
        Get
            If _scriptStates Is Nothing Then
                _scriptStates = New Repositories.GenericRepository(Of ScriptState)(_context, AccessPermissions)
            End If
            Return _scriptStates
        End Get
    End Property

    ''' <summary>
    ''' Returns the ScriptStat repository; see ScriptStates above for the near-identical name.
    ''' </summary>
    Public ReadOnly Property ScriptStats As IRepository(Of ScriptStat) Implements IUnitOfWork.ScriptStats
        Get
            If _scriptStats Is Nothing Then
                _scriptStats = New Repositories.GenericRepository(Of ScriptStat)(_context, AccessPermissions)
            End If
            Return _scriptStats
        End Get
    End Property


    ''' <summary>
    ''' Built from LtPropertiesRepository and returned as ILtPropertiesRepository, so that
    ''' interface's members are available to callers.
    ''' </summary>
    Public ReadOnly Property LtProperties As ILtPropertiesRepository Implements IUnitOfWork.LtProperties
        Get
            If _ltProperties Is Nothing Then
                _ltProperties = New Repositories.LtPropertiesRepository(_context, AccessPermissions)
            End If
            Return _ltProperties
        End Get
    End Property

    ''' <summary>
    ''' Specialized repository for user properties, created on first read with the shared context
    ''' like the rest.
    ''' </summary>
    Public ReadOnly Property UserProperties As IUserPropertiesRepository Implements IUnitOfWork.UserProperties
        Get
            If _userProperties Is Nothing Then
                _userProperties = New Repositories.UserPropertiesRepository(_context, AccessPermissions)
            End If
            Return _userProperties
        End Get
    End Property
    ''' <summary>
    ''' PluginsRepository is constructed with the same two arguments as every other repository here.
    ''' </summary>
    Public ReadOnly Property Plugins As IPluginsRepository Implements IUnitOfWork.Plugins
        Get
            If _plugins Is Nothing Then
                _plugins = New Repositories.PluginsRepository(_context, AccessPermissions)
            End If
            Return _plugins
        End Get
    End Property

    ''' <summary>
    ''' Tickets uses the generic repository, even though TicketData, TimeSlips and the ticket lookup
    ''' types above each have their own getter.
    ''' </summary>
    Public ReadOnly Property Tickets As IRepository(Of Ticket) Implements IUnitOfWork.Tickets
        Get
            If _tickets Is Nothing Then
                _tickets = New Repositories.GenericRepository(Of Ticket)(_context, AccessPermissions)
            End If
            Return _tickets
        End Get
    End Property

    ''' <summary>
    ''' Userclasses keeps its lower-case c, and the field, property, interface and class all use
    ''' that spelling.
    ''' </summary>
    Public ReadOnly Property Userclasses As IUserclassesRepository Implements IUnitOfWork.Userclasses
        Get
            If _userclasses Is Nothing Then
                _userclasses = New Repositories.UserclassesRepository(_context, AccessPermissions)
            End If
            Return _userclasses
        End Get
    End Property

    ''' <summary>
    ''' Built with the shared context, so users loaded here are tracked alongside every other
    ''' entity, and any edit to them goes through the same OkToModify check on commit.
    ''' </summary>
    Public ReadOnly Property Users As IUsersRepository Implements IUnitOfWork.Users
        Get
            If _users Is Nothing Then
                _users = New Repositories.UsersRepository(_context, AccessPermissions)
            End If
            Return _users
        End Get
    End Property
    ''' <summary>
    ''' Computer entities use the generic repository, so no computer-specific members are exposed
    ''' through this property.
    ''' </summary>
    Public ReadOnly Property Computers As IRepository(Of Computer) Implements IUnitOfWork.Computers
        Get
            If _computers Is Nothing Then
                _computers = New Repositories.GenericRepository(Of Computer)(_context, AccessPermissions)
            End If
            Return _computers
        End Get
    End Property

    ''' <summary>
    ''' Generic repository for Location, built on first read.
    ''' </summary>
    Public ReadOnly Property Locations As IRepository(Of Location) Implements IUnitOfWork.Locations
        Get
            If _locations Is Nothing Then
                _locations = New Repositories.GenericRepository(Of Location)(_context, AccessPermissions)
            End If
            Return _locations
        End Get
    End Property



    ''' <summary>
    ''' Generic repository for Client. Its changes share the all-or-nothing commit with every other
    ''' repository here.
    ''' </summary>
    Public ReadOnly Property Clients As IRepository(Of Client) Implements IUnitOfWork.Clients
        Get
            If _clients Is Nothing Then
                _clients = New Repositories.GenericRepository(Of Client)(_context, AccessPermissions)
            End If
            Return _clients
        End Get
    End Property

    ''' <summary>
    ''' Generic repository for RemoteCommand entities, built on first read.
    ''' </summary>
    Public ReadOnly Property RemoteCommands As IRepository(Of RemoteCommand) Implements IUnitOfWork.RemoteCommands
        Get
            If _remoteCommands Is Nothing Then
                ' From here on, the getters pass _accessPermissions directly. It is the same
                ' object AccessPermissions returns, so behavior does not change.
                _remoteCommands = New Repositories.GenericRepository(Of RemoteCommand)(_context, _accessPermissions)
            End If
            Return _remoteCommands
        End Get
    End Property

    ''' <summary>
    ''' The backing field is _remoteMonitors, not a field named after the property.
    ''' </summary>
    Public ReadOnly Property Monitors As IRepository(Of Monitor) Implements IUnitOfWork.Monitors
        Get
            ' Tests the differently named _remoteMonitors field. No field named after the property
            ' exists.
            If _remoteMonitors Is Nothing Then
                ' MonitorsRepository is exposed only through the generic IRepository interface, so
                ' callers see none of its own members without a cast.
                _remoteMonitors = New Repositories.MonitorsRepository(_context, _accessPermissions)
            End If
            Return _remoteMonitors
        End Get
    End Property

    ''' <summary>
    ''' Generic repository for Alert. IgnoredAlerts near the end of the class is a separate
    ''' repository for a separate type.
    ''' </summary>
    Public ReadOnly Property Alerts As IRepository(Of Alert) Implements IUnitOfWork.Alerts
        Get
            If _alerts Is Nothing Then
                _alerts = New Repositories.GenericRepository(Of Alert)(_context, _accessPermissions)
            End If
            Return _alerts
        End Get
    End Property

    ''' <summary>
    ''' Hotfix records here and HotfixHistory records in PatchingHistory are separate repositories
    ''' over the same context.
    ''' </summary>
    Public ReadOnly Property Hotfixes As IRepository(Of Hotfix) Implements IUnitOfWork.Hotfixes
        Get
            If _hotfixes Is Nothing Then
                ' HotfixesRepository is likewise exposed as IRepository(Of Hotfix), so only the
                ' generic members are reachable through this property.
                _hotfixes = New Repositories.HotfixesRepository(_context, _accessPermissions)
            End If
            Return _hotfixes
        End Get
    End Property

    ''' <summary>
    ''' CurrentScriptsRepository is reached through ICurrentScriptsRepository, so its own members
    ''' are available, unlike the generic script repositories around it.
    ''' </summary>
    Public ReadOnly Property CurrentScripts As ICurrentScriptsRepository Implements IUnitOfWork.CurrentScripts
        Get
            If _currentScripts Is Nothing Then
                _currentScripts = New Repositories.CurrentScriptsRepository(_context, _accessPermissions)
            End If
            Return _currentScripts
        End Get
    End Property

    ''' <summary>
    ''' Generic repository for ScriptFolder entities.
    ''' </summary>
    Public ReadOnly Property ScriptFolders As IRepository(Of ScriptFolder) Implements IUnitOfWork.ScriptFolders
        Get
            If _scriptFolders Is Nothing Then
                _scriptFolders = New Repositories.GenericRepository(Of ScriptFolder)(_context, _accessPermissions)
            End If
            Return _scriptFolders
        End Get
    End Property

    ''' <summary>
    ''' Generic repository for ScheduledScript. PendingScripts and RunningScripts below hold other
    ''' script entity types.
    ''' </summary>
    Public ReadOnly Property ScheduledScripts As IRepository(Of ScheduledScript) Implements IUnitOfWork.ScheduledScripts
        Get
            If _scheduledScripts Is Nothing Then
                _scheduledScripts = New Repositories.GenericRepository(Of ScheduledScript)(_context, _accessPermissions)
            End If
            Return _scheduledScripts
        End Get
    End Property

    ''' <summary>
    ''' ConfigRepository is returned as IConfigRepository and receives the permissions field
    ''' directly rather than through the property.
    ''' </summary>
    Public ReadOnly Property Configs As IConfigRepository Implements IUnitOfWork.Configs
        Get
            If _configs Is Nothing Then
                _configs = New Repositories.ConfigRepository(_context, _accessPermissions)
            End If
            Return _configs
        End Get
    End Property

    ''' <summary>
    ''' WebControlCenterPropertiesRepository shares the context with LtProperties and
    ''' UserProperties, so property records of all three kinds are committed together.
    ''' </summary>
    Public ReadOnly Property WebControlCenterProperties As IWebControlCenterPropertiesRepository Implements IUnitOfWork.WebControlCenterProperties
        Get
            If _webControlCenterProperties Is Nothing Then
                _webControlCenterProperties = New Repositories.WebControlCenterPropertiesRepository(_context, _accessPermissions)
            End If
            Return _webControlCenterProperties
        End Get
    End Property

    ''' <summary>
    ''' The property is named FileLibrary but holds FileLibraryFile entities.
    ''' </summary>
    Public ReadOnly Property FileLibrary As IRepository(Of FileLibraryFile) Implements IUnitOfWork.FileLibrary
        Get
            If _fileLibrary Is Nothing Then
                _fileLibrary = New Repositories.GenericRepository(Of FileLibraryFile)(_context, _accessPermissions)
            End If
            Return _fileLibrary
        End Get
    End Property

    ''' <summary>
    ''' Generic repository for ReportFolder entities, separate from Reports.
    ''' </summary>
    Public ReadOnly Property ReportFolders As IRepository(Of ReportFolder) Implements IUnitOfWork.ReportFolders
        Get
            If _reportFolders Is Nothing Then
                _reportFolders = New Repositories.GenericRepository(Of ReportFolder)(_context, _accessPermissions)
            End If
            Return _reportFolders
        End Get
    End Property

    ''' <summary>
    ''' Writes made through PasswordRepository pass the same OkToModify check in CommitChanges as
    ''' any other entity tracked by the context.
    ''' </summary>
    Public ReadOnly Property Passwords As IPasswordRepository Implements IUnitOfWork.Passwords
        Get
            If _passwords Is Nothing Then
                _passwords = New Repositories.PasswordRepository(_context, _accessPermissions)
            End If
            Return _passwords
        End Get
    End Property

    ''' <summary>
    ''' Generic repository for ProductKey entities.
    ''' </summary>
    Public ReadOnly Property ProductKeys As IRepository(Of ProductKey) Implements IUnitOfWork.ProductKeys
        Get
            If _productKeys Is Nothing Then
                _productKeys = New Repositories.GenericRepository(Of ProductKey)(_context, _accessPermissions)
            End If
            Return _productKeys
        End Get
    End Property

    ''' <summary>
    ''' OutGoingEmailsRepository is the specialized class behind IOutGoingEmailsRepository.
    ''' </summary>
    Public ReadOnly Property OutGoingEmails As IOutGoingEmailsRepository Implements IUnitOfWork.OutGoingEmails
        Get
            If _outGoingEmails Is Nothing Then
                _outGoingEmails = New Repositories.OutGoingEmailsRepository(_context, _accessPermissions)
            End If
            Return _outGoingEmails
        End Get
    End Property

    ''' <summary>
    ''' Generic repository for AutoStartup entities.
    ''' </summary>
    Public ReadOnly Property AutoStartups As IRepository(Of AutoStartup) Implements IUnitOfWork.AutoStartups
        Get
            If _autoStartups Is Nothing Then
                _autoStartups = New Repositories.GenericRepository(Of AutoStartup)(_context, _accessPermissions)
            End If
            Return _autoStartups
        End Get
    End Property

    ''' <summary>
    ''' Generic repository for Printer entities.
    ''' </summary>
    Public ReadOnly Property Printers As IRepository(Of Printer) Implements IUnitOfWork.Printers
        Get
            If _printers Is Nothing Then
                _printers = New Repositories.GenericRepository(Of Printer)(_context, _accessPermissions)
            End If
            Return _printers
        End Get
    End Property

    ''' <summary>
    ''' Process and ProcessDefinition below are separate entity types with separate repositories.
    ''' </summary>
    Public ReadOnly Property Processes As IRepository(Of Process) Implements IUnitOfWork.Processes
        Get
            If _processes Is Nothing Then
                _processes = New Repositories.GenericRepository(Of Process)(_context, _accessPermissions)
            End If
            Return _processes
        End Get
    End Property

    Public ReadOnly Property ProcessDefinitions As IRepository(Of ProcessDefinition) Implements IUnitOfWork.ProcessDefinitions
        Get
            If _processDefinitions Is Nothing Then
                _processDefinitions = New Repositories.GenericRepository(Of ProcessDefinition)(_context, _accessPermissions)
            End If
            Return _processDefinitions
        End Get
    End Property

    ''' <summary>
    ''' Generic repository for Service entities.
    ''' </summary>
    Public ReadOnly Property Services As IRepository(Of Service) Implements IUnitOfWork.Services
        Get
            If _services Is Nothing Then
                _services = New Repositories.GenericRepository(Of Service)(_context, _accessPermissions)
            End If
            Return _services
        End Get
    End Property

    ''' <summary>
    ''' The property is plural, while the entity type Defragmentation is singular.
    ''' </summary>
    Public ReadOnly Property DefragmentationItems As IRepository(Of Defragmentation) Implements IUnitOfWork.DefragmentationItems
        Get
            If _defragmentationItems Is Nothing Then
                _defragmentationItems = New Repositories.GenericRepository(Of Defragmentation)(_context, _accessPermissions)
            End If
            Return _defragmentationItems
        End Get
    End Property

    ''' <summary>
    ''' Generic repository for NetworkDrive, separate from Drives.
    ''' </summary>
    Public ReadOnly Property NetworkDrives As IRepository(Of NetworkDrive) Implements IUnitOfWork.NetworkDrives
        Get
            If _networkDrives Is Nothing Then
                _networkDrives = New Repositories.GenericRepository(Of NetworkDrive)(_context, _accessPermissions)
            End If
            Return _networkDrives
        End Get
    End Property

    ''' <summary>
    ''' Edits to Permission entities are themselves checked by OkToModify at commit, like any other
    ''' entity.
    ''' </summary>
    Public ReadOnly Property Permissions As IRepository(Of Permission) Implements IUnitOfWork.Permissions
        Get
            If _permissions Is Nothing Then
                _permissions = New Repositories.GenericRepository(Of Permission)(_context, _accessPermissions)
            End If
            Return _permissions
        End Get
    End Property

    ''' <summary>
    ''' PendingScripts, RunningScripts and ScriptHistories are three generic repositories for three
    ''' script entity types.
    ''' </summary>
    Public ReadOnly Property PendingScripts As IRepository(Of PendingScript) Implements IUnitOfWork.PendingScripts
        Get
            If _pendingScripts Is Nothing Then
                _pendingScripts = New Repositories.GenericRepository(Of PendingScript)(_context, _accessPermissions)
            End If
            Return _pendingScripts
        End Get
    End Property

    Public ReadOnly Property RunningScripts As IRepository(Of RunningScript) Implements IUnitOfWork.RunningScripts
        Get
            If _runningScripts Is Nothing Then
                _runningScripts = New Repositories.GenericRepository(Of RunningScript)(_context, _accessPermissions)
            End If
            Return _runningScripts
        End Get
    End Property

    ''' <summary>
    ''' Returns the h_scripts repository, with the entity name used as it stands.
    ''' </summary>
    Public ReadOnly Property ScriptHistories As IRepository(Of h_scripts) Implements IUnitOfWork.ScriptHistories
        Get
            If _scriptHistories Is Nothing Then
                _scriptHistories = New Repositories.GenericRepository(Of h_scripts)(_context, _accessPermissions)
            End If
            Return _scriptHistories
        End Get
    End Property

    ''' <summary>
    ''' This getter passes the AccessPermissions property while some nearby ones pass the field.
    ''' Either way the repository receives the constructor's object.
    ''' </summary>
    Public ReadOnly Property VirusScanners As IRepository(Of VirusScanner) Implements IUnitOfWork.VirusScanners
        Get
            If _virusScanners Is Nothing Then
                _virusScanners = New Repositories.GenericRepository(Of VirusScanner)(_context, AccessPermissions)
            End If
            Return _virusScanners
        End Get
    End Property

    ''' <summary>
    ''' ComputerRoleDefinitions and RoleDefinitions below are different entity types with separate
    ''' repositories.
    ''' </summary>
    Public ReadOnly Property ComputerRoleDefinitions As IRepository(Of ComputerRoleDefinition) Implements IUnitOfWork.ComputerRoleDefinitions
        Get
            If _computerRoleDefinitions Is Nothing Then
                _computerRoleDefinitions = New Repositories.GenericRepository(Of ComputerRoleDefinition)(_context, AccessPermissions)
            End If
            Return _computerRoleDefinitions
        End Get
    End Property

    Public ReadOnly Property RoleDefinitions As IRepository(Of RoleDefinition) Implements IUnitOfWork.RoleDefinitions
        Get
            If _roleDefinitions Is Nothing Then
                _roleDefinitions = New Repositories.GenericRepository(Of RoleDefinition)(_context, AccessPermissions)
            End If
            Return _roleDefinitions
        End Get
    End Property

    ''' <summary>
    ''' Generic repository for EventLog entities.
    ''' </summary>
    Public ReadOnly Property EventLogs As IRepository(Of EventLog) Implements IUnitOfWork.EventLogs
        Get
            If _eventLogs Is Nothing Then
                _eventLogs = New Repositories.GenericRepository(Of EventLog)(_context, AccessPermissions)
            End If
            Return _eventLogs
        End Get
    End Property

    ''' <summary>
    ''' Returned as IContactPasswordTokenRepository, so callers reach the members that interface
    ''' declares.
    ''' </summary>
    Public ReadOnly Property ContactPasswordTokens As IContactPasswordTokenRepository Implements IUnitOfWork.ContactPasswordTokens
        Get
            If _contactPasswordTokens Is Nothing Then
                ' This repository class is referenced from the Interfaces.Repositories namespace,
                ' while the other repositories come from Repositories.
                _contactPasswordTokens = New EvvaLin.Data.Interfaces.Repositories.ContactPasswordTokenRepository(_context, _accessPermissions)
            End If
            Return _contactPasswordTokens
        End Get
    End Property

    ''' <summary>
    ''' Workspaces, WorkspacePermissions and WorkspaceDataTileRelations are three specialized
    ''' repositories over the same context, so related changes across them commit or fail together.
    ''' </summary>
    Public ReadOnly Property Workspaces As IWorkspacesRepository Implements IUnitOfWork.Workspaces
        Get
            If _workspaces Is Nothing Then
                _workspaces = New Repositories.WorkspacesRepository(_context, _accessPermissions)
            End If
            Return _workspaces
        End Get
    End Property
    Public ReadOnly Property WorkspacePermissions As IWorkspacePermissionsRepository Implements IUnitOfWork.WorkspacePermissions
        Get
            If _workspacePermissions Is Nothing Then
                _workspacePermissions = New Repositories.WorkspacePermissionsRepository(_context, _accessPermissions)
            End If
            Return _workspacePermissions
        End Get
    End Property
    Public ReadOnly Property WorkspaceDataTileRelations As IWorkspaceDataTileRelationsRepository Implements IUnitOfWork.WorkspaceDataTileRelations
        Get
            If _workspaceDataTileRelations Is Nothing Then
                _workspaceDataTileRelations = New Repositories.WorkspaceDataTileRelationsRepository(_context, _accessPermissions)
            End If
            Return _workspaceDataTileRelations
        End Get
    End Property

    ''' <summary>
    ''' Built with the field _accessPermissions, as the workspace getters above it are.
    ''' </summary>
    Public ReadOnly Property AutoServicesBlackList As IAutoServiceBlacklistRepository Implements IUnitOfWork.AutoServicesBlackList
        Get
            If _autoServicesBlackList Is Nothing Then
                _autoServicesBlackList = New Repositories.AutoServiceBlackListRepository(_context, _accessPermissions)
            End If
            Return _autoServicesBlackList
        End Get
    End Property


    ''' <summary>
    ''' Localizations, LocalizationResources and LanguagePacks each get a generic repository of
    ''' their own.
    ''' </summary>
    Public ReadOnly Property Localizations As IRepository(Of Localization) Implements IUnitOfWork.Localizations
        Get
            If _localizations Is Nothing Then
                _localizations = New Repositories.GenericRepository(Of Localization)(_context, AccessPermissions)
            End If
            Return _localizations
        End Get
    End Property

    Public ReadOnly Property LocalizationResources As IRepository(Of LocalizationResource) Implements IUnitOfWork.LocalizationResources
        Get
            If _localizationResources Is Nothing Then
                _localizationResources = New Repositories.GenericRepository(Of LocalizationResource)(_context, AccessPermissions)
            End If
            Return _localizationResources
        End Get
    End Property

    Public ReadOnly Property LanguagePacks As IRepository(Of LanguagePack) Implements IUnitOfWork.LanguagePacks
        Get
            If _languagePacks Is Nothing Then
                _languagePacks = New Repositories.GenericRepository(Of LanguagePack)(_context, AccessPermissions)
            End If
            Return _languagePacks
        End Get
    End Property

    ''' <summary>
    ''' SmartAttributes and SmartAttributeNames hold different entity types, and each getter builds
    ''' its own generic repository.
    ''' </summary>
    Public ReadOnly Property SmartAttributes As IRepository(Of SmartAttribute) Implements IUnitOfWork.SmartAttributes
        Get
            If _smartAttributes Is Nothing Then
                _smartAttributes = New Repositories.GenericRepository(Of SmartAttribute)(_context, AccessPermissions)
            End If
            Return _smartAttributes
        End Get
    End Property

    Public ReadOnly Property SmartAttributeNames As IRepository(Of SmartAttributeName) Implements IUnitOfWork.SmartAttributeNames
        Get
            If _smartAttributeNames Is Nothing Then
                _smartAttributeNames = New Repositories.GenericRepository(Of SmartAttributeName)(_context, AccessPermissions)
            End If
            Return _smartAttributeNames
        End Get
    End Property

    ''' <summary>
    ''' Generic repository for InfoCategory entities.
    ''' </summary>
    Public ReadOnly Property InfoCategories As IRepository(Of InfoCategory) Implements IUnitOfWork.InfoCategories
        Get
            If _infoCategories Is Nothing Then
                _infoCategories = New Repositories.GenericRepository(Of InfoCategory)(_context, AccessPermissions)
            End If
            Return _infoCategories
        End Get
    End Property

    ''' <summary>
    ''' Generic repository for IgnoredAlert entities.
    ''' </summary>
    Public ReadOnly Property IgnoredAlerts As IRepository(Of IgnoredAlert) Implements IUnitOfWork.IgnoredAlerts
        Get
            If _ignoredAlerts Is Nothing Then
                _ignoredAlerts = New Repositories.GenericRepository(Of IgnoredAlert)(_context, AccessPermissions)
            End If
            Return _ignoredAlerts
        End Get
    End Property

    ''' <summary>
    ''' The entity type IPServices shares the property's name. In the type arguments, the name
    ''' refers to the model type.
    ''' </summary>
    Public ReadOnly Property IPServices As IRepository(Of IPServices) Implements IUnitOfWork.IPServices
        Get
            If _ipservices Is Nothing Then
                _ipservices = New Repositories.GenericRepository(Of IPServices)(_context, AccessPermissions)
            End If
            Return _ipservices
        End Get
    End Property

    ''' <summary>
    ''' Generic repository for Dependency entities.
    ''' </summary>
    Public ReadOnly Property Dependencies As IRepository(Of Dependency) Implements IUnitOfWork.Dependencies
        Get
            If _dependencies Is Nothing Then
                _dependencies = New Repositories.GenericRepository(Of Dependency)(_context, AccessPermissions)
            End If
            Return _dependencies
        End Get
    End Property

    ''' <summary>
    ''' The property name differs from the entity type. It returns the repository for HotfixHistory
    ''' records.
    ''' </summary>
    Public ReadOnly Property PatchingHistory As IRepository(Of HotfixHistory) Implements IUnitOfWork.PatchingHistory
        Get
            If _patchingHistory Is Nothing Then
                _patchingHistory = New Repositories.GenericRepository(Of HotfixHistory)(_context, AccessPermissions)
            End If
            Return _patchingHistory
        End Get
    End Property

    ''' <summary>
    ''' Generic repository for IgniteGuid entities.
    ''' </summary>
    Public ReadOnly Property IgniteGuids As IRepository(Of IgniteGuid) Implements IUnitOfWork.IgniteGuids
        Get
            If _igniteGuids Is Nothing Then
                _igniteGuids = New Repositories.GenericRepository(Of IgniteGuid)(_context, AccessPermissions)
            End If
            Return _igniteGuids
        End Get
    End Property

    ''' <summary>
    ''' Generic repository for ProbeCollectionTemplate entities.
    ''' </summary>
    Public ReadOnly Property ProbeCollectionTemplates As IRepository(Of ProbeCollectionTemplate) Implements IUnitOfWork.ProbeCollectionTemplates
        Get
            If _probeCollectionTemplates Is Nothing Then
                _probeCollectionTemplates = New Repositories.GenericRepository(Of ProbeCollectionTemplate)(_context, AccessPermissions)
            End If
            Return _probeCollectionTemplates
        End Get
    End Property

    ''' <summary>
    ''' The property and entity type are both named ComputerCollectedSnmp.
    ''' </summary>
    Public ReadOnly Property ComputerCollectedSnmp As IRepository(Of ComputerCollectedSnmp) Implements IUnitOfWork.ComputerCollectedSnmp
        Get
            If _computerCollectedSnmp Is Nothing Then
                _computerCollectedSnmp = New Repositories.GenericRepository(Of ComputerCollectedSnmp)(_context, AccessPermissions)
            End If
            Return _computerCollectedSnmp
        End Get
    End Property

    ''' <summary>
    ''' Blacklist and whitelist entries are separate types with separate repositories. A denied edit
    ''' to either still rolls back both at commit.
    ''' </summary>
    Public ReadOnly Property ApplicationBlacklist As IRepository(Of ApplicationBlackList) Implements IUnitOfWork.ApplicationBlacklist
        Get
            If _applicationBlacklist Is Nothing Then
                _applicationBlacklist = New Repositories.GenericRepository(Of ApplicationBlackList)(_context, AccessPermissions)
            End If
            Return _applicationBlacklist
        End Get
    End Property

    Public ReadOnly Property ApplicationWhitelist As IRepository(Of ApplicationWhiteList) Implements IUnitOfWork.ApplicationWhitelist
        Get
            If _applicationWhitelist Is Nothing Then
                _applicationWhitelist = New Repositories.GenericRepository(Of ApplicationWhiteList)(_context, AccessPermissions)
            End If
            Return _applicationWhitelist
        End Get
    End Property

    ''' <summary>
    ''' Generic repository for Project entities.
    ''' </summary>
    Public ReadOnly Property Projects As IRepository(Of Project) Implements IUnitOfWork.Projects
        Get
            If _projects Is Nothing Then
                _projects = New Repositories.GenericRepository(Of Project)(_context, AccessPermissions)
            End If
            Return _projects
        End Get
    End Property


    ''' <summary>
    ''' Returns the CommandHistory repository. The property shares its name with the entity type.
    ''' </summary>
    Public ReadOnly Property CommandHistory As IRepository(Of CommandHistory) Implements IUnitOfWork.CommandHistory
        Get
            If _commandHistory Is Nothing Then
                _commandHistory = New Repositories.GenericRepository(Of CommandHistory)(_context, AccessPermissions)
            End If
            Return _commandHistory
        End Get
    End Property

    ' To detect redundant calls
    Private disposedValue As Boolean

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' The disposedValue guard makes repeated Dispose calls do nothing.
        If Not disposedValue Then
            ' The context is disposed only on an explicit Dispose call. Repositories still held by
            ' callers share it and must not be used afterwards.
            If disposing AndAlso _context IsNot Nothing Then
                ' Reached only when disposing is True, which the public Dispose always passes. A
                ' call with False leaves the context open but still marks this object disposed.
                _context.Dispose()
            End If
        End If
        ' Set on either path, so this object releases its context at most once.
        disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements Interfaces.IUnitOfWork.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        ' The class declares no finalizer. The call keeps the standard dispose pattern intact for
        ' a subclass that adds one.
        GC.SuppressFinalize(Me)
    End Sub
End Class
