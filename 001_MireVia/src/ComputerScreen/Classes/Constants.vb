' Gathers shared values for the computer screen: a query template, a property name, a fixed set of
' GUIDs and several enums. As module members they are static, so code in the namespace reads them
' without creating any instance.
Imports System.ComponentModel
Imports EvvaLinCommon

Namespace ComputerScreen.Classes
    Public Module Constants
        'Query Constants
        Public Const GetWorkspacesForUserFormat As String =
                    "SELECT `workspacedatatilerelations`.`WorkspaceGUID` AS `Guid`, " _
                  & "`workspacedatatilerelations`.`DataTileGUID` AS `DataTileGuid`, " _
                  & "`workspacedatatilerelations`.`Order` AS `Order`, " _
                  & "`workspaces`.`Name` AS `Name`, " _
                  & "`workspaces`.`IconID` AS `IconId`, " _
                  & "`workspacepermissions`.`IsDefault` AS `IsDefault` " _
                  & "FROM `workspaces` " _
                  & "LEFT JOIN `workspacepermissions` ON (`workspaces`.`GUID` = `workspacepermissions`.`WorkspaceGUID`) " _
                  & "LEFT JOIN `workspacedatatilerelations` ON (`workspaces`.`GUID` = `workspacedatatilerelations`.`WorkspaceGUID`) " _
                  & "WHERE `workspacepermissions`.`UserID` = {0} " _
                  & "AND `workspacedatatilerelations`.`WorkspaceGUID` IS NOT NULL ORDER BY `workspacedatatilerelations`.`Order`;"

        Public Const HEARTBEAT_QUERY_INTERVAL_PROPERTY_NAME As String = "HeartbeatQueryInterval"

        ''' <summary>
        ''' New Guid(11) sets an upper bound of 11, so the array holds 12 GUIDs. ReadOnly only stops
        ''' the field from being reassigned, so the same array instance sits behind this IEnumerable
        ''' for the whole run.
        ''' </summary>
        Public ReadOnly DefaultWorkspaceGuids As IEnumerable(Of Guid) =
            New Guid(11) {New Guid("51DB4458-D1AF-4AFF-823E-DD29190C2C20"),
                          New Guid("7765E09C-EFAA-453E-8C20-6E937F88BED3"),
                          New Guid("06F4E943-E426-4C36-B3F9-4C6E175FCFB8"),
                          New Guid("BCF730DE-71FC-44F7-B1C3-30A4E6A738EC"),
                          New Guid("A176E356-C35F-4BE4-BB0F-CD64278B721B"),
                          New Guid("1B9F6F12-7FB1-43CE-8E2C-B94A611C5728"),
                          New Guid("BD11CE0F-357A-44E6-8660-5DDBCBFF5D0E"),
                          New Guid("7DF25E39-FD26-4AD7-ADED-1C8066DC6C44"),
                          New Guid("CFD10DC0-41C9-4ED4-8D5B-6C13D8E27920"),
                          New Guid("04386199-9B6F-49D1-879C-CFA55F1AC178"),
                          New Guid("DF697047-66D7-495C-9236-61F068EF95A4"),
                          New Guid("981CD3E1-DC08-4748-83FE-7F25C577B4C2")}

        ''' <summary>
        ''' Every member carries an explicit value, running without gaps from 0 to 60, so a new
        ''' glyph takes 61 or later to keep the values unique.
        ''' </summary>
        Public Enum TileGlyphs
            None = 0
            Glyph1 = 1
            Glyph2 = 2
            Glyph3 = 3
            Alerts = 4
            AntiVirus = 5
            Automation = 6
            CMD = 7
            Dashboard = 8
            Device = 9
            Exchange = 10
            FastTalk = 11
            Gear = 12
            History = 13
            Inventory = 14
            LocalUser = 15
            Locked = 16
            Maintenance = 17
            Master = 18
            Network = 19
            NetworkProbe = 20
            NewWorkspace = 21
            Patching = 22
            Plugins = 23
            Printers = 24
            Processes = 25
            RebootNeeded = 26
            Run = 27
            Screenshot = 28
            Security = 29
            Software = 30
            System = 31
            Tasks = 32
            Telnet = 33
            Users = 34
            VirtualMachine = 35

            'Top level ANWS
            DTAgentStatus = 36
            DTAlerts = 37
            DTAntiVirus = 38
            DTCommands = 39
            DTDetectedRoles = 40
            DTEffectivePolicy = 41
            DTExtraDataFields = 42
            DTLogs = 43
            DTMonitors = 44
            DTNetwork = 45
            DTNetworkProbe = 46
            DTOSBios = 47
            DTPatching = 48
            DTProcesses = 49
            DTScripts = 50
            DTSelfCollection = 51
            DTServices = 52
            DTSoftware = 53
            DTStartup = 54
            DTTickets = 55

            'Other glyphs
            ANWS1 = 56
            ANWS2 = 57
            ANWS3 = 58
            ANWS4 = 59
            DUCK = 60
        End Enum

        ''' <summary>
        ''' Members have implicit values: AddUser is 0 and EditPassword is 1.
        ''' </summary>
        Public Enum UserEditModalMode
            AddUser
            EditPassword
        End Enum

        ''' <summary>
        ''' Each member's DisplayText attribute from EvvaLinCommon supplies its label text, and
        ''' implicit values run 0 to 3 in declaration order.
        ''' </summary>
        Public Enum SystemWorkspaces
            <DisplayText("Dashboard")> Dashboard
            <DisplayText("Automation")> Automation
            <DisplayText("Device")> Device
            <DisplayText("Plugins")> Plugins
        End Enum

        ''' <summary>
        ''' Implicit values run from Active at 0 to Something at 3, so reordering the members
        ''' changes their numbers.
        ''' </summary>
        Public Enum ComputerUserState
            Active
            Idle
            Offline
            Something
        End Enum

    End Module
End Namespace
