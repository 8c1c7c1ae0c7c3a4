' Builds a read-only TreeNode summary of an agent configuration, either a saved template or one
' computer's current config, for display in a tree. GetTemplateNodes chooses the tables from the
' sign of its argument and loads two result sets: the main settings row and the free-form
' name/value properties. It then turns each non-null column into a labelled child node, decoding
' packed dates, bit fields and mode numbers into text. Null columns add no line, so the tree lists
' only the settings the template or config actually holds. Any exception is swallowed and the node
' built so far is returned, so callers always receive a node, possibly a partial one.
Imports System.Data.SqlClient
Imports System.IO
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.Skins
Imports DevExpress.LookAndFeel
Imports DevExpress.UserSkins
Imports DevExpress.Utils
Imports DevExpress.XtraSplashScreen

Partial Public Class frmOutput
    Inherits Form

    ''' <summary>
    ''' A negative TemplateID selects the computer tables with ComputerID = |TemplateID|; zero or a
    ''' positive value selects the template tables. For example, -12 reads computer 12's config and
    ''' 12 reads template 12. The root's children appear in the order of the checks below.
    ''' </summary>
    Public Function GetTemplateNodes(ByVal TemplateID As Integer) As TreeNode
        Dim ReturnNode As New TreeNode
        Try
            Dim SQL As String
            ' Math.Abs turns the negative key back into the real ComputerID. Both queries use the
            ' same ID, so the settings row and its properties describe the same computer or
            ' template.
            If TemplateID < 0 Then
                objDB.SQLString = "select * From ComputerConfig where ComputerID= " & Math.Abs(TemplateID)
                SQL = "Select PropertyName,PropertyValue from ComputerConfigProperties where ComputerId = " & Math.Abs(TemplateID)
            Else
                objDB.SQLString = "select * From Templates where TemplateID= " & TemplateID
                SQL = "Select PropertyName,PropertyValue from TemplateProperties where TemplateId = " & TemplateID
            End If
            ' ds should hold the one settings row for the ID; ps holds the extra name/value pairs
            ' that are shown under a Properties child further down.
            Dim ds As DataSet = objDB.ExecuteDataTable(objDB.SQLString)
            Dim ps As DataSet = objDB.ExecuteDataTable(SQL)

            ' Only a Nothing ds or an empty first table reaches the "Not Set" branch. A DataSet
            ' with no tables at all throws here, and the outer Catch returns the still empty node.
            If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                ' Every row rewrites the root Text and appends another full set of children under
                ' the same root.
                For Each row As DataRow In ds.Tables(0).Rows
                    If TemplateID < 0 Then
                        ' Computer configs get fixed root text; the Name column is read only in
                        ' the template branch, so computer rows need not supply it.
                        ReturnNode.Text = "Computers Current Config"
                    Else
                        ReturnNode.Text = row("Name").ToString & " Template"
                    End If
                    ' GetScheduleNodes builds the schedule subtree from the ID. It is nested
                    ' before the other settings, so it appears first under the root.
                    If Not (row.IsNull("ScheduleID")) Then
                        ReturnNode.Nodes.Add(GetScheduleNodes(CInt(row("ScheduleID"))))
                    End If
                    ' The same index is used for both states, so the icon does not change when the
                    ' node is selected.
                    ReturnNode.ImageIndex = 51
                    ReturnNode.SelectedImageIndex = ReturnNode.ImageIndex
                    ' The window is packed into a DateTime. Month minus 1 picks the day (0 = every
                    ' day, 1 to 7 = Sunday to Saturday), the time of day is the start, and Day is
                    ' the length in hours. For example, month 3, day 4, 22:00 gives "Monday from
                    ' 10:00PM to 2:00AM".
                    If Not (row.IsNull("UpdateTime")) Then
                        ' IIf evaluates both branches, so WeekdayName runs even in the Everyday
                        ' case. Clamping to 1..7 stops it from throwing on 0 or on a month-12
                        ' value of 11. A throw would jump to the outer Catch and drop every later
                        ' line.
                        ReturnNode.Nodes.Add("Agent Update Window: " & IIf(CDate(row("UpdateTime")).Month - 1 = 0, "Everyday", WeekdayName(Math.Min(7, Math.Max(1, CDate(row("UpdateTime")).Month - 1)), False, FirstDayOfWeek.Sunday)).ToString & " from " & CDate(row("UpdateTime")).ToString("h:mmtt") & " to " & CDate(CDate(row("UpdateTime")).AddHours(CDate(row("UpdateTime")).Day)).ToString("h:mmtt"))
                    End If
                    ' Uses the same packing, but here day code 0 means Never and code 8 (month 9)
                    ' means Everyday. Codes above 8 clamp to Saturday.
                    If Not (row.IsNull("PatchTime")) Then
                        ReturnNode.Nodes.Add("Patch Install Window: " & IIf(CDate(row("PatchTime")).Month - 1 = 0, "Never", IIf(CDate(row("PatchTime")).Month - 1 = 8, "Everyday", WeekdayName(Math.Min(7, Math.Max(1, CDate(row("PatchTime")).Month - 1)), False, FirstDayOfWeek.Sunday))).ToString & " from " & CDate(row("PatchTime")).ToString("h:mmtt") & " to " & CDate(CDate(row("PatchTime")).AddHours(CDate(row("PatchTime")).Day)).ToString("h:mmtt"))
                    End If
                    ' The reboot window uses the opposite codes from the patch window: 0 is
                    ' Everyday and 8 is Never. Other codes clamp to a weekday as above.
                    If Not (row.IsNull("SoftwareTime")) Then
                        ReturnNode.Nodes.Add("Patch Reboot Window: " & IIf(CDate(row("SoftwareTime")).Month - 1 = 0, "Everyday", IIf(CDate(row("SoftwareTime")).Month - 1 = 8, "Never", WeekdayName(Math.Min(7, Math.Max(1, CDate(row("SoftwareTime")).Month - 1)), False, FirstDayOfWeek.Sunday))).ToString & " from " & CDate(row("SoftwareTime")).ToString("h:mmtt") & " to " & CDate(CDate(row("SoftwareTime")).AddHours(CDate(row("SoftwareTime")).Day)).ToString("h:mmtt"))
                    End If
                    ' Any non-null value counts as enabled; the stored value itself is never read.
                    If Not (row.IsNull("TrayIcon")) Then
                        ReturnNode.Nodes.Add("Tray Icon: Enabled")
                    End If
                    ' Strings of length 0 or 1 are shown as a reset to agent defaults; only longer
                    ' values are printed. The Temp Directory, Tray Text, Service Display Name,
                    ' Support URL and Help URL lines follow the same rule.
                    If Not (row.IsNull("CacheDir")) Then
                        ReturnNode.Nodes.Add("Cache Directory: " & IIf(row("CacheDir").ToString.Length > 1, row("CacheDir").ToString, "Reset to Agent Defaults").ToString)
                    End If
                    If Not (row.IsNull("TempDir")) Then
                        ReturnNode.Nodes.Add("Temp Directory: " & IIf(row("TempDir").ToString.Length > 1, row("TempDir").ToString, "Reset to Agent Defaults").ToString)
                    End If
                    ' On/off columns show Disabled for 0 and Enabled for any other integer. A
                    ' value CInt cannot convert throws and ends the build at that point.
                    If Not (row.IsNull("CacheSoftware")) Then
                        ReturnNode.Nodes.Add("Cache Software: " & IIf(CInt(row("CacheSoftware")) = 0, "Disabled", "Enabled").ToString)
                    End If
                    If Not (row.IsNull("CachePatch")) Then
                        ReturnNode.Nodes.Add("Cache Patches: " & IIf(CInt(row("CachePatch")) = 0, "Disabled", "Enabled").ToString)
                    End If
                    If Not (row.IsNull("CacheUpdate")) Then
                        ReturnNode.Nodes.Add("Cache Agent Updates: " & IIf(CInt(row("CacheUpdate")) = 0, "Disabled", "Enabled").ToString)
                    End If
                    If Not (row.IsNull("AllowVNCDisable")) Then
                        ReturnNode.Nodes.Add("Allow User to Disable VNC: " & IIf(CInt(row("AllowVNCDisable")) = 0, "Disabled", "Enabled").ToString)
                    End If
                    ' Mode codes outside the listed cases add no line at all. The RegEdit, File
                    ' Explorer and Screenshot modes below use the same 0 to 4 scale.
                    If Not (row.IsNull("VNCMode")) Then
                        Select Case CInt(row("VNCMode"))
                            Case 0
                                ReturnNode.Nodes.Add("VNC Mode: Silent")
                            Case 1
                                ReturnNode.Nodes.Add("VNC Mode: Ask")
                            Case 2
                                ReturnNode.Nodes.Add("VNC Mode: Ask then Allow")
                            Case 3
                                ReturnNode.Nodes.Add("VNC Mode: Ask then Deny")
                            Case 4
                                ReturnNode.Nodes.Add("VNC Mode: Deny")
                        End Select
                    End If
                    ' RebootMode packs two modes. The low two bits give the general reboot mode
                    ' and the bits from 3 upward give the patch reboot mode; bit 2 (value 4) is
                    ' read by neither. For example, 25 (binary 11001) gives "Ask" and "Ask then
                    ' Deny".
                    If Not (row.IsNull("RebootMode")) Then
                        Select Case (CInt(row("RebootMode")) And 3)
                            Case 0
                                ReturnNode.Nodes.Add("Reboot Mode: Now")
                            Case 1
                                ReturnNode.Nodes.Add("Reboot Mode: Ask")
                            Case 2
                                ReturnNode.Nodes.Add("Reboot Mode: Ask then Allow")
                            Case 3
                                ReturnNode.Nodes.Add("Reboot Mode: Ask then Deny")
                        End Select
                    End If
                    If Not (row.IsNull("RebootMode")) Then
                        ' A shifted value above 3 adds no patch reboot line; for example,
                        ' RebootMode 32 shifts to 4.
                        Select Case (CInt(row("RebootMode")) >> 3)
                            Case 0
                                ReturnNode.Nodes.Add("Patch Reboot Mode: Now")
                            Case 1
                                ReturnNode.Nodes.Add("Patch Reboot Mode: Ask")
                            Case 2
                                ReturnNode.Nodes.Add("Patch Reboot Mode: Ask then Allow")
                            Case 3
                                ReturnNode.Nodes.Add("Patch Reboot Mode: Ask then Deny")
                        End Select
                    End If
                    If Not (row.IsNull("RegEditMode")) Then
                        Select Case CInt(row("RegEditMode"))
                            Case 0
                                ReturnNode.Nodes.Add("RegEdit Mode: Silent")
                            Case 1
                                ReturnNode.Nodes.Add("RegEdit Mode: Ask")
                            Case 2
                                ReturnNode.Nodes.Add("RegEdit Mode: Ask then Allow")
                            Case 3
                                ReturnNode.Nodes.Add("RegEdit Mode: Ask then Deny")
                            Case 4
                                ReturnNode.Nodes.Add("RegEdit Mode: Deny")
                        End Select
                    End If
                    If Not (row.IsNull("FileExMode")) Then
                        Select Case CInt(row("FileExMode"))
                            Case 0
                                ReturnNode.Nodes.Add("File Explorer Mode: Silent")
                            Case 1
                                ReturnNode.Nodes.Add("File Explorer Mode: Ask")
                            Case 2
                                ReturnNode.Nodes.Add("File Explorer Mode: Ask then Allow")
                            Case 3
                                ReturnNode.Nodes.Add("File Explorer Mode: Ask then Deny")
                            Case 4
                                ReturnNode.Nodes.Add("File Explorer Mode: Deny")
                        End Select
                    End If
                    If Not (row.IsNull("ScreenShotMode")) Then
                        Select Case CInt(row("ScreenShotMode"))
                            Case 0
                                ReturnNode.Nodes.Add("Screenshot Mode: Silent")
                            Case 1
                                ReturnNode.Nodes.Add("Screenshot Mode: Ask")
                            Case 2
                                ReturnNode.Nodes.Add("Screenshot Mode: Ask then Allow")
                            Case 3
                                ReturnNode.Nodes.Add("Screenshot Mode: Ask then Deny")
                            Case 4
                                ReturnNode.Nodes.Add("Screenshot Mode: Deny")
                        End Select
                    End If
                    ' Printed exactly as stored, with no unit or range applied.
                    If Not (row.IsNull("ReportFreq")) Then
                        ReturnNode.Nodes.Add("Report in Frequency: " & row("ReportFreq").ToString)
                    End If
                    If Not (row.IsNull("ServerAddress")) Then
                        ReturnNode.Nodes.Add("Server Address: " & row("ServerAddress").ToString)
                    End If
                    If Not (row.IsNull("Debuging")) Then
                        ReturnNode.Nodes.Add("Extra Debuging: " & IIf(CInt(row("Debuging")) = 0, "Disabled", "Enabled").ToString)
                    End If
                    If Not (row.IsNull("ShowTray")) Then
                        ReturnNode.Nodes.Add("Show Tray Icon: " & IIf(CInt(row("ShowTray")) = 0, "Disabled", "Enabled").ToString)
                    End If
                    If Not (row.IsNull("TrayText")) Then
                        ReturnNode.Nodes.Add("Tray Text: " & IIf(row("TrayText").ToString.Length > 1, row("TrayText").ToString, "Reset to Agent Defaults").ToString)
                    End If
                    If Not (row.IsNull("AddRemDesc")) Then
                        ReturnNode.Nodes.Add("Service Display Name: " & IIf(row("AddRemDesc").ToString.Length > 1, row("AddRemDesc").ToString, "Reset to Agent Defaults").ToString)
                    End If
                    If Not (row.IsNull("ShowTicket")) Then
                        ReturnNode.Nodes.Add("Show Support Ticket: " & IIf(CInt(row("ShowTicket")) = 0, "Disabled", "Enabled").ToString)
                    End If
                    If Not (row.IsNull("SupportURL")) Then
                        ReturnNode.Nodes.Add("Support URL Override: " & IIf(row("SupportURL").ToString.Length > 1, row("SupportURL").ToString, "Reset to Agent Defaults").ToString)
                    End If
                    If Not (row.IsNull("ShowHelp")) Then
                        ReturnNode.Nodes.Add("Show Help Menu: " & IIf(CInt(row("ShowHelp")) = 0, "Disabled", "Enabled").ToString)
                    End If
                    If Not (row.IsNull("HelpURL")) Then
                        ReturnNode.Nodes.Add("Help Menu URL: " & IIf(row("HelpURL").ToString.Length > 1, row("HelpURL").ToString, "Reset to Agent Defaults").ToString)
                    End If
                    If Not (row.IsNull("ShowCustom")) Then
                        ReturnNode.Nodes.Add("Show Custom Menu: " & IIf(CInt(row("ShowCustom")) = 0, "Disabled", "Enabled").ToString)
                    End If
                    ' The URL text appears only when ShowCustom is exactly 1. When ShowCustom is
                    ' null, 0 or any other number, the line is still added but left blank. AndAlso
                    ' keeps CInt from running on a null ShowCustom.
                    If Not (row.IsNull("CustomURL")) Then
                        ReturnNode.Nodes.Add("Custom Menu URL: " & IIf(Not row.IsNull("ShowCustom") AndAlso CInt(row("ShowCustom")) = 1, row("CustomURL").ToString, "").ToString)
                    End If
                    If Not (row.IsNull("BackupServer")) Then
                        ReturnNode.Nodes.Add("Backup Server: " & row("BackupServer").ToString)
                    End If
                    If Not (row.IsNull("BackupUser")) Then
                        ReturnNode.Nodes.Add("Backup User: " & row("BackupUser").ToString)
                    End If
                    If Not (row.IsNull("BackupPass")) Then
                        ReturnNode.Nodes.Add("Backup Pass: " & row("BackupPass").ToString)
                    End If
                    If Not (row.IsNull("NASDrive")) Then
                        ReturnNode.Nodes.Add("NAS Drive: " & row("NASDrive").ToString)
                    End If
                    If Not (row.IsNull("NewMessageText")) Then
                        ReturnNode.Nodes.Add("New Message Text: " & row("NewMessageText").ToString)
                    End If
                    If Not (row.IsNull("NewRSSFeedText")) Then
                        ReturnNode.Nodes.Add("New RSS Feed Text: " & row("NewRSSFeedText").ToString)
                    End If
                    If Not (row.IsNull("EnableRSS")) Then
                        ReturnNode.Nodes.Add("Enable RSS: " & IIf(CInt(row("EnableRSS")) = 0, "Disabled", "Enabled").ToString)
                    End If
                    ' An address shorter than three characters after trimming counts as unset and
                    ' shows None. Longer addresses are printed untrimmed.
                    If Not (row.IsNull("RSSFeedAddress1")) Then
                        ReturnNode.Nodes.Add("RSS Feed Address 1: " & IIf(row("RSSFeedAddress1").ToString.Trim.Length < 3, "None", row("RSSFeedAddress1").ToString).ToString)
                    End If
                    If Not (row.IsNull("RSSFeedAddress2")) Then
                        ReturnNode.Nodes.Add("RSS Feed Address 2: " & IIf(row("RSSFeedAddress2").ToString.Trim.Length < 3, "None", row("RSSFeedAddress2").ToString).ToString)
                    End If
                    If Not (row.IsNull("RSSFeedAddress3")) Then
                        ReturnNode.Nodes.Add("RSS Feed Address 3: " & IIf(row("RSSFeedAddress3").ToString.Trim.Length < 3, "None", row("RSSFeedAddress3").ToString).ToString)
                    End If
                    If Not (row.IsNull("RSSFeedAddress4")) Then
                        ReturnNode.Nodes.Add("RSS Feed Address 4: " & IIf(row("RSSFeedAddress4").ToString.Trim.Length < 3, "None", row("RSSFeedAddress4").ToString).ToString)
                    End If
                    If Not (row.IsNull("ShowTicketStatus")) Then
                        ReturnNode.Nodes.Add("Show Ticket Status: " & IIf(CInt(row("ShowTicketStatus")) = 0, "Disabled", "Enabled").ToString)
                    End If
                    If Not (row.IsNull("BalloonTipTitleText")) Then
                        ReturnNode.Nodes.Add("Balloon Tip Title Text: " & row("BalloonTipTitleText").ToString)
                    End If
                    If Not (row.IsNull("VNCConnectMessage")) Then
                        ReturnNode.Nodes.Add("VNC Connect Message: " & row("VNCConnectMessage").ToString)
                    End If
                    If Not (row.IsNull("VerifyLookupEmail")) Then
                        ' IIf returns Object, and the interpolated string converts it to text, so
                        ' no ToString call is needed here.
                        ReturnNode.Nodes.Add($"Verify Ticket Email: {IIf(CInt(row("VerifyLookupEmail")) = 0, "Disabled", "Enabled")}")
                    End If
                    If Not (row.IsNull("TicketFromName")) Then
                        ReturnNode.Nodes.Add($"Ticket From Name: {row("TicketFromName")}")
                    End If
                    If Not (row.IsNull("TicketSubjectName")) Then
                        ReturnNode.Nodes.Add("Ticket Subject Name: " & row("TicketSubjectName").ToString)
                    End If
                    If Not (row.IsNull("TechConnectedTitle")) Then
                        ReturnNode.Nodes.Add("Tech Connected Title: " & row("TechConnectedTitle").ToString)
                    End If
                    If Not (row.IsNull("SystemMessageTitle")) Then
                        ReturnNode.Nodes.Add("System Message Title: " & row("SystemMessageTitle").ToString)
                    End If
                    If Not (row.IsNull("ServiceTicketTitle")) Then
                        ReturnNode.Nodes.Add("Service Ticket Title: " & row("ServiceTicketTitle").ToString)
                    End If
                    If Not (row.IsNull("InterruptUserWithChat")) Then
                        ' This flag and the No Tray Exit and Disable Powered By flags print
                        ' True/False instead of Enabled/Disabled.
                        ReturnNode.Nodes.Add("Interrupt User With Chat: " & IIf(CInt(row("InterruptUserWithChat")) = 0, "False", "True").ToString)
                    End If
                    If Not (row.IsNull("NewTechChatMessage")) Then
                        ReturnNode.Nodes.Add("New Tech Chat Message: " & row("NewTechChatMessage").ToString)
                    End If
                    If Not (row.IsNull("ChatTitle")) Then
                        ReturnNode.Nodes.Add("Chat Title: " & row("ChatTitle").ToString)
                    End If
                    If Not (row.IsNull("RestartLogoffMessage")) Then
                        ReturnNode.Nodes.Add("Restart Logoff Message: " & row("RestartLogoffMessage").ToString)
                    End If
                    If Not (row.IsNull("NoExit")) Then
                        ReturnNode.Nodes.Add("No Tray Exit: " & IIf(CInt(row("NoExit")) = 0, "False", "True").ToString)
                    End If
                    ' Codes 0 to 5 are named; any other value adds no line.
                    If Not (row.IsNull("WindowsUpdateMode")) Then
                        Select Case CInt(row("WindowsUpdateMode"))
                            Case 0
                                ReturnNode.Nodes.Add("Windows Update Mode: Do Nothing")
                            Case 1
                                ReturnNode.Nodes.Add("Windows Update Mode: Enable Windows Update Defaults")
                            Case 2
                                ReturnNode.Nodes.Add("Windows Update Mode: Set Windows Update to Download Only")
                            Case 3
                                ReturnNode.Nodes.Add("Windows Update Mode: Disable Windows Update")
                            Case 4
                                ReturnNode.Nodes.Add("Windows Update Mode: EvvaLin Mode")
                            Case 5
                                ReturnNode.Nodes.Add("Windows Update Mode: EvvaLin Mode - UI Access Disabled")
                        End Select
                    End If
                    If Not (row.IsNull("ShutdownMessage")) Then
                        ReturnNode.Nodes.Add("Shutdown Message: " & row("ShutdownMessage").ToString)
                    End If
                    If Not (row.IsNull("FileExpMessage")) Then
                        ReturnNode.Nodes.Add("File Explorer Message: " & row("FileExpMessage").ToString)
                    End If
                    If Not (row.IsNull("RegExpMessage")) Then
                        ReturnNode.Nodes.Add("RegEdit Message: " & row("RegExpMessage").ToString)
                    End If
                    If Not (row.IsNull("ScreenShotMessage")) Then
                        ReturnNode.Nodes.Add("Screenshot Message: " & row("ScreenShotMessage").ToString)
                    End If
                    ' Codes 0 to 4 are named; any other value adds no line.
                    If Not (row.IsNull("EventLogMode")) Then
                        Select Case CInt(row("EventLogMode"))
                            Case 0
                                ReturnNode.Nodes.Add("EventLog Mode: Use Schedule")
                            Case 1
                                ReturnNode.Nodes.Add("EventLog Mode: Immediately Send Errors")
                            Case 2
                                ReturnNode.Nodes.Add("EventLog Mode: Immediately Send Errors & Warnings")
                            Case 3
                                ReturnNode.Nodes.Add("EventLog Mode: Immediately Send All but Security")
                            Case 4
                                ReturnNode.Nodes.Add("EventLog Mode: Immediately Send All")
                        End Select
                    End If
                    If Not (row.IsNull("DisablePoweredBy")) Then
                        ReturnNode.Nodes.Add("Disable Powered By: " & IIf(CInt(row("DisablePoweredBy")) = 0, "False", "True").ToString)
                    End If
                    If Not (row.IsNull("ProxyServer")) Then
                        ReturnNode.Nodes.Add("Proxy Server: " & row("ProxyServer").ToString)
                    End If
                    If Not (row.IsNull("ProxyUsername")) Then
                        ReturnNode.Nodes.Add("Proxy Username: " & row("ProxyUsername").ToString)
                    End If
                    If Not (row.IsNull("ProxyPassword")) Then
                        ReturnNode.Nodes.Add("Proxy Password: " & row("ProxyPassword").ToString)
                    End If
                    ' The value is read as "CacheUserName" but null-checked as "CacheUsername".
                    ' DataRow column lookup ignores case unless two columns differ only by case,
                    ' so both names reach the same column.
                    If Not (row.IsNull("CacheUsername")) Then
                        ReturnNode.Nodes.Add("Cache Username: " & row("CacheUserName").ToString)
                    End If
                    ' Only the presence of a cache password is shown, never its value.
                    If Not (row.IsNull("CachePassword")) Then
                        ReturnNode.Nodes.Add("Cache Password: Set")
                    End If
                    ' SSLPolicy is a bit set, and each set bit appends its label and ", ". For
                    ' example, 5 (bits 1 and 4) gives "Accept Expired Cert, Accept Missmatched
                    ' Name". A value of 0 leaves the label with an empty list.
                    If Not (row.IsNull("SSLPolicy")) Then
                        Dim SslPolicies As String = ""
                        If (CInt(row("SSLPolicy")) And 1) = 1 Then 'Accept Expired Cert
                            SslPolicies += "Accept Expired Cert, "
                        End If
                        If (CInt(row("SSLPolicy")) And 2) = 2 Then
                            SslPolicies += "Invalid Root, "
                        End If
                        If (CInt(row("SSLPolicy")) And 4) = 4 Then
                            SslPolicies += "Accept Missmatched Name, "
                        End If
                        If (CInt(row("SSLPolicy")) And 8) = 8 Then
                            SslPolicies += "Accept Revoked, "
                        End If
                        If (CInt(row("SSLPolicy")) And 16) = 16 Then 'Accept All Problems
                            SslPolicies += "Accept All Problems, "
                        End If
                        ' Trimming spaces and then commas removes just the final ", " separator
                        ' and leaves the inner ones.
                        ReturnNode.Nodes.Add("SSL Policy: " & SslPolicies.TrimEnd(" "c).TrimEnd(","c))
                    End If
                    If Not row.IsNull("HeartbeatEnable") Then
                        ' CBool maps a Boolean or a nonzero number to Yes. A value it cannot
                        ' convert throws to the outer Catch.
                        ReturnNode.Nodes.Add($"Enhanced Heartbeat Enabled: {If(CBool(row("HeartbeatEnable")), "Yes", "No")}")
                    End If
                    If Not row.IsNull("HeartbeatFrequency") Then
                        ' Shown as whole seconds; CInt rounds a fractional value to the nearest
                        ' integer, with halves going to the even one.
                        ReturnNode.Nodes.Add($"Enhanced Heartbeat Frequency (seconds): {CInt(row("HeartbeatFrequency"))}")
                    End If
                    If Not row.IsNull("DefaultCultureCode") Then
                        ReturnNode.Nodes.Add($"Default Culture Code: {row("DefaultCultureCode")}")
                    End If
                    ' A computer config is tagged "F" and the computer's ID (opened by a double
                    ' click as that computer's settings), a template "T" and its ID, e.g. "F12", "T12".
                    ReturnNode.Tag = If(TemplateID < 0, "F" & -TemplateID, "T" & TemplateID)

                    ' Unlike ds, ps is checked for having a table at all. The Properties branch
                    ' sits inside the row loop, so it follows every settings row, and it is added
                    ' only when at least one property exists.
                    If ps IsNot Nothing AndAlso ps.Tables.Count > 0 AndAlso ps.Tables(0).Rows.Count > 0 Then
                        Dim nodePs As TreeNode = ReturnNode.Nodes.Add("Properties")
                        For Each propRow As DataRow In ps.Tables(0).Rows
                            ' Each property becomes one "Name : Value" line; a DBNull value prints
                            ' as empty text.
                            nodePs.Nodes.Add($"{propRow("PropertyName")} : {propRow("PropertyValue")}")
                        Next
                    End If
                Next
            Else
                ' With no settings row, the root gets placeholder text and the usual icon but no
                ' Tag and no children, even if properties were found.
                ReturnNode.Text = "Template: Not Set"
                ReturnNode.ImageIndex = 51
                ReturnNode.SelectedImageIndex = ReturnNode.ImageIndex
            End If

            ' If ds is Nothing, Dispose throws and this inner Catch absorbs the error, so the
            ' Return below is still reached.
            Try
                ds.Dispose()
            Catch
            End Try

            ds = Nothing
        Catch ex As Exception
        End Try
        ' The returned node is never Nothing. After an exception it holds whatever text and
        ' children were added before the failure.
        Return ReturnNode
    End Function

End Class
