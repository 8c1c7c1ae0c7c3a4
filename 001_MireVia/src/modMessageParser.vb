' Turns message templates into final text by replacing %name% tokens with values read from the
' database. LoadVariables runs one of a fixed set of single-row queries, chosen by a type number,
' and stores each column of the result in a shared Hashtable under a key made from the lowercased
' column name wrapped in the indicator. LoadComputerClientVars and LoadMobileClientVars call it in
' a fixed order and read ids stored by earlier loads (client, location, contact) to pick the next
' query. ReplaceVariables then substitutes every key of the filled table into the text.
#Region " Imports "

Imports MySql.Data.MySqlClient
#End Region

Module modMessageParser
    ''' <summary>
    ''' Returns Data with each key of VarList replaced by its value; an empty or Nothing input gives
    ''' "" without reading VarList.
    ''' </summary>
    Public Function ReplaceVariables(ByVal Data As String, ByRef VarList As Hashtable) As String
        Dim entry As String
        If Data Is Nothing OrElse Data = "" Then Return ""
        ' Hashtable keys come back in no fixed order. A value that itself contains a %name% token
        ' is expanded only if that key happens to be visited later.
        For Each entry In VarList.Keys
            Try
                ' CompareMethod.Text matches case-insensitively, so "%ClientName%" in the template
                ' still matches the key "%clientname%". Start 1 and count -1 replace every
                ' occurrence. A failure on one key is swallowed and the loop moves on to the next
                ' key.
                Data = Replace(Data, entry.ToLower, VarList(entry), 1, -1, CompareMethod.Text)
            Catch
            End Try
        Next
        ' The VB Replace function returns Nothing for zero-length input. Once a substitution
        ' empties the text, every later call keeps it Nothing, so the result is mapped back to "".
        If Data Is Nothing Then Return ""
        Return Data
    End Function
    ''' <summary>
    ''' Fills Vars for a computer when ComputerID is positive, or for a client when ComputerID is
    ''' negative; zero loads only a contact. Each load overwrites existing keys, so the last query
    ''' to return a column wins.
    ''' </summary>
    Public Sub LoadComputerClientVars(ByRef Vars As Hashtable, ByVal ComputerID As Integer, ByRef SqlConn As MySql.Data.MySqlClient.MySqlConnection)
        If ComputerID > 0 Then
            ' Type 23 is a single query joining computer, client, location and computer-config
            ' columns. It also stores %computercontactid% and %locationcontactid%, which the
            ' contact choice below depends on.
            LoadVariables(Vars, ComputerID, 23, SqlConn)
        ElseIf ComputerID < 0 Then
            ' A negative id stands for a client id, e.g. -42 stores 42 as %clientid%. Math.Abs
            ' raises OverflowException for Integer.MinValue, and nothing here catches it.
            If Vars.ContainsKey("%clientid%") Then
                Vars.Item("%clientid%") = Math.Abs(ComputerID)
            Else
                Vars.Add("%clientid%", Math.Abs(ComputerID))
            End If
            ' The client query replaces the integer stored above with the ClientID column text
            ' when the row exists.
            LoadVariables(Vars, Math.Abs(ComputerID), 2, SqlConn)
        End If
        ' Picks the contact in order: computer contact, then location contact, then contact 1.
        ' With computercontactid "0" and locationcontactid "7", contact 7 is loaded; with neither
        ' key present, contact 1 is loaded. CInt needs these stored values to be numeric text.
        If Vars.ContainsKey("%computercontactid%") AndAlso CInt(Vars.Item("%computercontactid%")) > 0 Then
            LoadVariables(Vars, CInt(Vars.Item("%computercontactid%")), 6, SqlConn)
        ElseIf Vars.ContainsKey("%locationcontactid%") AndAlso CInt(Vars.Item("%locationcontactid%")) > 0 Then
            LoadVariables(Vars, CInt(Vars.Item("%locationcontactid%")), 6, SqlConn)
        Else
            LoadVariables(Vars, 1, 6, SqlConn)
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as LoadComputerClientVars for a mobile device: a positive id loads the device,
    ''' a negative id is taken as a client id.
    ''' </summary>
    Public Sub LoadMobileClientVars(ByRef Vars As Hashtable, ByVal MobileID As Integer, ByRef SqlConn As MySql.Data.MySqlClient.MySqlConnection)
        If MobileID > 0 Then
            ' The device row stores %mobileid%, %clientid%, %locationid% and %contactid%. The
            ' location and client steps below read these.
            LoadVariables(Vars, MobileID, 20, SqlConn)
            ' Adds the running-config columns for the same mobile id.
            LoadVariables(Vars, MobileID, 21, SqlConn)
        ElseIf MobileID < 0 Then
            If Vars.ContainsKey("%clientid%") Then
                Vars.Item("%clientid%") = Math.Abs(MobileID)
            Else
                Vars.Add("%clientid%", Math.Abs(MobileID))
            End If
        End If
        ' Must run before the contact choice, because the location query is what stores
        ' %locationcontactid%.
        If Vars.ContainsKey("%locationid%") AndAlso CInt(Vars.Item("%locationid%")) > 0 Then
            LoadVariables(Vars, CInt(Vars.Item("%locationid%")), 3, SqlConn)
        End If
        ' The device query stores %contactid%, not %computercontactid%, so this first branch fires
        ' only if Vars already held that key.
        If Vars.ContainsKey("%computercontactid%") AndAlso CInt(Vars.Item("%computercontactid%")) > 0 Then
            LoadVariables(Vars, CInt(Vars.Item("%computercontactid%")), 6, SqlConn)
        ElseIf Vars.ContainsKey("%locationcontactid%") AndAlso CInt(Vars.Item("%locationcontactid%")) > 0 Then
            LoadVariables(Vars, CInt(Vars.Item("%locationcontactid%")), 6, SqlConn)
        Else
            LoadVariables(Vars, 1, 6, SqlConn)
        End If
        ' Loads the client last, so client columns override any same-named keys set earlier.
        If Vars.ContainsKey("%clientid%") AndAlso CInt(Vars.Item("%clientid%")) > 0 Then LoadVariables(Vars, CInt(Vars.Item("%clientid%")), 2, SqlConn)
    End Sub
    ''' <summary>
    ''' Runs the query for VType with ID and copies every column of the returned row into VarList as
    ''' Indicator + prefix + lowercased column name + Indicator. An unmatched VType leaves sSQL
    ''' empty, and any exception from running it is swallowed below, which leaves VarList as it was.
    ''' </summary>
    Public Sub LoadVariables(ByRef VarList As Hashtable, ByVal ID As Integer, ByVal VType As Integer, ByRef sqlconn As MySql.Data.MySqlClient.MySqlConnection, Optional ByVal Indicator As String = "%")
        Dim sSQL As String = ""
        Dim ExtraInd As String = ""
        Dim DR As DataRow
        Dim c As Integer
        Dim varName As String
        ' Case labels give the source; the extra-data cases (10–14) also set a key prefix so their
        ' columns cannot collide with the base ones.
        Select Case VType
            Case 1 'Computer
                ' Username keeps the text before the first comma, e.g. "alice,bob" gives "alice".
                ' The stored credential name is split at a backslash found after the first
                ' character: "CORP\jdoe" gives ComputerUsername "jdoe" and ComputerDomain "CORP".
                ' maintenancemode is the stored Mode, with 0 or NULL shown as 4, only while NOW()
                ' lies between TimeStart and TimeStart plus durration minutes; otherwise it is 0.
                ' With TimeStart 10:00, durration 30 and NOW() 10:15, the mode is shown; at 10:45
                ' the value is 0.
                sSQL = "Select Computers.ComputerID,Computers.ClientID,Computers.LocationID,IF(instr(Computers.UserName,',')=0,Computers.UserName,SUBSTRING(Computers.UserName,1,instr(Computers.UserName,',') -1)) as Username,Computers.Name as ComputerName,Domain,OS,LocalAddress,RouterAddress,WinDir as WindowsDirectory,ServiceVersion,CPUUsage,TotalMemory,MemoryAvail,AssetTag,UpTime,LastUserName as LastUser,DataIn as BytesIn,DataOut as BytesOut,Tempfiles,Computers.ContactID as ComputerContactID,AgentComputerData.Reliablity,AgentComputerData.NoAlerts,AgentComputerData.UpTimeStart,AgentComputerData.UpTimeEnd,Computers.MAC, " & _
                    "IFNULL(convert(AES_DECRYPT(Passwords.Password,SHA(CONCAT(' ',Computers.ClientID+1))) using latin1),'') as ComputerPassword," & _
                    "IFNULL(IF(INSTR(passwords.Username,'\\')>1,SUBSTRING(passwords.Username,INSTR(passwords.Username,'\\')+1),passwords.Username),'') AS ComputerUsername ," & _
                    "IFNULL(IF(INSTR(passwords.Username,'\\')>1,SUBSTRING(passwords.Username,1,INSTR(passwords.Username,'\\')-1),''),'') AS ComputerDomain, " & _
      "ifnull(passwords.Username,'') AS ComputerUserDomain ,IF(Now()>maintenancemode.TimeStart and NOW()<DATE_ADD(maintenancemode.TimeStart,interval maintenancemode.`durration` minute),IFNULL(IF(maintenancemode.Mode=0,4,maintenancemode.Mode),4),0) as maintenancemode,Computers.SNMPCommunity as SNMPCommunity,FeatureFlags as FeatureFlags,VirusDefs as VirusDate,VirusAP,VirusScanner,IF(ManagementIP='',LocalAddress,ManagementIP) AS ManagementIP,IF(ManagementPort=0,3389,ManagementPort) as ManagementPort,Computers.IdleTime as ComputerIdleTime " & _
                    "from computers join AgentComputerData Using (ComputerID) Join Locations on Computers.LocationID=Locations.LocationID Left JOIN Passwords on Passwords.PasswordID=Locations.PasswordID Left JOIN maintenancemode using (ComputerID) " & _
                    "Where Computerid=" & ID & " Limit 1;"
            ' The columns are aliased with a Client prefix, giving keys such as %clientname% and
            ' %clientcity%.
            Case 2 'Client
                sSQL = "Select ClientID,Name as ClientName,Company as ClientCompany,Address1 as ClientAddress,Address2 as ClientAddress2,City as ClientCity,State as ClientState,Zip as ClientZip,Phone as ClientPhone,Fax as ClientFax,SupportMins as ClientSupportMins,GUID as ClientCRMGUID,Comment as ClientComments,CONCAT(FirstName,' ',LastName) as ClientOwnerName, ExternalID as ClientExternalID, Country as ClientCountry From Clients Where ClientID=" & ID & " Limit 1;"
            Case 3 'Location
                ' The location row stores locationcontactid, which the caller uses for its contact
                ' fallback. LocationLastContact is the newest LastContact among computers at that
                ' location.
                sSQL = "Select LocationID,Name as LocationName,Address as LocationAddress,Address2 as LocationAddress2,City as LocationCity,State as LocationState,Zip as LocationZip,Phone as LocationPhone,Fax as LocationFax,ContactID as locationcontactid,Comments as LocationComments,Router as LocationRouter,Country as LocationCountry,SCDrive as LocationDrive,SCUsername as LocationUser,SCPassword as LocationPass,SCRouterAddress as LocationRouterAddress,SCExtra1 as LocationExtra1,SCExtra2 as LocationExtra2,(SELECT LastContact FROM Computers WHERE LocationID=Locations.LocationID ORDER BY LastContact DESC LIMIT 1) as LocationLastContact From Locations Where LocationID=" & ID & " Limit 1;"
            Case 4 'Monitor Set
                sSQL = "Select AgentID,Name as Name,CheckAction,AlertAction,`interval`,`Where`,`What`,Comparor,DataIn,DataOut,LastScan,LastFailed,FailCount,ticketcategory From Agents Where AgentID=" & ID & " Limit 1;"
            Case 5 'History Table 
                sSQL = "Select LastFailDate,LastFailData,LastSuccessDate,LastSuccessData From h_agents Where AgentID=" & ID & " Limit 1;"
            Case 6 'Contacts
                ' The name is built as first name, a space, and last name, converted to utf8.
                sSQL = "Select ContactID,Convert(CONCAT(FirstName,' ',LastName) Using utf8) as ContactName,Address1 as ContactAddress,City as ContactCity,State as ContactState,Zip as ContactZip,Phone as ContactPhone,Cell as ContactCell,Fax as ContactFax,Pager as ContactPager,Email as ContactEmail,NetBiosName as ContactNetBiosName,MSN as ContactMSN,AIM as ContactAIM,ICQ as ContactICQ From Contacts Where ContactID=" & ID & " Limit 1;"
            Case 7 'ElnoLin and Control Center
                ' The LEFT JOIN on 1=1 pairs the config row with controlcenterconfig without a
                ' key. The literal ' ' column yields %space%, which holds a single space.
                sSQL = "Select Title as BrandingTitle,MajorVersion,MinorVersion,RedirHostName,RedirPort,RedirPasscode,ElnoLin,LocalElnoLin,SupportEmail,SiteName,ClientVersion,' ' as `Space`   From Config LEFT JOIN controlcenterconfig On 1=1 LIMIT 1;"
            Case 8 'Config
                ' Empty or NULL backup settings fall back to the FTP ones, e.g. BackupServer ''
                ' uses FTPServer. The TempDir and CacheDir defaults themselves contain a %windir%
                ' token. ComputerConfig and Configbackup are comma-joined, taking the first
                ' combined row for the computer.
                sSQL = "Select IFNULL(TempDir,'%windir%\\Temp') as TempDir, IFNULL(CacheDir,'%windir%\\Temp\\LTCache') as CacheDir, IF(BackupServer='',FTPServer,IFNULL(BackupServer,FTPServer)) as BackupServer, IF(BackupUser='',FTPUser,IFNULL(BackupUser,FTPUser)) as BackupUser, IF(BackupPass='',FTPPass,IFNULL(BackupPass,FTPPass)) as BackupPass, " & _
                    " IF(NasDrive='','\\\\NAS',IFNULL(NasDrive,'\\\\NAS')) as NasDrive, IFNULL(ProxyServer,'') as ProxyServer, IFNULL(ProxyUsername,'') as ProxyUser, IFNULL(ProxyPassword,'') as ProxyPass, IFNULL(CacheUsername,'') as CacheUser, IFNULL(CachePassword,'') as CachePass From ComputerConfig,Configbackup where ComputerConfig.ComputerID=" & ID & " Limit 1;"
            Case 9 'networkdevice
                ' The manufacturer lookup matches the first eight characters of the device MAC,
                ' e.g. "00:11:22:33:44:55" is looked up as "00:11:22". SNMPEnabled is '1' when no
                ' probeinternal_systeminfo row joined.
                sSQL = "SELECT DeviceID,NAME AS DeviceName,IFNULL(probeinternal_systeminfo.`SysDescr`,'') AS  DeviceDescription, IF(ISNULL(probeinternal_systeminfo.DeviceID),'1','0') AS SNMPEnabled, IFNULL(probeinternal_systeminfo.`SysDescr`,'') AS DeviceOS, networkdevices.MAC as DeviceMAC,IFNULL(Mactable.Company,'') AS DeviceManufacturer,IPAddress as DeviceIPAddress,SNMPComm AS DeviceSNMPCommunity,DeviceType,STATUS as DeviceStatus, IFNULL(probeinternal_systeminfo.SysObjectId,'') AS DeviceObjectID,IFNULL(probeinternal_systeminfo.SysUpTime,'') AS DeviceUptime,IFNULL(probeinternal_systeminfo.SysContact,'') AS DeviceContact,IFNULL(probeinternal_systeminfo.SysLocation,'') AS DeviceLocation FROM networkdevices LEFT JOIN probeinternal_systeminfo USING(DeviceID) LEFT JOIN MacTable ON Mactable.MAC=LEFT(Networkdevices.MAC,8) where networkdevices.deviceid=" & ID & " Limit 1;"
            Case 10 'Computer Extra data
                sSQL = "Select * From v_extradatacomputers Where computerid=" & ID & " LIMIT 1;"
                ' With prefix "e", a view column "Serial" becomes %eserial%.
                ExtraInd = "e"
            Case 11 'Client Extra data
                sSQL = "Select * From v_extradataclients Where clientid=" & ID & " LIMIT 1;"
                ExtraInd = "ec"
            Case 12 'location Extra data
                sSQL = "Select * From v_extradatalocations Where locationid=" & ID & " LIMIT 1;"
                ExtraInd = "el"
            Case 13 'Network Device Extra Data
                sSQL = "Select * From v_extradatanetdevice Where id=" & ID & " LIMIT 1;"
                ExtraInd = "en"
            Case 14 'Probe Extra data
                sSQL = "Select * From v_extradataprobe Where computerid=" & ID & " LIMIT 1;"
                ' This prefix is not lowercased, so keys look like %EPname%. The Hashtable is
                ' case-sensitive, but ReplaceVariables still matches these keys because it
                ' compares as text.
                ExtraInd = "EP"
            Case 15 'Ticket item
                ' Keeps the text before '<-Message Headers->'. When the marker is absent, INSTR is
                ' 0 and the whole text is kept.
                sSQL = "Select Ticketdata.TicketDataID,IF(INSTR(data,'<-Message Headers->')=0,data,Substring(data,1,INSTR(data,'<-Message Headers->')-1)) as TicketItemData,Address as TicketItemAddress,Users.Name as TicketItemUser,ticketdatatypes.ticketdatatype as TicketItemType,TicketDataDate as TicketItemDate From Ticketdata left join Users on Users.UserID=TicketData.UserID left join TicketDataTypes on TicketDataTypes.TicketDataID=TicketData.DataType Where Ticketdata.TicketDataID=" & ID & " LIMIT 1"
            Case 16 'Ticket
                ' Status, priority and owner come from left joins, so a ticket without them still
                ' returns a row with NULL, stored as "".
                sSQL = "Select TicketID,TicketPriority.Name as TicketPriorityName,Tickets.Priority as TicketPriority,Tickets.Subject as TicketSubject,RequestorEmail As TicketRequestor,Users.Name as TicketOwnerName,Tickets.DueDate,Tickets.StartedDate,TicketStatus.TicketStatus From Tickets left join TicketPriority on Tickets.Priority=TicketPriority.Priority left join TicketStatus on TicketStatus.TicketStatusID=Tickets.Status Left Join Users on Users.UserID=Tickets.UserID Where TicketID=" & ID & " LIMIT 1"
            Case 17 'Technician
                ' The comma trim turns ",3,5," into "3,5". The row also fills the Contact* keys,
                ' overwriting any contact loaded earlier.
                sSQL = "Select UserID,name as ContactName,Email as ContactEmail,name as UserName,Email as UserEmail,TRIM(BOTH ',' FROM clientID) as Userclasses,TRIM(BOTH ',' FROM Secondary) as UserGroups From Users Where userid=" & ID & " LIMIT 1;"
            Case 18 'syslogtrap
                sSQL = "Select TrapID, Name as TrapName, IPAddress as TrapIP, Facility as TrapFacility, Severity as TrapSeverity From syslogtraps Where trapid=" & ID & " LIMIT 1;"
            Case 19 'snmptrap
                sSQL = "Select TrapID, Name as TrapName, IPAddress as TrapIP, OID as TrapOID From snmptraps Where trapid=" & ID & " LIMIT 1;"

            Case 20 ' mobile device
                ' Column names are lowercased, so MobileId becomes %mobileid%.
                sSQL = "Select MobileId, ClientId, LocationId, ContactId, UDID, OsType as MobileOSType, DeviceType as MobileDeviceType FROM mobiledevices WHERE mobileId=" & ID & " Limit 1;"

            Case 21 'mobile config
                sSQL = "Select NagInterval, AutoLostAction, AutoStolenAction FROM mobilerunningconfig WHERE mobileId=" & ID & " LIMIT 1;"

            Case 22 ' monitoring set
                ' Combines the monitor set and history queries. The inner join returns no row, and
                ' so stores nothing, when h_agents has no matching row.
                sSQL = "SELECT Agents.AgentID,Agents.Name AS NAME,Agents.CheckAction,Agents.AlertAction,Agents.`interval`,Agents.`Where`,Agents.`What`,Agents.Comparor,Agents.DataIn,Agents.DataOut,Agents.LastScan,Agents.LastFailed,Agents.FailCount,h_agents.LastFailDate,h_agents.LastFailData,h_agents.LastSuccessDate,h_agents.LastSuccessData FROM Agents JOIN h_agents USING(agentid) WHERE Agents.AgentID=" & ID & " Limit 1;"


            Case 23
                ' Unlike case 1, ComputerDomain falls back to "." when there is no backslash
                ' prefix. The client, location and config columns come from the same row, so one
                ' call covers what cases 1, 2, 3 and 8 would store.
                sSQL = "SELECT Computers.ComputerID,Computers.ClientID,Computers.LocationID,IF(INSTR(Computers.UserName,',')=0,Computers.UserName,SUBSTRING(Computers.UserName,1,INSTR(Computers.UserName,',') -1)) AS Username,Computers.Name AS ComputerName,Domain,OS,LocalAddress,RouterAddress,WinDir AS WindowsDirectory,ServiceVersion,CPUUsage,TotalMemory,MemoryAvail,AssetTag,UpTime,LastUserName AS LastUser,DataIn AS BytesIn,DataOut AS BytesOut,Tempfiles,Computers.ContactID AS ComputerContactID,AgentComputerData.Reliablity,AgentComputerData.NoAlerts,AgentComputerData.UpTimeStart,AgentComputerData.UpTimeEnd,Computers.MAC, " & _
                    "IFNULL(CONVERT(AES_DECRYPT(Passwords.Password,SHA(CONCAT(' ',Computers.ClientID+1))) USING latin1),'') AS ComputerPassword," & _
                    "IFNULL(IF(INSTR(passwords.Username,'\\')>1,SUBSTRING(passwords.Username,INSTR(passwords.Username,'\\')+1),passwords.Username),'') AS ComputerUsername ," & _
                    "IFNULL(IF(INSTR(passwords.Username,'\\')>1,SUBSTRING(passwords.Username,1,INSTR(passwords.Username,'\\')-1),'.'),'.') AS ComputerDomain, " & _
                    "IFNULL(passwords.Username,'') AS ComputerUserDomain ,IF(NOW()>maintenancemode.TimeStart AND NOW()<DATE_ADD(maintenancemode.TimeStart,INTERVAL maintenancemode.`durration` MINUTE),IFNULL(IF(maintenancemode.Mode=0,4,maintenancemode.Mode),4),0) AS maintenancemode,Computers.SNMPCommunity AS SNMPCommunity,FeatureFlags AS FeatureFlags,VirusDefs AS VirusDate,VirusAP,VirusScanner,IF(ManagementIP='',LocalAddress,ManagementIP) AS ManagementIP,IF(ManagementPort=0,3389,ManagementPort) AS ManagementPort,Computers.IdleTime AS ComputerIdleTime," & _
                    "Clients.Name AS ClientName,Clients.Address1 AS ClientAddress,Clients.Address2 AS ClientAddress2,Clients.City AS ClientCity,Clients.State AS ClientState,Clients.Zip AS ClientZip,Clients.Phone AS ClientPhone,Clients.Fax AS ClientFax,SupportMins AS ClientSupportMins,Clients.GUID AS ClientCRMGUID,Clients.Comment AS ClientComments,CONCAT(FirstName,' ',LastName) AS ClientOwnerName, Clients.ExternalID AS ClientExternalID, Clients.Country AS ClientCountry," & _
                    "Locations.Name AS LocationName,Locations.Address AS LocationAddress,Locations.Address2 as LocationAddress2,Locations.City AS LocationCity,Locations.State AS LocationState,Locations.Zip AS LocationZip,Locations.Phone AS LocationPhone,Locations.Fax AS LocationFax,Locations.ContactID AS locationcontactid,Locations.Comments AS LocationComments,Locations.Router AS LocationRouter,Locations.Country AS LocationCountry,SCDrive AS LocationDrive,SCUsername AS LocationUser,SCPassword AS LocationPass,SCRouterAddress AS LocationRouterAddress,SCExtra1 AS LocationExtra1,SCExtra2 AS LocationExtra2," & _
                    "IFNULL(TempDir,'%windir%\\Temp') AS TempDir, IFNULL(CacheDir,'%windir%\\Temp\\LTCache') AS CacheDir, IF(BackupServer='',FTPServer,IFNULL(BackupServer,FTPServer)) AS BackupServer, IF(BackupUser='',FTPUser,IFNULL(BackupUser,FTPUser)) AS BackupUser, IF(BackupPass='',FTPPass,IFNULL(BackupPass,FTPPass)) AS BackupPass, " & _
                    " IF(NasDrive='','\\\\NAS',IFNULL(NasDrive,'\\\\NAS')) AS NasDrive, IFNULL(ProxyServer,'') AS ProxyServer, IFNULL(ProxyUsername,'') AS ProxyUser, IFNULL(ProxyPassword,'') AS ProxyPass, IFNULL(CacheUsername,'') AS CacheUser, IFNULL(CachePassword,'') AS CachePass," & _
                    "Locations.ProbeId as ProbeID " & _
                    "FROM ((computers JOIN AgentComputerData USING (ComputerID)) " & _
                    "JOIN Locations ON Computers.LocationID=Locations.LocationID) " & _
                    "JOIN Clients ON Computers.ClientID=Clients.ClientID " & _
                    "LEFT JOIN Passwords ON Passwords.PasswordID=Locations.PasswordID " & _
                    "LEFT JOIN maintenancemode USING (ComputerID) JOIN ComputerConfig USING(ComputerID),ConfigBackup " & _
                    "WHERE Computerid=" & ID & " Limit 1;"

            Case 24 'Location
                ' Stores location columns together with the owning client's columns, keyed by the
                ' location's ClientID.
                sSQL = "Select LocationID,Locations.ClientID,Clients.Name AS ClientName,Clients.Address1 AS ClientAddress,Clients.Address2 AS ClientAddress2,Clients.City AS ClientCity,Clients.State AS ClientState,Clients.Zip AS ClientZip,Clients.Phone AS ClientPhone,Clients.Fax AS ClientFax,SupportMins AS ClientSupportMins,Clients.GUID AS ClientCRMGUID,Clients.Comment AS ClientComments,CONCAT(FirstName,' ',LastName) AS ClientOwnerName, Clients.ExternalID AS ClientExternalID, Clients.Country AS ClientCountry,Locations.Name AS LocationName,Locations.Address AS LocationAddress,Locations.Address2 as LocationAddress2,Locations.City AS LocationCity,Locations.State AS LocationState,Locations.Zip AS LocationZip,Locations.Phone AS LocationPhone,Locations.Fax AS LocationFax,Locations.ContactID AS locationcontactid,Locations.Comments AS LocationComments,Locations.Router AS LocationRouter,Locations.Country AS LocationCountry,SCDrive AS LocationDrive,SCUsername AS LocationUser,SCPassword AS LocationPass,SCRouterAddress AS LocationRouterAddress,SCExtra1 AS LocationExtra1,SCExtra2 AS LocationExtra2 From Locations join clients Using(ClientID) Where LocationID=" & ID & " Limit 1;"
        End Select
        'Execute query
        Try
            ' The Using block disposes the DataSet once its values have been copied into VarList
            ' as strings.
            Using ds As DataSet = modDBaseHelper.MySqlHelperExecuteDataset(sqlconn, sSQL)
                ' A missing DataSet, no tables or no rows leave VarList untouched.
                If Not ds Is Nothing AndAlso Not ds.Tables.Count = 0 AndAlso Not ds.Tables(0).Rows.Count = 0 Then
                    ' Every query is limited to one row; if more rows came back, each would
                    ' overwrite the same keys.
                    For Each DR In ds.Tables(0).Rows
                        For c = 0 To ds.Tables(0).Columns.Count - 1
                            ' A failure on one column skips only that column.
                            Try
                                ' For VType 3 with the default indicator, column "LocationName"
                                ' gives "%locationname%".
                                varName = Indicator & ExtraInd & ds.Tables(0).Columns(c).ColumnName.ToLower & Indicator
                                ' Existing keys are overwritten rather than re-added, because
                                ' Hashtable.Add throws on a duplicate key; this lets later loads
                                ' replace earlier values.
                                If Not VarList.ContainsKey(varName) Then
                                    ' NULL columns are stored as "", so their tokens are replaced
                                    ' with nothing instead of being left in the text.
                                    If Not DR.IsNull(c) Then
                                        VarList.Add(varName, DR.Item(c).ToString)
                                    Else
                                        VarList.Add(varName, "")
                                    End If
                                Else
                                    If Not DR.IsNull(c) Then
                                        VarList(varName) = DR.Item(c).ToString
                                    Else
                                        VarList(varName) = ""
                                    End If
                                End If
                            Catch
                            End Try
                        Next
                    Next
                End If
            End Using
        Catch ex As Exception
        End Try
    End Sub
End Module
