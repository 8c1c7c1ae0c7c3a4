' Central table of fixed identifiers for the control center: Guids for categories, menu items,
' tools, imports and options, plus string tags for transient grid windows. The top-level category
' values are read from IxbeDor.Classes.Constants when this class is first initialized, and the
' rest are parsed here from literal strings. Every member is shared and read-only, so callers
' reach them through the type name and compare against them. The class holds no behaviour and no
' state beyond these values.
Imports IxbeDor.Classes

Namespace ControlCenter.Classes
''' <summary>
''' NotInheritable together with the private constructor keeps the type a pure holder of shared
''' values: it cannot be subclassed or instantiated.
''' </summary>
Public NotInheritable Class Constants
    ''' <summary>
    ''' Left empty on purpose to block New Constants(); the shared field initializers still run, in
    ''' declaration order, the first time a shared field is read.
    ''' </summary>
    Private Sub New()
    End Sub

    'The Guid for the category the user can customized
    Public Shared ReadOnly FavoritesCategoryGuid As Guid = IxbeDor.Classes.Constants.FavoritesCategoryGuid

    'Top-level category Guids
    Public Shared ReadOnly BrowseCategoryGuid As Guid = IxbeDor.Classes.Constants.BrowseCategoryGuid
    ''' <summary>
    ''' Like the Favorites and Browse entries, these read their values from
    ''' IxbeDor.Classes.Constants. Both classes hand out the same Guid, so a change
    ''' belongs in that class, not here.
    ''' </summary>
    Public Shared ReadOnly AutomationCategoryGuid As Guid = IxbeDor.Classes.Constants.AutomationCategoryGuid
    ''' <summary>
    ''' Read once during type initialization of this class; if IxbeDor's constants class fails to
    ''' initialize, that failure also prevents this class from initializing.
    ''' </summary>
    Public Shared ReadOnly ToolsCategoryGuid As Guid = IxbeDor.Classes.Constants.ToolsCategoryGuid
    Public Shared ReadOnly ServiceDeskCategoryGuid As Guid = IxbeDor.Classes.Constants.ServiceDeskCategoryGuid
    Public Shared ReadOnly LegacyCategoryGuid As Guid = IxbeDor.Classes.Constants.LegacyCategoryGuid
    Public Shared ReadOnly HelpCategoryGuid As Guid = IxbeDor.Classes.Constants.HelpCategoryGuid
    ''' <summary>
    ''' SystemCategoryGuid is the last value copied from IxbeDor; every Guid below is defined
    ''' locally.
    ''' </summary>
    Public Shared ReadOnly SystemCategoryGuid As Guid = IxbeDor.Classes.Constants.SystemCategoryGuid

    ' Category Guids (Win7 classic control center)
    Public Shared ReadOnly OnlineManualCategoryGuid As Guid = New Guid("F0326BF4-473F-4D23-9EBB-482A3F5C26AA")
    ''' <summary>
    ''' Unlike the top-level categories, these Guids are fixed in this class rather than taken from
    ''' IxbeDor.
    ''' </summary>
    Public Shared ReadOnly GettingStartedWizardCategoryGuid As Guid = New Guid("8B97A721-012A-44AB-87A9-30CF4F526A08")
    ''' <summary>
    ''' Each New Guid(string) parses its literal during type initialization; a malformed literal
    ''' would throw there, and every later access to any shared field of this class would then fail
    ''' with a TypeInitializationException.
    ''' </summary>
    Public Shared ReadOnly ServerStatusCategoryGuid As Guid = New Guid("907C9118-EED9-4A01-ADBA-E7A5CA95005E")
    Public Shared ReadOnly AboutCategoryGuid As Guid = New Guid("D3AA6465-B0CC-4923-981C-D1C331524E41")

    'Menu Item Guids
    Public Shared ReadOnly ActiveTimeslipsGuid As Guid = New Guid("FB4D33BE-D5BF-4B52-A617-C0495D86F3FA")
    ''' <summary>
    ''' Visual Basic does not allow Guid constants, which is why these are Shared ReadOnly fields
    ''' rather than Const members like the window tags at the end of the class.
    ''' </summary>
    Public Shared ReadOnly LinksGuid As Guid = New Guid("47A5ED96-8741-41E3-B7B1-D04C1A84CFBA")
    Public Shared ReadOnly CustomCommandsGuid As Guid = New Guid("ABCA33E0-53EA-489D-A9F4-E106AF8E21B4")
    Public Shared ReadOnly ProjectsGuid As Guid = New Guid("E84EA59B-6A3F-4B80-AC32-F1856C23AA9C")
    Public Shared ReadOnly PartsOnOrderGuid As Guid = New Guid("2E72349C-2A3A-44CB-B237-D40BC78C65E7")
    Public Shared ReadOnly QuoteRequestGuid As Guid = New Guid("412527D1-0ED9-4BF6-BD18-BCA568FDB9E3")
    Public Shared ReadOnly ReportManagerGuid As Guid = New Guid("0EF4C442-BBD2-485E-AD85-ACC434CC8063")
    Public Shared ReadOnly RouterListGuid As Guid = New Guid("233DB689-6FCB-488C-85B4-6BD251F68DB1")
    Public Shared ReadOnly MessagingSystemGuid As Guid = New Guid("08B41F04-0C0A-4A15-B602-7D230476D057")
    Public Shared ReadOnly TechCenterGuid As Guid = New Guid("ADD2D6E8-20DC-49BE-B08F-C910BBBF10E8")
    Public Shared ReadOnly TicketWizardGuid As Guid = New Guid("9503C997-F3DC-4E24-BBF8-FAD89268CABD")
    Public Shared ReadOnly TimesheetGuid As Guid = New Guid("0CB562AD-E751-4905-AD8C-362AA9927940")
    ''' <summary>
    ''' Named without the Guid suffix its neighbours use; search for DataviewCreator itself when
    ''' tracing its uses.
    ''' </summary>
    Public Shared ReadOnly DataviewCreator As Guid = New Guid("5E0F78B4-9616-4E2E-948D-0B04AB078B37")
    Public Shared ReadOnly ClientsGuid As Guid = New Guid("79B9EC16-343A-432D-89F7-A6AC4CDD5209")
    Public Shared ReadOnly ReportCenterGuid As Guid = New Guid("AD30C77C-06F2-4FBA-A233-BFEC07C6A23F")

    'Ribbonized items
    Public Shared ReadOnly LicenseManagerGuid As Guid = New Guid("93DD667D-C418-11E0-8301-F9021E8F728E")
    ''' <summary>
    ''' Guid parsing ignores letter case and Guid equality compares values, so only the hex digits
    ''' of these literals matter, not their formatting.
    ''' </summary>
    Public Shared ReadOnly DeploymentManagerGuid As Guid = New Guid("36BD0007-EDFE-11E0-80DE-98B9D5038DBB")
    Public Shared ReadOnly StandardsAndHealthGuid As Guid = New Guid("B59AD0B3-DEF6-4006-89E9-1292E8DB55E0")
    Public Shared ReadOnly PatchManagerGuid As Guid = New Guid("CF9AFF0C-8BE0-4025-8C4D-DDCF344E1BB9")


    'scripts
    Public Shared ReadOnly ScriptsGuid As Guid = New Guid("C3F3B06C-2150-40AF-98F7-6796B5FE9002")
    ''' <summary>
    ''' ScriptsGuid above and these entries are separate, independent literals; none of them is
    ''' derived from another.
    ''' </summary>
    Public Shared ReadOnly ViewScriptsGuid As Guid = New Guid("1AA6A5C2-88AF-4FF9-8A1A-AE6D103D3195")
    Public Shared ReadOnly ScheduledScriptsGuid As Guid = New Guid("2158FDCB-086A-41D1-A6FE-7DCEE93A8300")
    Public Shared ReadOnly GroupsGuid As Guid = New Guid("6E651DD1-1201-4D8A-AD8A-8045AF07CB4F")
    Public Shared ReadOnly SearchesGuid As Guid = New Guid("A44539B9-DFEE-44F0-BC48-67D218788584")
    Public Shared ReadOnly AdvancedSearchesGuid As Guid = New Guid("6A19E524-3347-4FAA-92CE-3276B6658C79")
    Public Shared ReadOnly ViewSearchesGuid As Guid = New Guid("15514A5C-C7D0-44E2-9CF4-79C7582DC1BE")
    Public Shared ReadOnly DataviewsGuid As Guid = New Guid("BB4C4091-28D5-484B-98E7-F2887CA7C922")
    Public Shared ReadOnly ViewMonitorsGuid As Guid = New Guid("4395E45B-5DAC-4BBA-817B-B221C527DAA1")
    Public Shared ReadOnly SchedulesGuid As Guid = New Guid("D88A128E-3F8D-492B-B8D1-E5396762BCCD")


    'templates
    Public Shared ReadOnly TemplatesGuid As Guid = New Guid("E18D11F2-7D85-4FD3-A3C5-B74B05A6B8D6")
    ''' <summary>
    ''' ReadOnly means these values can only be set by their initializers, so they stay fixed for
    ''' the life of the process once the class initializes.
    ''' </summary>
    Public Shared ReadOnly AgentTemplatesGuid As Guid = New Guid("3BF41BD3-0176-47BB-A2F5-A7BEA539A8CC")
    Public Shared ReadOnly AlertTemplatesGuid As Guid = New Guid("EE0700F8-8B6A-4A78-B1D2-7CBF5D3D946A")
    Public Shared ReadOnly ProbeTemplatesGuid As Guid = New Guid("3AB1460D-EA03-469E-B91D-675DA3B0E0FD")


    'help desk/service desk
    Public Shared ReadOnly TicketsGuid As Guid = New Guid("439F3ED6-7C73-4613-B2F5-855D263368CE")
    Public Shared ReadOnly AlertsGuid As Guid = New Guid("6F60D5C6-DAE1-4B0B-B2DA-D3D24247E57C")
    Public Shared ReadOnly ServiceTicketsGuid As Guid = New Guid("11583B14-93D8-4FA1-AF51-EBF5DDEE718D")
    ''' <summary>
    ''' The grouping comments are the only structure in this class; the fields carry no link to the
    ''' category Guids at the top.
    ''' </summary>
    Public Shared ReadOnly ScreenConnectSessionWindowGuid As Guid = New Guid("4CB0F665-236C-407B-AE76-F7E31CECD696")

    'tools
    Public Shared ReadOnly HeadsUpDisplayGuid As Guid = New Guid("12C1BAA8-BEC3-427E-B4EF-6E2A0E6F9A27")


    'Help
    Public Shared ReadOnly UsersGuid As Guid = New Guid("CA42DD8F-7E04-4E09-9E72-2E2DAC21DB1E")
    ''' <summary>
    ''' Although they sit under the Help heading, nothing in this class ties these fields to
    ''' HelpCategoryGuid.
    ''' </summary>
    Public Shared ReadOnly ConfigurationsGuid As Guid = New Guid("DD13AB07-D38D-4B68-BE93-417AE94399E5")
    Public Shared ReadOnly DashboardGuid As Guid = New Guid("950D321C-7F22-43CB-9BB9-7D0C35F0A630")

    'System
    Public Shared ReadOnly GeneralGuid As Guid = New Guid("8019B5C6-FED3-408F-ACFB-B8C1AB0FEFAA")
    Public Shared ReadOnly CommandConsoleGuid As Guid = New Guid("5C045641-ADA4-4572-9A8D-D1CF76051DDC")
    Public Shared ReadOnly ChangeSystemPasswordGuid As Guid = New Guid("FEBA338A-6E62-4813-A0FD-63BF3C530D11")
    Public Shared ReadOnly PrinterSetupGuid As Guid = New Guid("4A4C12C4-00B8-4148-8F84-99ABCFC1D0CC")
    ''' <summary>
    ''' ImportGuid and the Import block further down are independent values; the sub-items do not
    ''' reference it.
    ''' </summary>
    Public Shared ReadOnly ImportGuid As Guid = New Guid("33289F6E-F944-4597-9424-C54BCADA6120")
    Public Shared ReadOnly SolutionsGuid As Guid = New Guid("138D3C5B-8C6D-43FC-AC77-B627B36B4C31")

    'UsersAndContacts
    Public Shared ReadOnly UsersAndContactsGuid As Guid = New Guid("BB5BE428-D5FB-449B-898A-AE3ED0871A92")
    Public Shared ReadOnly ContactsGuid As Guid = New Guid("12EFE9B1-8699-4CEE-958B-7378C5FC0F67")

    'Import
    Public Shared ReadOnly ImportSqlFileGuid As Guid = New Guid("6FDBC5DA-92F5-4590-83AD-BBF814F549FE")
    Public Shared ReadOnly ImportContactsGuid As Guid = New Guid("2CC702FC-5BB2-4DB7-8B17-771E90C8DB04")
    Public Shared ReadOnly ImportClientsGuid As Guid = New Guid("12129B09-FE64-4763-A07B-FA6F529744DC")
    Public Shared ReadOnly ImportLinksGuid As Guid = New Guid("20F251D7-3946-4905-B46F-1B41339CB766")
    Public Shared ReadOnly ImportLtXmlExpansionGuid As Guid = New Guid("7F1BD169-0750-4996-A632-3BEACB5D7B04")

    'Solutions
    Public Shared ReadOnly ManagedServiceCatalogGuid As Guid = New Guid("EB05E56F-6BF4-4C7C-B6D1-97E359C441B0")
    Public Shared ReadOnly SolutionCenterGuid As Guid = New Guid("E1DC9E72-D131-4727-83DF-A4D815D83560")
    Public Shared ReadOnly PluginManagerGuid As Guid = New Guid("B87C0FF0-BC3E-4AAB-8CEC-C44A7DA9155D")

    'Options
    Public Shared ReadOnly OptionsGuid As Guid = New Guid("602562E1-250C-4717-9BBF-96DE7BC2BA2B")
    ''' <summary>
    ''' OptionsGuid and the entries after it are each independent literals, with no computed
    ''' relation between them.
    ''' </summary>
    Public Shared ReadOnly LanguagePacksGuid As Guid = New Guid("6C13CE7B-2236-46E7-88B9-EC57ECFFDDA4")
    Public Shared ReadOnly MysqlPromptGuid As Guid = New Guid("324C5BFF-8293-484D-9AEE-682D3705EEFE")
    Public Shared ReadOnly ReloadSystemCacheGuid As Guid = New Guid("2F92F6F2-A0E4-48AC-87AB-AE2D46FF0636")
    Public Shared ReadOnly UserClassManagerGuid As Guid = New Guid("9CF2B1EA-CCB1-4A32-AE2E-30752D890A64")

    'System Contacts (goes here due to legacy code)
    Public Shared ReadOnly SystemContactsGuid As New Guid("4A7F58C0-2D23-45E9-BEF7-CCB9700A8AD9")

    'Network Probes (goes here due to legacy code)
    Public Shared ReadOnly NetworkProbeGuid As New Guid("455558C0-2333-4229-BFF7-C444400A8AD9")

    'Legacy Plugins (goes here due to legacy code)
    Public Shared ReadOnly LegacyPluginsGuid As New Guid("828DD743-6834-4043-A4A0-21F6783BE3D4")

    'Microsoft Policy Configs (goes here due to legacy code)
    Public Shared ReadOnly MicrosoftPolicyBranchReadinessGuid As New Guid("077AB70A-E533-4970-8C86-4A542375211A")
    ''' <summary>
    ''' As New Guid(...) is shorthand for As Guid = New Guid(...); the result is the same Shared
    ''' ReadOnly Guid field as in the blocks above.
    ''' </summary>
    Public Shared ReadOnly MicrosoftPolicyFeatureUpdateDefermentGuid As New Guid("99F4FBF6-F5DA-4B40-9D6E-DB4F8A03EFF0")
    Public Shared ReadOnly MicrosoftPolicyQualityUpdateDefermentGuid As New Guid("EF3B8762-FA22-4549-8CA1-C45354C64EEC")

    'New Items
    Public Shared ReadOnly NewClientGuid As New Guid("2D731F39-3E06-4518-8D25-19BC6FE4A8E4")
    Public Shared ReadOnly NewContactGuid As New Guid("4DAD97E8-7308-4286-97A6-9E6A5915A225")
    Public Shared ReadOnly NewGroupGuid As New Guid("59C6B208-43BD-4048-8276-205D454B0B55")
    Public Shared ReadOnly NewLocationGuid As New Guid("6D3CE866-A400-49CC-BF0E-6D1AFF93AB24")
    ''' <summary>
    ''' NewScriptGuid is the last Guid field. The String members after it are Const, so their text
    ''' is compiled into any calling assembly, and a change there needs those callers rebuilt.
    ''' </summary>
    Public Shared ReadOnly NewScriptGuid As New Guid("BF296A2B-CEE0-48AE-A61C-CC52309612A0")

    ' SchedulesWindow unique plugin transient window identifier
    Public Const SchedulesWindowTag As String = "GridControl\SchedulesWindow"

    'CustomCommandsWindow transient window identifier
    Public Const CustomCommandsWindowTag As String = "GridControl\CustomCommandsWindow"

    ' AgentTemplatesWindow unique plugin transient window identifier
    Public Const AgentTemplatesWindowTag As String = "GridControl\AgentTemplatesWindow"

    ' HeadsUpDisplaysWindow unique plugin transient window identifier
    Public Const HeadsUpDisplaysWindowTag As String = "GridControl\HeadsUpDisplaysWindow"

    'SystemContactsWindow unique plugin transient window identifer
    Public Const SystemContactsWindowTag As String = "GridControl\SystemContactsWindow"

End Class
End Namespace
