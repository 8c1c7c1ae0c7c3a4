' Builds a one-line text description of one script step from a numeric function id and up to five
' string parameters. A single Select Case on the id chooses the wording. Some branches turn ids
' into names through objCache tables, objDB queries, the plugin dictionaries or helpers such as
' getUserName and getGroupName. The conditional steps share one scheme: a "!" on the jump
' parameter adds NOT, an empty or "0" jump exits, non-numeric text is a label, and a number n
' becomes line l + 1 + n. Ids with no wording, and any exception (which is logged), return Name
' unchanged.
Imports System.Threading
Imports EvvaLin.Data
Imports System.Data.Odbc
Imports System.IO
Imports EvvaLin.Common
Imports IxbeDor
Imports XPTable.Models
Imports EvvaLin.Interfaces
Imports MySql.Data.MySqlClient

Partial Public Class frmScripts
    Inherits Form

    Public Function GetFunctionDescription(ByVal FunctionID As Integer, ByVal Name As String, ByVal P1 As String, ByVal P2 As String, ByVal P3 As String, ByVal P4 As String, ByVal P5 As String, ByVal l As Integer, Optional ByVal argIndentation As Integer = 0) As String
        ' Negation flag for the conditional branches. A "!" at the start or end of the branch's
        ' jump parameter sets it, and IIf then puts "NOT " into the text. Nearly every conditional
        ' branch sets it to False before testing; the role check relies on the local's default
        ' False value instead.
        Dim blnNot As Boolean
        ' Only the first branch uses this temporary, and it returns right away.
        Dim str As String

        ' Many conversions below throw on bad input, such as CInt on non-numeric text or an array
        ' index past the end of a split list. The Catch logs the message and control falls through
        ' to Return Name, so a malformed step shows its plain name and the form does not fail.
        Try
            ' Branches that hold only a comment, and inner Select blocks whose value matches no
            ' case, leave this Select without returning. Both end at Return Name.
            Select Case FunctionID
                Case 2 'Run LTCommand 
                    ' getCommandName turns P1 into the command text, and P2 is appended after a
                    ' space unchanged.
                    str = "LTCommand: " & getCommandName(P1) & " " & P2
                    Return str
                Case 12 'Terminate Process 
                    Return "Terminate Process: " & P1


                Case 13 'Delete File 
                    Return "DELETE:  " & P1


                Case 14 'Delete Registry Value 
                    Return "DELETE:  [REGISTRY " & P1 & "]"


                ' Three ids share one layout and differ only in the run-as suffix. Id 15 has none,
                ' 125 adds " as Admin", and 127 adds the account taken from P4.
                Case 15, 125, 127 'Execute Shell Command/as Admin/Localization
                    Dim xRunAs As String = ""

                    If FunctionID = 125 Then xRunAs = " as Admin"
                    If FunctionID = 127 Then xRunAs = " as " & P4

                    ' P3 must be numeric; CInt("abc") throws and the step falls back to Name. Zero
                    ' selects the wait-and-store wording, and any other number selects the
                    ' return-immediately wording.
                    If CInt(P3) = 0 Then
                        Return "EXECUTE" & xRunAs & ":  " & P1 & " " & P2 & "  and wait until finish, store the result in %executeresult%"
                    Else
                        Return "EXECUTE" & xRunAs & ":  " & P1 & " " & P2 & "  and return immediately."
                    End If


                ' Same run-as scheme as the execute group, except that the account for 128 comes
                ' from P2 rather than P4. P1 is the command shown.
                Case 16, 126, 128 'Shell Command/as Admin/Localization
                    Dim xRunAs As String = ""

                    If FunctionID = 126 Then xRunAs = " as Admin"
                    If FunctionID = 128 Then xRunAs = " as " & P2

                    Return "SHELL" & xRunAs & ":  " & P1 & " and store the result in %shellresult%"

                Case 17 'Run Script 
                    Dim scriptName As String

                    ' Only the text after the last colon is kept, so "Folder:Name:42" becomes
                    ' "42". A value with no colon passes through unchanged.
                    If P1.IndexOf(":") > -1 Then
                        Dim pieces As String() = P1.Split(":")
                        P1 = pieces(pieces.Length - 1)
                    End If
                    ' After GetValidScriptId, a value that IsNumeric accepts is used as a key into
                    ' objCache.Scripts for the display name. A non-numeric value is shown as it
                    ' stands.
                    P1 = GetValidScriptId(P1)
                    scriptName = P1
                    If IsNumeric(P1) = True Then scriptName = objCache.Scripts(P1).ToString

                    ' An empty delay is treated as "0" so that the check below reads it as no
                    ' delay. A non-numeric P2 stops the AndAlso before CInt and takes the "in N
                    ' Minutes" form. P2 = "15" gives "in 15 Minutes".
                    If P2.Length < 1 Then
                        P2 = "0"
                    End If

                    If IsNumeric(P2) = True AndAlso CInt(P2) = 0 Then
                        Return "RUN SCRIPT:  " & scriptName
                    Else
                        Return "RUN SCRIPT:  " & scriptName & "  in  " & P2 & " Minutes"
                    End If


                Case 18 'Upload File to Ticket 
                    Return "UPLOAD:  " & P1 & "  to ELNOLIN\Uploads\, store the result in %uploadedfile%"


                Case 19 'Download File 
                    Dim strFpre As String

                    ' The prefix is built from markers on the parameters. A leading "!" on P2 adds
                    ' "(nocache)" and a leading "*" on P1 adds "(alt)". So P1 = "*a\b" with P2 =
                    ' "!c" starts the text with DOWNLOAD(nocache)(alt).
                    strFpre = "DOWNLOAD"
                    If P2.StartsWith("!") Then
                        strFpre += "(nocache)"
                    End If
                    If P1.StartsWith("*") Then
                        strFpre += "(alt)"
                    End If

                    ' TrimStart removes every leading copy of the marker, and backslashes in P1
                    ' become forward slashes before display. P3 goes through CInt: zero means
                    ' wait, and any other number means return immediately.
                    If CInt(P3) = 0 Then
                        Return strFpre & ":  " & P1.TrimStart("*").Replace("\", "/") & "  saved to  " & P2.TrimStart("!") & "  and wait until finish."
                    Else
                        Return strFpre & ":  " & P1.TrimStart("*").Replace("\", "/") & "  saved to  " & P2.TrimStart("!") & "  and return immediately."
                    End If


                Case 20 'Set Variable 
                    Dim strVal As String = ""
                    Dim intType As Integer

                    ' P1 selects the value source and P3 names the target variable, shown between
                    ' @ signs. Most sources also show P2 inside brackets. A type outside 0 to 18
                    ' matches no inner case and the step shows Name; a non-numeric P1 throws in
                    ' CInt and ends the same way.
                    intType = CInt(P1)
                    Select Case intType
                        Case 0 'Registry Value 
                            Return "SET:  @" & P3 & "@ = REGISTRY[" & P2 & "]"


                        Case 1 'Constant 
                            Return "SET:  @" & P3 & "@ = " & P2


                        Case 2 'Computer Id 
                            Return "SET:  @" & P3 & "@ = %computerid%"


                        Case 3 'Client Id 
                            Return "SET:  @" & P3 & "@ = %clientid%"


                        Case 4 'Location Id 
                            Return "SET:  @" & P3 & "@ = %locationid%"


                        Case 5 'Console Number 
                            Return "SET:  @" & P3 & "@ = %consolenumber%"


                        Case 6 'Temp Directory 
                            Return "SET:  @" & P3 & "@ = %windir%\\Temp"


                        Case 7 'File Contents 
                            Return "SET:  @" & P3 & "@ = FILECONTENTS[" & P2 & "]"


                        Case 8 'File WriteDate 
                            Return "SET:  @" & P3 & "@ = FILEWRITEDATE[" & P2 & "]"


                        Case 9 'File Version 
                            Return "SET:  @" & P3 & "@ = FILEVERSION[" & P2 & "]"


                        Case 10 'File Size 
                            Return "SET:  @" & P3 & "@ = FILESIZE[" & P2 & "]"


                        Case 11 'SQL Result 
                            Return "SET:  @" & P3 & "@ = SQLRESULT[" & P2 & "]"


                        Case 12 'Get Local Variables 
                            Return "SET:  @" & P3 & "@ = [ALL LOCAL VARIABLES]"


                        Case 13 'Property 
                            Return "SET:  @" & P3 & "@ = PROPERTY[" & P2 & "]"


                        ' Type 14 shows neither P2 nor P3.
                        Case 14
                            Return "SET:  [RELOAD INTERNAL VARIABLES]"

                        ' Types 15 and 16 show only P2 and ignore P3.
                        Case 15 'Splitting Variable 
                            Return "SET: Variables from Splitting " & P2


                        Case 16
                            Return "SET: Virus Scanner Variables for scanner #" & P2

                        Case 17 'AgentExpand 
                            Return "SET:  @" & P3 & "@ = AgentExpand[" & P2 & "]"


                        Case 18 'MD5 
                            Return "SET:  @" & P3 & "@ = MD5[" & P2 & "]"

                    End Select


                Case 21 'Sleep 
                    Return "Sleep " & P1 & " seconds"


                Case 22 'Reboot 
                    Return "Reboot Computer"


                Case 23 'Rename 
                    Return "Rename " & P1 & " to " & P2


                Case 24 'Send Email 
                    Return "Send Email To:" & P1 & " Subject:" & P2


                Case 25 'Popup Message 
                    Return "Popup Message: " & P1 & " on Console #" & P2


                Case 26 'Open Browser 
                    Return "Open Browser to " & P1 & " on Console #" & P2


                Case 27 'Set 
                    Return "SET:  " & P1 & " = " & P2


                Case 28 'Download to Labshare 
                    ' A leading "!" on P2 switches to the Force wording and is trimmed off before
                    ' display; without it, P2 is shown as typed. In both branches, P1 has its
                    ' backslashes turned into forward slashes and is placed under a fixed transfer
                    ' path.
                    If P2.StartsWith("!") Then
                        Return "DOWNLOAD(Force):  /Evvalin/Transfer/" & P1.Replace("\", "/") & "  saved to  " & P2.TrimStart("!")
                    Else
                        Return "DOWNLOAD:  /Evvalin/Transfer/" & P1.Replace("\", "/") & "  saved to  " & P2
                    End If
                Case 29 'Log 
                    Return "LOG:  " & P1


                Case 30 'Logoff 
                    Return "Logoff console #" & P1


                Case 31 'Toggle FasTalk 
                    ' Only the exact strings "1" and "00" get ON or OFF. Every other value,
                    ' including "0" and empty, falls to the plain toggle text.
                    If P1 = "1" Then
                        Return "Toggle FasTalk ON"
                    ElseIf P1 = "00" Then
                        Return "Toggle FasTalk OFF"
                    Else
                        Return "Toggle FasTalk"
                    End If

                Case 32 'Set Default Printer 
                    Return "Set default printer to " & P1


                Case 33 'Clear printer queue 
                    Return "Clear printer queue on " & P1


                Case 34 'Copy File 
                    Return "Copy " & P1 & " to " & P2


                Case 35 'Start Service 
                    Return "START SERVICE:  " & P1


                Case 36 'Stop Service 
                    Return "STOP SERVICE:  " & P1


                Case 37 'Capture Screen 
                    Return "CAPTURE Screen on Console #" & P1


                Case 38 'Windows Update Enabled 
                    ' P1 must be numeric. Zero with an empty P2 reads as enabled, and zero with a
                    ' P2 value shows that value as the setting. Any non-zero P1 reads as disabled,
                    ' whatever P2 holds.
                    If CInt(P1) = 0 Then
                        If P2 = "" Then
                            Return "Windows Update Enabled"
                        Else
                            Return "Windows Update set to " & P2
                        End If
                    Else
                        Return "Windows Update Disabled"
                    End If

                Case 39 'Defrag Drive 
                    Return "Defragment Drive " & P1 & " and save result to @" & P2 & "@"


                Case 40 'Scan Drive 
                    Return "Scan Drive " & P1 & " and save result to @" & P2 & "@"


                Case 41 'Perf Counter 
                    ' P1, P2 and P3 are joined with backslashes into one counter path, and P4
                    ' names the variable for the result.
                    Return "Read Performance Counter " & P1 & "\" & P2 & "\" & P3 & " and save result to @" & P4 & "@"


                Case 42 'Run on Console 
                    Return "Run " & P1 & " " & P2 & " on Console #" & P3


                Case 43 'Share Folder 
                    Return "Share Folder " & P1 & " as " & P2


                Case 44 'Stop Sharing Folder 
                    Return "Stop Sharing Folder " & P1


                Case 45
                    'Not Supported
                Case 46 'New Ticket 
                    ' The four branches cover each numeric/non-numeric combination of P1 and P2. A
                    ' numeric P1 goes to getClientName with "Not Selected" as its second argument,
                    ' and a numeric P2 goes to getComputerName. A non-numeric value, for example a
                    ' variable reference, is printed as typed.
                    If IsNumeric(P1) = True AndAlso IsNumeric(P2) = True Then
                        Return "Create New Ticket for " & getClientName(P1, "Not Selected") & "\" & getComputerName(P2) & " Email:" & P3 & " Subject:" & P4
                    ElseIf IsNumeric(P1) = True AndAlso IsNumeric(P2) = False Then
                        Return "Create New Ticket for " & getClientName(P1, "Not Selected") & "\" & P2 & " Email:" & P3 & " Subject:" & P4
                    ElseIf IsNumeric(P1) = False AndAlso IsNumeric(P2) = True Then
                        Return "Create New Ticket for " & P1 & "\" & getComputerName(P2) & " Email:" & P3 & " Subject:" & P4
                    Else
                        Return "Create New Ticket for " & P1 & "\" & P2 & " Email:" & P3 & " Subject:" & P4
                    End If

                Case 47 'Create Alert 
                    ' The alert type label comes from the cached ParamNames text for this id. That
                    ' text is split on "|", the second section is split on "~", and element P2 + 1
                    ' is taken, so element 0 of the section is never shown. For a section
                    ' Head~A~B, P2 = "1" picks B. A P2 beyond the list throws, and the step shows
                    ' Name.
                    Return "Create " & CType(objCache.Functions(FunctionID).Item("ParamNames").ToString.Split("|")(1), String).Split("~").GetValue(CInt(P2) + 1).ToString & " Alert: " & P4


                Case 48 'Clear Alerts 
                    ' P2 must be numeric; zero adds the clear wording.
                    If CInt(P2) = 0 Then
                        Return "Email Alerts to " & P1 & " and Clear."
                    Else
                        Return "Email Alerts to " & P1
                    End If

                Case 49 'Cancel Reboot Pending
                    'Not Supported
                Case 50 'Renew DHCP
                    'Not Supported
                Case 51 'Not Applicable 
                    'Not Supported
                Case 52 'HotFix Install Default 
                    'Not Supported
                Case 53 'Automation Cancel 
                    'Not Supported
                Case 54 'Clear Variables 
                    'Not Supported
                Case 55 'Clear All Alerts 
                    'Not Supported
                Case 56 'Proxy Logon 
                    'Not Supported
                Case 57 'Proxy Logout 
                    'Not Supported
                Case 58 'Wake on LAN 
                    ' An empty target is shown as the @ComputerID@ variable.
                    If P1 = "" Then
                        Return "Wake on LAN sent to @ComputerID@"
                    Else
                        Return "Wake on LAN sent to " & P1
                    End If

                Case 59 'Perform Backup
                    'Not Supported
                Case 60
                    'Not Supported
                Case 61 'Set Timezones & Daylight Saving Time
                    'Not Supported
                Case 62 'Reboot using Net Send Message
                    'Not Supported
                Case 63 'Set Search Domains
                    'Not Supported
                Case 64 'Send NET SEND

                    'Not Supported
                Case 65
                    'Not Supported
                Case 66 'Perform Offline Backup 
                    Return "Perform Offline Backup and store the result in %backupsize%"


                Case 67 'SQL Execute 
                    Return "SQL EXECUTE: " & P1


                Case 68
                    'Not Supported
                Case 69 'Install/Remove Apps 
                    ' When P2 holds colons, only the second colon-separated piece is kept, so
                    ' "Name:7" gives "7". The result is placed unquoted in a DataTable.Select
                    ' filter on AppID, and the matching rows plus the column name "Name" go to
                    ' objCache.GetValue.
                    If P2.IndexOf(":") > -1 Then
                        Dim pieces As String() = P2.Split(":")
                        P2 = pieces(1)
                    End If
                    ' Exactly "0" reads as install. Any other P1 is described as a removal.
                    If P1 = "0" Then
                        Return "TOOL INSTALL:  " & objCache.GetValue(objCache.RSApps.Tables(0).Select("AppID=" & P2), "Name")
                    Else
                        Return "TOOL REMOVE:  " & objCache.GetValue(objCache.RSApps.Tables(0).Select("AppID=" & P2), "Name")
                    End If

                Case 70 'If Statement 
                    ' A bare name with neither @ nor % is wrapped as a variable, so "count" shows
                    ' as @count@. Text that already holds either sign is left alone.
                    If P1.Contains("@") = False And P1.Contains("%") = False Then
                        P1 = "@" & P1 & "@"
                    End If
                    If P4 = "" OrElse P4 = "0" Then
                        Return "IF  " & P1 & "  " & CType(objCache.Functions(FunctionID).Item("ParamNames").ToString.Split("|")(1), String).Split("~").GetValue(CInt(P2) + 1).ToString & "  " & P3 & "  THEN  Exit Script"
                    ElseIf IsNumeric(P4) = False AndAlso P4 <> "" Then
                        Return "IF  " & P1 & "  " & CType(objCache.Functions(FunctionID).Item("ParamNames").ToString.Split("|")(1), String).Split("~").GetValue(CInt(P2) + 1).ToString & "  " & P3 & "  THEN  Jump to " & P4
                    Else
                        Return "IF  " & P1 & "  " & CType(objCache.Functions(FunctionID).Item("ParamNames").ToString.Split("|")(1), String).Split("~").GetValue(CInt(P2) + 1).ToString & "  " & P3 & "  THEN  Jump to line " & (l + 1 + CInt(P4))
                    End If

                Case 71
                    'Not Supported
                Case 72 'Asign Ticket
                    ' Only the second colon-separated piece of P2 is kept. If it parses as an
                    ' Int32, getUserName receives the number; otherwise the text is shown as is,
                    ' so a variable such as @tech@ passes through.
                    If P2.IndexOf(":") > -1 Then
                        Dim pieces As String() = P2.Split(":")
                        P2 = pieces(1)
                    End If
                    Dim x As Integer = 0
                    If Int32.TryParse(P2, x) Then
                        Return "Assign Ticket " & P1 & " to " & getUserName(x)
                    End If
                    Return "Assign Ticket " & P1 & " to " & P2

                Case 73 'Run on LTServer 
                    Return "Run on the Evvalin Server: " & P1 & " " & P2


                Case 74 'Disk Cleanup 
                    Return "Perform a Disk Cleanup"


                Case 75 'Write to File 
                    Return "Write " & P2 & " to " & P1 & " on the Evvalin Server."


                Case 76 'Send NetBios Message 
                    Return "Send NetBios Message from the Evvalin Server to " & P1


                Case 77 'Make Voice Call 
                    Return "Make Voice Call to " & P1


                Case 78 'Make Pager Call 
                    Return "Make Pager Call to " & P1


                Case 79 'Make Fax Call 
                    Return "Make Fax Call to " & P1


                Case 80 'Extra Fields 
                    ' The field reference keeps its second colon-separated piece and goes through
                    ' GetValidExtraFieldId. It is then used in an ID= filter on the cached
                    ' extra-field table. The Name from the matching rows labels the field, and P3
                    ' is the value assigned.
                    If P1.IndexOf(":") > -1 Then
                        Dim pieces As String() = P1.Split(":")
                        P1 = pieces(1)
                    End If
                    Dim strEDFID As String = GetValidExtraFieldId(P1)
                    Dim strEDFName As String
                    Dim dRE() As DataRow

                    dRE = objCache.RSEDF.Tables(0).Select("ID=" & strEDFID)
                    strEDFName = objCache.GetValue(dRE, "Name")
                    Return "SET:  [EXTRAFIELD " & strEDFName & "]  = " & P3


                Case 81 'Get SNMP 
                    Return "Get SNMP  " & P3 & "  from  " & P1 & "  storing it in %snmpresult%"


                Case 82 'Zip Files 
                    Return "Zip Files  " & P1 & "  to  " & P2 & "  storing the size in %zipsize%"


                Case 83 'Add User 
                    Return "Add User " & P1 & " with password " & P2 & " storing the result in %userresult%"

                Case 84 'TFTP Send 
                    Return "TFTP Send file  " & P1 & "  to  " & P2 & "  storing the result in %tftpresult%"

                Case 85 'Play Wave 
                    Return "Play Wave " & P1

                Case 86 'Renew IP 
                    Return "Renew IP Address"

                Case 87 'Ping 
                    Return "Pinging " & P1 & " storing the result in %pingresult%"

                Case 88 'Ping Default Router 
                    Return "IPConfig and store the result in %ipconfigresult%"

                Case 89 'Nslookup 
                    Return "Nslookup " & P1 & " storing the result in %dnsresult%"

                Case 90 'Write to Registry 
                    Return "Write  " & P2 & "  to  " & P1

                Case 91 'TCPPortConnect 
                    ' Uses ParamNames section 0 at element P1 + 1 for the protocol label and
                    ' appends P3 directly after it, with no separating space. P2 is the host
                    ' shown.
                    Return "Connect to " & P2 & " " & CType(objCache.Functions(FunctionID).Item("ParamNames").ToString.Split("|")(0), String).Split("~").GetValue(CInt(P1) + 1).ToString & P3 & " storing the result in %portresult%"


                Case 92 'For Each 
                    Dim strArr() As String
                    Dim scriptName As String

                    ' As in the run-script branch, only the text after the last colon is kept.
                    ' Here, though, the objCache.Scripts lookup runs whether or not the id is
                    ' numeric.
                    If P1.IndexOf(":") > -1 Then
                        strArr = P1.Split(":")
                        P1 = strArr(strArr.Length - 1)
                    End If
                    P1 = GetValidScriptId(P1)
                    scriptName = objCache.Scripts(P1).ToString

                    Return "FOR each " & P3 & " in " & P2 & " run script " & scriptName

                Case 93 'RunReport 
                    Return "Email " & P1 & " Report  TO: " & P2

                Case 94 'RunReportOnServer 
                    Return "Print" & P1 & " Report on the Evvalin Servers Default Printer "

                Case 95 'LTShell 
                    'No Longer Supports 

                Case 96 ' Clear script state variables"
                    Return "Clear Script State for " & P1

                Case 97 'SetScriptStateVariable 
                    ' An empty state name means every state variable is set to P3 for the computer
                    ' in P1.
                    If P2.Length > 0 Then
                        Return "SET:  [STATE " & P2 & "]  =  " & P3 & "  for computer " & P1
                    Else
                        Return "SET ALL State Variables  =  " & P3 & "  for computer " & P1
                    End If

                Case 98 ' Get script state variable"
                    ' The target is wrapped in @ signs unless it already starts with @ or %, so
                    ' "x" shows as @x@ and "%y%" is kept.
                    If P3.StartsWith("@") = False And P3.StartsWith("%") = False Then
                        P3 = "@" & P3 & "@"
                    End If
                    If P2.Length > 0 Then
                        Return "GET:  " & P3 & "  =  [STATE " & P2 & "]  for computer " & P1
                    Else
                        Return "GET:  " & P3 & "  =  ALL State Variables  for computer " & P1
                    End If

                Case 99 ' Clear script stat variable"
                    ' An empty P2 means all stats for P1 are cleared.
                    If P2.Length > 0 Then
                        Return "Clear Script Stat " & P2 & " for " & P1
                    Else
                        Return "Clear All Script Stats for " & P1
                    End If
                Case 100 'AddScriptStat 
                    Return "SET: [STAT " & P2 & "]  =  [STAT " & P2 & "]+1  for computer " & P1

                'Math Functions"
                Case 101
                    ' The result variable defaults to %mathresult% when P4 is empty. Otherwise all
                    ' leading and trailing @ signs are trimmed and one pair is put back, so
                    ' "@total@", "total" and "@@total" all show as @total@.
                    Dim scriptMathvalue As String = P4
                    If P4 = "" Then
                        scriptMathvalue = "%mathresult%"
                    Else
                        scriptMathvalue = "@" & scriptMathvalue.Trim("@") & "@"
                    End If
                    ' P2 selects the operator and must be numeric. Values outside 0 to 9 match no
                    ' case and the step shows Name.
                    Select Case CInt(P2)
                        Case 0 ' add 
                            Return "SET: " & scriptMathvalue & "  =  " & P1 & " + " & P3
                        Case 1 ' Subtract 
                            Return "SET: " & scriptMathvalue & "  =  " & P1 & " - " & P3
                        Case 2 ' Multiply 
                            Return "SET: " & scriptMathvalue & "  =  " & P1 & " * " & P3
                        Case 3 ' Divide 
                            Return "SET: " & scriptMathvalue & "  =  " & P1 & " \ " & P3
                        Case 4 ' DIV 
                            Return "SET: " & scriptMathvalue & "  =  " & P1 & " DIV " & P3
                        Case 5 ' MOD 
                            Return "SET: " & scriptMathvalue & "  =  " & P1 & " MOD " & P3
                        Case 6 ' POWER 
                            Return "SET: " & scriptMathvalue & "  =  " & P1 & " POWER OF " & P3
                        Case 7 ' ABS 
                            Return "SET: " & scriptMathvalue & "  =  ABS(" & P1 & ")"
                        Case 8 ' MAX 
                            Return "SET: " & scriptMathvalue & "  =  MAX(" & P1 & "," & P3 & ")"
                        Case 9 ' MIN 
                            Return "SET: " & scriptMathvalue & "  =  MIN(" & P1 & "," & P3 & ")"
                    End Select

                Case 102 'RegExTest 
                    ' Same target rule as the math branch, with %regexresult% as the default when
                    ' P3 is empty.
                    Dim scriptregExvalue As String = P3

                    If P3 = "" Then
                        scriptregExvalue = "%regexresult%"
                    Else
                        scriptregExvalue = "@" & scriptregExvalue.Trim("@") & "@"
                    End If
                    Return "SET: " & scriptregExvalue & "  =  MATCH(" & P1 & " PATTERN " & P2 & ")"

                Case 103 'SetFromEDF 
                    If P1.IndexOf(":") > -1 Then
                        Dim pieces As String() = P1.Split(":")
                        P1 = pieces(1)
                    End If
                    Dim strEDFID As String = GetValidExtraFieldId(P1)
                    Dim strEDFName As String
                    Dim dRE() As DataRow

                    dRE = objCache.RSEDF.Tables(0).Select("ID=" & strEDFID)
                    strEDFName = objCache.GetValue(dRE, "Name")
                    ' When the lookup yields no name, the id returned by GetValidExtraFieldId is
                    ' shown in its place.
                    If strEDFName = "" Then
                        Return "GET:  @" & P3 & "@  =  [EXTRAFIELD " & strEDFID & "]"
                    Else
                        Return "GET:  @" & P3 & "@  =  [EXTRAFIELD " & strEDFName & "]"
                    End If

                Case 104 'CombineTickets 
                    Return "Combine Ticket " & P2 & " into " & P1

                Case 105 'FinishTicket 
                    ' Same user resolution as the assign branch: keep the second colon-separated
                    ' piece, then use getUserName when it parses as an integer.
                    If P2.IndexOf(":") > -1 Then
                        Dim pieces As String() = P2.Split(":")
                        P2 = pieces(1)
                    End If
                    Dim x As Integer = 0
                    If Int32.TryParse(P2, x) Then
                        Return "Finish Ticket " & P1 & " to " & getUserName(x)
                    End If
                    Return "Finish Ticket " & P1 & " to " & P2

                Case 106 'StallTicket 
                    ' P2 = "1" means unstall, and P3 is ignored. Otherwise P3 is shown only when
                    ' IsDate accepts it, so text that is not a date is left out of the
                    ' description.
                    If P2 = "1" Then
                        Return "Unstall Ticket " & P1
                    Else
                        If IsDate(P3) = True Then
                            Return "Stall Ticket " & P1 & " till " & P3
                        Else
                            Return "Stall Ticket " & P1
                        End If
                    End If

                Case 107 'OpenTicket 
                    ' Unlike the assign, finish and comment branches, this one keeps the first
                    ' colon-separated piece, so "5:Name" yields "5" before the integer test.
                    If P2.IndexOf(":") > -1 Then
                        Dim pieces As String() = P2.Split(":")
                        P2 = pieces(0)
                    End If
                    Dim x As Integer = 0
                    If Int32.TryParse(P2, x) Then
                        Return "Open Ticket " & P1 & " to " & getUserName(x)
                    End If
                    Return "Open Ticket " & P1 & " to " & P2

                Case 108 'CommentTicket 
                    If P2.IndexOf(":") > -1 Then
                        Dim pieces As String() = P2.Split(":")
                        P2 = pieces(1)
                    End If
                    ' Same user resolution as assign and finish: second colon-separated piece,
                    ' with getUserName for integers.
                    Dim x As Integer = 0
                    If Int32.TryParse(P2, x) Then
                        Return "Comment Ticket " & P1 & " to " & getUserName(x)
                    End If
                    Return "Comment Ticket " & P1 & " to " & P2

                Case 109 'ShellCommandSet
                    ' A P2 that is blank after Trim means no splitting. Otherwise P2 is the
                    ' delimiter, and each occurrence of it inside P3 is replaced by "@,@" to show
                    ' one variable per piece. P2 = "|" with P3 = "a|b" shows @a@,@b@.
                    If P2.Trim = "" Then
                        Return "SHELL:  " & P1 & " and save results to @" & P3 & "@"
                    Else
                        Return "SHELL:  " & P1 & " split result by " & P2 & " and save results to @" & P3.Replace(P2, "@,@") & "@"
                    End If
                Case 110 'IfProcessExistsGoto 
                    blnNot = False
                    ' A "!" at either end of P2 marks negation, and Trim strips all of them from
                    ' both ends. So "!:Next" leaves ":Next" for a label jump, and "!2" leaves "2"
                    ' for a relative line jump.
                    If P2.StartsWith("!") Or P2.EndsWith("!") Then
                        blnNot = True
                        P2 = P2.Trim("!")
                    End If
                    If P2 = "" OrElse P2 = "0" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "PROCESS EXISTS " & P1 & "  THEN  Exit Script"
                    ElseIf IsNumeric(P2) = False AndAlso P2 <> "" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "PROCESS EXISTS " & P1 & "  THEN  Jump to " & P2
                    Else
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "PROCESS EXISTS " & P1 & "  THEN  Jump to line " & (l + 1 + CInt(P2))
                    End If
                Case 111 'IfRegistryExistsGoto
                    blnNot = False
                    ' The jump value and negation mark sit in P4, since P1 to P3 fill the registry
                    ' path, the comparison label index and the compared value.
                    If P4.StartsWith("!") Or P4.EndsWith("!") Then
                        blnNot = True
                        P4 = P4.Trim("!")
                    End If
                    If P4 = "" OrElse P4 = "0" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "[REGISTRY " & P1 & "]  " & CType(objCache.Functions(FunctionID).Item("ParamNames").ToString.Split("|")(1), String).Split("~").GetValue(CInt(P2) + 1).ToString & "  " & P3 & "  THEN  Exit Script"
                    ElseIf IsNumeric(P4) = False AndAlso P4 <> "" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "[REGISTRY " & P1 & "]  " & CType(objCache.Functions(FunctionID).Item("ParamNames").ToString.Split("|")(1), String).Split("~").GetValue(CInt(P2) + 1).ToString & "  " & P3 & "  THEN  Jump to " & P4
                    Else
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "[REGISTRY " & P1 & "]  " & CType(objCache.Functions(FunctionID).Item("ParamNames").ToString.Split("|")(1), String).Split("~").GetValue(CInt(P2) + 1).ToString & "  " & P3 & "  THEN  Jump to line " & (l + 1 + CInt(P4))
                    End If
                Case 112
                    'Not Supported
                Case 113 'IfServiceRunningGoto
                    blnNot = False
                    If P2.StartsWith("!") Or P2.EndsWith("!") Then
                        blnNot = True
                        P2 = P2.Trim("!")
                    End If
                    If P2 = "" OrElse P2 = "0" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "SERVICE RUNNING " & P1 & "  THEN  Exit Script"
                    ElseIf IsNumeric(P2) = False AndAlso P2 <> "" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "SERVICE RUNNING " & P1 & "  THEN  Jump to " & P2
                    Else
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "SERVICE RUNNING " & P1 & "  THEN  Jump to line " & (l + 1 + CInt(P2))
                    End If

                Case 114 'IfFileExistsGoto 
                    blnNot = False
                    ' For the file check, P2 indexes the comparison label in ParamNames section 1,
                    ' P1 is the path, and P3 carries the negation mark and jump value.
                    If P3.StartsWith("!") Or P3.EndsWith("!") Then
                        blnNot = True
                        P3 = P3.Trim("!")
                    End If
                    If P3 = "" OrElse P3 = "0" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "FILE " & CType(objCache.Functions(FunctionID).Item("ParamNames").ToString.Split("|")(1), String).Split("~").GetValue(CInt(P2) + 1).ToString & "  " & P1 & "  THEN  Exit Script"
                    ElseIf IsNumeric(P3) = False AndAlso P3 <> "" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "FILE " & CType(objCache.Functions(FunctionID).Item("ParamNames").ToString.Split("|")(1), String).Split("~").GetValue(CInt(P2) + 1).ToString & "  " & P1 & "  THEN  Jump to " & P3
                    Else
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "FILE " & CType(objCache.Functions(FunctionID).Item("ParamNames").ToString.Split("|")(1), String).Split("~").GetValue(CInt(P2) + 1).ToString & "  " & P1 & "  THEN  Jump to line " & (l + 1 + CInt(P3))
                    End If
                Case 115 'IfUserLoggedInGoto 
                    blnNot = False
                    If P2.StartsWith("!") Or P2.EndsWith("!") Then
                        blnNot = True
                        P2 = P2.Trim("!")
                    End If
                    If P2 = "" OrElse P2 = "0" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "USER LOGGED IN " & P1 & "  THEN  Exit Script"
                    ElseIf IsNumeric(P2) = False AndAlso P2 <> "" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "USER LOGGED IN " & P1 & "  THEN  Jump to " & P2
                    Else
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "USER LOGGED IN " & P1 & "  THEN  Jump to line " & (l + 1 + CInt(P2))
                    End If

                Case 116 'IfUserResponseYesGoto 
                    blnNot = False
                    ' P3 carries the jump value and negation mark; P1 is the prompt text and P2 is
                    ' shown as the console number.
                    If P3.StartsWith("!") Or P3.EndsWith("!") Then
                        blnNot = True
                        P3 = P3.Trim("!")
                    End If
                    If P3 = "" OrElse P3 = "0" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "USER RESPONSE YES TO " & P1 & " ON CONSOLE #" & P2 & "  THEN  Exit Script"
                    ElseIf IsNumeric(P3) = False AndAlso P3 <> "" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "USER RESPONSE YES TO " & P1 & " ON CONSOLE #" & P2 & "  THEN  Jump to " & P3
                    Else
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "USER RESPONSE YES TO " & P1 & " ON CONSOLE #" & P2 & "  THEN  Jump to line " & (l + 1 + CInt(P3))
                    End If

                Case 117 'IfSQLExistsGoto 
                    blnNot = False
                    ' Same parameter layout as the registry condition, with P1 shown as the SQL
                    ' text.
                    If P4.StartsWith("!") Or P4.EndsWith("!") Then
                        blnNot = True
                        P4 = P4.Trim("!")
                    End If
                    If P4 = "" OrElse P4 = "0" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "[SQL " & P1 & "]  " & CType(objCache.Functions(FunctionID).Item("ParamNames").ToString.Split("|")(1), String).Split("~").GetValue(CInt(P2) + 1).ToString & "  " & P3 & "  THEN  Exit Script"
                    ElseIf IsNumeric(P4) = False AndAlso P4 <> "" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "[SQL " & P1 & "]  " & CType(objCache.Functions(FunctionID).Item("ParamNames").ToString.Split("|")(1), String).Split("~").GetValue(CInt(P2) + 1).ToString & "  " & P3 & "  THEN  Jump to " & P4
                    Else
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "[SQL " & P1 & "]  " & CType(objCache.Functions(FunctionID).Item("ParamNames").ToString.Split("|")(1), String).Split("~").GetValue(CInt(P2) + 1).ToString & "  " & P3 & "  THEN  Jump to line " & (l + 1 + CInt(P4))
                    End If

                Case 118 'IfSMARTrueGoto 
                    blnNot = False
                    If P2.StartsWith("!") Or P2.EndsWith("!") Then
                        blnNot = True
                        P2 = P2.Trim("!")
                    End If
                    If P2 = "" OrElse P2 = "0" Then
                        ' The attribute name comes from a query in which P1 is escaped by
                        ' MySqlHelper.EscapeString and placed inside single quotes. Only the
                        ' branch chosen by P2 sends the query, so one call makes at most one round
                        ' trip.
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "SMART ATTRIBUTE " & objDB.GetValue("Select Name From smartattributenames  Where AttributeID='" & MySqlHelper.EscapeString(P1) & "'", "-9999") & " FAILED  THEN  Exit Script"
                    ElseIf IsNumeric(P2) = False AndAlso P2 <> "" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "SMART ATTRIBUTE " & objDB.GetValue("Select Name From smartattributenames  Where AttributeID='" & MySqlHelper.EscapeString(P1) & "'", "-9999") & " FAILED  THEN  Jump to " & P2
                    Else
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "SMART ATTRIBUTE " & objDB.GetValue("Select Name From smartattributenames  Where AttributeID='" & MySqlHelper.EscapeString(P1) & "'", "-9999") & " FAILED  THEN  Jump to line " & (l + 1 + CInt(P2))
                    End If
                Case 119 'IfDriveBadGoto
                    blnNot = False
                    If P4.StartsWith("!") Or P4.EndsWith("!") Then
                        blnNot = True
                        P4 = P4.Trim("!")
                    End If
                    If P4 = "" OrElse P4 = "0" Then
                        ' P1 to P3 do not appear in the text; only P4 and its negation mark change
                        ' the output.
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "DRIVE STATUS BAD THEN  Exit Script"
                    ElseIf IsNumeric(P4) = False AndAlso P4 <> "" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "DRIVE STATUS BAD THEN  Jump to " & P4
                    Else
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "DRIVE STATUS BAD THEN  Jump to line " & (l + 1 + CInt(P4))
                    End If
                Case 120 'IfSoftwareInstalledGoto
                    blnNot = False
                    If P2.StartsWith("!") Or P2.EndsWith("!") Then
                        blnNot = True
                        P2 = P2.Trim("!")
                    End If
                    If P2 = "" OrElse P2 = "0" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "SOFTWARE INSTALLED " & P1 & "  THEN  Exit Script"
                    ElseIf IsNumeric(P2) = False AndAlso P2 <> "" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "SOFTWARE INSTALLED " & P1 & "  THEN  Jump to " & P2
                    Else
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "SOFTWARE INSTALLED " & P1 & "  THEN  Jump to line " & (l + 1 + CInt(P2))
                    End If

                Case 121 'IfPatchInstalledGoto
                    blnNot = False
                    If P2.StartsWith("!") Or P2.EndsWith("!") Then
                        blnNot = True
                        P2 = P2.Trim("!")
                    End If
                    If P2 = "" OrElse P2 = "0" Then
                        ' If is evaluated in order. A P1 that already holds @ or : is shown as
                        ' typed; only otherwise is hotfixdata queried for "Title:HotFixID" with P1
                        ' escaped, and P1 is also passed as GetSQL's second argument. Because If
                        ' short-circuits, variable references never reach the database.
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "PATCH INSTALLED " & CStr(If(P1.Contains("@") OrElse P1.Contains(":"), P1, objDB.GetSQL("SELECT CONCAT(Title,':',HotFixID) FROM hotfixdata WHERE HotFixID = '" & MySqlHelper.EscapeString(P1) & "';", P1))) & "  THEN  Exit Script"
                    ElseIf IsNumeric(P2) = False AndAlso P2 <> "" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "PATCH INSTALLED " & CStr(If(P1.Contains("@") OrElse P1.Contains(":"), P1, objDB.GetSQL("SELECT CONCAT(Title,':',HotFixID) FROM hotfixdata WHERE HotFixID = '" & MySqlHelper.EscapeString(P1) & "';", P1))) & "  THEN  Jump to " & P2
                    Else
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "PATCH INSTALLED " & CStr(If(P1.Contains("@") OrElse P1.Contains(":"), P1, objDB.GetSQL("SELECT CONCAT(Title,':',HotFixID) FROM hotfixdata WHERE HotFixID = '" & MySqlHelper.EscapeString(P1) & "';", P1))) & "  THEN  Jump to line " & (l + 1 + CInt(P2))
                    End If

                Case 122 'AutoStartExistsGoto
                    ' Keeps the text after the last colon. When there is no colon, LastIndexOf
                    ' returns -1 and Substring(0) keeps the whole value. "Startup:15" becomes
                    ' "15".
                    P1 = P1.Substring(P1.LastIndexOf(":") + 1)
                    blnNot = False
                    If P4.StartsWith("!") Or P4.EndsWith("!") Then
                        blnNot = True
                        P4 = P4.Trim("!")
                    End If
                    If P4 = "" OrElse P4 = "0" Then
                        ' The entry name is read from AutoStartupDefs using the escaped P1. The
                        ' comparison word comes from ParamNames section 1 at P2 + 1, and P3 is the
                        ' compared value.
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "AUTOSTARTUP " & objDB.GetValue("Select Name From AutoStartupDefs Where AUTODEFID='" & MySqlHelper.EscapeString(P1) & "'", "-9999") & "  " & CType(objCache.Functions(FunctionID).Item("ParamNames").ToString.Split("|")(1), String).Split("~").GetValue(CInt(P2) + 1).ToString & "  " & P3 & "  THEN  Exit Script"
                    ElseIf IsNumeric(P4) = False AndAlso P4 <> "" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "AUTOSTARTUP " & objDB.GetValue("Select Name From AutoStartupDefs Where AUTODEFID='" & MySqlHelper.EscapeString(P1) & "'", "-9999") & "  " & CType(objCache.Functions(FunctionID).Item("ParamNames").ToString.Split("|")(1), String).Split("~").GetValue(CInt(P2) + 1).ToString & "  " & P3 & "  THEN  Jump to " & P4
                    Else
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "AUTOSTARTUP " & objDB.GetValue("Select Name From AutoStartupDefs Where AUTODEFID='" & MySqlHelper.EscapeString(P1) & "'", "-9999") & "  " & CType(objCache.Functions(FunctionID).Item("ParamNames").ToString.Split("|")(1), String).Split("~").GetValue(CInt(P2) + 1).ToString & "  " & P3 & "  THEN  Jump to line " & (l + 1 + CInt(P4))
                    End If

                Case 123 'ToolExistsGoto
                    ' Keeps the text after the last colon. The rest goes unquoted into an AppID=
                    ' filter, so a non-numeric remainder makes the filter expression invalid, and
                    ' the resulting exception ends in Name.
                    P1 = P1.Substring(P1.LastIndexOf(":") + 1)
                    blnNot = False
                    If P2.StartsWith("!") Or P2.EndsWith("!") Then
                        blnNot = True
                        P2 = P2.Trim("!")
                    End If
                    If P2 = "" OrElse P2 = "0" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "TOOL INSTALLED " & objCache.GetValue(objCache.RSApps.Tables(0).Select("AppID=" & P1), "Name") & "  THEN  Exit Script"
                    ElseIf IsNumeric(P2) = False AndAlso P2 <> "" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "TOOL INSTALLED " & objCache.GetValue(objCache.RSApps.Tables(0).Select("AppID=" & P1), "Name") & "  THEN  Jump to " & P2
                    Else
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "TOOL INSTALLED " & objCache.GetValue(objCache.RSApps.Tables(0).Select("AppID=" & P1), "Name") & "  THEN  Jump to line " & (l + 1 + CInt(P2))
                    End If

                Case 124 'IfUnassignedTicketGoto
                    blnNot = False
                    If P2.StartsWith("!") Or P2.EndsWith("!") Then
                        blnNot = True
                        P2 = P2.Trim("!")
                    End If
                    If P2 = "" OrElse P2 = "0" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "NEW UNASSIGNED TICKET FOR CLIENT " & P1 & "  THEN  Exit Script"
                    ElseIf IsNumeric(P2) = False AndAlso P2 <> "" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "NEW UNASSIGNED TICKET FOR CLIENT " & P1 & "  THEN  Jump to " & P2
                    Else
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "NEW UNASSIGNED TICKET FOR CLIENT " & P1 & "  THEN  Jump to line " & (l + 1 + CInt(P2))
                    End If

                Case 129 'GotoScript
                    ' A value starting with ":" is a label and is shown as is. A numeric 0 exits,
                    ' and any other number n goes to line l + 1 + n. Any other non-numeric text
                    ' also reads as Exit Script.
                    If P1.StartsWith(":") Then
                        Return "GOTO " & P1
                    Else
                        If IsNumeric(P1) = True Then
                            If P1 = "" OrElse CInt(P1) = 0 Then
                                Return "Exit Script"
                            Else
                                Return "GOTO line " & (l + 1 + CInt(P1))
                            End If
                        Else
                            Return "Exit Script"
                        End If
                    End If

                Case 130
                    'Not Supported
                Case 131, 253, 255 'IfMemberOfGoto 
                    ' Keeps the text after the last colon and passes it through CInt to
                    ' getGroupName, so the group reference must end in a number. P3 carries the
                    ' negation mark and jump value.
                    P1 = P1.Substring(P1.LastIndexOf(":") + 1)
                    blnNot = False
                    If P3.StartsWith("!") Or P3.EndsWith("!") Then
                        blnNot = True
                        P3 = P3.Trim("!")
                    End If
                    If P3 = "" OrElse P3 = "0" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "Member of " & getGroupName(CInt(P1)) & "  THEN  Exit Script"
                    ElseIf IsNumeric(P3) = False AndAlso P3 <> "" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "Member of " & getGroupName(CInt(P1)) & "  THEN  Jump to " & P3
                    Else
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "Member of " & getGroupName(CInt(P1)) & "  THEN  Jump to line " & (l + 1 + CInt(P3))
                    End If

                Case 132 'Forceapprove all hotfixes
                    ' Nested If maps P1 values 0, 1 and 2 to three wordings. Any other number
                    ' leaves the suffix empty, and a non-numeric P1 throws in CInt.
                    Return "HotFix Install All " & If(CInt(P1) = 0, "Missing Patches", If(CInt(P1) = 1, "Missing Security Patches", If(CInt(P1) = 2, "Missing Approved Patches", "")))

                Case 133 'Set Windows Update
                    ' The setting label comes from ParamNames section 0 at index P1 + 1, followed
                    ' by the raw P2 value.
                    Return "Windows Update Setting " & CType(objCache.Functions(FunctionID).Item("ParamNames").ToString.Split("|")(0), String).Split("~").GetValue(CInt(P1) + 1).ToString & " to: " & P2

                Case 134 'AddMinutesToTicket
                    Return "Add " & P4 & " Minutes to Ticket #" & P1

                Case 135 'PowerShell
                    Return "POWERSHELL:  " & P1 & " and store the result in %powershellresult%"

                Case 136 'ApproveAllHotfixes
                    P1 = P1.Substring(P1.LastIndexOf(":") + 1)
                    ' The group id after the last colon must be an integer for CInt before
                    ' getGroupName is called.
                    Return "Approve All Hotfixes for " & getGroupName(CInt(P1))

                Case 137 'RecordStat
                    ' The stat number is shown one higher than the stored value, so P1 = "0" reads
                    ' Record Stat #1.
                    Return "Record Stat #" & CStr(CInt(P1) + 1) & " AS " & P2 & " For " & P3

                Case 138 'Send Message
                    ' P1 is escaped and used to look up the message name in msg_messages, with P1
                    ' also passed as GetSQL's second argument. P2 goes to getComputerName.
                    Return "Send Message " & objDB.GetSQL("Select Name From msg_messages Where MessageID='" & MySqlHelper.EscapeString(P1) & "'", P1) & " To " & getComputerName(P2)

                Case 139 'Note
                    ' A note that starts with ":" is shown as a label, with " - Label" appended;
                    ' any other note gets the Note prefix.
                    If P1.StartsWith(":") Then
                        Return P1 & " - Label"
                    Else
                        Return "Note: " & P1
                    End If
                Case 140 'TicketExistsGoto
                    ' P2 is cut to the text after its last colon. "0" makes the step test only
                    ' that the ticket exists. Any other value is treated as a status id and looked
                    ' up in the cached ticket status table.
                    P2 = P2.Substring(P2.LastIndexOf(":") + 1)
                    blnNot = False
                    If P3.StartsWith("!") Or P3.EndsWith("!") Then
                        blnNot = True
                        P3 = P3.Trim("!")
                    End If

                    ' Every P2 = "0" path returns in this block, so code after it only sees status
                    ' ids. The label test needs a non-empty P3 because the empty case has already
                    ' exited.
                    If P2 = "0" AndAlso (P3 = "" OrElse P3 = "0") Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "Ticket " & P1 & " Exists    THEN Exit Script"
                    Else
                        If P2 = "0" AndAlso IsNumeric(P3) = False AndAlso P3 <> "" Then
                            Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "Ticket " & P1 & " Exists THEN Jump to " & P3
                        Else
                            If P2 = "0" Then
                                Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & "Ticket " & P1 & " Exists THEN Jump to line " & (l + 1 + CInt(P3))
                            End If
                        End If
                    End If

                    ' The TicketStatusID= filter uses P2 unquoted against the cached status table,
                    ' and the TicketStatus value of the match names the status. Negation and jump
                    ' handling follow the usual three-way rule on P3.
                    If P3 = "" OrElse P3 = "0" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & P1 & " Ticket Status equals " & objCache.GetValue(objCache.RSTicketStatus.Tables(0).Select("TicketStatusID=" & P2), "TicketStatus") & "  THEN  Exit Script"
                    ElseIf IsNumeric(P3) = False AndAlso P3 <> "" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & P1 & " Ticket Status equals " & objCache.GetValue(objCache.RSTicketStatus.Tables(0).Select("TicketStatusID=" & P2), "TicketStatus") & "  THEN  Jump to " & P3
                    Else
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & P1 & " Ticket Status equals " & objCache.GetValue(objCache.RSTicketStatus.Tables(0).Select("TicketStatusID=" & P2), "TicketStatus") & "  THEN  Jump to line " & (l + 1 + CInt(P3))
                    End If


                Case 141 'PluginCommand
                    'Not Supported
                Case 142 'TicketReadingView
                    Return "SET %ticketreadingview% = TicketReadingView(#" & P1 & ")  "

                Case 143 'UpdateTicket &5 => Ticket#
                    ' Each of P1 to P4 is added only when non-empty. P5 = "12" with only P3 = "Hi"
                    ' set gives Update Ticket #12 set Subject=Hi. With all four empty, the text
                    ' ends at "set".
                    Return "Update Ticket #" & P5 & " " _
                        & "set" _
                        & If(P1 <> "", " Email=" & P1, "") _
                        & If(P2 <> "", " Priority=" & P2, "") _
                        & If(P3 <> "", " Subject=" & P3, "") _
                        & If(P4 <> "", " Category=" & P4, "")

                Case 144 'Elevate Ticket
                    Return "Elevate Ticket #" & P1

                Case 145
                    'Not Supported
                Case 146 'ForEach Row in Dataset
                    ' Keeps the text after the last colon of P2 and passes it through
                    ' GetValidScriptId. It then looks up the script name in objCache.Scripts; P1
                    ' is the dataset shown.
                    If P2.IndexOf(":") > -1 Then
                        Dim pieces As String() = P2.Split(":")
                        P2 = pieces(pieces.Length - 1)
                    End If
                    P2 = GetValidScriptId(P2)
                    Return "FOR each row in " & P1 & " run script " & objCache.Scripts(P2).ToString

                Case 147 'Probe Script
                    ' The control label is taken from ParamNames section 0 at index P1 + 1; an
                    ' index past the list throws and yields Name.
                    Return "Probe Control - " & CType(objCache.Functions(FunctionID).Item("ParamNames").ToString.Split("|")(0), String).Split("~").GetValue(CInt(P1) + 1).ToString

                Case 148
                    'Not Supported
                Case 149
                    'Not Supported    HideMainWindow
                Case 150 'SetServiceState
                    ' Only "0", "1" and "2" have wordings. Any other P2, including empty, leaves
                    ' the inner Select and reaches Return Name.
                    Select Case P2
                        Case "0"
                            Return "Set Service " & P1 & " to AutoStart"
                        Case "1"
                            Return "Set Service " & P1 & " to Manual"
                        Case "2"
                            Return "Set Service " & P1 & " to Disabled"

                    End Select

                Case 151
                    Return "Set SNMP OID " & P3 & " to " & P4 & " for " & P1 & " using community " & P2

                Case 152
                    'Not Supported
                Case 153 'Hotfixinstall
                    ' Same display rule as the patch condition: values with @ or : are shown as
                    ' typed, and anything else is resolved through hotfixdata.
                    Return "HotFix Install " & CStr(If(P1.Contains("@") OrElse P1.Contains(":"), P1, objDB.GetSQL("SELECT CONCAT(Title,':',HotFixID) FROM hotfixdata WHERE HotFixID = '" & MySqlHelper.EscapeString(P1) & "';", P1)))

                Case 154 'Create Folder
                    Return "Create Folder: " & P1 & ""

                Case 155 'Create Folder as admin
                    Return "Create Folder as Admin: " & P1 & ""

                Case 156 'Create Folder as User
                    Return "Create Folder as " & P2 & ": " & P1 & ""

                Case 157 'Move Folder
                    Return "Move Folder: " & P1 & " to " & P2

                Case 158 'Move Folder as admin
                    Return "Move Folder as Admin: " & P1 & " to " & P2

                Case 159 'Move Folder as User
                    Return "Move Folder as " & P3 & ": " & P1 & " to " & P2

                Case 160 'Delete folder
                    Return "Delete Folder: " & P1

                Case 161 'Delete Folder as Admin
                    Return "Delete Folder as Admin: " & P1

                Case 162 'Delete Folder as User
                    Return "Delete Folder as " & P2 & ": " & P1

                Case 163 'Delete file as admin
                    Return "Delete File as Admin: " & P1

                Case 164 'Delete File as User
                    Return "Delete File as " & P2 & ": " & P1

                Case 165 'Rename File as admin
                    Return "Rename File as Admin: " & P1 & " to " & P2

                Case 166 'Rename File as User
                    Return "Rename File as " & P3 & ": " & P1 & " to " & P2

                Case 167 'Copy file as admin
                    Return "Copy File as Admin: " & P1 & " to " & P2

                Case 168 'Copy file as user
                    Return "Copy File as " & P3 & ": " & P1 & " to " & P2

                Case 169 'Console Shell
                    Return "Console Shell: " & P1 & " on " & P2

                Case 170 'Console Registry Read
                    Return "Console Registry Read: " & P1 & " on " & P2

                Case 171 'String Functions
                    ' %stringresult% is the default target. A non-empty P5 replaces it after its @
                    ' signs are trimmed and one pair is added back, as in the math branch.
                    Dim scriptstringvalue As String = "%stringresult%"

                    If P5 <> "" Then
                        scriptstringvalue = "@" & P5.Trim("@") & "@"
                    End If

                    ' P1 is compared as text, so "01" matches nothing and the step shows Name.
                    ' Argument order varies by operation: MID and REPLACE show P4 before P3, while
                    ' INSERT and SPLIT keep P3 before P4.
                    Select Case P1
                        Case "0"
                            Return "SET: " & scriptstringvalue & " = LEFT(" & P2 & "," & P3 & ")"
                        Case "1"
                            Return "SET: " & scriptstringvalue & " = RIGHT(" & P2 & "," & P3 & ")"
                        Case "2"
                            Return "SET: " & scriptstringvalue & " = MID(" & P2 & "," & P4 & "," & P3 & ")"
                        Case "3"
                            Return "SET: " & scriptstringvalue & " = UPPER(" & P2 & ")"
                        Case "4"
                            Return "SET: " & scriptstringvalue & " = LOWER(" & P2 & ")"
                        Case "5"
                            Return "SET: " & scriptstringvalue & " = REVERSE(" & P2 & ")"
                        Case "6"
                            Return "SET: " & scriptstringvalue & " = TRIMSPACE(" & P2 & ")"
                        Case "7"
                            Return "SET: " & scriptstringvalue & " = INDEXOF(" & P2 & "," & P3 & ")"
                        Case "8"
                            Return "SET: " & scriptstringvalue & " = LASTINDEXOF(" & P2 & "," & P3 & ")"
                        Case "9"
                            Return "SET: " & scriptstringvalue & " = REPLACE(" & P2 & "," & P4 & "," & P3 & ")"
                        Case "10"
                            Return "SET: " & scriptstringvalue & " = INSERT(" & P2 & "," & P3 & "," & P4 & ")"
                        Case "11"
                            Return "SET: " & scriptstringvalue & " = URLENCODE(" & P2 & ")"
                        Case "12"
                            Return "SET: " & scriptstringvalue & " = URLDECODE(" & P2 & ")"
                        Case "13"
                            Return "SET: " & scriptstringvalue & " = HTMLENCODE(" & P2 & ")"
                        Case "14"
                            Return "SET: " & scriptstringvalue & " = HTMLDECODE(" & P2 & ")"
                        Case "15"
                            Return "SET: " & scriptstringvalue & " = MYSQLENCODE(" & P2 & ")"
                        Case "16"
                            Return "SET: " & scriptstringvalue & " = ENCRYPT(" & P2 & "," & P3 & ")"
                        Case "17"
                            Return "SET: " & scriptstringvalue & " = DECRYPT(" & P2 & "," & P3 & ")"
                        Case "18"
                            Return "SET: " & scriptstringvalue & " = LTPIPEENCODE(" & P2 & ")"
                        Case "19"
                            Return "SET: " & scriptstringvalue & " = LTPIPDECODE(" & P2 & ")"
                        Case "20"
                            Return "SET: " & scriptstringvalue & " = ENCRYPTv2(" & P2 & "," & P3 & ")"
                        Case "21"
                            Return "SET: " & scriptstringvalue & " = DECRYPTv2(" & P2 & "," & P3 & ")"
                        Case "22"
                            Return "SET: " & scriptstringvalue & " = SPLIT(" & P2 & "," & P3 & "," & P4 & ")"
                    End Select
                Case 172
                    'Sql Dataset
                    Return "SET: %sqlresult% = [" & P1 & "]"

                Case 173 'Open Telnet Session
                    ' The doubled quotes in the literal put quote marks around the host in the
                    ' output.
                    Return "Open Telnet to """ & P1 & """, Port: " & P2 & ", Timeout: " & P3

                Case 174 'Telnet send unencrypted
                    Return "Telnet send """ & P2 & """ unencrypted to Telnet session ID: " & P1

                Case 175 'Telnet send encrypted
                    Return "Telnet send """ & P2 & """ encrypted to Telnet session ID: " & P1

                Case 176 'Close Telnet Session
                    Return "Close Telnet session ID: " & P1

                Case 177 'Open SSH Session
                    Return "Open SSH to """ & P1 & """, Port: " & P2 & ", Timeout: " & P3

                Case 178 'SSH send unencrypted
                    Return "SSH send """ & P2 & """ unencrypted to SSH session ID: " & P1

                Case 179 'SSH send encrypted
                    Return "SSH send """ & P2 & """ encrypted to SSH session ID: " & P1

                Case 180 'Close SSH Session
                    Return "Close SSH session ID: " & P1

                Case 181 'LTServer shell execute
                    Return "EvvaLin server shell execute " & P1 & " " & P2

                Case 182 'Download to LTSERVER
                    Return "Download " & P1 & " to EvvaLin Server, save as " & P2

                Case 183 'CALL L.T. SERVER ALERT TEMPLATE
                    Return "EvvaLin Server Call Alert Template" & P5

                Case 184 'Match Goto
                    Return "MatchGoto: " & P2

                Case 185 'BITSTransferSTATUS
                    ' P1 must be numeric. Zero describes a download from P2, with slashes
                    ' normalised, to P3; any other number describes a status check on P2.
                    If CInt(P1) = 0 Then
                        Return "BITS Download:  " & P2.Replace("\", "/") & "  saved to  " & P3
                    Else
                        Return "BITS Status Check:  " & P2
                    End If

                Case 186 'VIRUS SCAN
                    Return "Virus Scan:  " & P1

                Case 187 'sleep model
                    'Not Supported
                Case 188 'ms memory signature
                    'Not Supported
                Case 189 'ms memory perf counter
                    'Not Supported
                Case 190 'ms memory go to..
                    'Not Supported
                Case 191 'ms memory clear counters
                    'Not Supported
                Case 192 'TURN SNMP ON
                    'Not Supported
                Case 193 'TURN SNMP OFF
                    'Not Supported
                Case 194 'LOG TO *SNMP*
                    'Not Supported
                Case 195
                    Return "LTServer delete alert " & P1
                Case 196 'SQL GET Dataset
                    ' The "using" clause is added only when P2 has text.
                    If P2.Length > 0 Then
                        Return "Set %sqldataset% = SQL Get DataSet:  " & P1 & " using " & P2
                    Else
                        Return "Set %sqldataset% = SQL Get DataSet:  " & P1
                    End If
                Case 197 'FETCH ROW FROM DATASET
                    Return "Fetch row " & P2 & " from dataset " & P1
                Case 198 'CLOSE LT SUPPORT CONNECTION
                    'Not Supported
                Case 199  'SCRIPT STAT
                    ' Any @ signs at the ends of P3 are trimmed and exactly one pair is added
                    ' back.
                    Return "SET: @" & P3.Trim("@") & "@ = Script Stat(" & P2 & ")"

                Case 200 'Force Download to Labshare 
                    Return "DOWNLOAD Force:  /Evvalin/Transfer/" & P1.Replace("\", "/") & "  saved to  " & P2

                Case 201 'Force Download to Labshare Wait
                    ' Same wait/return choice on a numeric P3 as the plain download, but P1 and P2
                    ' carry no markers here.
                    If CInt(P3) = 0 Then
                        Return "DOWNLOAD Force:  " & P1.Replace("\", "/") & "  saved to  " & P2 & "  and wait until finish."
                    Else
                        Return "DOWNLOAD Force:  " & P1.Replace("\", "/") & "  saved to  " & P2 & "  and return immediately."
                    End If
                Case 202 'Attach File to Ticket
                    ' P4 is the file shown and P1 the ticket number; P2 and P3 do not appear.
                    Return "Attach File: " & P4 & " to ticket #" & P1
                Case 203 'Powershell as Admin
                    Return "PowerShell as Admin " & P1
                Case 204
                'Not Supported
                Case 205
                'Not Supported
                Case 206
                'Not Supported
                Case 207
                'Not Supported
                Case 208
                'Not Supported
                Case 209
                'Not Supported
                Case 210
                    'Not Supported
                Case 211
                    Return "Raise Plugin alert for " & P1
                Case 212 ' Check Server File Attribute
                    blnNot = False

                    ' P4 carries the negation mark and jump value; P1 to P3 describe the
                    ' comparison.
                    If P4.StartsWith("!") Or P4.EndsWith("!") Then
                        blnNot = True
                        P4 = P4.Trim("!")
                    End If


                    ' P1 picks the attribute that both P2 and P3 are wrapped in. P1 = "5" with P2
                    ' = "a" and P3 = "b" gives Size(a)=Size(b). Values outside "0" to "6" leave
                    ' both as typed.
                    Select Case P1
                        Case "0"
                            P2 = "Created(" & P2 & ")"
                            P3 = "Created(" & P3 & ")"
                        Case "1"
                            P2 = "Modified(" & P2 & ")"
                            P3 = "Modified(" & P3 & ")"
                        Case "2"
                            P2 = "Accessed(" & P2 & ")"
                            P3 = "Accessed(" & P3 & ")"
                        Case "3"
                            P2 = "Version(" & P2 & ")"
                            P3 = "Version(" & P3 & ")"
                        Case "4"
                            P2 = "Contents(" & P2 & ")"
                            P3 = "Contents(" & P3 & ")"
                        Case "5"
                            P2 = "Size(" & P2 & ")"
                            P3 = "Size(" & P3 & ")"
                        Case "6"
                            P2 = "MD5(" & P2 & ")"
                            P3 = "MD5(" & P3 & ")"
                    End Select

                    ' The usual three-way rule on P4: exit, label jump, or line l + 1 + n.
                    If P4 = "" OrElse P4 = "0" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & " " & P2 & "=" & P3 & " THEN  Exit Script"
                    ElseIf IsNumeric(P4) = False AndAlso P4 <> "" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & " " & P2 & "=" & P3 & " THEN  Jump to " & P4
                    Else
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & " " & P2 & "=" & P3 & " THEN  Jump to line " & (l + 1 + CInt(P4))
                    End If
                Case 213
                    'Not Supported
                Case 214
                    Return "Bulk Registry Write to key " & P1
                Case 215
                    'Not Supported
                Case 216
                    'Not Supported
                Case 217
                    'Template Property
                    Return "Set @" & P2.Trim("@") & "@ = TemplateProperty(" & P1 & ")"
                Case 218
                    'ObtainLicense
                    Return "Retrieve License into %obtainedlicense% with an ID of %obtainedlicenseid%"
                Case 219
                    'ReleaseLicense
                    Return "Deactivate License ID:" & P1
                Case 220
                    'NotApplicable
                Case 221
                    'NotApplicable
                Case 222
                    'NotApplicable
                Case 223 'RunPluginFunction 
                    ' The key after the last colon is looked up in the plugin function dictionary.
                    ' When it is present, the entry is cast to IFunction and its FunctionName is
                    ' shown; otherwise the key itself is shown.
                    P1 = P1.Substring(P1.LastIndexOf(":") + 1)
                    If modMain.objPlugin.FunctionsPlugin.ContainsKey(P1) Then
                        Return "Plugin Function " & CType(modMain.objPlugin.FunctionsPlugin(P1), EvvaLin.Interfaces.IFunction).FunctionName
                    Else
                        Return "Plugin Function " & P1
                    End If

                Case 224 'RunPluginServerCommand 
                    P1 = P1.Substring(P1.LastIndexOf(":") + 1)
                    ' SvcCommandsList is keyed by integers, so P1 goes through CInt. A non-numeric
                    ' key throws, and the step shows Name.
                    If modMain.objPlugin.SvcCommandsList.ContainsKey(CInt(P1)) Then
                        Return "Plugin Command " & modMain.objPlugin.SvcCommandsList.Item(CInt(P1)).ToString & " Params:" & P2
                    Else
                        Return "Plugin Command " & P1 & " Params:" & P2
                    End If

                Case 225 'IfPluginEnabledGoto 
                    P1 = P1.Substring(P1.LastIndexOf(":") + 1)
                    blnNot = False
                    If P2.StartsWith("!") Or P2.EndsWith("!") Then
                        blnNot = True
                        P2 = P2.Trim("!")
                    End If
                    If P2 = "" OrElse P2 = "0" Then
                        ' The plugin name query uses CheckString applied to P1, and P1 is also
                        ' passed as GetValue's second argument. The three branches differ only in
                        ' the jump wording.
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & " " & objDB.GetValue("Select Name From Plugins Where GUID=" & CheckString(P1, ";", True), P1) & " Plugin Enabled  THEN  Exit Script"
                    ElseIf IsNumeric(P2) = False AndAlso P2 <> "" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & " " & objDB.GetValue("Select Name From Plugins Where GUID=" & CheckString(P1, ";", True), P1) & " Plugin Enabled  THEN  Jump to " & P2
                    Else
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & " " & objDB.GetValue("Select Name From Plugins Where GUID=" & CheckString(P1, ";", True), P1) & " Plugin Enabled  THEN  Jump to line " & (l + 1 + CInt(P2))
                    End If

                Case 226 'IfAgentCommandAvailableGoto 
                    P1 = P1.Substring(P1.LastIndexOf(":") + 1)
                    blnNot = False
                    If P2.StartsWith("!") Or P2.EndsWith("!") Then
                        blnNot = True
                        P2 = P2.Trim("!")
                    End If
                    ' When the integer key is registered, P1 is replaced by that command's text
                    ' before the wording is built, so the name appears instead of the number.
                    If objPlugin.SvcCommandsList.ContainsKey(CInt(P1)) Then
                        P1 = objPlugin.SvcCommandsList.Item(CInt(P1)).ToString
                    End If
                    If P2 = "" OrElse P2 = "0" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & " " & P1 & " Agent Command Available  THEN  Exit Script"
                    ElseIf IsNumeric(P2) = False AndAlso P2 <> "" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & " " & P1 & " Agent Command Available  THEN  Jump to " & P2
                    Else
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & " " & P1 & " Agent Command Available  THEN  Jump to line " & (l + 1 + CInt(P2))
                    End If

                Case 227 'IfServerFunctionExistsGoto 
                    P1 = P1.Substring(P1.LastIndexOf(":") + 1)
                    blnNot = False
                    If P2.StartsWith("!") Or P2.EndsWith("!") Then
                        blnNot = True
                        P2 = P2.Trim("!")
                    End If
                    ' Same substitution as the agent command branch, but keyed by the string P1 in
                    ' the plugin function dictionary.
                    If objPlugin.FunctionsPlugin.ContainsKey(P1) Then
                        P1 = objPlugin.FunctionsPlugin.Item(P1).ToString
                    End If
                    If P2 = "" OrElse P2 = "0" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & " " & P1 & " Server Function Available  THEN  Exit Script"
                    ElseIf IsNumeric(P2) = False AndAlso P2 <> "" Then
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & " " & P1 & " Server Function Available  THEN  Jump to " & P2
                    Else
                        Return "IF " & IIf(blnNot = True, "NOT ", "").ToString & " " & P1 & " Server Function Available  THEN  Jump to line " & (l + 1 + CInt(P2))
                    End If

                Case 228 'Set Maintenance Mode 
                    ' P2 is the duration in minutes and P1 the target.
                    Return "Set Maintenance Mode for " & P2 & " Minutes on " & P1

                Case 229 'Clear Maintenance Mode
                    Return "Clear Maintenance Mode for " & P1

                Case 230 'AttachmentID
                    Return "Set @" & P2.Trim("@") & "@ = AttachmentID(" & P1 & ")"

                Case 231 'GenerateRandomPassword
                    Return "Generate Random Password INTO %randompassword%"

                Case 232
                'Not Supported
                Case 233
                'Not Supported
                Case 234
                'Not Supported
                Case 235
                    Dim strTempCmd As String
                    Dim strTempUser As String

                    strTempCmd = P1
                    strTempUser = P4

                    ' P1 values "0" to "3" map to script type names; any other value is shown as
                    ' typed.
                    If P1 = "0" Then
                        strTempCmd = "PowerShell Script"
                    ElseIf P1 = "1" Then
                        strTempCmd = "VBScript"
                    ElseIf P1 = "2" Then
                        strTempCmd = "Batch"
                    ElseIf P1 = "3" Then
                        strTempCmd = "PowerShell Bypass"
                    End If

                    ' Only P4 = "0" reads Local; every other value, empty included, reads Admin.
                    ' P5 names the result variable, placed between @ signs as given.
                    If P4 = "0" Then
                        strTempUser = "Local"
                    Else
                        strTempUser = "Admin"
                    End If
                    Return "Execute " & strTempCmd & " as " & strTempUser & " and store result in: @" & P5 & "@"
                Case 236 'no longer supported
                Case 237 ' Check for Roles
                    ' blnNot is not reset in this branch. It still holds False from its
                    ' declaration, because no other branch has run in the same call.
                    If P2.StartsWith("!") Or P2.EndsWith("!") Then
                        blnNot = True
                        P2 = P2.Trim("!")
                    End If

                    ' Only the text before the first colon is shown as the role.
                    Dim strTempRole As String = P1.Split(":")(0)

                    ' String.Format fills {0} with the optional NOT, {1} with the role and {2}
                    ' with either the label or the computed l + 1 + n. The numeric form does not
                    ' add the word line.
                    If P2 = "" OrElse P2 = "0" Then
                        Return String.Format("IF Role {0}Detected - {1} - Then Exit Script", If(blnNot, "NOT ", ""), strTempRole)
                    ElseIf IsNumeric(P2) = False AndAlso P2 <> "" Then
                        Return String.Format("IF Role {0}Detected - {1} - Then Jump to {2}", If(blnNot, "NOT ", ""), strTempRole, P2)
                    Else
                        Return String.Format("IF Role {0}Detected - {1} - Then Jump to {2}", If(blnNot, "NOT ", ""), strTempRole, (l + 1 + CInt(P2)))
                    End If
                Case 238 'ScriptCall
                    Return "Call " & P1
                Case 239 'Return From Call
                    Return "Return from Call"
                Case 240 'NetworkDevicePing
                    Return "Checking connectivity of target device & storing the result in %pingresult%"
                Case 241 'GetSNMPOID
                    Return "Get SNMP OID " & P1 & " and storing it in " & P2
                Case 242 'SetSNMPOID
                    Return "Set SNMP OID " & P1 & " to " & P3
                Case 243 'NetworkDeviceSSHOpen
                    Return "Open SSH to network device on Port: " & P1 & ", Timeout: " & P2
                Case 244 'NetworkDeviceSSHClose
                    Return "Close SSH session ID: " & P1
                Case 245 'NetworkDeviceSSHSendUnencrypted
                    Return "SSH send """ & P2 & """ unencrypted to SSH session ID: " & P1
                Case 246 'NetworkDeviceSSHSendEncrypted
                    Return "SSH send """ & P2 & """ encrypted to SSH session ID: " & P1
                Case 247 'NetworkDeviceTelnetOpen
                    Return "Open Telnet to network device on Port: " & P1 & ", Timeout: " & P2
                Case 248 'NetworkDeviceTElnetClose
                    Return "Close Telnet session ID: " & P1
                Case 249 'NetworkDeviceTelnetSendUnencrypted
                    Return "Telnet send """ & P2 & """ unencrypted to Telnet session ID: " & P1
                Case 250 'NetworkDeviceTelnetSendEncrypted
                    Return "Telnet send """ & P2 & """ encrypted to Telnet session ID: " & P1
                Case 251  ' foreach script in contact
                    Dim strArr() As String
                    Dim scriptName As String

                    ' Same as the earlier For Each step: take the text after the last colon,
                    ' normalise it with GetValidScriptId, then look it up in objCache.Scripts.
                    If P1.IndexOf(":") > -1 Then
                        strArr = P1.Split(":")
                        P1 = strArr(strArr.Length - 1)
                    End If
                    P1 = GetValidScriptId(P1)
                    scriptName = objCache.Scripts(P1).ToString

                    Return "FOR each computer associated with Contact run script " & scriptName

                Case 252 'New Ticket
                    ' Same four-way numeric test as the other new-ticket branch, but a numeric P2
                    ' is resolved with getNetworkDeviceName instead of getComputerName.
                    If IsNumeric(P1) = True AndAlso IsNumeric(P2) = True Then
                        Return "Create New Ticket for " & getClientName(P1, "Not Selected") & "\" & getNetworkDeviceName(P2) & " Email:" & P3 & " Subject:" & P4
                    ElseIf IsNumeric(P1) = True AndAlso IsNumeric(P2) = False Then
                        Return "Create New Ticket for " & getClientName(P1, "Not Selected") & "\" & P2 & " Email:" & P3 & " Subject:" & P4
                    ElseIf IsNumeric(P1) = False AndAlso IsNumeric(P2) = True Then
                        Return "Create New Ticket for " & P1 & "\" & getNetworkDeviceName(P2) & " Email:" & P3 & " Subject:" & P4
                    Else
                        Return "Create New Ticket for " & P1 & "\" & P2 & " Email:" & P3 & " Subject:" & P4
                    End If
            End Select
        Catch ex As Exception
            ' The message goes to LogEvent and the exception is not rethrown, so the caller
            ' receives Name instead of an error.
            LogEvent("Error at 'frmScripts.vb -> GetFunctionDescription'.  Message: " + ex.Message)
        End Try
        ' Reached whenever no branch returned: ids with no wording, inner selector values with no
        ' case, and caught exceptions.
        Return Name
    End Function
End Class
