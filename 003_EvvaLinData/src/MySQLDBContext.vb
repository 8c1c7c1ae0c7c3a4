' Exposes an Entity Framework 6 context over a connection the caller supplies, with one entity set
' per table and custom mapping for a few relationships. Schema initialization is switched off, so
' EF works against tables that must already exist. Three helpers run raw SQL on the same
' connection the context uses. Each helper builds a text command and binds key/value pairs as
' named parameters. ExecuteScalar and ExecuteNonQuery open the connection only when it is closed
' and restore that state afterwards, while ExecuteDataset lets a provider-specific data adapter
' manage it.
Imports System.Data.Common
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Data.Entity.ModelConfiguration.Conventions
Imports EvvaLin.Data.Models

Public Class MySQLDBContext
    Inherits DbContext

    ''' <summary>
    ''' Runs once per process, before the first instance is created. Passing Nothing removes the
    ''' database initializer, so EF never creates, checks or migrates the schema, and a mismatch
    ''' with the real tables only shows up when a query fails.
    ''' </summary>
    Shared Sub New()
        System.Data.Entity.Database.SetInitializer(Of MySQLDBContext)(Nothing)
    End Sub

    Public Sub New(ByVal connection As System.Data.Common.DbConnection)
        ' The True argument makes the context own the connection, so disposing the context also
        ' disposes the connection; callers must not reuse that connection afterwards.
        MyBase.New(connection, True)
    End Sub
    Protected Overrides Sub OnModelCreating(modelBuilder As DbModelBuilder)
        MyBase.OnModelCreating(modelBuilder)
        ' Monitor and Command each have an optional History with no navigation back.
        ' WithOptionalPrincipal makes them the principal, so the foreign key column sits in the
        ' history entity's table, not in theirs.
        modelBuilder.Entity(Of Monitor).HasOptional(Function(m) m.History).WithOptionalPrincipal()
        modelBuilder.Entity(Of Command).HasOptional(Function(m) m.History).WithOptionalPrincipal()
        ' Many-to-many between Contact and Computer through the join table ContactComputers. The
        ' left key belongs to Contact and the right key to Computer, so swapping MapLeftKey and
        ' MapRightKey would store each ID in the other column.
        modelBuilder.Entity(Of Contact).HasMany(Function(contact) contact.Computers) _
           .WithMany(Function(comp) comp.Contacts) _
           .Map(Sub(ai)
                    ai.MapLeftKey("ContactID")
                    ai.MapRightKey("ComputerID")
                    ai.ToTable("ContactComputers")
                End Sub)
    End Sub

    ''' <summary>
    ''' Affects this context instance from the call onward. Queried entities become plain objects,
    ''' so navigation properties stay empty unless they are loaded explicitly, for example with
    ''' Include.
    ''' </summary>
    Public Sub DisableLazyLoading()
        Me.Configuration.ProxyCreationEnabled = False
        Me.Configuration.LazyLoadingEnabled = False
    End Sub

    ''' <summary>
    ''' The query is deferred and reruns on each enumeration, reflecting tracker state at that
    ''' moment. Added and Deleted entries are excluded.
    ''' </summary>
    Public ReadOnly Property ModifiedEntities As IEnumerable(Of DbEntityEntry)
        Get
            Return From entry In ChangeTracker.Entries
                   Where entry.State = EntityState.Modified
        End Get
    End Property

    ''' <summary>
    ''' Returns the first column of the first row, or Nothing when the statement yields no rows.
    ''' Parameter names are used exactly as given, so any prefix the provider expects must match the
    ''' placeholders in sqlStatement.
    ''' </summary>
    Public Function ExecuteScalar(sqlStatement As String, ByVal ParamArray args() As KeyValuePair(Of String, Object)) As Object
        Using cmd As DbCommand = Database.Connection.CreateCommand
        cmd.CommandText = sqlStatement
        cmd.CommandType = CommandType.Text

        For Each itm In args
            Dim param As DbParameter = cmd.CreateParameter
            param.ParameterName = itm.Key
            param.Value = itm.Value
            cmd.Parameters.Add(param)
        Next
        ' Closes the connection afterwards only if this method opened it, so a connection already
        ' open, such as one EF or the caller is holding open, stays open. The Finally block
        ' restores this even when execution throws.
        Dim wasClosed As Boolean = cmd.Connection.State = ConnectionState.Closed
        If wasClosed Then cmd.Connection.Open()
        Try
            Return cmd.ExecuteScalar()
        Finally
            If wasClosed Then cmd.Connection.Close()
        End Try
        End Using
    End Function

    ''' <summary>
    ''' Same binding and connection handling as ExecuteScalar; the affected-row count is discarded.
    ''' </summary>
    Public Sub ExecuteNonQuery(sqlStatement As String, ByVal ParamArray args() As KeyValuePair(Of String, Object))
        Using cmd As DbCommand = Database.Connection.CreateCommand
        cmd.CommandText = sqlStatement
        cmd.CommandType = CommandType.Text


        For Each itm In args
            Dim param As DbParameter = cmd.CreateParameter
            param.ParameterName = itm.Key
            param.Value = itm.Value
            cmd.Parameters.Add(param)
        Next
        Dim wasClosed As Boolean = cmd.Connection.State = ConnectionState.Closed
        If wasClosed Then cmd.Connection.Open()
        Try
            cmd.ExecuteNonQuery()
        Finally
            If wasClosed Then cmd.Connection.Close()
        End Try
        End Using
    End Sub

    ''' <summary>
    ''' Unlike the other helpers, parameter values here are strings, and a Nothing array is
    ''' tolerated.
    ''' </summary>
    Public Function ExecuteDataset(ByVal sqlStatement As String, ByVal ParamArray args() As KeyValuePair(Of String, String)) As DataSet
        Dim result As New DataSet
        Using cmd As DbCommand = Me.Database.Connection.CreateCommand
            cmd.CommandType = CommandType.Text
            cmd.CommandText = sqlStatement
            If args IsNot Nothing AndAlso args.Count > 0 Then
                For Each itm In args
                    Dim param As IDbDataParameter = cmd.CreateParameter
                    param.ParameterName = itm.Key
                    param.Value = itm.Value
                    cmd.Parameters.Add(param)
                Next
            End If
            ' The factory is looked up from the live connection, so the adapter matches whatever
            ' provider the context was built with. Fill opens and closes a closed connection
            ' itself, and it adds one table per result set to the DataSet.
            Dim providerFact As DbProviderFactory = DbProviderFactories.GetFactory(Me.Database.Connection)
            Dim dAdp As DbDataAdapter = providerFact.CreateDataAdapter
            dAdp.SelectCommand = cmd
            dAdp.Fill(result)
        End Using
        Return result
    End Function

    ''' <summary>
    ''' The ?id placeholder is bound by the parameter named id, and the user ID is sent as text; for
    ''' example, 42 is passed as "42". Any returned value is ignored.
    ''' </summary>
    Public Sub UpdateUserSec(ByVal userID As Integer)
        Me.ExecuteScalar("CALL sp_UpdateUserSec(?id)",
                         New KeyValuePair(Of String, Object)("id", userID.ToString)
                         )
    End Sub

    ''' <summary>
    ''' DbContext assigns these auto-properties on construction. Each type listed here becomes part
    ''' of the model, and because initialization is disabled, its table must already exist.
    ''' </summary>
    Public Property Users As DbSet(Of User)
    Public Property Locations As DbSet(Of Location)
    Public Property Computers As DbSet(Of Computer)
    Public Property Clients As DbSet(Of Client)
    Public Property Userclasses As DbSet(Of Userclass)
    Public Property Tickets As DbSet(Of Ticket)
    Public Property TicketData As DbSet(Of TicketData)
    Public Property Plugins As DbSet(Of Plugin)
    Public Property UserProperties As DbSet(Of UserProperty)
    Public Property LtProperties As DbSet(Of LtProperty)
    Public Property ScriptStats As DbSet(Of ScriptStat)
    Public Property ScriptStates As DbSet(Of ScriptState)
    Public Property ExtraFieldData As DbSet(Of ExtraFieldData)
    Public Property ExtraField As DbSet(Of ExtraField)
    Public Property Commands As DbSet(Of Command)
    Public Property Contacts As DbSet(Of Contact)
    Public Property MobileConfigs As DbSet(Of MobileConfig)
    Public Property Reports As DbSet(Of Report)
    Public Property UserSec As DbSet(Of UserSecEntry)
    Public Property MasterGroups As DbSet(Of MasterGroup)
    Public Property TimeSlips As DbSet(Of TimeSlip)
    Public Property TimeCategories As DbSet(Of TimeCategory)
    Public Property TicketPriorities As DbSet(Of TicketPriority)
    Public Property Timers As DbSet(Of Timer)
    Public Property RemoteCommands As DbSet(Of RemoteCommand)
    Public Property CustomCommands As DbSet(Of CustomCommand)
    Public Property Drives As DbSet(Of Drive)
    Public Property Software As DbSet(Of Software)
    Public Property Monitors As DbSet(Of Monitor)
    Public Property Alerts As DbSet(Of Alert)
    Public Property Hotfixes As DbSet(Of Hotfix)
    Public Property CurrentScripts As DbSet(Of LT_Script)
    Public Property ScriptFolders As DbSet(Of ScriptFolder)
    Public Property ScheduledScripts As DbSet(Of ScheduledScript)
    Public Property PendingScripts As DbSet(Of PendingScript)
    Public Property RunningScripts As DbSet(Of RunningScript)
    Public Property ScriptHistories As DbSet(Of h_scripts)
    Public Property Configs As DbSet(Of Config)
    Public Property WebControlCenterProperties As DbSet(Of WebControlCenterProperty)
    Public Property FileLibrary As DbSet(Of FileLibraryFile)
    Public Property ReportFolders As DbSet(Of ReportFolder)
    Public Property Passwords As DbSet(Of Password)
    Public Property ProductKeys As DbSet(Of ProductKey)
    Public Property OutGoingEmail As DbSet(Of OutGoingEmail)
    Public Property AutoStartups As DbSet(Of AutoStartup)
    Public Property Printers As DbSet(Of Printer)
    Public Property Processes As DbSet(Of Process)
    Public Property ProcessDefinitions As DbSet(Of ProcessDefinition)
    Public Property Services As DbSet(Of Service)
    Public Property DefragmentationItems As DbSet(Of Defragmentation)
    Public Property NetworkDrive As DbSet(Of NetworkDrive)
    Public Property Permissions As DbSet(Of Permission)
    Public Property AutoServicesBlacklist As DbSet(Of AutoServiceBlackList)
    Public Property ComputerRoleDefinitions As DbSet(Of ComputerRoleDefinition)
    Public Property EventLogs As DbSet(Of EventLog)
    Public Property RoleDefinitions As DbSet(Of RoleDefinition)
    Public Property Workspaces As DbSet(Of Workspace)
    Public Property WorkspacePermissions As DbSet(Of WorkspacePermission)
    Public Property WorkspaceDataTileRelations As DbSet(Of WorkspaceDataTileRelation)
    Public Property SmartAttributes As DbSet(Of SmartAttribute)
    Public Property SmartAttributeNames As DbSet(Of SmartAttributeName)

    ''' <summary>
    ''' These sets belong to the same model as those above, with the same requirement that their
    ''' tables already exist.
    ''' </summary>
    Public Property Localizations As DbSet(Of Localization)
    Public Property LocalizationResources As DbSet(Of LocalizationResource)
    Public Property LanguagePacks As DbSet(Of LanguagePack)
    Public Property IPServices As DbSet(Of IPServices)
    Public Property Dependencies As DbSet(Of Dependency)
    Public Property IgnoredAlerts As DbSet(Of IgnoredAlert)
    Public Property VirusScanners As DbSet(Of VirusScanner)
    Public Property PatchingHistory As DbSet(Of HotfixHistory)
    Public Property IgniteGuid As DbSet(Of IgniteGuid)
    Public Property ProbeCollectionTemplates As DbSet(Of ProbeCollectionTemplate)
    Public Property ComputerCollectedSnmp As DbSet(Of ComputerCollectedSnmp)
    Public Property ApplicationBlacklist As DbSet(Of ApplicationBlackList)
    Public Property ApplicationWhitelist As DbSet(Of ApplicationWhiteList)
    Public Property Projects As DbSet(Of Project)
    Public Property CommandHistory As DbSet(Of CommandHistory)

End Class
