' Groups one repository per entity set behind a single disposable object, so callers reach every
' table through one instance and one CommitChanges call. Most sets use the generic IRepository,
' while those needing extra lookups use the specialized interfaces from the Repositories
' namespace. UnitOfWorkFactory.CreateUnitOfWork builds each instance over a new MySQLDBContext and
' links it with an IAccessPermissions object, which is exposed back through AccessPermissions so
' filters and add, modify and delete checks can be applied against the same instance.
Imports EvvaLin.Data.Models
Imports EvvaLin.Data.Interfaces
Imports EvvaLin.Data.Interfaces.Repositories

Namespace Interfaces
    ''' <summary>
    ''' Inherits IDisposable, so whoever receives an instance from
    ''' IUnitOfWorkFactory.CreateUnitOfWork owns it and should dispose it, typically with a Using
    ''' block, once changes are committed or abandoned.
    ''' </summary>
    Public Interface IUnitOfWork
        Inherits IDisposable

        ''' <summary>
        ''' No matching call to turn lazy loading back on is declared, so code relying only on this
        ''' interface keeps it off for the rest of the instance's life; call it before reading
        ''' entities whose navigation properties should not load on access.
        ''' </summary>
        Sub DisableLazyLoading()

        ''' <summary>
        ''' Property types matter: a specialized repository such as IUsersRepository adds named
        ''' lookups on top of GetAll, whereas a plain IRepository offers only GetAll and the four
        ''' single-entity changes.
        ''' </summary>
        ReadOnly Property Users As IUsersRepository
        ReadOnly Property Computers As IRepository(Of Computer)
        ReadOnly Property Locations As IRepository(Of Location)
        ReadOnly Property Clients As IRepository(Of Client)
        ReadOnly Property Userclasses As IUserclassesRepository
        ReadOnly Property Tickets As IRepository(Of Ticket)
        ReadOnly Property TicketData As IRepository(Of TicketData)
        ReadOnly Property Plugins As IPluginsRepository
        ReadOnly Property UserProperties As IUserPropertiesRepository
        ReadOnly Property LtProperties As ILtPropertiesRepository
        ReadOnly Property ScriptStats As IRepository(Of ScriptStat)
        ReadOnly Property ScriptStates As IRepository(Of ScriptState)
        ReadOnly Property ExtraFieldData As IExtraFieldDataRepository
        ReadOnly Property ExtraField As IRepository(Of ExtraField)
        ReadOnly Property [Commands] As IRepository(Of [Command])
        ReadOnly Property Contacts As IContactsRepository
        ReadOnly Property MobileConfigs As IMobileConfigRepository
        ReadOnly Property Configs As IConfigRepository
        ReadOnly Property Reports As IRepository(Of Report)
        ReadOnly Property UserSec As IUserSecRepository
        ReadOnly Property MasterGroups As IRepository(Of MasterGroup)
        ReadOnly Property TimeSlips As IRepository(Of TimeSlip)
        ReadOnly Property TimeCategories As IRepository(Of TimeCategory)
        ReadOnly Property TicketPriorities As IRepository(Of TicketPriority)
        ReadOnly Property TicketStatuses As IRepository(Of TicketStatus)
        ReadOnly Property Timers As IRepository(Of Timer)
        ReadOnly Property RemoteCommands As IRepository(Of RemoteCommand)
        ReadOnly Property Drives As IRepository(Of Drive)
        ReadOnly Property Software As ISoftwareRepository
        ReadOnly Property Monitors As IRepository(Of Monitor)
        ReadOnly Property Alerts As IRepository(Of Alert)
        ReadOnly Property Hotfixes As IRepository(Of Hotfix)
        ReadOnly Property CurrentScripts As ICurrentScriptsRepository
        ReadOnly Property ScriptFolders As IRepository(Of ScriptFolder)
        ReadOnly Property ScheduledScripts As IRepository(Of ScheduledScript)
        ReadOnly Property WebControlCenterProperties As IWebControlCenterPropertiesRepository
        ReadOnly Property FileLibrary As IRepository(Of FileLibraryFile)
        ReadOnly Property Passwords As IPasswordRepository
        ReadOnly Property ProductKeys As IRepository(Of ProductKey)
        ReadOnly Property ReportFolders As IRepository(Of ReportFolder)
        ReadOnly Property AutoStartups As IRepository(Of AutoStartup)
        ReadOnly Property Printers As IRepository(Of Printer)
        ReadOnly Property Processes As IRepository(Of Process)
        ReadOnly Property ProcessDefinitions As IRepository(Of ProcessDefinition)
        ReadOnly Property Services As IRepository(Of Service)
        ReadOnly Property DefragmentationItems As IRepository(Of Defragmentation)
        ReadOnly Property NetworkDrives As IRepository(Of NetworkDrive)
        ReadOnly Property Permissions As IRepository(Of Permission)
        ReadOnly Property PendingScripts As IRepository(Of PendingScript)
        ReadOnly Property RunningScripts As IRepository(Of RunningScript)
        ReadOnly Property ScriptHistories As IRepository(Of h_scripts)
        ReadOnly Property VirusScanners As IRepository(Of VirusScanner)
        ReadOnly Property ComputerRoleDefinitions As IRepository(Of ComputerRoleDefinition)
        ''' <summary>
        ''' Typed as the plain generic repository even though IRoleDefinitionsRepository exists, so
        ''' GetByRoleDefinitionId is not reachable through this property; the same holds for
        ''' ComputerRoleDefinitions, EventLogs and VirusScanners around it.
        ''' </summary>
        ReadOnly Property RoleDefinitions As IRepository(Of RoleDefinition)
        ReadOnly Property EventLogs As IRepository(Of EventLog)
        ReadOnly Property ContactPasswordTokens As IContactPasswordTokenRepository
        ReadOnly Property OutGoingEmails As IOutGoingEmailsRepository
        ReadOnly Property Workspaces As IWorkspacesRepository
        ReadOnly Property WorkspacePermissions As IWorkspacePermissionsRepository
        ReadOnly Property WorkspaceDataTileRelations As IWorkspaceDataTileRelationsRepository
        ReadOnly Property AutoServicesBlackList As IAutoServiceBlacklistRepository
        ReadOnly Property SmartAttributes As IRepository(Of SmartAttribute)
        ReadOnly Property SmartAttributeNames As IRepository(Of SmartAttributeName)
        ReadOnly Property InfoCategories As IRepository(Of InfoCategory)
        ReadOnly Property LocalizationResources As IRepository(Of LocalizationResource)
        ReadOnly Property Localizations As IRepository(Of Localization)
        ReadOnly Property LanguagePacks As IRepository(Of LanguagePack)
        ReadOnly Property IgnoredAlerts As IRepository(Of IgnoredAlert)
        ''' <summary>
        ''' UnitOfWorkFactory passes its permissions argument to the UnitOfWork constructor and sets
        ''' that object's UnitOfWork to the new instance, so permission checks can query through the
        ''' same unit of work.
        ''' </summary>
        ReadOnly Property AccessPermissions As IAccessPermissions
        ReadOnly Property IPServices As IRepository(Of IPServices)
        ReadOnly Property Dependencies As IRepository(Of Dependency)
        ReadOnly Property PatchingHistory As IRepository(Of HotfixHistory)
        ReadOnly Property IgniteGuids As IRepository(Of IgniteGuid)
        ReadOnly Property ProbeCollectionTemplates As IRepository(Of ProbeCollectionTemplate)
        ReadOnly Property ComputerCollectedSnmp As IRepository(Of ComputerCollectedSnmp)
        ReadOnly Property ApplicationBlacklist As IRepository(Of ApplicationBlackList)
        ReadOnly Property ApplicationWhitelist As IRepository(Of ApplicationWhiteList)

        ReadOnly Property Projects As IRepository(Of Project)

        ReadOnly Property CommandHistory As IRepository(Of CommandHistory)

        ''' <summary>
        ''' The only save operation declared here; IRepository has no save of its own, so persisting
        ''' changes made through the properties above is requested here rather than per repository.
        ''' </summary>
        Sub CommitChanges()
    End Interface
End Namespace
