Namespace EvvaLin.Interfaces
    ''' <summary>
    ''' The first plug-in host interface; IControlCenter6 and the later ones extend it.
    ''' </summary>
    Public Interface IControlCenter
    End Interface

    ''' <summary>
    ''' What the Control Center offers to its plug-ins (clsPluginHost): data of clients,
    ''' computers, tickets..., SQL, commands, screens, permissions of the signed-in user.
    ''' </summary>
    Public Interface IControlCenter6
        Inherits IControlCenter
        Property ClientExternalIDUsed As Boolean
        Property ClientGUIDUsed As Boolean
        Property ContactExternalIDUsed As Boolean
        Property ContactGUIDUsed As Boolean
        Property IndicationFlagUsed As Boolean
        Property IndicationUsed As Boolean
        Property TicketSync As Boolean
        Function FormMain() As System.Windows.Forms.Form
        Function WindowsList() As System.Collections.Hashtable
        Sub AlertMessage(Message As String)
        Sub LogMessage(LogMessage As String)
        Sub ReadProperty(ByRef Prop As EvvaLinProperty)
        Sub WriteProperty(ByRef Prop As EvvaLinProperty)
        Sub ReadStat(ByRef Stat As EvvaLinStat)
        Sub WriteStat(ByRef Stat As EvvaLinStat)
        Sub ReadState(ByRef State As EvvaLinState)
        Sub WriteState(ByRef State As EvvaLinState)
        Sub ReadExtraData(ID As Integer, ByRef Data As EvvaLinExtraData)
        Sub WriteExtraData(ID As Integer, ByRef Data As EvvaLinExtraData)
        Function SendCommand(ComputerID As Integer, CmdID As Integer, Parameters As String) As Integer
        Function SQLConnection() As String
        Function GetCommandOutput(CmdID As Integer) As String
        Function GetClient(ID As Integer) As ClientInfo
        Function GetContact(ID As Integer) As ContactInfo
        Function GetUser(ID As Integer) As UserInfo
        Function GetTicket(ID As Integer) As TicketInfo
        Function GetLocation(ID As Integer) As LocationInfo
        Function GetComputer(ID As Integer) As ComputerInfo
        Function GetGroup(ID As Integer) As GroupInfo
        Function GetDevice(ID As Integer) As DeviceInfo
        Function GetSQL(SQL As String) As String
        Sub SetSQL(SQL As String)
        Function SetSQLWithID(SQL As String) As Integer
        Sub QueueScript(ID As Integer, DataType As IDDataTypes, ScriptID As Integer, Parameters As String, RunTime As Date, runNow As Boolean)
        Function SetClient(CI As ClientInfo) As Boolean
        Function SetContact(ci As ContactInfo) As Boolean
        Function SetTicket(Ticket As TicketInfo) As Boolean
        Function SetLocation(Location As LocationInfo) As Boolean
        Function SetComputer(Computer As ComputerInfo) As Boolean
        Function SetGroup(Group As GroupInfo) As Boolean
        Function SetDevice(ByVal Device As DeviceInfo) As Boolean
        Function GetID(Name As String, DataType As IDDataTypes, StrictMode As Boolean) As Integer
        Function GetDataSet(SQL As String) As System.Data.DataSet
        Function GetValues(SQL As String) As System.Collections.ArrayList
        Function GetReadingView(ID As Integer, HTML As Boolean) As String
        Sub AuditAction(Msg As String, Action As Integer, ID As Integer, Undo As String)
        Function getFile(computerID As Integer, Filename As Integer) As Byte()
        Function getScreenShot(computerID As Integer, userID As Integer) As Byte()
        Sub RunRedirector(ID As Integer, ComputerID As Integer, IP As String, Console As Integer, TargetComputerID As Integer)
        Property Tunnels() As System.Collections.Hashtable
        Function UploadFile(Filename As String, filedata() As Byte) As Boolean
        Function UserCheckCommandSecurity(Command As Integer) As Boolean
        ReadOnly Property UserClasses As String
        Function UserClientAccess(Perm As EvvaLinCommon.PermissionsManager.ClientPermissions, ClientID As Integer) As Boolean
        Function UserComputerAccess(Perm As EvvaLinCommon.PermissionsManager.ComputerPermissions, ComputerID As Integer) As Boolean
        ReadOnly Property UserEmailAddress As String
        ReadOnly Property UserGetAccessGroups As String
        Function UserGroupAccess(Perm As EvvaLinCommon.PermissionsManager.ComputerPermissions, GroupID As Integer) As Boolean
        ReadOnly Property UserID As String
        Function UserSystemAccess(Perm As EvvaLinCommon.PermissionsManager.UserPermissions) As Boolean
        ReadOnly Property Plugins() As IPluginAccess
        Sub OpenClientScreen(clientId As Integer)
        Sub OpenComputerScreen(compId As Integer)
        Sub OpenInternalMonitorScreen(monId As Integer)
        Sub OpenLocationScreen(locId As Integer)
        Sub OpenNetworkDeviceScreen(netDevId As Integer)
        Sub OpenTicketScreen(ticketId As Integer)
        Sub OpenGroupScreen(monId As Integer)
        Sub OpenRemoteMonitorScreen(monId As Integer)
        Sub OpenEvvaLinUrl(url As String, Optional external As Boolean = False)
        Sub ParameterizedNonQuery(stmt As IParameterizedQuery)
        Function ParameterizedQuery(stmt As IParameterizedQuery) As System.Data.DataSet
        Function ParameterizedScalarQuery(stmt As IParameterizedQuery) As String
        Sub SendEmail(body As String, subject As String, fromEmail As String, toEmail As String, Optional CCEmails() As String = Nothing, Optional attachmentName As String = "", Optional attachment() As Byte = Nothing)
        Function RaiseAlertTemplate(templateId As Integer, deviceType As Integer, deviceId As Integer, message As String, replacements As String, Optional clientId As Integer = 0, Optional contactId As Integer = 0, Optional locId As Integer = 0) As String
        Function CreateTicket(clientid As Integer, ComputerID As Integer, ProjectID As Integer, Email As String, CCEmails As String, Subject As String, Priority As Integer, Optional level As Integer = 0, Optional UserID As Integer = 0, Optional Category As Integer = 0, Optional argMonitorId As Integer = 0, Optional argGroupId As Integer = 0) As Integer
        Function CreateTicketDataItem(mTicketID As Integer, mType As Integer, mData As String, m_Filename As String, UserID As Integer, mClientID As Integer, mMins As Integer, Optional attach() As Byte = Nothing, Optional Address As String = "", Optional Headers As String = "", Optional TimeCategory As Integer = 1, Optional TimeWhen As String = "NOW()", Optional SENDEMAIL As Boolean = True) As Integer
        Function OpenClientScreen(clientId As Integer, sectionName As String) As System.Windows.Forms.Form
        Function OpenComputerScreen(computerId As Integer, sectionName As String) As System.Windows.Forms.Form
        Function OpenGroupScreen(groupId As Integer, sectionName As String) As System.Windows.Forms.Form
        Function OpenInternalMonitorScreen(monitorId As Integer, sectionName As String) As System.Windows.Forms.Form
        Function OpenLocationScreen(locationId As Integer, sectionName As String) As System.Windows.Forms.Form
        Function OpenNetworkDeviceScreen(networkDeviceId As Integer, sectionName As String) As System.Windows.Forms.Form
        Function OpenRemoteMonitorScreen(monitorId As Integer, sectionName As String) As System.Windows.Forms.Form
        Function OpenTicketScreen(ticketId As Integer, sectionName As String) As System.Windows.Forms.Form
        Function OpenContactScreen(contactID As Integer, sectionName As String) As System.Windows.Forms.Form
        Function OpenTemplateConfigScreen(templateId As Integer, computerId As Integer, sectionName As String) As System.Windows.Forms.Form
        Sub LoadEvvaLinReplacementVariables(variableTable As System.Collections.Hashtable, id As Integer, idType As ReplacementVariableIdType, indicator As String)
        Sub LoadEvvaLinReplacementVariables(variableTable As System.Collections.Hashtable, id As Integer, idType As ReplacementVariableIdType)
        Sub LoadEvvaLinComputerClientReplacementVariables(variableTable As System.Collections.Hashtable, computerId As Integer)
        Sub LoadEvvaLinMobileClientReplacementVariables(variableTable As System.Collections.Hashtable, mobileId As Integer)
        Function ReplaceVariables(input As String, variableTable As System.Collections.Hashtable) As String
        Function CreateRedirector(ID As Integer, ComputerID As Integer, IP As String, Console As Integer, TargetComputerID As Integer) As String
        Function CloseRedirector(ID As String) As Boolean
        Function RedirectorRunning(ID As String) As Boolean
        Function RedirectorStatus(ID As String) As String
        Function WebRedirectorAvailable(ComputerID As Integer) As Boolean
        Function RegisterAuditAction(auditActionName As String, auditActionLevel As AuditActionLevel) As IAuditAction
        Function GetAuditAction(ByVal auditActionName As String) As IAuditAction
        Function GetAuditAction(ByVal auditActionId As Integer) As IAuditAction
        Sub AuditAction(auditMessage As String, auditAction As IAuditAction, Undo As String)
        Sub AuditAction(auditMessage As String, auditAction As IAuditAction)
        Function UserPluginAccess(flag As Integer, pluginGuid As System.Guid) As Boolean
        Function GetLocalizationService() As Global.EvvaLin.Interfaces.Localization.ILocalizationService
    End Interface

    ''' <summary>
    ''' An audit action a plug-in registered (auditactions_plugins).
    ''' </summary>
    Public Interface IAuditAction
        ReadOnly Property ActionId As Integer
        ReadOnly Property Level As AuditActionLevel
        ReadOnly Property Name As String
    End Interface
End Namespace
