Imports EvvaLin.Models
Imports EvvaLinCommon
Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor.Classes.Commands
Imports MireVia.Commands.MessagingServiceEnpoints
Imports MireVia.MessagingService

Namespace Commands.Computer.Inventory
    ''' <summary>
    ''' Asks one computer to resend its installed hotfixes. The display name says patches while the
    ''' id is ResendInstalledHotfixes, which is the id ResendEverythingCommand lists for this data.
    ''' </summary>
    Public Class ResendPatchesCommand
        Inherits RemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Resend Patches"
            End Get
        End Property

        ''' <summary>
        ''' Overrides CommandKey property.
        ''' </summary>
        ''' <value>A <c>Guid</c> reference to ComputerResendPatchesCommandGuid value.</value>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return Constants.ComputerResendPatchesCommandGuid
            End Get
        End Property

        ''' <summary>
        ''' ResendEverythingCommand.CommandListing names this enum value itself, so a change here
        ''' must be made in that list too.
        ''' </summary>
        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
            Get
                Return RemoteCommandIDs.ResendInstalledHotfixes
            End Get
        End Property

        ''' <summary>
        ''' Calls <see cref="MessagingServiceEndpoints.ResendHotfixes(Integer, TargetTypes)"/> method.
        ''' </summary>
        ''' <param name="targetId">Target ComputerID.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            ' Only the single-computer path is overridden. Searches, clients, locations and groups
            ' use the RemoteCommandBase handlers.
            ResendHotfixes(targetId, TargetTypes.Computer)
        End Sub
    End Class

   ''' <summary>
   ''' Asks one computer to resend its disk information.
   ''' </summary>
   Public Class ResendDiskInfoCommand
        Inherits RemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Resend Disk Info"
            End Get
        End Property

        ''' <summary>
        ''' Overrides CommandKey property.
        ''' </summary>
        ''' <value>A <c>Guid</c> reference to ComputerResendDiskInfoCommandGuid value.</value>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return Constants.ComputerResendDiskInfoCommandGuid
            End Get
        End Property

        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
            Get
                Return RemoteCommandIDs.ResendDiskInfo
            End Get
        End Property

        ''' <summary>
        ''' Calls <see cref="MessagingServiceEndpoints.ResendDiskInfo(Integer, TargetTypes)"/> method.
        ''' </summary>
        ''' <param name="targetId">Target ComputerID.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            ResendDiskInfo(targetId, TargetTypes.Computer)
        End Sub
    End Class

    ''' <summary>
    ''' Asks one computer to resend its event data. Like the other single-purpose resend commands,
    ''' its CommandId is one of the ids ResendEverythingCommand checks and sends.
    ''' </summary>
    Public Class ResendEventsCommand
        Inherits RemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Resend Events"
            End Get
        End Property

        ''' <summary>
        ''' Overrides CommandKey property.
        ''' </summary>
        ''' <value>A <c>Guid</c> reference to ComputerResendEventsCommandGuid value.</value>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return Constants.ComputerResendEventsCommandGuid
            End Get
        End Property

        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
            Get
                Return RemoteCommandIDs.ResendEvents
            End Get
        End Property

        ''' <summary>
        ''' Calls <see cref="MessagingServiceEndpoints.ResendEvents(Integer, TargetTypes)"/> method.
        ''' </summary>
        ''' <param name="targetId">Target ComputerID.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            ResendEvents(targetId, TargetTypes.Computer)
        End Sub

    End Class

    ''' <summary>
    ''' Bundles twelve remote commands. On one computer it makes a single ResendEverything call. On
    ''' searches, clients, locations and groups it sends each id in CommandListing separately, so
    ''' that list is both the permission set and the bulk payload.
    ''' </summary>
    Public Class ResendEverythingCommand
        Inherits RemoteCommandBase

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="dal"><see cref="IControlCenterDAL"/> object reference.</param>
        Public Sub New(ByVal dal As IControlCenterDAL)
            MyBase.New(dal)
            ' Twelve ids, including UpdateConfig, which is not a resend. Bulk targets receive them
            ' in this order, one full pass per id. A new inventory type needs its id added here as
            ' well.
            CommandListing = {RemoteCommandIDs.ResendEvents, RemoteCommandIDs.ResendHardware, RemoteCommandIDs.ResendPrinters, RemoteCommandIDs.ResendProcesses, RemoteCommandIDs.ResendServices, RemoteCommandIDs.ResendStartupList, RemoteCommandIDs.ResendNetworkInfo, RemoteCommandIDs.ResendSystemInfo, RemoteCommandIDs.ResendDiskInfo, RemoteCommandIDs.ResendSoftware, RemoteCommandIDs.ResendInstalledHotfixes, RemoteCommandIDs.UpdateConfig}
        End Sub

        ''' <summary>
        ''' Overrides CommandId property.
        ''' </summary>
        ''' <value>Not supported; throws a <see cref="NotImplementedException"/>.</value>
        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
            Get
                'ResendEverything Command doesn't have a CommandId so throw exception if invoked.
                Throw New NotImplementedException(String.Concat(CommandName, " command utilizes every RemoteCommandId for command level check."))
            End Get
        End Property

        ''' <summary>
        ''' Overrides CommandName property.
        ''' </summary>
        ''' <value>A <c>String</c> reference to special name.</value>
        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Resend Everything"
            End Get
        End Property

        ''' <summary>
        ''' Overrides CommandKey property.
        ''' </summary>
        ''' <value>A <c>Guid</c> reference to ComputerResendEverythingCommandGuid value.</value>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return Constants.ComputerResendEverythingCommandGuid
            End Get
        End Property

        ''' <summary>
        ''' Overrides MayExecute method.
        ''' Ensures CommandLevels contain permission for all commands in this command before it
        ''' allows it to execute.
        ''' </summary>
        ''' <param name="parameter">Selected searches/clients/groups in the Control Center.</param>
        ''' <returns><c>True</c> if CommandID is included in permissions.</returns>
        Public Overrides Function MayExecute(parameter As Object) As Boolean
            ' TheRoot system access allows the command without looking at any individual command
            ' level.
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.TheRoot) Then Return True
            ' Every listed id must pass CheckCommandLevel. One failure denies the whole command,
            ' even when the user holds the other eleven.
            For Each thisRC In CommandListing
                If Not CheckCommandLevel(thisRC) Then Return False
            Next
            Return True
        End Function

        ''' <summary>
        ''' Calls <see cref="MessagingServiceEndpoints.ResendEverything(Integer, TargetTypes)"/> method.
        ''' </summary>
        ''' <param name="targetId">Target ComputerID.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            ' This single call does not read CommandListing, so what one computer resends is
            ' decided by the ResendEverything endpoint, not by this list.
            ResendEverything(targetId, TargetTypes.Computer)

        End Sub

        ''' <summary>
        ''' Resends Inventory data for each computer in Search.
        ''' </summary>
        ''' <param name="searches">Selected Searches.</param>
        Protected Overrides Sub SearchPerformCommand(ByVal searches As IEnumerable(Of Search))
            ' Twelve passes over the same searches, one per id, each with an empty argument
            ' string.
            For Each RC In CommandListing
                PerformCommandOnSearches(searches, RC, ProcedureResults, "")
            Next
        End Sub

        ''' <summary>
        ''' Resends Inventory data for each computer for each Client.
        ''' </summary>
        ''' <param name="clients">Selected Clients.</param>
        Protected Overrides Sub ClientPerformCommand(ByVal clients As IEnumerable(Of EvvaLin.Models.Client))
            ' Same per-id loop as for searches, applied to the selected clients.
            For Each RC In CommandListing
                PerformCommandOnClients(clients, RC, ProcedureResults, "")
            Next
        End Sub

        ''' <summary>
        ''' Resends Inventory data for each computer for each Location.
        ''' </summary>
        ''' <param name="locations">Selected Locations.</param>
        Protected Overrides Sub LocationPerformCommand(ByVal locations As IEnumerable(Of EvvaLin.Models.Location))
            ' Same per-id loop, applied to the selected locations.
            For Each RC In CommandListing
                PerformCommandOnLocations(locations, RC, ProcedureResults, "")
            Next
        End Sub

        ''' <summary>
        ''' Resends Inventory data for each computer in each Group.
        ''' </summary>
        ''' <param name="groups">Selected Groups.</param>
        Protected Overrides Sub GroupPerformCommand(ByVal groups As IEnumerable(Of [Group]))
            ' Same per-id loop, applied to the selected groups.
            For Each RC In CommandListing
                PerformCommandOnGroups(groups, RC, ProcedureResults, "")
            Next
        End Sub

    End Class

    ''' <summary>
    ''' Asks one computer to resend hardware inventory.
    ''' </summary>
    Public Class ResendHardwareCommand
        Inherits RemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Resend Hardware"
            End Get
        End Property

        ''' <summary>
        ''' Overrides CommandKey property.
        ''' </summary>
        ''' <value>A <c>Guid</c> reference to ComputerResendHardwareCommandGuid value.</value>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return Constants.ComputerResendHardwareCommandGuid
            End Get
        End Property

        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
            Get
                Return RemoteCommandIDs.ResendHardware
            End Get
        End Property

        ''' <summary>
        ''' Calls <see cref="MessagingServiceEndpoints.ResendHardware(Integer, TargetTypes)"/> method.
        ''' </summary>
        ''' <param name="targetId">Target ComputerID.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            ResendHardware(targetId, TargetTypes.Computer)
        End Sub
    End Class

    ''' <summary>
    ''' Asks one computer to resend network information.
    ''' </summary>
    Public Class ResendNetworkInfoCommand
        Inherits RemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Resend Network Info"
            End Get
        End Property

        ''' <summary>
        ''' Overrides CommandKey property.
        ''' </summary>
        ''' <value>A <c>Guid</c> reference to ComputerResendNetworkInfoCommandGuid value.</value>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return Constants.ComputerResendNetworkInfoCommandGuid
            End Get
        End Property

        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
            Get
                Return RemoteCommandIDs.ResendNetworkInfo
            End Get
        End Property

        ''' <summary>
        ''' Calls <see cref="MessagingServiceEndpoints.ResendNetworkInfo(Integer, TargetTypes)"/> method.
        ''' </summary>
        ''' <param name="targetId">Target ComputerID.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            ResendNetworkInfo(targetId, TargetTypes.Computer)
        End Sub
    End Class

    ''' <summary>
    ''' Asks one computer to resend its printer list.
    ''' </summary>
    Public Class ResendPrintersCommand
        Inherits RemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Resend Printers"
            End Get
        End Property

        ''' <summary>
        ''' Overrides CommandKey property.
        ''' </summary>
        ''' <value>A <c>Guid</c> reference to ComputerResendPrintersCommandGuid value.</value>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return Constants.ComputerResendPrintersCommandGuid
            End Get
        End Property

        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
            Get
                Return RemoteCommandIDs.ResendPrinters
            End Get
        End Property

        ''' <summary>
        ''' Calls <see cref="MessagingServiceEndpoints.ResendPrinters(Integer, TargetTypes)"/> method.
        ''' </summary>
        ''' <param name="targetId">Target ComputerID.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            ResendPrinters(targetId, TargetTypes.Computer)
        End Sub

    End Class

    ''' <summary>
    ''' Asks one computer to resend its process list.
    ''' </summary>
    Public Class ResendProcessesCommand
        Inherits RemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Resend Process"
            End Get
        End Property

        ''' <summary>
        ''' Overrides CommandKey property.
        ''' </summary>
        ''' <value>A <c>Guid</c> reference to ComputerResendProcessesCommandGuid value.</value>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return Constants.ComputerResendProcessesCommandGuid
            End Get
        End Property

        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
            Get
                Return RemoteCommandIDs.ResendProcesses
            End Get
        End Property

        ''' <summary>
        ''' Calls <see cref="MessagingServiceEndpoints.ResendProcesses(Integer, TargetTypes)"/> method.
        ''' </summary>
        ''' <param name="targetId">Target ComputerID.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            ResendProcesses(targetId, TargetTypes.Computer)
        End Sub
    End Class

    ''' <summary>
    ''' Asks one computer to resend its service list.
    ''' </summary>
    Public Class ResendServicesCommand
        Inherits RemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Resend Services"
            End Get
        End Property

        ''' <summary>
        ''' Overrides CommandKey property.
        ''' </summary>
        ''' <value>A <c>Guid</c> reference to ComputerResendServicesCommandGuid value.</value>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return Constants.ComputerResendServicesCommandGuid
            End Get
        End Property

        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
            Get
                Return RemoteCommandIDs.ResendServices
            End Get
        End Property

        ''' <summary>
        ''' Calls <see cref="MessagingServiceEndpoints.ResendServices(Integer, TargetTypes)"/> method.
        ''' </summary>
        ''' <param name="targetId">Target ComputerID.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            ResendServices(targetId, TargetTypes.Computer)
        End Sub
    End Class

    ''' <summary>
    ''' Asks one computer to resend installed software.
    ''' </summary>
    Public Class ResendSoftwareCommand
        Inherits RemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Resend Software"
            End Get
        End Property

        ''' <summary>
        ''' Overrides CommandKey property.
        ''' </summary>
        ''' <value>A <c>Guid</c> reference to ComputerResendSoftwareCommandGuid value.</value>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return Constants.ComputerResendSoftwareCommandGuid
            End Get
        End Property

        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
            Get
                Return RemoteCommandIDs.ResendSoftware
            End Get
        End Property

        ''' <summary>
        ''' Calls <see cref="MessagingServiceEndpoints.ResendSoftware(Integer, TargetTypes)"/> method.
        ''' </summary>
        ''' <param name="targetId">Target ComputerID.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            ResendSoftware(targetId, TargetTypes.Computer)
        End Sub
    End Class

    ''' <summary>
    ''' Asks one computer to resend its startup list.
    ''' </summary>
    Public Class ResendStartupListCommand
        Inherits RemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Resend Startup List"
            End Get
        End Property

        ''' <summary>
        ''' Overrides CommandKey property.
        ''' </summary>
        ''' <value>A <c>Guid</c> reference to ComputerResendStartupListCommandGuid value.</value>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return Constants.ComputerResendStartupListCommandGuid
            End Get
        End Property

        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
            Get
                Return RemoteCommandIDs.ResendStartupList
            End Get
        End Property

        ''' <summary>
        ''' Calls <see cref="MessagingServiceEndpoints.ResendStartupList(Integer, TargetTypes)"/> method.
        ''' </summary>
        ''' <param name="targetId">Target ComputerID.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            ResendStartupList(targetId, TargetTypes.Computer)
        End Sub
    End Class

    ''' <summary>
    ''' Asks one computer to resend system information.
    ''' </summary>
    Public Class ResendSystemInfoCommand
        Inherits RemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Resend System Info"
            End Get
        End Property

        ''' <summary>
        ''' Overrides CommandKey property.
        ''' </summary>
        ''' <value>A <c>Guid</c> reference to ComputerResendSystemInfoCommandGuid value.</value>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return Constants.ComputerResendSystemInfoCommandGuid
            End Get
        End Property

        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
            Get
                Return RemoteCommandIDs.ResendSystemInfo
            End Get
        End Property

        ''' <summary>
        ''' Calls <see cref="MessagingServiceEndpoints.ResendSystemInfo(Integer, TargetTypes)"/> method.
        ''' </summary>
        ''' <param name="targetId">Target ComputerID.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            ResendSystemInfo(targetId, TargetTypes.Computer)
        End Sub
    End Class

    ''' <summary>
    ''' Sends UpdateConfig to one computer. This id is also the last entry in
    ''' ResendEverythingCommand.CommandListing, so without TheRoot access, users lacking this
    ''' command level cannot run Resend Everything either.
    ''' </summary>
    Public Class UpdateConfigCommand
        Inherits RemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Update Config"
            End Get
        End Property

        ''' <summary>
        ''' Overrides CommandKey property.
        ''' </summary>
        ''' <value>A <c>Guid</c> reference to ComputerUpdateConfigCommandGuid value.</value>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return Constants.ComputerUpdateConfigCommandGuid
            End Get
        End Property

        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
            Get
                Return RemoteCommandIDs.UpdateConfig
            End Get
        End Property

        ''' <summary>
        ''' Calls <see cref="MessagingServiceEndpoints.UpdateConfig(Integer, TargetTypes)"/> method.
        ''' </summary>
        ''' <param name="targetId">Target ComputerID.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            UpdateConfig(targetId, TargetTypes.Computer)
        End Sub
    End Class

End Namespace
