Imports EvvaLin.Data.Access.Models

Namespace Access
    ''' <summary>
    ''' The Entity Framework context of the console's data access (EvvaLin.Data.Access): the patch
    ''' manager's policies, settings and views, over the same connection wrapper and MySQL provider as
    ''' MySQLDBContext. The tables must already exist; nothing is created or migrated.
    ''' </summary>
    Public Class AccessDBContext
        Inherits DbContext

        Shared Sub New()
            System.Data.Entity.Database.SetInitializer(Of AccessDBContext)(Nothing)
        End Sub

        Public Sub New(connection As System.Data.Common.DbConnection)
            ' The context owns the connection and disposes it with itself.
            MyBase.New(connection, True)
        End Sub

        Protected Overrides Sub OnModelCreating(modelBuilder As DbModelBuilder)
            MyBase.OnModelCreating(modelBuilder)
            ' A filter holds many items and an item may sit in many filters: the pairs are rows of
            ' patchfilteritemrelations.
            ' Rows of EvvaLin.Data.Models read here without their navigation properties, whose
            ' types have Access.Models namesakes that Entity Framework can't hold in one model.
            modelBuilder.Entity(Of Global.EvvaLin.Data.Models.Password)().Ignore(Function(p) p.Location)
            modelBuilder.Entity(Of Global.EvvaLin.Data.Models.Password)().Ignore(Function(p) p.Client)
            modelBuilder.Entity(Of Global.EvvaLin.Data.Models.User)().Ignore(Function(u) u.UserSecs)
            modelBuilder.Entity(Of Global.EvvaLin.Data.Models.ComputerRoleDefinition)().Ignore(Function(r) r.Computer)
            ' A device's patching state shares the device's ID.
            modelBuilder.Entity(Of Computer).HasOptional(Function(c) c.PatchingStats).WithRequired(Function(s) s.Computer)
            ' A computer's group memberships and the searches that found it, by its ComputerID.
            modelBuilder.Entity(Of Computer).HasMany(Function(c) c.Groups).WithRequired().HasForeignKey(Function(g) g.ComputerID)
            modelBuilder.Entity(Of Computer).HasMany(Function(c) c.GroupsWithChildren).WithRequired().HasForeignKey(Function(g) g.ComputerID)
            modelBuilder.Entity(Of Computer).HasMany(Function(c) c.SearchResults).WithRequired().HasForeignKey(Function(s) s.ComputerID)
            ' The policies rows of a group (its own row, and none for a group without policies).
            modelBuilder.Entity(Of MasterGroup).HasMany(Function(g) g.PatchGroups).WithRequired().HasForeignKey(Function(p) p.GroupID)
            modelBuilder.Entity(Of PatchFilter).HasMany(Function(f) f.PatchFilterItems).WithMany() _
                .Map(Sub(m)
                         m.MapLeftKey("PatchFilterID")
                         m.MapRightKey("PatchFilterItemID")
                         m.ToTable("patchfilteritemrelations")
                     End Sub)
        End Sub

        Public Property InstallSoftwarePolicies As DbSet(Of InstallSoftwarePolicy)
        Public Property RebootPolicies As DbSet(Of RebootPolicy)
        Public Property ApprovalPolicies As DbSet(Of ApprovalPolicy)
        Public Property ApprovalPoliciesCategoryOptions As DbSet(Of ApprovalPoliciesCategoryOption)
        Public Property PatchGroupPolicies As DbSet(Of PatchGroupPolicy)
        Public Property PatchGroupApprovalPolicies As DbSet(Of PatchGroupApprovalPolicy)
        Public Property PatchApprovalSettings As DbSet(Of PatchApprovalSetting)
        Public Property PatchManagerSettings As DbSet(Of PatchManagerSetting)
        Public Property PatchFilters As DbSet(Of PatchFilter)
        Public Property PatchFilterItems As DbSet(Of PatchFilterItem)
        Public Property ComputerPatchingStats As DbSet(Of ComputerPatchingStats)
        Public Property V_PMComputerPatchingGroups As DbSet(Of V_PMComputerPatchingGroup)
        Public Property V_PMComputerLevelOverrides As DbSet(Of V_PMComputerLevelOverride)
        Public Property ProbeConfigs As DbSet(Of ProbeConfig)
        Public Property PatchCVSSInfos As DbSet(Of PatchCVSSInfo)
        Public Property ThirdPartyCvssInfos As DbSet(Of ThirdPartyCvssInfo)
        Public Property ExtraFieldData As DbSet(Of Global.EvvaLin.Data.Models.ExtraFieldData)
        Public Property SubGroups As DbSet(Of SubGroup)
        Public Property SubGroupsWithChildren As DbSet(Of SubGroupsWithChildren)
        Public Property ProbeCommands As DbSet(Of ProbeCommand)
        Public Property AlertTemplates As DbSet(Of AlertTemplate)
        Public Property ApprovalPolicyCategories As DbSet(Of ApprovalPolicyCategory)
        Public Property ComputerMaintenanceSettings As DbSet(Of ComputerMaintenanceSetting)
        Public Property ComputerMaintenanceQueue As DbSet(Of ComputerMaintenanceQueue)
        Public Property Commands As DbSet(Of Command)
        Public Property CurrentScripts As DbSet(Of Global.EvvaLin.Data.Models.LT_Script)
        Public Property SensorChecks As DbSet(Of SensorCheck)
        Public Property InfoCategories As DbSet(Of Global.EvvaLin.Data.Models.InfoCategory)
        Public Property ReportCategories As DbSet(Of ReportCategory)
        Public Property TicketStatuses As DbSet(Of Global.EvvaLin.Data.Models.TicketStatus)
        Public Property TicketPriorities As DbSet(Of Global.EvvaLin.Data.Models.TicketPriority)
        Public Property VirusScanners As DbSet(Of Global.EvvaLin.Data.Models.VirusScanner)
        Public Property Passwords As DbSet(Of Global.EvvaLin.Data.Models.Password)
        Public Property RoleDefinitions As DbSet(Of Global.EvvaLin.Data.Models.RoleDefinition)
        Public Property IgniteGuids As DbSet(Of Global.EvvaLin.Data.Models.IgniteGuid)
        Public Property ProbeCollectionTemplates As DbSet(Of Global.EvvaLin.Data.Models.ProbeCollectionTemplate)
        Public Property Users As DbSet(Of Global.EvvaLin.Data.Models.User)
        Public Property Alerts As DbSet(Of Global.EvvaLin.Data.Models.Alert)
        Public Property Computers As DbSet(Of Computer)
        Public Property Clients As DbSet(Of Client)
        Public Property Locations As DbSet(Of Location)
        Public Property MasterGroups As DbSet(Of MasterGroup)
        Public Property Hotfixes As DbSet(Of Hotfix)
        Public Property HotfixData As DbSet(Of HotfixData)
        Public Property PatchingHistory As DbSet(Of HotfixHistory)
        Public Property InventoryNetworkCards As DbSet(Of InventoryNetworkCard)
    End Class
End Namespace
