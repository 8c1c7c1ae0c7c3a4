' Extends the generic repository with lookups specific to single entity types: by key, name,
' email, or user and workspace ids. Methods returning one entity give a single row, while those
' returning IQueryable leave the query open so callers can add conditions or pass it through
' IAccessPermissions.Filter. IUnitOfWork exposes most of these interfaces through typed
' properties; the role definition, computer role definition, event log and virus scanner
' interfaces are not among its property types.
Imports System.Numerics
Imports EvvaLin.Data.Models

Namespace Interfaces.Repositories
    Public Interface IUsersRepository
        Inherits IRepository(Of User)

        Function GetByUsername(username As String) As User
        Function GetByID(id As Integer) As User

    End Interface

    Public Interface IUserclassesRepository
        Inherits IRepository(Of Userclass)

        ''' <summary>
        ''' Takes any number of user class ids and returns one BigInteger, which is why
        ''' System.Numerics is imported; being arbitrary-precision, the value is not limited to the
        ''' 64 bits of a Long.
        ''' </summary>
        Function GetCombinedPermissions(classIDs As IEnumerable(Of Integer)) As BigInteger
    End Interface

    Public Interface IPluginsRepository
        Inherits IRepository(Of Plugin)

        Function GetEnabledPlugins() As IList(Of Plugin)
    End Interface

    Public Interface IUserPropertiesRepository
        Inherits IRepository(Of UserProperty)

        Function GetByName(name As String) As UserProperty
    End Interface

    Public Interface ILtPropertiesRepository
        Inherits IRepository(Of LtProperty)

        ''' <summary>
        ''' GetValueByName returns just the stored string, GetByName the whole LtProperty entity;
        ''' use the latter when the row itself must be changed or deleted.
        ''' </summary>
        Function GetValueByName(name As String) As String
        Function GetByName(name As String) As LtProperty
    End Interface

    Public Interface IExtraFieldDataRepository
        Inherits IRepository(Of ExtraFieldData)

        ''' <summary>
        ''' Both lookups take the same key pair and differ only by the OrDefault suffix; check how
        ''' each implementation handles a missing row before swapping one for the other.
        ''' </summary>
        Function GetByIdAndExtraFieldIdOrDefault(id As Integer, extraFieldId As Integer) As ExtraFieldData
        Function GetByIdAndExtraFieldId(id As Integer, extraFieldId As Integer) As ExtraFieldData

    End Interface

    Public Interface IContactsRepository
        Inherits IRepository(Of Contact)

        ''' <summary>
        ''' Matches on email and password together; GetByEmail is the lookup when the password is
        ''' not part of the query.
        ''' </summary>
        Function GetByEmailPassword(email As String, password As String) As Contact
        Function GetByContactID(contactID As Integer) As Contact
        Function GetByEmail(email As String) As Contact
    End Interface


    Public Interface IMobileConfigRepository
        Inherits IRepository(Of MobileConfig)

        ''' <summary>
        ''' Takes no key, so callers cannot choose which MobileConfig row they get; GetConfig below
        ''' has the same shape.
        ''' </summary>
        Function GetMobileConfig() As MobileConfig
    End Interface

    Public Interface IConfigRepository
        Inherits IRepository(Of Config)

        Function GetConfig() As Config
    End Interface

    Public Interface IUserSecRepository
        Inherits IRepository(Of UserSecEntry)

        ''' <summary>
        ''' These return IQueryable, so a user id alone or paired with a computer or client id may
        ''' match several UserSecEntry rows.
        ''' </summary>
        Function GetByUserId(userId As Integer) As IQueryable(Of UserSecEntry)
        Function GetByUserIdComputerId(userId As Integer, computerId As Integer) As IQueryable(Of UserSecEntry)
        Function GetByUserIdClientId(userId As Integer, clientId As Integer) As IQueryable(Of UserSecEntry)
    End Interface

    Public Interface ISoftwareRepository
        Inherits IRepository(Of Software)

        ''' <summary>
        ''' Software keys are Long, unlike the Integer ids taken by every other lookup in this file.
        ''' </summary>
        Function GetByID(id As Long) As Software
    End Interface

    Public Interface IRoleDefinitionsRepository
        Inherits IRepository(Of RoleDefinition)

        Function GetByRoleDefinitionId(RoleDefinitionId As Integer) As RoleDefinition
    End Interface

    Public Interface IComputerRoleDefinitionsRepository
        Inherits IRepository(Of ComputerRoleDefinition)

        Function GetByComputerId(ComputerId As Integer) As IQueryable(Of ComputerRoleDefinition)
        Function GetByRoleDefinitionId(RoleDefinitionId As Integer) As IQueryable(Of ComputerRoleDefinition)
        Function GetComputerRoleDefinition(ComputerId As Integer, RoleDefinitionId As Integer) As ComputerRoleDefinition
    End Interface

    Public Interface IEventLogsRepository
        Inherits IRepository(Of EventLog)

        Function GetByComputerId(computerId As Integer) As IQueryable(Of EventLog)
        Function GetByEventId(eventId As Integer) As IQueryable(Of EventLog)
    End Interface

    Public Interface IOutGoingEmailsRepository
        Inherits IRepository(Of OutGoingEmail)

        ''' <summary>
        ''' cc is optional and defaults to an empty string; CreateTicketEmail also takes the ticket
        ''' id the message belongs to, and both return the OutGoingEmail they build.
        ''' </summary>
        Function CreateEmail(ByVal from As String, ByVal [to] As String, ByVal subject As String, ByVal body As String, Optional cc As String = "") As OutGoingEmail
        Function CreateTicketEmail(ByVal from As String, ByVal [to] As String, ByVal subject As String, ByVal body As String, ByVal ticketId As Integer, Optional cc As String = "") As OutGoingEmail
    End Interface

    Public Interface IWorkspacesRepository
        Inherits IRepository(Of Workspace)

        Function GetByWorkspaceId(workspaceId As Integer) As Workspace
        Function GetByWorkspaceName(workspaceName As String) As Workspace
    End Interface

    Public Interface IWorkspacePermissionsRepository
        Inherits IRepository(Of WorkspacePermission)

        Function GetByUserId(userId As Integer) As IQueryable(Of WorkspacePermission)
        Function GetByWorkspaceId(workspaceId As Integer) As IQueryable(Of WorkspacePermission)
        Function GetDefaultForUser(userId As Integer) As WorkspacePermission
        Function GetGlobals() As IQueryable(Of WorkspacePermission)
    End Interface

    Public Interface IWorkspaceDataTileRelationsRepository
        Inherits IRepository(Of WorkspaceDataTileRelation)

        Function GetByWorkspaceId(workspaceId As Integer) As IQueryable(Of WorkspaceDataTileRelation)
    End Interface

    Public Interface IAutoServiceBlacklistRepository
        Inherits IRepository(Of AutoServiceBlackList)
        Function GetByName(ServiceName As String) As AutoServiceBlackList
    End Interface

    Public Interface IVirusScannersRepository
        Inherits IRepository(Of VirusScanner)

        Function GetById(VirusScannerId As Integer) As VirusScanner
        Function GetByName(VirusScannerName As String) As VirusScanner
    End Interface

    Public Interface IPasswordRepository
        Inherits IRepository(Of Password)

        ''' <summary>
        ''' Returns a Password entity rather than a string, so the decrypted value comes back on the
        ''' entity.
        ''' </summary>
        Function GetDecryptedPassword(id As Integer) As Password
    End Interface

    Public Interface IWebControlCenterPropertiesRepository
        Inherits IRepository(Of WebControlCenterProperty)

        Function GetValueByName(name As String) As String
        Function GetByName(name As String) As WebControlCenterProperty

    End Interface

End Namespace
