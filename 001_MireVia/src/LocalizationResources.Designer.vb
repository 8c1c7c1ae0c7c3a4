Option Strict On
Option Explicit On


<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class LocalizationResources
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    Friend Sub New()
        MyBase.New()
    End Sub
    
    '<summary>
    '  Returns the cached ResourceManager instance used by this class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("MireVia.LocalizationResources", GetType(LocalizationResources).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    '<summary>
    '  Overrides the current thread's CurrentUICulture property for all
    '  resource lookups using this strongly typed resource class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    Friend Shared ReadOnly Property frmMain_ApplicationLog() As String
        Get
            Return ResourceManager.GetString("frmMain.ApplicationLog", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_Commands() As String
        Get
            Return ResourceManager.GetString("frmMain.Commands", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_EventLogs() As String
        Get
            Return ResourceManager.GetString("frmMain.EventLogs", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_HardDisks() As String
        Get
            Return ResourceManager.GetString("frmMain.HardDisks", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_HardwareChanges() As String
        Get
            Return ResourceManager.GetString("frmMain.HardwareChanges", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_Hotfixes() As String
        Get
            Return ResourceManager.GetString("frmMain.Hotfixes", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_InfoCantMoveProbe() As String
        Get
            Return ResourceManager.GetString("frmMain.InfoCantMoveProbe", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_InfoCantRenameDataviews() As String
        Get
            Return ResourceManager.GetString("frmMain.InfoCantRenameDataviews", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_InfoDeleteReportFolder() As String
        Get
            Return ResourceManager.GetString("frmMain.InfoDeleteReportFolder", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_InfoItemsNonZeroName() As String
        Get
            Return ResourceManager.GetString("frmMain.InfoItemsNonZeroName", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_InfoNoBacklashes() As String
        Get
            Return ResourceManager.GetString("frmMain.InfoNoBacklashes", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_Logs() As String
        Get
            Return ResourceManager.GetString("frmMain.Logs", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_Printers() As String
        Get
            Return ResourceManager.GetString("frmMain.Printers", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_Processes() As String
        Get
            Return ResourceManager.GetString("frmMain.Processes", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_QuesChangeGroupTemplate() As String
        Get
            Return ResourceManager.GetString("frmMain.QuesChangeGroupTemplate", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_QuesDeleteBookmark() As String
        Get
            Return ResourceManager.GetString("frmMain.QuesDeleteBookmark", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_QuesDeleteLink() As String
        Get
            Return ResourceManager.GetString("frmMain.QuesDeleteLink", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_QuesDeleteLinkFolder() As String
        Get
            Return ResourceManager.GetString("frmMain.QuesDeleteLinkFolder", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_QuesDeleteReportFolder() As String
        Get
            Return ResourceManager.GetString("frmMain.QuesDeleteReportFolder", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_QuesDeleteUserFolder() As String
        Get
            Return ResourceManager.GetString("frmMain.QuesDeleteUserFolder", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_QuesDisableProbeAndMove() As String
        Get
            Return ResourceManager.GetString("frmMain.QuesDisableProbeAndMove", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_QuesMoveCompToLocation() As String
        Get
            Return ResourceManager.GetString("frmMain.QuesMoveCompToLocation", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_QuesRunScriptEveryday() As String
        Get
            Return ResourceManager.GetString("frmMain.QuesRunScriptEveryday", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_QuesSetCompAutojoin() As String
        Get
            Return ResourceManager.GetString("frmMain.QuesSetCompAutojoin", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_QuesSetContactsAutojoin() As String
        Get
            Return ResourceManager.GetString("frmMain.QuesSetContactsAutojoin", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_QuesSetGroupTemplate() As String
        Get
            Return ResourceManager.GetString("frmMain.QuesSetGroupTemplate", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_QuesSetNetDevsAutojoin() As String
        Get
            Return ResourceManager.GetString("frmMain.QuesSetNetDevsAutojoin", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_QuestionDeleteLinkFolder() As String
        Get
            Return ResourceManager.GetString("frmMain.QuestionDeleteLinkFolder", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_QuestionDeleteReportFolder() As String
        Get
            Return ResourceManager.GetString("frmMain.QuestionDeleteReportFolder", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_Queued() As String
        Get
            Return ResourceManager.GetString("frmMain.Queued", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_Running() As String
        Get
            Return ResourceManager.GetString("frmMain.Running", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_Scheduled() As String
        Get
            Return ResourceManager.GetString("frmMain.Scheduled", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_ScheduledTasks() As String
        Get
            Return ResourceManager.GetString("frmMain.ScheduledTasks", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_SecurityLog() As String
        Get
            Return ResourceManager.GetString("frmMain.SecurityLog", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_Services() As String
        Get
            Return ResourceManager.GetString("frmMain.Services", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_Software() As String
        Get
            Return ResourceManager.GetString("frmMain.Software", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_StartupItems() As String
        Get
            Return ResourceManager.GetString("frmMain.StartupItems", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_Syslog() As String
        Get
            Return ResourceManager.GetString("frmMain.Syslog", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_SystemLog() As String
        Get
            Return ResourceManager.GetString("frmMain.SystemLog", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_ThisFolderAssociatedWithReportCannotDelete() As String
        Get
            Return ResourceManager.GetString("frmMain.ThisFolderAssociatedWithReportCannotDelete", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_WarnCompIsProbe() As String
        Get
            Return ResourceManager.GetString("frmMain.WarnCompIsProbe", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property frmMain_WindowsUpdateLog() As String
        Get
            Return ResourceManager.GetString("frmMain.WindowsUpdateLog", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_AccessDenied() As String
        Get
            Return ResourceManager.GetString("Global.AccessDenied", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Admin() As String
        Get
            Return ResourceManager.GetString("Global.Admin", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Alerts() As String
        Get
            Return ResourceManager.GetString("Global.Alerts", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_All() As String
        Get
            Return ResourceManager.GetString("Global.All", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Bookmarks() As String
        Get
            Return ResourceManager.GetString("Global.Bookmarks", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Clients() As String
        Get
            Return ResourceManager.GetString("Global.Clients", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Contacts() As String
        Get
            Return ResourceManager.GetString("Global.Contacts", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_CustomCommands() As String
        Get
            Return ResourceManager.GetString("Global.CustomCommands", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Dashboard() As String
        Get
            Return ResourceManager.GetString("Global.Dashboard", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Dataviews() As String
        Get
            Return ResourceManager.GetString("Global.Dataviews", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Error() As String
        Get
            Return ResourceManager.GetString("Global.Error", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Finished() As String
        Get
            Return ResourceManager.GetString("Global.Finished", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Groups() As String
        Get
            Return ResourceManager.GetString("Global.Groups", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Help() As String
        Get
            Return ResourceManager.GetString("Global.Help", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_History() As String
        Get
            Return ResourceManager.GetString("Global.History", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Links() As String
        Get
            Return ResourceManager.GetString("Global.Links", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Monitors() As String
        Get
            Return ResourceManager.GetString("Global.Monitors", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Network() As String
        Get
            Return ResourceManager.GetString("Global.Network", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_New() As String
        Get
            Return ResourceManager.GetString("Global.New", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_NewFolder() As String
        Get
            Return ResourceManager.GetString("Global.NewFolder", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_NewGroup() As String
        Get
            Return ResourceManager.GetString("Global.NewGroup", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Open() As String
        Get
            Return ResourceManager.GetString("Global.Open", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Operations() As String
        Get
            Return ResourceManager.GetString("Global.Operations", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Options() As String
        Get
            Return ResourceManager.GetString("Global.Options", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_PartsOnOrder() As String
        Get
            Return ResourceManager.GetString("Global.PartsOnOrder", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_QuoteRequests() As String
        Get
            Return ResourceManager.GetString("Global.QuoteRequests", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Reports() As String
        Get
            Return ResourceManager.GetString("Global.Reports", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_RetiredAssets() As String
        Get
            Return ResourceManager.GetString("Global.RetiredAssets", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_RouterList() As String
        Get
            Return ResourceManager.GetString("Global.RouterList", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_ScheduledScripts() As String
        Get
            Return ResourceManager.GetString("Global.ScheduledScripts", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Schedules() As String
        Get
            Return ResourceManager.GetString("Global.Schedules", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Scripts() As String
        Get
            Return ResourceManager.GetString("Global.Scripts", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Search() As String
        Get
            Return ResourceManager.GetString("Global.Search", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Searches() As String
        Get
            Return ResourceManager.GetString("Global.Searches", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Stalled() As String
        Get
            Return ResourceManager.GetString("Global.Stalled", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_TechCenter() As String
        Get
            Return ResourceManager.GetString("Global.TechCenter", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Templates() As String
        Get
            Return ResourceManager.GetString("Global.Templates", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Tickets() As String
        Get
            Return ResourceManager.GetString("Global.Tickets", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Timesheet() As String
        Get
            Return ResourceManager.GetString("Global.Timesheet", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_ToolsAndTweaks() As String
        Get
            Return ResourceManager.GetString("Global.ToolsAndTweaks", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Global_Users() As String
        Get
            Return ResourceManager.GetString("Global.Users", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LanguagePackEditor_DeleteLanguagePackPrompt() As String
        Get
            Return ResourceManager.GetString("LanguagePackEditor.DeleteLanguagePackPrompt", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LanguagePackEditor_DeleteLanguagePackPromptTitle() As String
        Get
            Return ResourceManager.GetString("LanguagePackEditor.DeleteLanguagePackPromptTitle", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LanguagePackEditor_ErrorCreatingLanguage() As String
        Get
            Return ResourceManager.GetString("LanguagePackEditor.ErrorCreatingLanguage", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LanguagePackEditor_ErrorDeletingLanguage() As String
        Get
            Return ResourceManager.GetString("LanguagePackEditor.ErrorDeletingLanguage", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LanguagePackEditor_ErrorOpeningLanguage() As String
        Get
            Return ResourceManager.GetString("LanguagePackEditor.ErrorOpeningLanguage", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LanguagePackEditor_ErrorRetrievingLanguages() As String
        Get
            Return ResourceManager.GetString("LanguagePackEditor.ErrorRetrievingLanguages", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LanguagePackEditor_ErrorSavingLanguage() As String
        Get
            Return ResourceManager.GetString("LanguagePackEditor.ErrorSavingLanguage", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LanguagePackEditor_NoLanguagesToDelete() As String
        Get
            Return ResourceManager.GetString("LanguagePackEditor.NoLanguagesToDelete", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LanguagePackEditor_UnableToDeleteBuiltIn() As String
        Get
            Return ResourceManager.GetString("LanguagePackEditor.UnableToDeleteBuiltIn", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LanguagePackForm_AddNewCategoryMenuText() As String
        Get
            Return ResourceManager.GetString("LanguagePackForm.AddNewCategoryMenuText", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LanguagePackForm_BuiltIn() As String
        Get
            Return ResourceManager.GetString("LanguagePackForm.BuiltIn", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LanguagePackForm_Category() As String
        Get
            Return ResourceManager.GetString("LanguagePackForm.Category", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LanguagePackForm_DeleteValueMenuText() As String
        Get
            Return ResourceManager.GetString("LanguagePackForm.DeleteValueMenuText", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LanguagePackForm_DuplicateCategoryKey() As String
        Get
            Return ResourceManager.GetString("LanguagePackForm.DuplicateCategoryKey", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LanguagePackForm_DuplicatePrompt() As String
        Get
            Return ResourceManager.GetString("LanguagePackForm.DuplicatePrompt", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LanguagePackForm_DuplicatePrompttitle() As String
        Get
            Return ResourceManager.GetString("LanguagePackForm.DuplicatePrompttitle", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LanguagePackForm_Key() As String
        Get
            Return ResourceManager.GetString("LanguagePackForm.Key", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LanguagePackForm_LanguageHeaderCaption() As String
        Get
            Return ResourceManager.GetString("LanguagePackForm.LanguageHeaderCaption", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LanguagePackForm_Opened() As String
        Get
            Return ResourceManager.GetString("LanguagePackForm.Opened", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LanguagePackForm_SaveChangesPrompt() As String
        Get
            Return ResourceManager.GetString("LanguagePackForm.SaveChangesPrompt", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LanguagePackForm_UnlinkPrompt() As String
        Get
            Return ResourceManager.GetString("LanguagePackForm.UnlinkPrompt", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LanguagePackForm_UnlinkPromptTitle() As String
        Get
            Return ResourceManager.GetString("LanguagePackForm.UnlinkPromptTitle", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LanguagePackForm_UnsavedChanges() As String
        Get
            Return ResourceManager.GetString("LanguagePackForm.UnsavedChanges", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LanguagePackForm_ValidationErrorsPrompt() As String
        Get
            Return ResourceManager.GetString("LanguagePackForm.ValidationErrorsPrompt", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LanguagePackForm_ValidationErrorsPromptTitle() As String
        Get
            Return ResourceManager.GetString("LanguagePackForm.ValidationErrorsPromptTitle", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LoginWindow_Advanced() As String
        Get
            Return ResourceManager.GetString("LoginWindow.Advanced", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LoginWindow_Database() As String
        Get
            Return ResourceManager.GetString("LoginWindow.Database", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LoginWindow_EnableSSL() As String
        Get
            Return ResourceManager.GetString("LoginWindow.EnableSSL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LoginWindow_LanguagePack() As String
        Get
            Return ResourceManager.GetString("LoginWindow.LanguagePack", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LoginWindow_Login() As String
        Get
            Return ResourceManager.GetString("LoginWindow.Login", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LoginWindow_LoginButton() As String
        Get
            Return ResourceManager.GetString("LoginWindow.LoginButton", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LoginWindow_LoginFailError() As String
        Get
            Return ResourceManager.GetString("LoginWindow.LoginFailError", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LoginWindow_Password() As String
        Get
            Return ResourceManager.GetString("LoginWindow.Password", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LoginWindow_Port() As String
        Get
            Return ResourceManager.GetString("LoginWindow.Port", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LoginWindow_RememberPassword() As String
        Get
            Return ResourceManager.GetString("LoginWindow.RememberPassword", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LoginWindow_Server() As String
        Get
            Return ResourceManager.GetString("LoginWindow.Server", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LoginWindow_SlowNetworkLink() As String
        Get
            Return ResourceManager.GetString("LoginWindow.SlowNetworkLink", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LoginWindow_Username() As String
        Get
            Return ResourceManager.GetString("LoginWindow.Username", resourceCulture)
        End Get
    End Property
End Class
