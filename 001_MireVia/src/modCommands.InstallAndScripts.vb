' Sends app installs to selected computers and schedules scripts against computers, clients,
' locations, groups, contacts or network devices. Each handler works from an array of
' EvvaLinCommandArgs with one entry per selected target, taken from GetCommandLocation or built
' from a ScriptRunInfo. SelectionFormula turns the same kind of array into an OR-joined filter
' string and a readable title, in SQL syntax or in Crystal Reports syntax. ScriptMenuClick
' resolves the script and its target, checks scheduling permission, and shows frmScriptScheduler.
' It then inserts the schedule SQL that the form's control returns and audits each target. All of
' this uses the shared objCache, objdbCMD, g_Permissions, g_Audit and g_Logger.
Imports System.Linq
Imports EvvaLinCommon
Imports EvvaLinCommon.UtilityLocator
Imports EvvaLinCommon.PermissionsManager.PermissionsHelper
Imports nsoftware.IPWorksSSNMP
Imports MireVia.modMain

Partial Module modCommands

#Region "Admin Menu Events"


    ''' <summary>
    ''' For each selected computer, sends an Install remote command for the app named by the entry's
    ''' CommandName. Entries with no computer ID, or with a name missing from
    ''' objCache.AvailableApps, are skipped without any message.
    ''' </summary>
    Friend Sub InstallApp(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The tip appears before any target is examined, so it shows even when nothing ends up
            ' being sent.
            modTips.ShowTipToUser("InstallTool", My.Resources.tipInstallTool)
            Dim LTArgs As modCommands.EvvaLinCommandArgs() = modCommands.GetCommandLocation(sender, e)
            For Each l As modCommands.EvvaLinCommandArgs In LTArgs
                If l Is Nothing Then Continue For
                If l.computerID <> 0 Then
                    If objCache.AvailableApps.ContainsKey(l.CommandName) Then
                        Dim appInfo As Hashtable = DirectCast(objCache.AvailableApps(l.CommandName), Hashtable)
                        ' Packs the app's details in the fixed order
                        ' AppID|Filename|Arguments|postinstall|AddReg. For example, AppID 12,
                        ' Filename setup.exe, Arguments /S and two empty values give
                        ' "12|setup.exe|/S||". A key missing from the Hashtable yields Nothing, so
                        ' ToString throws and the Catch ends the whole loop.
                        Dim data As String = appInfo("AppID").ToString & "|" & appInfo("Filename").ToString & "|" & appInfo("Arguments").ToString & "|" & appInfo("postinstall").ToString & "|" & appInfo("AddReg").ToString
                        ' The selection flags (shift-click, node key,
                        ' all-clients/locations/computers, group and search) are passed through
                        ' unchanged with the packed data.
                        sendCommand(l.computerID, modEnums.RemoteCommandIDs.Install, data, -1, l.ShiftClicked, 0, l.Nodekey, l.bAllClients, l.bAllLocations, l.bAllComputers, l.GroupID, l.SearchID, "", "", 0)
                    End If
                End If
            Next
        Catch ex As Exception
            ' Exceptions are logged and not rethrown, so installs already sent for earlier entries
            ' stay sent.
            g_Logger.LogEventHandler("InstallApp", ex)
        End Try
    End Sub


#End Region

#Region "Scripts"


    ''' <summary>
    ''' Appends to SelectionResult one condition per entry, joined by " OR ", and appends a label
    ''' per target to Title. Each entry uses the first kind that applies: group, then search, then
    ''' single computer, then location, then client. An entry matching none of these adds nothing.
    ''' ClearComputerID zeroes each computerID first, which makes the single-computer branch
    ''' unreachable. Those entries then fall through to their location or client.
    ''' </summary>
    Friend Sub SelectionFormula(ByVal LTArgs As modCommands.EvvaLinCommandArgs(), ByRef SelectionResult As String, ByRef Title As String, ByVal TableNameOverRide As String, ByVal CrystalReports As Boolean, ByVal ComputersOnly As Boolean, ByVal ClientsOnly As Boolean, ByVal ClearComputerID As Boolean)
        ' Raises MySQL's session limit for GROUP_CONCAT so the ID lists built below are not cut
        ' short at the default length.
        objdbCMD.Execute("SET group_concat_max_len=10000;")
        Dim tics As String = ""
        Dim lb As String
        Dim ticEnd As String = ""
        Dim rb As String
        lb = "("
        rb = ")"
        ' In Crystal mode, field names are wrapped in braces and lists use square brackets. For
        ' example, {computers.ComputerID} IN [1,2] instead of computers.ComputerID IN (1,2).
        If CrystalReports Then
            tics = "{"
            ticEnd = "}"
            lb = "["
            rb = "]"
        End If
        Dim tablename As String
        ' An override also stops the branches below from switching tablename, because each switch
        ' only happens when TableNameOverRide is empty. Once a switch to clients or Locations
        ' happens, it sticks for the later entries in the same call.
        If TableNameOverRide = "" Then
            tablename = "computers"
        Else
            tablename = TableNameOverRide
        End If
        If SelectionResult Is Nothing Then SelectionResult = ""
        For Each l As modCommands.EvvaLinCommandArgs In LTArgs
            If l IsNot Nothing Then
                If ClearComputerID = True Then l.computerID = 0
                Dim tmpResult As String = ""
                If l.GroupID > 0 Then
                    ' This form filters on subgroupwchildren.GroupID, so the query that uses the
                    ' result must expose that table.
                    If ComputersOnly Or tablename = "computers" Then
                        tmpResult &= tics & "subgroupwchildren.GroupID" & ticEnd & " = " & l.GroupID
                    ElseIf ClientsOnly Then
                        If TableNameOverRide = "" Then tablename = "clients"
                        ' Collects the distinct ClientIDs of computers whose subgroup ID is in the
                        ' group's Children list plus the group itself. Both sides are wrapped in
                        ' commas so that LOCATE only matches whole IDs. For example, if Children
                        ' held "3,7," and the group is 5, the search string is ",3,7,5,", which
                        ' contains ",7," but not ",1,".
                        tmpResult &= tics & tablename & ".ClientID" & ticEnd & " IN " & lb & objdbCMD.GetValue("SELECT GROUP_CONCAT(distinct Computers.ClientID) From SubGroups join Computers Using (ComputerID) Where LOCATE(CONCAT(',',SubGroups.groupid,','),(CONCAT(',',(SELECT convert(CONCAT(Children,GroupID) using utf8) from MasterGroups where GroupID=" & l.GroupID & "),',')) )>0", "-9999") & rb
                    Else
                        tmpResult &= tics & tablename & ".GroupID" & ticEnd & " = " & l.GroupID
                    End If
                    Title &= " Group: " & getGroupName(l.GroupID)
                ElseIf l.SearchID > 0 Then
                    ' Reuses the search's stored SQL by keeping only its FROM clause, so that a
                    ' GROUP_CONCAT of IDs can be put in front of it.
                    Dim sqlstring As String = objdbCMD.GetValue("Select `SQL` From SensorChecks where SensID=" & l.SearchID, "-9999")
                    ' The stored SQL must contain "from". Otherwise IndexOf returns -1, Substring
                    ' throws, and this method has no handler of its own.
                    sqlstring = sqlstring.Substring(sqlstring.ToLower().IndexOf("from"))
                    ' Cuts off any GROUP BY so the GROUP_CONCAT collapses all matching rows into
                    ' one list. For example, "SELECT Name FROM computers WHERE x=1 GROUP BY Name"
                    ' becomes "FROM computers WHERE x=1 ".
                    If sqlstring.ToLower.IndexOf("group by") > -1 Then sqlstring = sqlstring.Substring(0, sqlstring.ToLower.IndexOf("group by"))
                    If ClientsOnly Then
                        If TableNameOverRide = "" Then tablename = "clients"
                        tmpResult &= tics & tablename & ".ClientID" & ticEnd & " IN " & lb & objdbCMD.GetValue("SELECT GROUP_CONCAT(distinct computers.ClientID)  " & sqlstring, "-9999") & rb
                    Else
                        tmpResult &= tics & tablename & ".ComputerID" & ticEnd & " IN " & lb & objdbCMD.GetValue("SELECT GROUP_CONCAT(distinct computers.ComputerID)  " & sqlstring, "-9999") & rb
                    End If
                    Title &= " Search: " & objCache.Searches(l.SearchID).ToString
                ElseIf Not l.bAllLocations AndAlso Not l.bAllComputers AndAlso l.computerID > 0 Then

                    ' For a client-level filter, a single computer is turned into its client. The
                    ' entry's own ClientID is used when set; otherwise getClientID looks it up.
                    If ClientsOnly Then
                        If TableNameOverRide = "" Then tablename = "clients"
                        If l.ClientID > 0 Then
                            tmpResult &= tics & tablename & ".ClientID" & ticEnd & "=" & l.ClientID
                        Else
                            tmpResult &= tics & tablename & ".ClientID" & ticEnd & "=" & getClientID(l.computerID, objdbCMD)
                        End If
                    Else
                        tmpResult &= tics & tablename & ".ComputerID" & ticEnd & "=" & l.computerID
                    End If
                    Title &= " Computer: " & getComputerName(l.computerID)
                ElseIf Not l.bAllLocations AndAlso l.LocationID > 0 Then
                    ' A location becomes its list of computer IDs when ComputersOnly is set, or
                    ' its client when ClientsOnly is set; otherwise it filters on LocationID
                    ' itself.
                    If ComputersOnly Then
                        tmpResult &= tics & tablename & ".ComputerID" & ticEnd & " IN " & lb & objdbCMD.GetValue("SELECT GROUP_CONCAT(distinct computers.ComputerID) From Computers Where LocationID=" & l.LocationID, "-9999") & rb
                    ElseIf ClientsOnly Then
                        If TableNameOverRide = "" Then tablename = "clients"
                        If l.ClientID > 0 Then
                            tmpResult &= tics & tablename & ".ClientID" & ticEnd & " = " & l.ClientID
                        Else
                            tmpResult &= tics & tablename & ".ClientID" & ticEnd & " = " & objdbCMD.GetSQL("Select ClientID From Locations Where LocationID=" & l.LocationID, "-9999")
                        End If
                    Else
                        If TableNameOverRide = "" Then tablename = "Locations"
                        tmpResult &= tics & tablename & ".LocationID" & ticEnd & " = " & l.LocationID
                    End If
                    Title &= " Location: " & getLocationName(l.LocationID, "Not Selected")
                ElseIf l.ClientID > 0 Then
                    ' A client becomes the list of its computer IDs when ComputersOnly is set;
                    ' otherwise it filters on ClientID.
                    If ComputersOnly Then
                        tmpResult &= tics & tablename & ".ComputerID" & ticEnd & " IN " & lb & objdbCMD.GetValue("SELECT GROUP_CONCAT(distinct computers.ComputerID) From Computers Where ClientID=" & l.ClientID, "-9999") & rb
                    Else
                        If TableNameOverRide = "" Then tablename = "clients"
                        tmpResult &= tics & tablename & ".ClientID" & ticEnd & " = " & l.ClientID
                    End If
                    Title &= " Client: " & getClientName(l.ClientID, "Not Selected")
                End If
                If tmpResult <> "" Then
                    ' Both strings are wrapped in " OR " so that only whole terms count as
                    ' duplicates. For example, a new term "c.ComputerID=1" is not treated as
                    ' present inside " OR c.ComputerID=12 OR ".
                    If Not (" OR " & SelectionResult & " OR ").Contains(" OR " & tmpResult & " OR ") Then SelectionResult &= tmpResult
                End If
                ' The separator is added only when it is not already trailing, so entries that
                ' produced no term do not stack separators.
                If Not SelectionResult.EndsWith(" OR ") Then SelectionResult &= " OR "
            End If
        Next
        ' Drops the final four-character " OR ". For example, "A OR B OR " becomes "A OR B".
        If SelectionResult.EndsWith(" OR ") Then SelectionResult = SelectionResult.Substring(0, SelectionResult.Length - 4)
    End Sub

    ''' <summary>
    ''' Runs (schedules) a script. sender is a script menu item or button ("name" &amp; ChrW(0)
    ''' &amp; "id"), an args array, or the run info of computers or network devices
    ''' (ScriptRunInfo); cla, when given, holds the script (CommandID, CommandName) and target of a
    ''' script menu item whose category item is its parent.
    ''' </summary>
    Friend Sub ScriptMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Event-handler form; passes no cla, so the script and target come from the sender.
        ScriptMenuClick(sender, e, Nothing)
    End Sub

    ''' <summary>
    ''' Turns every sender form into an args array and reads the script ID, name and category. It
    ''' then adjusts the targets and checks permission for the kind of target in the first entry.
    ''' The scheduler dialog is shown, and its SQL is inserted once or once per selected target.
    ''' Only the first entry decides the target kind, the permission check and the dialog setup. The
    ''' other entries contribute only their IDs to the multi-target inserts.
    ''' </summary>
    Friend Sub ScriptMenuClick(ByVal sender As Object, ByVal e As EventArgs, ByVal cla As EvvaLinCommandArgs)
        Dim isClientScript As Boolean
        If TypeOf sender Is Global.MireVia.Classes.ContextMenuHelper.Classes.ScriptRunInfo Then
            Dim info = DirectCast(sender, Global.MireVia.Classes.ContextMenuHelper.Classes.ScriptRunInfo)
            Dim isDevice As Boolean = info.NetworkDeviceId > 0
            ' When Ids is empty, the single ComputerId or NetworkDeviceId is used. A
            ' NetworkDeviceId above zero makes every ID a device ID.
            Dim ids As IEnumerable(Of Integer) = If(info.Ids IsNot Nothing AndAlso info.Ids.Count > 0, info.Ids, New List(Of Integer) From {If(isDevice, info.NetworkDeviceId, info.ComputerId)})
            ' The resulting array then goes through the array branch below like any other args
            ' array, which takes only the script ID from it.
            sender = ids.Select(Function(id) New EvvaLinCommandArgs With {.CommandID = info.ScriptId, .CommandName = info.ScriptName,
                                                                         .computerID = If(isDevice, 0, id), .NetDeviceID = If(isDevice, id, 0)}).ToArray()
        End If
        Try
            Dim auditMessage As String = ""
            Dim LTArgs As modCommands.EvvaLinCommandArgs()
            Dim ScriptID As String = ""
            Dim ScriptName As String = ""
            Dim ScriptCat As String = ""
            LTArgs = Nothing
            If TypeOf sender Is EvvaLinCommandArgs() Then
                LTArgs = DirectCast(sender, EvvaLinCommandArgs())
                ' A zero-length array makes LTArgs(0) throw, and the outer Catch logs it.
                If LTArgs Is Nothing OrElse LTArgs(0) Is Nothing Then Return
                ScriptID = LTArgs(0).CommandID
            Else
                ' A given cla becomes a one-entry array, so its target is used instead of one
                ' derived from the sender.
                LTArgs = If(cla IsNot Nothing, {cla}, GetCommandLocation(sender, e))
                If LTArgs Is Nothing OrElse LTArgs(0) Is Nothing Then Return
                If TypeOf sender Is MenuItem Then
                    Dim m As MenuItem = DirectCast(sender, MenuItem)
                    ' Menu text has the form name, ChrW(0), id. For example, "Reboot" & ChrW(0) &
                    ' "42" gives ID "42" and name "Reboot". Text without ChrW(0) makes the name's
                    ' Substring(0, -1) throw.
                    ScriptID = If(cla IsNot Nothing, cla.CommandID.ToString(), m.Text.Substring(m.Text.IndexOf(ChrW(0)) + 1))
                    ScriptName = If(cla IsNot Nothing, cla.CommandName, m.Text.Substring(0, m.Text.IndexOf(ChrW(0))))
                    ScriptCat = TopMenu(m)
                    If ScriptCat = "Client Scripts" OrElse ScriptCat = "Clients" Then
                        ' A client script launched from a location takes the location's client
                        ' from the cache. Its computerID is cleared so it is not treated as a
                        ' computer target.
                        If LTArgs(0).ClientID = 0 AndAlso LTArgs(0).LocationID > 0 Then LTArgs(0).ClientID = CInt(objCache.LocationClientID(LTArgs(0).LocationID))
                        isClientScript = True
                        LTArgs(0).computerID = 0
                    End If
                    If ScriptCat = "Contact Scripts" Then
                        ' Contact and device categories carry their target ID in tagData; CInt
                        ' throws if it is not numeric.
                        LTArgs(0).ContactID = CInt(LTArgs(0).tagData)
                        LTArgs(0).computerID = 0
                    End If
                    If ScriptCat = "Network Device Scripts" Then
                        LTArgs(0).NetDeviceID = CInt(LTArgs(0).tagData)
                        ' Picks the computer to act for the device: first a computer linked to the
                        ' device that made contact in the last 35 seconds. Failing that, it takes
                        ' a computer in the device's location and passes it through
                        ' GetMasterComputer.
                        LTArgs(0).computerID = CInt(objdbCMD.GetValue("Select Computers.ComputerID From networkdevices join Computers Using (ComputerID) Where TIMESTAMPDIFF(Second,Computers.LastContact,NOW())<35 and networkdevices.DeviceID=" & LTArgs(0).NetDeviceID, "-9999"))
                        If LTArgs(0).computerID < 1 Then
                            LTArgs(0).computerID = CInt(objdbCMD.GetValue("SELECT Computers.ComputerID FROM (networkdevices JOIN Locations USING (locationID)) JOIN Computers ON locations.LocationID=Computers.LocationID WHERE  networkdevices.DeviceID=" & LTArgs(0).NetDeviceID, "-9999"))
                            LTArgs(0).computerID = GetMasterComputer(getLocationID(LTArgs(0).computerID, objdbCMD), objdbCMD, LTArgs(0).computerID)
                        End If
                    End If
                ElseIf TypeOf sender Is Button Then
                    Dim but As Button = DirectCast(sender, Button)
                    ScriptID = but.Text.Substring(but.Text.IndexOf(ChrW(0)) + 1)
                    ScriptName = but.Text.Substring(0, but.Text.IndexOf(ChrW(0)))
                End If
            End If
            ' A non-numeric ScriptID, such as the empty string left when the sender is neither a
            ' MenuItem nor a Button, ends the method without doing anything.
            If IsNumeric(ScriptID) Then
                Dim ComputerID As Integer = LTArgs(0).computerID
                If LTArgs.Length > 1 Then ComputerID = -1

                ' Broad selections (all computers, all locations, search, group) clear every
                ' computerID so the computer-only paths below are not taken.
                If LTArgs(0).bAllComputers OrElse LTArgs(0).bAllLocations OrElse LTArgs(0).SearchID > 0 OrElse LTArgs(0).GroupID > 0 Then
                    For Each l As modCommands.EvvaLinCommandArgs In LTArgs
                        l.computerID = 0
                    Next
                End If
                ' A single-computer selection drops ClientID and LocationID, so the branch chain
                ' below reaches the computer branch instead of the location or client branch.
                If Not LTArgs(0).bAllComputers AndAlso Not LTArgs(0).bAllLocations AndAlso LTArgs(0).computerID > 0 Then
                    For Each l As modCommands.EvvaLinCommandArgs In LTArgs
                        l.ClientID = 0
                        l.LocationID = 0
                    Next
                End If

                ' Using disposes the scheduler form on every path, including the early Returns.
                Using tmpfrm As New MireVia.frmScriptScheduler(CInt(ScriptID), isClientScript)
                Dim ItemName As String = ""
                ' Location is tested before client. Each branch checks ScheduleScripts permission
                ' on the owning client, group or computer, reads the target's name for the audit
                ' text, and loads the schedule control with its own kind code and the target ID.
                If LTArgs(0).LocationID > 0 Then
                    If Not g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.ScheduleScripts, CInt(objCache.LocationClientID(LTArgs(0).LocationID))) Then
                        ConsoleAddLine("Access Level to low to execute this script. Needed level is: Schedule Scripts")
                        Return
                    End If
                    ItemName = objdbCMD.GetSQL(String.Format("SELECT `Name` FROM locations WHERE LocationID = {0};", LTArgs(0).LocationID), "-9999")
                    auditMessage = String.Format("Script ""{0}"" (ID: {1}) run on location ""{2}"" (ID: {3})", ScriptName, ScriptID, ItemName, LTArgs(0).LocationID)
                    tmpfrm.UcScriptSchedule1.Load(Nothing, 3, LTArgs(0).LocationID, True, 0, CInt(ScriptID), LTArgs.Length > 1, -1)
                    tmpfrm.Height = tmpfrm.Height - 10
                ElseIf LTArgs(0).ClientID > 0 Then
                    If Not g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.ScheduleScripts, LTArgs(0).ClientID) Then
                        ConsoleAddLine("Access Level to low to execute this script. Needed level is: Schedule Scripts")
                        Return
                    End If
                    ItemName = objdbCMD.GetSQL(String.Format("SELECT `Name` FROM clients WHERE ClientID = {0};", LTArgs(0).ClientID), "-9999")
                    auditMessage = String.Format("Script ""{0}"" (ID: {1}) run on client ""{2}"" (ID: {3})", ScriptName, ScriptID, ItemName, LTArgs(0).ClientID)
                    tmpfrm.UcScriptSchedule1.Load(Nothing, 2, LTArgs(0).ClientID, True, 0, CInt(ScriptID), LTArgs.Length > 1, -1)
                    tmpfrm.Height = tmpfrm.Height - 10
                ElseIf LTArgs(0).GroupID > 0 Then
                    If Not g_Permissions.GroupAccess(PermissionsManager.ComputerPermissions.ScheduleScripts, LTArgs(0).GroupID) Then
                        ConsoleAddLine("Access Level to low to execute this script. Needed level is: Group Run Script")
                        Return
                    End If
                    ItemName = objdbCMD.GetSQL(String.Format("SELECT `Name` FROM mastergroups WHERE GroupID = {0};", LTArgs(0).GroupID), "-9999")
                    auditMessage = String.Format("Script ""{0}"" (ID: {1}) run on group ""{2}"" (ID: {3})", ScriptName, ScriptID, ItemName, LTArgs(0).GroupID)
                    ' The group branch always passes False for the multi-target flag, where the
                    ' other branches pass LTArgs.Length > 1.
                    tmpfrm.UcScriptSchedule1.Load(Nothing, 4, LTArgs(0).GroupID, True, 0, CInt(ScriptID), False, -1)
                ElseIf LTArgs(0).NetDeviceID > 0 Then
                    ' A network device is checked against the acting computer chosen earlier, not
                    ' against the device itself.
                    If Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.ScheduleScripts, LTArgs(0).computerID) Then
                        ConsoleAddLine("Access Level to low to execute this script. Needed level is: Schedule Scripts")
                        Return
                    End If
                    ItemName = objdbCMD.GetSQL(String.Format("SELECT `Name` FROM networkdevices WHERE DeviceID = {0};", LTArgs(0).NetDeviceID), "-9999")
                    auditMessage = String.Format("Script ""{0}"" (ID: {1}) run on network device ""{2}"" (ID: {3})", ScriptName, ScriptID, ItemName, LTArgs(0).NetDeviceID)
                    tmpfrm.UcScriptSchedule1.Load(Nothing, 5, LTArgs(0).NetDeviceID, True, 0, CInt(ScriptID), LTArgs.Length > 1, -1)
                    tmpfrm.Height = tmpfrm.Height - 25
                ElseIf LTArgs(0).ContactID > 0 Then
                    ' The contact's client is read with a parameterized query. Val turns a
                    ' non-numeric result into 0 before the permission check.
                    If Not g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.ScheduleScripts, CInt(Val(objdbCMD.ParameterizedScalar(ComputerScreen.AsyncHelpers.FormattedStringToParameterizedQuery("SELECT ClientID FROM contacts WHERE ContactID={0}", LTArgs(0).ContactID), "0")))) Then
                        ConsoleAddLine("Access Level to low to execute this script. Needed level is: Schedule Scripts")
                        Return
                    End If
                    ItemName = objdbCMD.GetSQL(String.Format("SELECT CONCAT(Firstname, ' ', LastName) FROM contacts WHERE ContactID = {0};", LTArgs(0).ContactID), "-9999")
                    auditMessage = String.Format("Script ""{0}"" (ID: {1}) run on contact ""{2}"" (ID: {3})", ScriptName, ScriptID, ItemName, LTArgs(0).ContactID)
                    tmpfrm.UcScriptSchedule1.Load(Nothing, 6, LTArgs(0).ContactID, True, 0, CInt(ScriptID), LTArgs.Length > 1, -1)
                    tmpfrm.Height = tmpfrm.Height - 25
                ElseIf LTArgs(0).computerID > 0 Then
                    If Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.ScheduleScripts, LTArgs(0).computerID) Then
                        ConsoleAddLine("Access Level to low to execute this script. Needed level is: Schedule Scripts")
                        Return
                    End If
                    ItemName = objdbCMD.GetSQL(String.Format("SELECT `Name` FROM computers WHERE ComputerID = {0};", LTArgs(0).computerID), "-9999")
                    auditMessage = String.Format("Script ""{0}"" (ID: {1}) run on computer ""{2}"" (ID: {3})", ScriptName, ScriptID, ItemName, LTArgs(0).computerID)
                    tmpfrm.UcScriptSchedule1.Load(Nothing, 1, LTArgs(0).computerID, True, 0, CInt(ScriptID), LTArgs.Length > 1, -1)
                    tmpfrm.Height = tmpfrm.Height - 25
                End If
                ' Closing the dialog with anything but OK returns before any insert or audit.
                If tmpfrm.ShowDialog(LTArgs(0).TargetForm) <> DialogResult.OK Then Return
                Dim DataSent As String = ""
                Dim dbstring As String = ""
                ' Builds pipe-separated name=value pairs, with parameter values URI-escaped so
                ' that "|" or "=" inside a value cannot split it. For example, device 7 and path
                ' "C:\a b" give "networkdeviceid=7|path=C%3A%5Ca%20b|".
                If ScriptCat = "Network Device Scripts" Then
                    DataSent = String.Format("networkdeviceid={0}|", LTArgs(0).tagData)
                End If
                If ScriptCat = "Contact Scripts" Then
                    DataSent = String.Format("contactid={0}|", LTArgs(0).tagData)
                End If
                If tmpfrm.EnteredParamaters.Count > 0 Then
                    For Each paramname As String In tmpfrm.EnteredParamaters.Keys
                        DataSent &= paramname & "=" & Uri.EscapeDataString(tmpfrm.EnteredParamaters(paramname)) & "|"
                    Next
                End If
                ' Each multi-target path inserts and audits one row per entry under that entry's
                ' own name, then returns without reaching the single insert below. The client test
                ' skips selections with a LocationID because a location selection may also carry a
                ' ClientID.
                If LTArgs.Length > 1 AndAlso LTArgs(0).ClientID > 0 AndAlso LTArgs(0).LocationID = 0 Then
                    ' The SQL is built once for the first entry and then copied per entry. In each
                    ' copy, the client slot of the VALUES prefix (the value after the script ID)
                    ' is replaced with that entry's ClientID.
                    Dim insertsql As String = tmpfrm.UcScriptSchedule1.GetSQL(DataSent)
                    For Each l As modCommands.EvvaLinCommandArgs In LTArgs
                        Dim tmpsql As String = insertsql
                        ' The replacement only has an effect when GetSQL's text contains this
                        ' exact prefix as produced through CheckString. If it does not, every
                        ' entry inserts the first entry's row unchanged.
                        tmpsql = tmpsql.Replace(",Last_Date) Values(" & CheckString(ScriptID, ",", True) & CheckString(LTArgs(0).ClientID.ToString, ",", True) & "0,0,", ",Last_Date) Values(" & CheckString(ScriptID, ",", True) & CheckString(l.ClientID.ToString, ",", True) & "0,0,")
                        objdbCMD.Execute(tmpsql)
                        ItemName = objdbCMD.GetSQL(String.Format("SELECT `Name` FROM clients WHERE ClientID = {0};", l.ClientID), "-9999")
                        auditMessage = String.Format("Script ""{0}"" (ID: {1}) run on client ""{2}"" (ID: {3})", ScriptName, ScriptID, ItemName, l.ClientID)
                        g_Audit.AuditAction(auditMessage, 106, CInt(ScriptID), objdbCMD, "")
                    Next
                    Return
                ElseIf LTArgs.Length > 1 AndAlso LTArgs(0).LocationID > 0 Then
                    Dim insertsql As String = tmpfrm.UcScriptSchedule1.GetSQL(DataSent)
                    For Each l As modCommands.EvvaLinCommandArgs In LTArgs
                        Dim tmpsql As String = insertsql
                        ' Same per-entry rewrite, this time of the third value, which holds the
                        ' location ID, while the client and computer values stay 0.
                        tmpsql = tmpsql.Replace(",Last_Date) Values(" & CheckString(ScriptID, ",", True) & "0," & CheckString(LTArgs(0).LocationID.ToString, ",", True) & "0,", ",Last_Date) Values(" & CheckString(ScriptID, ",", True) & "0," & CheckString(l.LocationID.ToString, ",", True) & "0,")
                        objdbCMD.Execute(tmpsql)
                        ItemName = objdbCMD.GetSQL(String.Format("SELECT `Name` FROM locations WHERE LocationID = {0};", l.LocationID), "-9999")
                        ' Location rows are audited with the "Client script" wording, unlike the
                        ' single-location message built earlier.
                        auditMessage = String.Format("Client script ""{0}"" (ID: {1}) run on location ""{2}"" (ID: {3})", ScriptName, ScriptID, ItemName, l.LocationID)
                        g_Audit.AuditAction(auditMessage, 106, CInt(ScriptID), objdbCMD, "")
                    Next
                    Return
                ElseIf LTArgs.Length > 1 AndAlso LTArgs(0).computerID > 0 Then
                    Dim insertsql As String = tmpfrm.UcScriptSchedule1.GetSQL(DataSent)
                    For Each l As modCommands.EvvaLinCommandArgs In LTArgs
                        Dim tmpsql As String = insertsql
                        ' Same per-entry rewrite of the fourth value, which holds the computer ID,
                        ' after two zero values for client and location.
                        tmpsql = tmpsql.Replace(",Last_Date) Values(" & CheckString(ScriptID, ",", True) & "0,0," & CheckString(LTArgs(0).computerID.ToString, ",", True), ",Last_Date) Values(" & CheckString(ScriptID, ",", True) & "0,0," & CheckString(l.computerID.ToString, ",", True))
                        objdbCMD.Execute(tmpsql)
                        ItemName = objdbCMD.GetSQL(String.Format("SELECT `Name` FROM computers WHERE ComputerID = {0};", l.computerID), "-9999")
                        auditMessage = String.Format("Script ""{0}"" (ID: {1}) run on computer ""{2}"" (ID: {3})", ScriptName, ScriptID, ItemName, l.computerID)
                        g_Audit.AuditAction(auditMessage, 106, CInt(ScriptID), objdbCMD, "")
                    Next
                    Return
                Else
                    ' A single target, or a multi-selection matching none of the cases above,
                    ' inserts the SQL unchanged, using the first entry's target only.
                    dbstring = tmpfrm.UcScriptSchedule1.GetSQL(DataSent)
                End If
                objdbCMD.Execute(dbstring)
                ' Audits with the message chosen by the permission branch above. If none of those
                ' branches matched, the message stays empty.
                g_Audit.AuditAction(auditMessage, 106, CInt(ScriptID), objdbCMD, "")
                End Using
            End If
        Catch ex As Exception
            ' Errors are logged and not rethrown, so rows already inserted by a multi-target loop
            ' remain.
            g_Logger.LogEventHandler("ScriptMenuClick", ex)
        End Try
    End Sub


#End Region

End Module
