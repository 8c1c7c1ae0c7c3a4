' Reads alert records, picks display colors and labels for alert severities, and manages alert
' templates and their scheduled items in the database. It also builds WinForms dialogs that host
' the template editor controls. Active alerts come from one joined query over alerts, computers,
' clients and locations. That query can be filtered by a single ID or a comma list, and the
' DataRow overload of getAlert turns each row into an ltAlertItem. Template names and comments are
' read from objCache, while saves build insert-or-update statements and write an audit entry
' through g_Audit. Most functions return an empty, zero or Nothing result when no database object
' is set.
Imports LTServiceBase
Imports MySql.Data.MySqlClient

Module modAlerts
    ''' <summary>
    ''' Module fields are initialized when the module is first used, so objDB keeps the reference
    ''' objdbfrm held at that moment. Later changes to objdbfrm do not reach it, and some functions
    ''' below check objdbfrm while others check objDB.
    ''' </summary>
    Private objDB As db = objdbfrm
    ''' <summary>
    ''' Indexed directly by severity number: index 0 is the invalid label, and 1 to 5 give the
    ''' listed text, with both 3 and 4 reading "Error".
    ''' </summary>
    Private severityDescriptions() As String = {"Invalid Alert Level", "Informational", "Warning", "Error", "Error", "Critical"}

    Friend Function getAlertSeverityDescription(ByVal severity As Integer) As String
        ' There is no range check, so severity must be 0 to 5 or the array access throws
        ' IndexOutOfRangeException.
        Return severityDescriptions(severity)
    End Function

    Friend Function getAlertColor(ByVal severity As Integer) As Color
        ' With a config loaded, each level's color is read from objConfig.Colors as an integer
        ' ARGB value; without one, fixed named colors are used. Error and CriticalError share the
        ' same color, and any value not matched falls through to Magenta.
        Select Case severity

            Case LTAlertLevels.Informational
                If objConfig IsNot Nothing Then
                    Return Color.FromArgb(CInt(objConfig.Colors("Alert1")))
                Else
                    Return Color.Green
                End If
            Case LTAlertLevels.Warning
                If objConfig IsNot Nothing Then
                    Return Color.FromArgb(CInt(objConfig.Colors("Alert2")))
                Else
                    Return Color.Yellow
                End If
            Case LTAlertLevels.Error, LTAlertLevels.CriticalError
                If objConfig IsNot Nothing Then
                    Return Color.FromArgb(CInt(objConfig.Colors("Alert3")))
                Else
                    Return Color.Orange
                End If
            Case LTAlertLevels.Critical
                If objConfig IsNot Nothing Then
                    Return Color.FromArgb(CInt(objConfig.Colors("Alert4")))
                Else
                    Return Color.Red
                End If
            Case Else
                Return Color.Magenta

        End Select
    End Function

    Friend Function getAlertColorString(ByVal severity As Integer) As String
        ' Hex prints the ARGB integer as AARRGGBB and Substring(2) drops the alpha pair, leaving
        ' an RRGGBB string. For example, opaque Color.Red gives &HFFFF0000, which prints as
        ' "FFFF0000" and returns "FF0000".
        Return Hex(getAlertColor(severity).ToArgb).Substring(2)
    End Function

#Region "Active Alerts"

    ''' <summary>
    ''' Rebuilds a comma list keeping only entries that parse as Integer after trimming, written
    ''' back in plain number form. For example, " 5, x,07" becomes "5,7", and input with no valid
    ''' numbers returns an empty string.
    ''' </summary>
    Private Function SafeIDList(ByVal IDs As String) As String
        Dim safeIDs As New List(Of String)
        For Each part As String In IDs.Split(","c)
            Dim num As Integer
            If Integer.TryParse(part.Trim(), num) Then safeIDs.Add(num.ToString())
        Next
        Return String.Join(",", safeIDs)
    End Function

    ''' <summary>
    ''' Returns at most limit alerts, newest first, as ltAlertItem objects in an ArrayList. A single
    ''' positive number filters the column chosen by type with equality, and a comma list filters
    ''' with IN. Anything else, including the default "0", applies no ID filter, and a type outside
    ''' the four cases also leaves the filter empty.
    ''' </summary>
    Friend Function getAlerts(Optional ByVal ID As String = "0", Optional ByVal type As LTItemType = LTItemType.Computer, Optional ByVal limit As Integer = 20) As ArrayList
        Dim returnArray As New ArrayList()
        If objDB Is Nothing Then Return returnArray
        Dim ds As DataSet

        Dim whereString As String = ""
        Dim isNum As Boolean

        'Qualify the ID is a valid integer
        isNum = IsNumeric(ID) And Not ID.Contains(",")

        ' An empty ID skips both branches, so whereString stays empty and only the ClientWhere
        ' fragment limits the query. For example, ID "27" with type Client gives "where
        ' clients.ClientID='27'", and "3,9" with type Computer gives "where alerts.ComputerID in
        ' (3,9)".
        If ID.Length > 0 Then      'Expect a long string if there are commas.
            If isNum = True AndAlso CInt(ID) > 0 Then
                '1 ID Item  Ex: 27
                Select Case type
                    Case LTItemType.Client
                        whereString = "where clients.ClientID='" & ID & "'"
                    Case LTItemType.Location
                        whereString = "where locations.LocationID='" & ID & "'"
                    Case LTItemType.Computer
                        whereString = "where alerts.ComputerID='" & ID & "'"
                    Case LTItemType.Device
                        whereString = "where AlertID='" & ID & "'"
                    Case Else

                End Select
            ElseIf ID.Contains(",") Then
                'Many IDs
                Select Case type
                    Case LTItemType.Client
                        whereString = "where clients.ClientID in (" & SafeIDList(ID) & ")"
                    Case LTItemType.Location
                        whereString = "where locations.LocationID in (" & SafeIDList(ID) & ")"
                    Case LTItemType.Computer
                        whereString = "where alerts.ComputerID in (" & SafeIDList(ID) & ")"
                    Case LTItemType.Device
                        whereString = "where AlertID in (" & SafeIDList(ID) & ")"
                    Case Else

                End Select
            End If
        End If

        ' Left joins keep alerts that have no matching computer, client or location, and ifnull
        ' turns those missing names into '' and missing IDs into 0. This lets getAlert convert
        ' them with CStr and CInt. The column aliases here must stay in step with the ones read in
        ' getAlert(DataRow) and with the single-alert query below.
        ds = objDB.ExecuteDataTable("select AlertDate, Severity, Source, Message, AlertID, AgentID," _
                                    & " ifnull(Clients.name,'') as CLName, ifnull(Clients.ClientID,0) as CLID," _
                                    & " ifnull(Computers.Name,'') as PCName, ifnull(Computers.ComputerID,0) as PCID," _
                                    & " ifnull(Locations.name,'') as LocName, ifnull(Locations.LocationID,0) as LocID,FieldName" _
                                    & " from (alerts left join computers on computers.computerid=alerts.computerid)" _
                                    & " left join clients on clients.clientid=computers.clientid" _
                                    & " left join locations on locations.LocationID = alerts.LocationID " _
                                    & whereString & ClientWhere(" AND ", False, "Computers", False, Nothing) _
                                    & " order by alerts.AlertDate desc limit " & limit)

        whereString = Nothing
        isNum = Nothing

        Dim a As ltAlertItem

        ' Only the first table of the returned DataSet is read; a Nothing result or zero rows
        ' leaves the returned list empty.
        If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then

            For Each dr As DataRow In ds.Tables(0).Rows
                a = getAlert(dr)
                If a IsNot Nothing Then returnArray.Add(a)
            Next

            a = Nothing
        End If

        Return returnArray
    End Function

    ''' <summary>
    ''' Maps one row by the column aliases of the alert queries into a new ltAlertItem. A Nothing
    ''' row yields a default ltAlertItem rather than Nothing, which is how the ID overload reports
    ''' "not found".
    ''' </summary>
    Friend Function getAlert(ByVal dr As DataRow) As ltAlertItem
        Dim a As New ltAlertItem()
        If dr Is Nothing Then Return a

        With a
            .AlertID = CInt(dr.Item("AlertID"))
            .AgentID = CInt(dr.Item("AgentID"))
            .AlertDate = CStr(dr.Item("AlertDate"))
            .Severity = CInt(dr.Item("Severity"))
            .Source = CStr(dr.Item("Source"))
            .Message = CStr(dr.Item("Message"))
            .ClientName = CStr(dr.Item("CLName"))
            .ClientID = CInt(dr.Item("CLID"))
            .LocationName = CStr(dr.Item("LocName"))
            .LocationID = CInt(dr.Item("LocID"))
            .ComputerName = CStr(dr.Item("PCName"))
            .ComputerID = CInt(dr.Item("PCID"))
            .FieldName = CStr(dr.Item("FieldName"))
        End With

        Return a
    End Function

    ''' <summary>
    ''' Loads one alert by ID with the same column list as getAlerts, then hands the row to the
    ''' DataRow overload. It returns Nothing only when there is no database object; a missing alert
    ''' leaves dr as Nothing and produces a default item.
    ''' </summary>
    Friend Function getAlert(ByVal alertID As Integer) As ltAlertItem
        If objDB Is Nothing Then Return Nothing

        Dim dr As DataRow = Nothing
        Dim ds As DataSet = objDB.ExecuteDataTable("select AlertDate, Severity, Source, Message, AlertID, AgentID," _
                                            & " ifnull(Clients.name,'') as CLName, ifnull(Clients.ClientID,0) as CLID," _
                                            & " ifnull(Computers.Name,'') as PCName, ifnull(Computers.ComputerID,0) as PCID," _
                                            & " ifnull(Locations.name,'') as LocName, ifnull(Locations.LocationID,0) as LocID,FieldName" _
                                            & " from (alerts left join computers on computers.computerid=alerts.computerid)" _
                                            & " left join clients on clients.clientid=computers.clientid" _
                                            & " left join locations on locations.LocationID = alerts.LocationID " _
                                            & "where AlertID='" & alertID & "' limit 1;")
        If ds IsNot Nothing Then
            ' The row is taken from the table before the DataSet is disposed, so the mapping
            ' afterwards reads values already held in dr.
            If ds.Tables(0).Rows.Count > 0 Then dr = ds.Tables(0).Rows(0)
            ds.Dispose()
        End If
        ds = Nothing

        Return getAlert(dr)
    End Function

#End Region


#Region "Templates"

    ''' <summary>
    ''' Any exception while reading objCache.AlertTemplatelist becomes Nothing, so callers must
    ''' handle Nothing both for a missing database and for a cache failure.
    ''' </summary>
    Friend Function getAlertTemplatesList() As ArrayList
        If objdbfrm Is Nothing Then Return Nothing

        Dim rtnAL As ArrayList

        Try
            rtnAL = objCache.AlertTemplatelist
        Catch ex As Exception
            rtnAL = Nothing
        End Try

        Return rtnAL
    End Function

    ''' <summary>
    ''' Returns the cached template DataSet itself, or Nothing on an exception or with no database
    ''' object.
    ''' </summary>
    Friend Function getAlertTemplates() As DataSet
        If objdbfrm Is Nothing Then Return Nothing

        Dim ds As DataSet
        Try
            ds = objCache.RSAlertTemplates

        Catch ex As Exception
            ds = Nothing
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Filters the cached template table by AlertActionID and reads Comment from the matching rows
    ''' through objCache.GetValue. An exception gives "", and this guard checks objDB instead of
    ''' objdbfrm.
    ''' </summary>
    Friend Function getAlertTemplateComment(ByVal templateID As Integer) As String
        If objDB Is Nothing Then Return ""
        Dim rtnVal As String
        Try
            Dim DRA As DataRow() = objCache.RSAlertTemplates.Tables(0).Select("AlertActionID=" & templateID)
            Dim s As String = objCache.GetValue(DRA, "Comment")
            rtnVal = s
        Catch ex As Exception
            rtnVal = ""
        End Try
        Return rtnVal
    End Function

    ''' <summary>
    ''' Returns the name and comment joined by a null character so a caller can split them apart
    ''' again. For example, Name "Servers" and Comment "Nightly" give "Servers" &amp; vbNullChar
    ''' &amp; "Nightly"; a failure gives Nothing.
    ''' </summary>
    Friend Function getAlertTemplate(ByVal templateID As Integer) As String
        If objdbfrm Is Nothing Then Return Nothing

        Dim rtnVal As String
        Try
            Dim DRA As DataRow() = objCache.RSAlertTemplates.Tables(0).Select("AlertActionID=" & templateID)
            Dim s As String = objCache.GetValue(DRA, "Name") & vbNullChar & objCache.GetValue(DRA, "Comment")
            rtnVal = s
        Catch ex As Exception
            rtnVal = Nothing
        End Try
        Return rtnVal
    End Function

    ''' <summary>
    ''' A templateID above 0 puts the key into the insert, so ON DUPLICATE KEY UPDATE rewrites the
    ''' existing row. A templateID of 0 leaves the key out, so a new row is created. A fresh GUID is
    ''' generated on every call, but the update clause does not list GUID, so existing rows keep
    ''' theirs. The function returns templateID for an update, the ExecuteSQLL result for an insert,
    ''' and 0 on any exception.
    ''' </summary>
    Friend Function saveAlertTemplate(ByVal templateID As Integer, ByVal name As String, ByVal comment As String) As Integer
        ' Return Nothing from an Integer function returns 0.
        If objdbfrm Is Nothing Then Return Nothing

        ' For templateID 12 the column list starts "AlertActionID, Name, Comment", and each
        ' CheckString call below adds one value in that same column order.
        Dim SQL As String = String.Format("INSERT INTO alerttemplate({0}Name, Comment, Last_Date, Last_User, GUID) VALUES(", If(templateID > 0, "AlertActionID, ", ""))
        If templateID > 0 Then SQL &= CheckString(templateID, ",", True)
        SQL &= CheckString(name, ",", True)
        SQL &= CheckString(comment, ",", True)
        SQL &= String.Format("Now(), f_username(), '{0}') ON DUPLICATE KEY UPDATE ", System.Guid.NewGuid.ToString("D"))
        If templateID > 0 Then SQL &= "`AlertActionID`=VALUES(`AlertActionID`),"
        SQL &= "`Name`=VALUES(`Name`),`Comment`=VALUES(`Comment`),Last_Date=Now(),Last_User=f_username();"

        ' The statement is stored on objdbfrm.SQLString and then executed from that property in
        ' both branches.
        objdbfrm.SQLString = SQL
        SQL = Nothing

        Try
            If templateID > 0 Then
                objdbfrm.Execute(objdbfrm.SQLString)
                g_Audit.AuditAction("Modify " & templateID.ToString, LTAuditType.eAlertTemplate, templateID, objdbfrm, "")
                Return templateID
            Else
                ' On the insert path the audit entry is written before the statement runs and
                ' carries ID 0, since the new key is only known from ExecuteSQLL afterwards.
                g_Audit.AuditAction("Modify " & templateID.ToString, LTAuditType.eAlertTemplate, templateID, objdbfrm, "")
                Return objdbfrm.ExecuteSQLL(objdbfrm.SQLString)
            End If

        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Deletes the template row first, then every item row in alerttemplates with the same
    ''' AlertActionID, and returns the sum of both Execute results. For example, a template with
    ''' three items would give 1 + 3 = 4, and any exception returns 0.
    ''' </summary>
    Friend Function deleteAlertTemplate(ByVal templateID As Integer) As Integer
        If objdbfrm Is Nothing Then Return Nothing

        Try
            Dim rslt As Integer = 0

            rslt += objdbfrm.Execute("delete from alerttemplate where AlertActionID='" & templateID & "' limit 1;")
            rslt += objdbfrm.Execute("delete from alerttemplates where AlertActionID='" & templateID & "';")

            g_Audit.AuditAction("Delete " & templateID.ToString, LTAuditType.eAlertTemplate, templateID, objdbfrm, "")
            Return rslt
        Catch ex As Exception
            Return 0
        End Try
    End Function

#Region "Template Items"
    ''' <summary>
    ''' Holds one scheduled item of an alert template, with one field per alerttemplates column read
    ''' and written by the functions below. An AlertID of 0 marks an item that has not been saved
    ''' yet.
    ''' </summary>
    Friend Structure _AlertTemplateItem
        Public AlertID As Integer               'Defaults to 0 for un-saved items.
        Public AlertActionID As Integer
        Public DayOfWeek As Integer
        Public TimeStart As TimeSpan
        Public TimeEnd As TimeSpan
        Public AlertAction As Integer
        Public ContactID As Integer
        Public UserID As Integer
        Public ScriptID As Integer
        Public Message As String
        Public Trump As Integer
        Public WarningAction As Integer
    End Structure
    ''' <summary>
    ''' Returns a default structure with no database object or for AlertID 0, which is the unsaved
    ''' marker. Otherwise it reads the row as a Hashtable and converts each field, with the times
    ''' parsed from their text form such as "08:30:00".
    ''' </summary>
    Friend Function getAlertTemplateItem(ByVal AlertID As Integer) As _AlertTemplateItem
        Dim rtnVal As New _AlertTemplateItem()
        If objDB Is Nothing Then Return rtnVal
        If AlertID = 0 Then Return rtnVal

        Dim ht As Hashtable = objDB.GetValuesTable("select * from alerttemplates where AlertID='" & AlertID & "';", False)

        rtnVal.AlertID = CInt(ht.Item("AlertID"))
        rtnVal.AlertActionID = CInt(ht.Item("AlertActionID"))
        rtnVal.DayOfWeek = CInt(ht.Item("DayOfWeek"))
        rtnVal.TimeStart = TimeSpan.Parse(ht.Item("TimeStart").ToString)
        rtnVal.TimeEnd = TimeSpan.Parse(ht.Item("TimeEnd").ToString)
        rtnVal.AlertAction = CInt(ht.Item("AlertAction"))
        rtnVal.ContactID = CInt(ht.Item("ContactID"))
        rtnVal.UserID = CInt(ht.Item("UserID"))
        rtnVal.ScriptID = CInt(ht.Item("ScriptID"))
        rtnVal.Message = ht.Item("Message").ToString
        rtnVal.Trump = CInt(ht.Item("Trump"))
        rtnVal.WarningAction = CInt(ht.Item("WarningAction"))

        ht = Nothing

        Return rtnVal
    End Function
    ''' <summary>
    ''' Uses the same insert-or-update pattern as saveAlertTemplate: AlertID above 0 includes the
    ''' key and updates that row, and 0 inserts a new one with a fresh GUID. TimeSpan.ToString
    ''' writes times as hh:mm:ss. The audit entry is written before the statement runs, and the
    ''' result is True when Execute reports more than 0.
    ''' </summary>
    Friend Function saveAlertTemplateItem(ByVal TemplateItem As _AlertTemplateItem) As Boolean
        If objDB Is Nothing Then Return False


        Dim SQL As String = "insert into alerttemplates ("
        If TemplateItem.AlertID > 0 Then SQL &= "AlertID,"
        SQL &= "`AlertActionID`,`DayOfWeek`,`TimeStart`,`TimeEnd`,`AlertAction`,`ContactID`,`UserID`,`ScriptID`,`Message`,`Trump`,`WarningAction`,`GUID`"
        SQL &= ") VALUES("
        If TemplateItem.AlertID > 0 Then SQL &= CheckString(TemplateItem.AlertID, ",", True)
        SQL &= CheckString(TemplateItem.AlertActionID, ",", True)
        SQL &= CheckString(TemplateItem.DayOfWeek, ",", True)
        SQL &= CheckString(TemplateItem.TimeStart.ToString, ",", True)
        SQL &= CheckString(TemplateItem.TimeEnd.ToString, ",", True)
        SQL &= CheckString(TemplateItem.AlertAction, ",", True)
        SQL &= CheckString(TemplateItem.ContactID, ",", True)
        SQL &= CheckString(TemplateItem.UserID, ",", True)
        SQL &= CheckString(TemplateItem.ScriptID, ",", True)
        SQL &= CheckString(TemplateItem.Message, ",", True)
        SQL &= CheckString(TemplateItem.Trump, ",", True)
        SQL &= CheckString(TemplateItem.WarningAction, ",", True)
        SQL &= String.Format("'{0}'", System.Guid.NewGuid.ToString("D"))
        SQL &= ") on duplicate key update "
        If TemplateItem.AlertID > 0 Then SQL &= "`AlertID`=Values(`AlertID`),"
        SQL &= "`AlertActionID`=Values(`AlertActionID`),`DayOfWeek`=Values(`DayOfWeek`),`TimeStart`=Values(`TimeStart`),"
        SQL &= "`TimeEnd`=Values(`TimeEnd`),`AlertAction`=Values(`AlertAction`),`ContactID`=Values(`ContactID`),"
        SQL &= "`UserID`=Values(`UserID`),`ScriptID`=Values(`ScriptID`),`Message`=Values(`Message`),`Trump`=Values(`Trump`),`WarningAction`=Values(`WarningAction`)"
        objDB.SQLString = SQL
        SQL = Nothing

        g_Audit.AuditAction("Modify " & TemplateItem.AlertID.ToString, LTAuditType.eAlertTemplate, TemplateItem.AlertID, objdbfrm, "")
        Return (objDB.Execute(objDB.SQLString) > 0)
    End Function
    Friend Function deleteAlertTemplateItem(ByVal alertID As Integer) As Integer
        If objDB Is Nothing Then Return 0
        g_Audit.AuditAction("Delete Item " & alertID.ToString, LTAuditType.eAlertTemplate, alertID, objdbfrm, "")
        Return objDB.Execute("delete from alerttemplates where AlertID='" & alertID & "' limit 1;")
    End Function

    ''' <summary>
    ''' Copies an item by loading it, clearing AlertID to the unsaved marker so the save inserts a
    ''' new row with the same settings, and returns 1 on success or 0 otherwise.
    ''' </summary>
    Friend Function duplicateAlertTemplateItem(ByVal alertID As Integer) As Integer
        Dim TempItem As _AlertTemplateItem = getAlertTemplateItem(alertID)
        TempItem.AlertID = 0

        If saveAlertTemplateItem(TempItem) = True Then
            TempItem = Nothing
            Return 1
        Else
            TempItem = Nothing
            Return 0
        End If
    End Function

#End Region

#End Region

#Region "Alert Manage Templates"

    ''' <summary>
    ''' Builds a fixed-size 370 by 165 dialog centered on its parent that hosts a ucAlert_Template
    ''' for the given template, with 0 passed through by default. The caller is responsible for
    ''' showing it.
    ''' </summary>
    Friend Function getAlertTemplateForm(Optional ByVal AlertTemplateID As Integer = 0) As Form
        Dim rtnF As New Form

        With rtnF
            .Width = 370
            .Height = 165
            .FormBorderStyle = FormBorderStyle.FixedSingle
            .StartPosition = FormStartPosition.CenterParent
            .Text = "Alert Template Settings"

            Dim uc As New ucAlert_Template(AlertTemplateID)
            .Controls.Add(uc)
            uc.Dock = DockStyle.Fill

            uc = Nothing
        End With


        Return rtnF
    End Function

#Region "Template Items"
    ''' <summary>
    ''' Sizes the form from the control's MinimumSize, adding 50 by 75 for the window and 10 by 10
    ''' for the scroll area. For example, a MinimumSize of 400 by 300 gives a 450 by 375 form that
    ''' scrolls below 410 by 310.
    ''' </summary>
    Public Function getAlertTemplateItemForm(Optional ByVal AlertTemplateID As Integer = 0, Optional ByVal AlertID As Integer = 0) As Form
        Dim rtnF As New Form
        Dim uc As ucAlert_TemplateItem = New ucAlert_TemplateItem(AlertTemplateID, AlertID)

        With rtnF
            .AutoScroll = True
            .Size = uc.MinimumSize + New Size(50, 75)
            .AutoScrollMinSize = uc.MinimumSize + New Size(10, 10)
            .StartPosition = FormStartPosition.CenterParent
            .Controls.Add(uc)
            .Text = "Alert Item Settings"
        End With

        With uc
            .Dock = DockStyle.Fill
        End With

        uc = Nothing

        Return rtnF
    End Function
    ''' <summary>
    ''' The title uses windowName when given, or else the template's Name from the cached templates.
    ''' If no name is found, the whole title is replaced with "Alert Template Not Found.", and with
    ''' no database object the title stays "Edit the Alerts for ".
    ''' </summary>
    Friend Function getAlertTemplateItemsForm(Optional ByVal AlertTemplateID As Integer = 0, Optional ByVal windowName As String = "") As Form
        Dim rtnF As New Form
        Dim ucATI As New ucAlert_TemplateItems(AlertTemplateID)

        With rtnF
            .Size = New Size(640, 480)
            .FormBorderStyle = FormBorderStyle.Sizable
            .StartPosition = FormStartPosition.CenterParent
            .Text = "Edit the Alerts for "
            If windowName.Length > 0 Then
                .Text &= windowName
            Else
                If objdbfrm IsNot Nothing Then
                    Dim DRA As DataRow() = objCache.RSAlertTemplates.Tables(0).Select("AlertActionID=" & AlertTemplateID)
                    Dim s As String = objCache.GetValue(DRA, "Name")
                    windowName = s
                    If windowName.Length > 0 Then
                        .Text &= windowName
                    Else
                        .Text = "Alert Template Not Found."
                    End If
                End If
            End If
            .Controls.Add(ucATI)
            ucATI.tspCloseButton.Visible = True
            ucATI.Dock = DockStyle.Fill
        End With

        ucATI = Nothing

        Return rtnF
    End Function
#End Region
#End Region

#Region "Alert Functions for given Items"
    ''' <summary>
    ''' Returns the ContactID of one template item. The "0" default passed to GetValue is what CInt
    ''' converts when no value comes back.
    ''' </summary>
    Friend Function getAlertContact(ByVal alertID As Integer) As Integer
        If objDB Is Nothing Then Return 0
        Dim s As String = objDB.GetValue("select ContactID from alerttemplates where AlertID='" & alertID & "';", "0")
        Return CInt(s)
    End Function
    ''' <summary>
    ''' Returns the UserID of one template item, with the same "0" default as getAlertContact.
    ''' </summary>
    Friend Function getAlertUser(ByVal alertID As Integer) As Integer
        If objDB Is Nothing Then Return 0
        Dim s As String = objDB.GetValue("select UserID from alerttemplates where AlertID='" & alertID & "';", "0")
        Return CInt(s)
    End Function
#End Region

End Module
