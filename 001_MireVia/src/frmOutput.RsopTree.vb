' Builds the policy tree treeRSOP for one computer from database queries keyed by m_intComputerID
' and m_intLocationID. The tree shows contact details, the location password, group membership,
' templates, schedules, scheduled scripts, monitors, patch approvals and antivirus policies.
' FillRSOP creates every top-level node detached from the control, fills each section from its own
' queries, and attaches them in one batch at the end, between BeginUpdate and EndUpdate. Fixed
' category children are later addressed by index, so their creation order must not change. Local
' lists record IDs already placed so the first row seen wins, and tmpHash lets a later group give
' a monitor shown as "Overview Only" an alert template. Node tags carry a one-letter prefix: "P"
' for a password, "G" for a group, "D" for a group monitor agent and "R" for a script.
Imports System.IO
Imports System.Math
Imports EvvaLin.Drawing.Office

Imports System.ServiceProcess
Imports MireVia.OS
Imports EvvaLin.Extensions

Partial Public Class frmOutput
    Inherits Form

    ''' <summary>
    ''' Clears and repopulates the whole tree. An exception that reaches the outer Catch before the
    ''' attach step discards every section built so far. Empty Catch blocks around most sections
    ''' mean a failing query only leaves that section without entries.
    ''' </summary>
    Private Sub FillRSOP()
        ' The selection is dropped before Clear, and BeginUpdate suppresses repainting until the
        ' EndUpdate placed after the outer Try.
        treeRSOP.SelectedNode = Nothing
        treeRSOP.BeginUpdate()
        treeRSOP.Nodes.Clear()
        Dim rNode As TreeNode, checkNode As TreeNode, tmpArr As ArrayList
        Dim nodeArr As ArrayList, tmpHash As Hashtable, tmpAgentArr As ArrayList, hfArr As ArrayList, nSearchArr As ArrayList
        Dim alertTemplates As DataSet, tmp As DataSet, tmp2 As DataSet
        ' Holds the group ID from an agent's Driveid list that matched the current group's
        ' ancestor chain; it is set in the inherited-monitor branch and shown as "Inherited from".
        Dim tmpDrivID As Integer
        'Antivirus Policies
        Dim avRoot As TreeNode
        'Patching Nodes
        Dim patchRoot As TreeNode
        'Monitor Nodes
        Dim monRoot As TreeNode
        'Scripts Nodes
        Dim exeRoot As TreeNode
        Try
            ' For an offline computer, the stored procedure sp_setConfig runs for this computer,
            ' with a status bar message, before any of the reads below.
            If m_bOffline Then
                modUtil.ComputerStatusBar("Manually updating computer configuration", Me)
                objDB.Execute(String.Format("CALL sp_setConfig({0})", m_intComputerID))
            End If
            Dim cdNode As TreeNode, pwNode As TreeNode, gNode As TreeNode, tNode As TreeNode, tmpNode As TreeNode, sNode As TreeNode, exeNode As TreeNode

            'contact nodes
            cdNode = New TreeNode("Contact Details")
            ' Child 0 is the computer contact and child 1 the location contact; the location query
            ' further down writes to Nodes(1) by index.
            With cdNode
                .ImageIndex = 55
                .SelectedImageIndex = .ImageIndex
                checkNode = .Nodes.Add("Computer Contact")
                checkNode.ImageIndex = 54
                checkNode.SelectedImageIndex = checkNode.ImageIndex
                Try
                    ' An exception from the computersHash lookup or from GetContactNodes is
                    ' swallowed, which leaves "Computer Contact" without children.
                    checkNode.Nodes.Add(GetContactNodes(computersHash("ContactID")))
                Catch
                End Try
                checkNode = .Nodes.Add("Location Contact")
                checkNode.ImageIndex = 54
                checkNode.SelectedImageIndex = checkNode.ImageIndex
            End With

            'Password Node
            pwNode = New TreeNode("Password")
            pwNode.ImageIndex = 58
            pwNode.SelectedImageIndex = pwNode.ImageIndex

            'Group Nodes
            gNode = New TreeNode("Groups")
            ' These indices matter: the group loop adds every membership under child 2 "Member Of"
            ' and search-matched auto-join groups under child 0 "Auto Joined".
            With gNode
                .ImageIndex = 61
                .SelectedImageIndex = .ImageIndex
                checkNode = .Nodes.Add("Auto Joined")
                checkNode.ImageIndex = 27
                checkNode.SelectedImageIndex = checkNode.ImageIndex
                checkNode = .Nodes.Add("Location Default")
                checkNode.ImageIndex = 27
                checkNode.SelectedImageIndex = checkNode.ImageIndex
                checkNode = .Nodes.Add("Member Of")
                checkNode.ImageIndex = 27
                checkNode.SelectedImageIndex = checkNode.ImageIndex
                .Expand()
            End With

            'Template Nodes
            tNode = New TreeNode("Templates")
            ' Child 0 "Auto Applied" collects templates inherited through groups; the computer's
            ' own template node is appended after it as child 1.
            With tNode
                .ImageIndex = 51
                .SelectedImageIndex = .ImageIndex
                tmpNode = .Nodes.Add("Auto Applied")
                tmpNode.ImageIndex = 27
                tmpNode.SelectedImageIndex = tmpNode.ImageIndex
                .Expand()
            End With

            'Schedule Nodes
            sNode = New TreeNode("Schedules")
            ' Child 0 collects the schedules of group templates that have one set; child 1
            ' receives a copy of the computer's own template schedule.
            With sNode
                .ImageIndex = 52
                .SelectedImageIndex = .ImageIndex
                checkNode = .Nodes.Add("Auto Applied")
                checkNode.ImageIndex = 27
                checkNode.SelectedImageIndex = checkNode.ImageIndex
                checkNode = .Nodes.Add("Current Computer Schedule")
                checkNode.ImageIndex = 27
                checkNode.SelectedImageIndex = checkNode.ImageIndex
                .Expand()
            End With

            'Script Nodes
            exeRoot = New TreeNode("Scripts")
            With exeRoot
                .ImageIndex = 45
                .SelectedImageIndex = .ImageIndex
                .Expand()
            End With

            'Monitor Nodes
            monRoot = New TreeNode("Monitors")
            ' Index map used below: 0 "Ignored" gets agentignore matches, 1 "Internal" gets group
            ' monitors, 2 "Remote" gets this computer's own check agents, and 3 "Script Disabled"
            ' gets autofixignore matches.
            With monRoot
                .ImageIndex = 50
                .SelectedImageIndex = .ImageIndex
                exeNode = .Nodes.Add("Ignored")
                exeNode.ImageIndex = 27
                exeNode.SelectedImageIndex = exeNode.ImageIndex
                exeNode = .Nodes.Add("Internal")
                exeNode.ImageIndex = 27
                exeNode.SelectedImageIndex = exeNode.ImageIndex
                exeNode = .Nodes.Add("Remote")
                exeNode.ImageIndex = 27
                exeNode.SelectedImageIndex = exeNode.ImageIndex
                exeNode = .Nodes.Add("Script Disabled")
                exeNode.ImageIndex = 27
                exeNode.SelectedImageIndex = exeNode.ImageIndex
                .Expand()
            End With

            'Patching Nodes
            patchRoot = New TreeNode("Patching")
            ' Index map for each hotfix's PERM value: 0 "Approve" for "1", 1 "Remove" for a
            ' leading "-", 2 "Ignored" for 2, and 3 "Denied" for 3.
            With patchRoot
                .ImageIndex = 47
                .SelectedImageIndex = .ImageIndex
                exeNode = .Nodes.Add("Approve")
                exeNode.ImageIndex = 27
                exeNode.SelectedImageIndex = exeNode.ImageIndex
                exeNode = .Nodes.Add("Remove")
                exeNode.ImageIndex = 27
                exeNode.SelectedImageIndex = exeNode.ImageIndex
                exeNode = .Nodes.Add("Ignored")
                exeNode.ImageIndex = 27
                exeNode.SelectedImageIndex = exeNode.ImageIndex
                exeNode = .Nodes.Add("Denied")
                exeNode.ImageIndex = 27
                exeNode.SelectedImageIndex = exeNode.ImageIndex
                .Expand()
            End With

            'Antivirus Policies
            avRoot = New TreeNode("Antivirus Policies")
            ' Left empty here; plugin policy nodes are appended near the end.
            With avRoot
            End With

            'Monitors Nodes
            nodeArr = New ArrayList
            ' tmpArr, hfArr, nSearchArr and tmpAgentArr hold the scheduled script IDs, hotfix ID
            ' strings, remote monitor agent IDs and group monitor agent IDs already placed, so
            ' duplicate join rows appear once. tmpHash maps an AgentID to the Internal monitor
            ' node that currently shows "Overview Only".
            tmpArr = New ArrayList
            hfArr = New ArrayList
            nSearchArr = New ArrayList
            tmpAgentArr = New ArrayList
            tmpHash = New Hashtable
            Dim agentIgnore As DataSet, autofixIgnore As DataSet
            ' These three lookups are loaded once and scanned in memory for every agent in the
            ' group loop, instead of being queried per agent.
            alertTemplates = objDB.ExecuteDataTable("SELECT alertactionid, name AS 'Template' FROM alerttemplate ORDER BY alertactionid ASC")
            agentIgnore = objDB.ExecuteDataTable("SELECT * FROM agentignore")
            autofixIgnore = objDB.ExecuteDataTable("SELECT * FROM autofixignore")
            'Passwords Nodes
            tmp = Nothing
            Try
                Dim tmpText As String = ""
                ' The Password column is a literal mask built into the SELECT, so the stored value
                ' is not read and the child line shows the mask. Column positions 2, 3 and 4 below
                ' are UserName, URL and this mask; a null column adds no line.
                tmpText = "'****************'"
                tmp = objDB.ExecuteDataTable("select PasswordID,Title,UserName,URL," & tmpText & " as Password From Passwords JOIN Locations using(PasswordID) Where Locations.LocationID=" & m_intLocationID)
                If Not tmp Is Nothing AndAlso tmp.Tables(0).Rows.Count > 0 Then
                    For Each tmpRow As DataRow In tmp.Tables(0).Rows
                        rNode = pwNode.Nodes.Add(tmpRow("Title").ToString)
                        rNode.ImageIndex = 58
                        rNode.SelectedImageIndex = rNode.ImageIndex
                        If Not tmpRow.IsNull(2) Then rNode.Nodes.Add("UserName: " & tmpRow(2).ToString)
                        If Not tmpRow.IsNull(4) Then rNode.Nodes.Add("Password: " & tmpRow(4).ToString)
                        If Not tmpRow.IsNull(3) Then rNode.Nodes.Add("URL: " & tmpRow(3).ToString)
                        rNode.Tag = "P" & tmpRow(0).ToString
                        ' Only the first matching row becomes a node.
                        Exit For
                    Next
                End If
                tmpText = Nothing
                ' Dispose sits in its own Try because tmp is Nothing when the query returned
                ' nothing, and a call on Nothing throws.
                Try
                    tmp.Dispose()
                Catch
                End Try
                tmp = Nothing
            Catch ex As Exception
            End Try

            Try
                'contact node
                tmp = objDB.ExecuteDataTable("Select ContactID,GroupID From Locations Where LocationID=" & m_intLocationID)
                If Not tmp Is Nothing AndAlso tmp.Tables(0).Rows.Count > 0 Then
                    For Each tmpRow As DataRow In tmp.Tables(0).Rows
                        cdNode.Nodes(1).Nodes.Add(GetContactNodes(tmpRow("ContactID")))
                        cdNode.Nodes(1).Nodes.Add(GetGroupNodes(tmpRow("GroupID")))
                        Exit For
                    Next
                End If
                Try
                    tmp.Dispose()
                Catch
                End Try
                tmp = Nothing
            Catch ex As Exception
            End Try
            ' The computer's own template comes from GetTemplateNodes with the negated computer
            ' ID. Its first child is cloned for Schedules because a TreeNode can sit in only one
            ' collection. The returned node needs at least one child; otherwise the exception
            ' reaches the outer Catch.
            tmpNode = GetTemplateNodes(-m_intComputerID)
            tNode.Nodes.Add(tmpNode)
            tmpNode = CType(tmpNode.Nodes(0).Clone, TreeNode)
            sNode.Nodes(1).Nodes.Add(tmpNode)
            Try
                'Reverse group order since later templates overwrite earlier ones.
                tmp = objDB.ExecuteDataTable("select MasterGroups.GroupID,MasterGroups.AutoJoinScript,MasterGroups.ParentID,MasterGroups.Parents,MasterGroups.Template,MasterGroups.LimitToParent,MasterGroups.Master,MasterGroups.depth,SensorChecks.SQL,MasterGroups.Priority From MasterGroups JOIN SubGroups using(GroupID) Left join SensorChecks on SensorChecks.SensID=MasterGroups.AutoJoinScript Where SubGroups.ComputerID=" & m_intComputerID & " Order By MasterGroups.`Priority` ASC,  MasterGroups.`Master`=0 DESC, MasterGroups.`Master` DESC, MasterGroups.DEPTH ")
                If Not tmp Is Nothing AndAlso tmp.Tables(0).Rows.Count > 0 Then
                    For Each tmpRow As DataRow In tmp.Tables(0).Rows
                        ' Every membership is listed under "Member Of"; the node is cloned
                        ' wherever it must also appear elsewhere.
                        tmpNode = GetGroupNodes(tmpRow(0))
                        gNode.Nodes(2).Nodes.Add(tmpNode)
                        ' NID is the Template of the deepest group among this group and its
                        ' Parents that has one, or "0" if none does. Example: Parents "3,7" and
                        ' GroupID 12 give the list "3,7,12"; if groups 3 and 12 both have
                        ' templates, the one with the larger depth is returned.
                        Dim NID As String = objDB.GetValue("Select Template From  MasterGroups  where mastergroups.template>0 and FIND_IN_SET(MasterGroups.GroupID,'" & tmpRow("Parents").ToString & "," & tmpRow("GroupID").ToString & "') order by depth desc limit 1", "0")
                        Dim hasAuto As Boolean = False

                        ' A group with an auto-join search counts as auto joined only when
                        ' Searches holds a row for this computer and that search. Only then is a
                        ' clone shown under "Auto Joined" and its template taken in this branch.
                        If CInt(tmpRow(1)) > 0 Then
                            If CInt(objDB.GetSQL("Select Count(*) From Searches Where ComputerID=" & m_intComputerID & " And SearchID=" & tmpRow("AutoJoinScript").ToString, "0")) > 0 Then
                                gNode.Nodes(0).Nodes.Add(CType(tmpNode.Clone, TreeNode))
                                If CInt(NID) > 0 Then
                                    Dim nNode As TreeNode
                                    nNode = GetTemplateNodes(NID)
                                    ' A schedule is copied under Schedules only when its first
                                    ' child text differs from "Schedule: Not Set"; the template
                                    ' node itself moves under Templates > Auto Applied.
                                    If nNode.Nodes(0).Text <> "Schedule: Not Set" Then sNode.Nodes(0).Nodes.Add(CType(nNode.Nodes(0).Clone, TreeNode))
                                    tNode.Nodes(0).Nodes.Add(nNode)
                                    hasAuto = True
                                End If
                            End If
                        End If
                        ' hasAuto stops the same template being added twice when the auto-join
                        ' branch above already placed it. Groups joined without a search still
                        ' contribute their inherited template here.
                        If CInt(NID) > 0 AndAlso Not hasAuto Then
                            Dim nNode As TreeNode
                            nNode = GetTemplateNodes(NID)
                            If nNode.Nodes(0).Text <> "Schedule: Not Set" Then sNode.Nodes(0).Nodes.Add(CType(nNode.Nodes(0).Clone, TreeNode))
                            tNode.Nodes(0).Nodes.Add(nNode)
                            hasAuto = True
                        End If
                        tmp2 = Nothing
                        Try
                            ' Wrapping Parents in commas lets IndexOf match whole IDs. Parents
                            ' "3,17" becomes ",3,17,", so a Driveid entry "7" searches for ",7,"
                            ' and does not match inside "17".
                            Dim parents As String = ","c & tmpRow("Parents").ToString.Trim(","c) & ","c
                            ' Returns one row per agent with CheckAction=0, left joined to this
                            ' group's override. Enabled is the position of this group in
                            ' Agents.Driveid, so a value above zero means the agent names this
                            ' group directly. When enabled, AlertA takes the AlertAction of the
                            ' highest-priority group whose Children plus GroupID include this
                            ' group; otherwise it takes the group override or the agent default.
                            tmp2 = objDB.ExecuteDataTable("SELECT Agents.AgentID, Agents.Name, IFNULL(GroupDAgentID,0) AS GroupDAgentID, FIND_IN_SET(IFNULL(Groupdagents.GroupID," & tmpRow("GroupID").ToString & "),Agents.Driveid) AS Enabled, Agents.Driveid, IF(FIND_IN_SET(IFNULL(Groupdagents.GroupID," & tmpRow("GroupID").ToString & "),Agents.Driveid) > 0, (SELECT GroupDAgents.AlertAction FROM groupdagents JOIN MasterGroups ON MasterGroups.GroupID=GroupDAgents.GroupID WHERE  FIND_IN_SET(" & tmpRow("GroupID").ToString & ",CONCAT(MasterGroups.Children,MasterGroups.GroupID)) ORDER BY MasterGroups.Priority ASC, MasterGroups.Depth LIMIT 1), IFNULL(groupdagents.AlertAction,Agents.AlertAction)) AS AlertA, Groupdagents.GroupID FROM Agents LEFT JOIN groupdagents ON Agents.AgentID=groupdagents.AgentID AND Groupdagents.GroupID=" & tmpRow("GroupID").ToString & " WHERE Agents.CheckAction=0 ORDER BY Agents.Name")
                            If Not tmp2 Is Nothing AndAlso tmp2.Tables(0).Rows.Count > 0 Then
                                For Each tmpRow2 As DataRow In tmp2.Tables(0).Rows
                                    ' An agent already placed by an earlier, higher-precedence
                                    ' group is not added again; the Else branch can only change
                                    ' its alert action.
                                    If Not tmpAgentArr.Contains(CInt(tmpRow2("AgentID"))) Then
                                        Try
                                            Dim monNode As TreeNode = Nothing
                                            ' An agent with Driveid "0" is shown as "Group:
                                            ' Global". Otherwise the line names the group from the
                                            ' join row, or the current group when there is no join
                                            ' row.
                                            If CInt(tmpRow2("Enabled")) > 0 OrElse tmpRow2("Driveid").ToString = "0" Then
                                                tmpAgentArr.Add(CInt(tmpRow2("AgentID")))
                                                monNode = monRoot.Nodes(1).Nodes.Add(tmpRow2("Name").ToString)
                                                With monNode
                                                    .Tag = "D" & tmpRow2("AgentID").ToString
                                                    .ImageIndex = 57
                                                    .SelectedImageIndex = .ImageIndex
                                                    If tmpRow2("Driveid").ToString = "0" Then
                                                        .Nodes.Add("Group: Global")
                                                    ElseIf Not tmpRow2.IsNull("GroupID") Then
                                                        .Nodes.Add("Group: " & getGroupName(CInt(tmpRow2("GroupID")))).Tag = "G" & tmpRow2("GroupID").ToString
                                                    Else
                                                        .Nodes.Add("Group: " & getGroupName(CInt(tmpRow("GroupID")))).Tag = "G" & tmpRow("GroupID").ToString
                                                    End If

                                                    ' AlertA is resolved by scanning the cached alert
                                                    ' templates, and a positive id with no match adds no
                                                    ' action line. A null or zero AlertA, or an empty
                                                    ' template table, shows "Overview Only" and records
                                                    ' the node in tmpHash so a later group can supply a
                                                    ' template.
                                                    If Not tmpRow2.IsNull("AlertA") AndAlso CInt(tmpRow2("AlertA")) > 0 AndAlso Not alertTemplates Is Nothing AndAlso alertTemplates.Tables(0).Rows.Count > 0 Then
                                                        For Each tmpRow3 As DataRow In alertTemplates.Tables(0).Rows
                                                            If CInt(tmpRow3(0)) = CInt(tmpRow2("AlertA")) Then
                                                                .Nodes.Add("Alert Template: " & tmpRow3(1).ToString)
                                                                Exit For
                                                            End If
                                                        Next
                                                    Else
                                                        .Nodes.Add("Action: Overview Only")
                                                        ' The tmpAgentArr check guarantees the AgentID is
                                                        ' new here, so Hashtable.Add does not meet a
                                                        ' duplicate key.
                                                        tmpHash.Add(CInt(tmpRow2("AgentID")), monNode)
                                                    End If
                                                End With
                                            Else
                                                ' An agent that does not name this group directly is
                                                ' still shown if any group in its Driveid list is an
                                                ' ancestor of this group. Example: Driveid "5,9"
                                                ' with Parents "2,9" matches 9, so tmpDrivID becomes
                                                ' 9 and the line reads "Inherited from" group 9.
                                                ' With no match, monNode stays Nothing and the agent
                                                ' is left for later groups.
                                                Dim useRemote As Boolean = False
                                                For Each tmpDrive As String In tmpRow2("Driveid").ToString.Split(","c)
                                                    If tmpDrive.Length > 0 AndAlso (parents.IndexOf("," & tmpDrive & ",") > -1 Or tmpRow("Parents").ToString = tmpDrive) Then
                                                        useRemote = True
                                                        tmpDrivID = CInt(tmpDrive)
                                                        Exit For
                                                    End If
                                                Next
                                                If useRemote Then
                                                    tmpAgentArr.Add(CInt(tmpRow2("AgentID")))
                                                    monNode = monRoot.Nodes(1).Nodes.Add(tmpRow2("Name").ToString)
                                                    With monNode
                                                        .Tag = "D" & tmpRow2("AgentID").ToString
                                                        .ImageIndex = 57
                                                        .SelectedImageIndex = .ImageIndex
                                                        .Nodes.Add("Group: Inherited from " & getGroupName(tmpDrivID)).Tag = "G" & tmpDrivID.ToString
                                                        ' The first row, from the highest-priority group in
                                                        ' the chain that overrides this agent, decides the
                                                        ' action. A positive AlertAction gives an alert
                                                        ' template line, using the text before any NUL with
                                                        ' "-9999" shown as "Not Found"; otherwise the line
                                                        ' reads "Overview Only". With no rows, AlertA from
                                                        ' the main query is used instead.
                                                        Dim chckParent As DataSet = objDB.ExecuteDataTable("Select GroupDAgents.AlertAction,GroupDAgents.GroupID From groupdagents join MasterGroups on MasterGroups.GroupID=GroupDAgents.GroupID Where  FIND_IN_SET(" & tmpRow("GroupID").ToString & ",CONCAT(MasterGroups.Children,MasterGroups.GroupID)) and GroupDAgents.AgentID=" & tmpRow2("AgentID").ToString & " Order By MasterGroups.Priority ASC, Mastergroups.Depth")
                                                        If Not chckParent Is Nothing AndAlso chckParent.Tables(0).Rows.Count > 0 Then
                                                            If Not chckParent.Tables(0).Rows(0).IsNull("AlertAction") AndAlso CInt(chckParent.Tables(0).Rows(0)("AlertAction")) > 0 Then
                                                                If tmpRow2.IsNull("GroupID") And chckParent.Tables(0).Rows(0).IsNull("GroupID") Then
                                                                    .Nodes.Add("Group: " & getGroupName(CInt(chckParent.Tables(0).Rows(0)("GroupID"))))
                                                                End If
                                                                .Nodes.Add("Alert Template: " & getAlertTemplate(CInt(chckParent.Tables(0).Rows(0)("AlertAction"))).Split(vbNullChar)(0).Replace("-9999", "Not Found")).Tag = CInt(chckParent.Tables(0).Rows(0)("AlertAction"))
                                                            Else
                                                                .Nodes.Add("Action: Overview Only")
                                                                tmpHash.Add(CInt(tmpRow2("AgentID")), monNode)
                                                            End If
                                                        ElseIf Not tmpRow2.IsNull("AlertA") AndAlso CInt(tmpRow2("AlertA")) > 0 Then
                                                            .Nodes.Add("Alert Template: " & getAlertTemplate(CInt(tmpRow2("AlertA"))).Split(vbNullChar)(0).Replace("-9999", "Not Found")).Tag = CInt(tmpRow2("AlertA"))
                                                        Else
                                                            .Nodes.Add("Action: Overview Only")
                                                            tmpHash.Add(CInt(tmpRow2("AgentID")), monNode)
                                                        End If
                                                        Try
                                                            chckParent.Dispose()
                                                        Catch : End Try
                                                        chckParent = Nothing
                                                    End With
                                                End If
                                            End If
                                            ' A placed monitor is also cloned under "Script
                                            ' Disabled" when autofixignore has a row for this
                                            ' agent and computer, and under "Ignored" when
                                            ' agentignore does. Both can apply, and the Internal
                                            ' node stays where it is.
                                            If Not monNode Is Nothing Then
                                                If Not agentIgnore Is Nothing OrElse Not autofixIgnore Is Nothing Then
                                                    If Not autofixIgnore Is Nothing AndAlso autofixIgnore.Tables(0).Rows.Count > 0 Then
                                                        For Each tmpIgnRow As DataRow In autofixIgnore.Tables(0).Rows
                                                            If CInt(tmpIgnRow("AgentID")) = CInt(tmpRow2("AgentID")) AndAlso CInt(tmpIgnRow("ComputerID")) = m_intComputerID Then
                                                                monRoot.Nodes(3).Nodes.Add(CType(monNode.Clone, TreeNode))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    If Not agentIgnore Is Nothing AndAlso agentIgnore.Tables(0).Rows.Count > 0 Then
                                                        For Each tmpIgnRow As DataRow In agentIgnore.Tables(0).Rows
                                                            If CInt(tmpIgnRow("AgentID")) = CInt(tmpRow2("AgentID")) AndAlso CInt(tmpIgnRow("ComputerID")) = m_intComputerID Then
                                                                monRoot.Nodes(0).Nodes.Add(CType(monNode.Clone, TreeNode))
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                End If
                                            End If
                                        Catch ex As Exception
                                        End Try
                                    Else
                                        ' For an agent already shown as "Overview Only", a later
                                        ' group whose chain gives a positive AlertAction rewrites
                                        ' its children with that group and template. Removing it
                                        ' from tmpHash means only the first such group changes it.
                                        If tmpHash.Contains(CInt(tmpRow2("AgentID"))) Then
                                            Dim chckParent As DataSet = objDB.ExecuteDataTable("Select GroupDAgents.AlertAction,GroupDAgents.GroupID From groupdagents join MasterGroups on MasterGroups.GroupID=GroupDAgents.GroupID Where  FIND_IN_SET(" & tmpRow("GroupID").ToString & ",CONCAT(MasterGroups.Children,MasterGroups.GroupID)) and GroupDAgents.AgentID=" & tmpRow2("AgentID").ToString & " Order By MasterGroups.Priority ASC, Mastergroups.Depth")
                                            If Not chckParent Is Nothing AndAlso chckParent.Tables(0).Rows.Count > 0 Then
                                                If Not chckParent.Tables(0).Rows(0).IsNull("AlertAction") AndAlso CInt(chckParent.Tables(0).Rows(0)("AlertAction")) > 0 Then
                                                    With CType(tmpHash(CInt(tmpRow2("AgentID"))), TreeNode)
                                                        .Nodes.Clear()
                                                        If Not chckParent.Tables(0).Rows(0).IsNull("GroupID") Then
                                                            .Nodes.Add("Group: " & getGroupName(CInt(chckParent.Tables(0).Rows(0)("GroupID"))))
                                                        End If
                                                        .Nodes.Add("Alert Template: " & getAlertTemplate(CInt(chckParent.Tables(0).Rows(0)("AlertAction"))).Split(vbNullChar)(0).Replace("-9999", "Not Found")).Tag = CInt(chckParent.Tables(0).Rows(0)("AlertAction"))
                                                    End With
                                                    tmpHash.Remove(CInt(tmpRow2("AgentID")))
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                                tmp2.Dispose()
                            End If
                            tmp2 = Nothing
                        Catch ex As Exception
                        End Try

                    Next
                End If
                Try
                    tmp.Dispose()
                Catch
                End Try
                tmp = Nothing
            Catch ex As Exception
            End Try
            ' These cached lookup tables are needed only by the group loop above.
            alertTemplates.Dispose()
            autofixIgnore.Dispose()
            agentIgnore.Dispose()

            'Patching Nodes
            Try
                tmp = Nothing
                ' Returns one row per approved hotfix from any group that is one of the computer's
                ' groups or an ancestor of one, skipping hotfixes marked Ignore and Approved
                ' values of 0. PERM is the first character of the Approved values ordered by
                ' Master, then depth descending, so the first group in that order decides.
                ' GroupName is the comma list of group IDs in the same order.
                tmp = objDB.ExecuteDataTable("Select HotFixGroups.HotFixID,LEFT(CONVERT(group_Concat(HotFixGroups.approved order by MasterGroups.Master,MasterGroups.Depth DESC SEPARATOR ',') using latin1),1) as PERM,CONVERT(group_Concat(HotFixGroups.GroupID order by MasterGroups.Master,MasterGroups.Depth DESC SEPARATOR ',') using latin1) as GroupName,hotfixdata.OS,hotfixdata.Title,hotfixdata.KBID from HotFixGroups JOIN MasterGroups on HotFixGroups.Groupid=MasterGroups.GroupID JOIN hotfixdata on hotfixdata.HotFixID=HotFixGroups.HotFixID Where hotfixdata.Ignore=0 and  HotFixGroups.Approved <> 0 and FIND_IN_SET(MasterGroups.GroupID,(Select GRoup_Concat(CONCAT(MasterGroups.GroupID,',',MasterGroups.Parents),',') FROM MasterGroups WHere MasterGroups.GroupID in (Select GroupID From SubGroups Where ComputerID=" & m_intComputerID & "))) Group BY HotFixGroups.HotfixID Order By hotfixdata.Title")
                If Not tmp Is Nothing AndAlso tmp.Tables(0).Rows.Count > 0 Then
                    For Each tmpRow As DataRow In tmp.Tables(0).Rows
                        Try
                            If Not hfArr.Contains(tmpRow("HotFixID").ToString()) Then
                                ' Example: Approved values "-1,1" in that order give PERM "-" and
                                ' a Remove entry, and "2,1" gives "2" and an Ignored entry. Any
                                ' other digit adds nothing, and a non-numeric PERM makes CInt
                                ' throw so the row-level Catch skips that hotfix.
                                If tmpRow("PERM").ToString().StartsWith("1") Then
                                    hfArr.Add(tmpRow("HotFixID").ToString())
                                    rNode = patchRoot.Nodes(0).Nodes.Add(tmpRow("Title").ToString)
                                    rNode.Nodes.Add("Action: Install")
                                    ' The displayed group is the first ID in GroupName, the one
                                    ' that decided PERM, while the tag keeps the whole list after
                                    ' "G".
                                    rNode.Nodes.Add("Group: " & getGroupName(CInt(tmpRow("GroupName").ToString.Split(","c)(0)))).Tag = "G" & tmpRow("GroupName").ToString
                                    rNode.Nodes.Add("KB: " & tmpRow("KBID").ToString)
                                    If Not tmpRow.IsNull("OS") Then rNode.Nodes.Add("OS: " & tmpRow("OS").ToString)
                                ElseIf tmpRow("PERM").ToString().StartsWith("-") Then
                                    hfArr.Add(tmpRow("HotFixID").ToString())
                                    rNode = patchRoot.Nodes(1).Nodes.Add(tmpRow("Title").ToString)
                                    rNode.Nodes.Add("Action: Remove")
                                    rNode.Nodes.Add("Group: " & getGroupName(CInt(tmpRow("GroupName").ToString.Split(","c)(0)))).Tag = "G" & tmpRow("GroupName").ToString
                                    rNode.Nodes.Add("KB: " & tmpRow("KBID").ToString)
                                    If Not tmpRow.IsNull("OS") Then rNode.Nodes.Add("OS: " & tmpRow("OS").ToString)
                                ElseIf CInt(tmpRow("PERM")) = 2 Then
                                    hfArr.Add(tmpRow("HotFixID").ToString())
                                    rNode = patchRoot.Nodes(2).Nodes.Add(tmpRow("Title").ToString)
                                    rNode.Nodes.Add("Action: Ignore")
                                    rNode.Nodes.Add("Group: " & getGroupName(CInt(tmpRow("GroupName").ToString.Split(","c)(0)))).Tag = "G" & tmpRow("GroupName").ToString
                                    rNode.Nodes.Add("KB: " & tmpRow("KBID").ToString)
                                    If Not tmpRow.IsNull("OS") Then rNode.Nodes.Add("OS: " & tmpRow("OS").ToString)
                                ElseIf CInt(tmpRow("PERM")) = 3 Then
                                    hfArr.Add(tmpRow("HotFixID").ToString())
                                    rNode = patchRoot.Nodes(3).Nodes.Add(tmpRow("Title").ToString)
                                    rNode.Nodes.Add("Action: Denied")
                                    rNode.Nodes.Add("Group: " & getGroupName(CInt(tmpRow("GroupName").ToString.Split(","c)(0)))).Tag = "G" & tmpRow("GroupName").ToString
                                    rNode.Nodes.Add("KB: " & tmpRow("KBID").ToString)
                                    If Not tmpRow.IsNull("OS") Then rNode.Nodes.Add("OS: " & tmpRow("OS").ToString)
                                End If
                            End If
                        Catch
                        End Try
                    Next
                End If
                Try
                    tmp.Dispose()
                Catch : End Try
                tmp = Nothing
            Catch ex As Exception
            End Try

            'Monitor
            Try
                tmp = Nothing
                ' Remote monitors are this computer's own agents with CheckAction above zero. The
                ' left joins through GroupAgentsControl can return one row per linked group, and
                ' nSearchArr keeps only the first row per AgentID.
                objDB.SQLString = "SELECT Agents.AgentID, Agents.Name ,Agents.CheckAction,Agents.`Where`,Agents.`What`,Agents.DataOut,Agents.`Interval`,'' AS SearchName,'' AS `SQL`,Agents.AlertAction,GroupAgents.GroupID FROM Agents LEFT JOIN GroupAgentsControl ON GroupAgentsControl.AgentID=Agents.AgentID LEFT JOIN GroupAgents ON GroupAgents.AgentID=GroupAgentsControl.GroupAgentID WHERE Agents.CheckAction>0 AND agents.ComputerID=" & m_intComputerID & " Order By Name"
                tmp = objDB.ExecuteDataTable(objDB.SQLString)
                Dim tmpStr As String, tmpStr1 As String, tmpStr2 As String
                If Not tmp Is Nothing AndAlso tmp.Tables(0).Rows.Count > 0 Then
                    For Each tmpRow As DataRow In tmp.Tables(0).Rows
                        If Not nSearchArr.Contains(CInt(tmpRow("AgentID"))) Then
                            nSearchArr.Add(CInt(tmpRow("AgentID")))
                            rNode = monRoot.Nodes(2).Nodes.Add(tmpRow("Name").ToString)
                            rNode.ImageIndex = 53
                            rNode.SelectedImageIndex = rNode.ImageIndex
                            ' In this single-line If, both colon-separated statements run only
                            ' when GroupID is not null.
                            If Not tmpRow.IsNull("GroupID") Then rNode.Tag = "G" & tmpRow("groupid").ToString : rNode.Nodes.Add("Group: " & getGroupName(CInt(tmpRow("GroupID")))).Tag = "G" & tmpRow("GroupID").ToString
                            tmpStr = ""
                            tmpStr1 = tmpRow("What").ToString
                            tmpStr2 = tmpRow("Where").ToString
                            ' tmpStr is the service label, and tmpStr2 and tmpStr1 are the Where
                            ' and What lines. They start from the raw columns, and each
                            ' CheckAction adjusts them.
                            Select Case CInt(tmpRow("CheckAction"))
                                Case 5
                                    tmpStr = "PERF"
                                    ' Performance checks pack Where and What into DataOut around
                                    ' "!!!": "X!!!Y" gives Where "X" and What "Y " with the
                                    ' appended space. The separator must be present for splSt(1)
                                    ' to exist.
                                    Dim splSt As String() = Split(tmpRow("DataOut").ToString & " ", "!!!")
                                    tmpStr2 = splSt(0)
                                    tmpStr1 = splSt(1)
                                Case 1
                                    tmpStr = "PING"
                                Case 4
                                    tmpStr = "SNMP"
                                Case 2
                                    tmpStr = "TCP"
                                    ' The port in What is looked up in ipservices for TCP
                                    ' (protocol 6) or UDP (17). The "-9999" returned on no match
                                    ' is replaced by the raw port further down.
                                    tmpStr1 = objDB.GetValue("Select Name from ipservices where protocol=6 and port=" & tmpRow("What").ToString, "-9999")
                                Case 3
                                    tmpStr = "UDP"
                                    tmpStr1 = objDB.GetValue("Select Name from ipservices where protocol=17 and port=" & tmpRow("What").ToString, "-9999")
                                Case 6
                                    tmpStr = "System"
                                    ' System checks put the sub-kind chosen by What into Where
                                    ' and, in most cases, DataOut into What; registry checks show
                                    ' the fixed text "RegKey". For other sub-kinds, the plugin
                                    ' monitor name is appended when objPlugin.MonitorPlugin holds
                                    ' that key, and any plugin error is ignored.
                                    Select Case CInt(tmpRow("What"))
                                        Case 1
                                            tmpStr2 = "File"
                                            tmpStr1 = tmpRow("DataOut").ToString
                                        Case 2
                                            tmpStr2 = "Service"
                                            tmpStr1 = tmpRow("DataOut").ToString
                                        Case 3
                                            tmpStr2 = "Disk"
                                            tmpStr1 = tmpRow("DataOut").ToString
                                        Case 4
                                            tmpStr2 = "Registry"
                                            tmpStr1 = "RegKey"
                                        Case 5
                                            tmpStr2 = "Process"
                                            tmpStr1 = tmpRow("DataOut").ToString
                                        Case 6
                                            tmpStr2 = "Event Info"
                                            tmpStr1 = tmpRow("DataOut").ToString
                                        Case 7
                                            tmpStr2 = "Run File"
                                            tmpStr1 = tmpRow("DataOut").ToString
                                        Case 8
                                            tmpStr2 = "WMI Query"
                                            tmpStr1 = tmpRow("DataOut").ToString
                                        Case Else
                                            Try
                                                If objPlugin.MonitorPlugin.Contains(CInt(tmpRow("What"))) Then tmpStr2 &= CType(objPlugin.MonitorPlugin(CInt(tmpRow("What"))), EvvaLin.Interfaces.IControlMonitor).MonitorName
                                            Catch tmpEx As Exception
                                            End Try
                                            tmpStr1 = tmpRow("DataOut").ToString
                                    End Select
                            End Select
                            ' An unknown CheckAction leaves tmpStr empty, and the length test then
                            ' falls back to the raw What column.
                            If tmpStr = "-9999" Or tmpStr.Length < 2 Then tmpStr = tmpRow("What").ToString
                            If tmpStr1 = "-9999" Then tmpStr1 = tmpRow("What").ToString
                            rNode.Nodes.Add("Service: " & tmpStr)
                            rNode.Nodes.Add("Where: " & tmpStr2)
                            rNode.Nodes.Add("What: " & tmpStr1)
                            Dim tmpTime As String = "0"
                            ' Interval is in seconds, and only exact values get a name: 43200 is
                            ' "Every 12 Hours" and 604800 is "Weekly", while 7200 shows "7200
                            ' secs".
                            Select Case CInt(tmpRow("interval"))
                                Case 300
                                    tmpTime = "Every 5 mins"
                                Case 3600
                                    tmpTime = "Every Hour"
                                Case 12 * 3600
                                    tmpTime = "Every 12 Hours"
                                Case 24 * 3600
                                    tmpTime = "Daily"
                                Case 7 * 24 * 3600
                                    tmpTime = "Weekly"
                                Case 14 * 24 * 3600
                                    tmpTime = "Bi-Weekly"
                                Case 28 * 24 * 3600
                                    tmpTime = "Monthly"
                                Case Else
                                    tmpTime = CStr(tmpRow("interval")) & " secs"
                            End Select
                            rNode.Nodes.Add("When: " & tmpTime)
                            ' The alert template comes straight from Agents.AlertAction, with the
                            ' same NUL split and "Not Found" substitution as the group monitors.
                            If Not tmpRow.IsNull("AlertAction") Then
                                rNode.Nodes.Add("Alert Template: " & getAlertTemplate(CInt(tmpRow("AlertAction"))).Split(vbNullChar)(0).Replace("-9999", "Not Found")).Tag = CInt(tmpRow("AlertAction"))
                            End If
                        End If
                    Next
                    tmp.Dispose()
                End If
                tmp = Nothing
            Catch ex As Exception
            End Try

            Try
                tmp = Nothing
                ' Selects scripts scheduled on any group that SubGroupwChildren links to this
                ' computer, whose search is 0 or one the computer appears in through Searches. The
                ' comma join with Searches repeats a row once per matching Searches row, so tmpArr
                ' keeps the first per scheduledID. A computer with no Searches rows gets no script
                ' rows at all.
                tmp = objDB.ExecuteDataTable("SELECT DISTINCT scheduledscripts.scheduledID,lt_Scripts.ScriptName AS `Name` ,scheduledscripts.NextRun,scheduledscripts.`Interval`,SensorChecks.SQL,scheduledscripts.groupid,IFNULL(SensorChecks.Name,'None') AS SearchName,scheduledscripts.ScriptID ,scheduledscripts.ScheduleDayofWeek,scheduledscripts.ScheduleType,scheduledscripts.ScheduleWeekofMonth,scheduledscripts.EffectiveStartDate " & _
                                              "FROM scheduledscripts JOIN lt_Scripts ON lt_Scripts.ScriptID=scheduledscripts.ScriptID LEFT JOIN SensorChecks ON scheduledscripts.SearchID=SensorChecks.SensID " & _
                                              ", Searches, SubGroupwChildren " & _
                                              "WHERE (scheduledscripts.SearchID=0 OR scheduledscripts.SearchID=Searches.SearchID) AND ( SubGroupwChildren.ComputerID=Searches.ComputerID) " & _
                                              " AND SubGroupwChildren.GroupID=scheduledscripts.GroupID " & _
                                              " AND SubGroupwChildren.ComputerID=" & m_intComputerID & ";")
                If Not tmp Is Nothing AndAlso tmp.Tables(0).Rows.Count > 0 Then
                    For Each tmpRow As DataRow In tmp.Tables(0).Rows
                        If Not tmpArr.Contains(CInt(tmpRow("scheduledID"))) Then
                            tmpArr.Add(CInt(tmpRow("scheduledID")))
                            rNode = exeRoot.Nodes.Add(tmpRow("Name").ToString)
                            rNode.Tag = "R" & tmpRow("ScriptID").ToString
                            rNode.ImageIndex = 64
                            rNode.SelectedImageIndex = rNode.ImageIndex
                            rNode.Nodes.Add("Group: " & getGroupName(CInt(tmpRow("GroupID")))).Tag = "G" & tmpRow("GroupID").ToString
                            rNode.Nodes.Add("Search: " & tmpRow("SearchName").ToString)
                            rNode.Nodes.Add("Start Date: " & CDate(tmpRow("EffectiveStartDate")).ToString("yyyy-MM-dd"))

                            'Continue with script node details
                            Select Case CInt(tmpRow("ScheduleType"))
                                Case 1
                                    rNode.Nodes.Add("Time: " & CDate(tmpRow("NextRun")).ToString)
                                Case 2
                                    rNode.Nodes.Add("Time: " & CDate(tmpRow("NextRun")).ToString("h:mm tt"))
                                    rNode.Nodes.Add("Repeat: Every " & tmpRow("Interval").ToString & " Minutes")
                                Case 3
                                    rNode.Nodes.Add("Time: " & CDate(tmpRow("NextRun")).ToString("h:mm tt"))
                                    rNode.Nodes.Add("Repeat: Every " & tmpRow("Interval").ToString & " Hours")
                                Case 4
                                    rNode.Nodes.Add("Time: " & CDate(tmpRow("NextRun")).ToString("h:mm tt"))
                                    If CInt(tmpRow("Interval")) > 0 Then
                                        rNode.Nodes.Add("Repeat: Every " & tmpRow("Interval").ToString & " days")
                                    Else
                                        Dim tmpDays As String = ""
                                        Dim counter As Integer = 1
                                        Do
                                            ' Weekday bits start at 2^1: bit 2^counter maps to
                                            ' WeekdayName(counter), counted from the system's
                                            ' first day of week, so bit 0 is ignored. Example:
                                            ' ScheduleDayofWeek 6 (2+4) gives the first two
                                            ' weekday names, "Sunday,Monday" where weeks start on
                                            ' Sunday.
                                            If (CInt(tmpRow("ScheduleDayofWeek")) And CLng(Math.Pow(2, counter))) = CLng(Math.Pow(2, counter)) Then
                                                tmpDays &= WeekdayName(counter, False, FirstDayOfWeek.System) & ","
                                            End If
                                            counter += 1
                                        Loop While counter <= 7
                                        rNode.Nodes.Add("Repeat: " & tmpDays.TrimEnd(","c))
                                    End If
                                Case 5
                                    rNode.Nodes.Add("Time: " & CDate(tmpRow("NextRun")).ToString("h:mm tt"))
                                    If CInt(tmpRow("Interval")) > 0 Then
                                        rNode.Nodes.Add("Repeat: Every " & tmpRow("Interval").ToString & " days")
                                    Else
                                        Dim tmpDays As String = ""
                                        Dim counter As Integer = 1
                                        Do
                                            ' Uses the same weekday decoding as the daily or
                                            ' weekly case above.
                                            If (CInt(tmpRow("ScheduleDayofWeek")) And CLng(Math.Pow(2, counter))) = CLng(Math.Pow(2, counter)) Then
                                                tmpDays &= WeekdayName(counter, False, FirstDayOfWeek.System) & ","
                                            End If
                                            counter += 1
                                        Loop While counter <= 7
                                        Dim tmpWeeks As String = ""
                                        counter = 1
                                        Do
                                            ' Week bits 2^1 to 2^4 add "1," through "4,", and 2^5
                                            ' adds "Last" with no comma. Example: 34 (2+32) gives
                                            ' "1,Last", and 6 (2+4) gives "1,2" once the trailing
                                            ' comma is trimmed.
                                            If (CInt(tmpRow("ScheduleWeekofMonth")) And CLng(Math.Pow(2, counter))) = CLng(Math.Pow(2, counter)) Then
                                                If counter = 5 Then tmpWeeks &= "Last" Else tmpWeeks &= CStr(counter) & ","
                                            End If
                                            counter += 1
                                        Loop While counter <= 5
                                        rNode.Nodes.Add("Repeat: " & tmpDays.TrimEnd(","c))
                                        rNode.Nodes.Add("Repeat: " & tmpWeeks.TrimEnd(","c) & " weeks of the month")
                                    End If
                                Case 6
                                    rNode.Nodes.Add("Time: " & CDate(tmpRow("NextRun")).ToString("h:mm tt"))
                                    rNode.Nodes.Add("Repeat: Every " & tmpRow("Interval").ToString & " months")
                                    Dim tmpMNT As String = ""
                                    ' For monthly schedules, ScheduleWeekofMonth holds the day of
                                    ' month, and values above 30 show "Last Day": 31 reads "Last
                                    ' Day" and 15 reads "15".
                                    If CInt(tmpRow("ScheduleWeekofMonth")) > 30 Then tmpMNT = "Last Day"
                                    If tmpMNT.Length = 0 Then tmpMNT = tmpRow("ScheduleWeekofMonth").ToString
                                    rNode.Nodes.Add("On Day of Month: " & tmpMNT)
                            End Select
                        End If
                    Next
                End If
                Try
                    tmp.Dispose()
                Catch
                End Try
                tmp = Nothing
            Catch ex As Exception
            End Try

            'Antivirus Policies
            Try
                ' Each antivirus plugin is asked for the merged policy of ComputerID, and plugins
                ' returning no policy or no tree node are skipped. An error here is logged without
                ' discarding the other sections.
                For Each pi As EvvaLin.Interfaces.IAvPlugin In objPlugin.AvPlugin
                    Dim policy As EvvaLin.Interfaces.IAvTemplate = pi.GetComputerMeldedPolicy(ComputerID)
                    If policy IsNot Nothing Then
                        Dim node As TreeNode = policy.GetTreeNodes
                        If node IsNot Nothing Then avRoot.Nodes.Add(node)
                    End If
                Next
            Catch ex As Exception
                LogEvent(" Antivirus policy node error " & ex.Message & " " & ex.StackTrace)
            End Try

            'clearing variables to free up space
            nodeArr = Nothing
            hfArr = Nothing
            tmpArr = Nothing
            nSearchArr = Nothing
            tmpAgentArr = Nothing
            tmpHash = Nothing
            ' Contact Details is added first, then the remaining sections in one AddRange. The
            ' resulting order is Contact, Password, Groups, Templates, Schedules, Scripts,
            ' Monitors, Patching, Antivirus Policies.
            Dim nArr As New ArrayList
            treeRSOP.Nodes.Add(cdNode)
            nArr.Add(pwNode)
            nArr.Add(gNode)
            nArr.Add(tNode)
            nArr.Add(sNode)
            nArr.Add(exeRoot)
            nArr.Add(monRoot)
            nArr.Add(patchRoot)
            nArr.Add(avRoot)
            Dim ar(nArr.Count - 1) As TreeNode
            nArr.CopyTo(ar, 0)
            treeRSOP.Nodes.AddRange(ar)
        Catch ex As Exception
            ' An exception reaching here discards every section still detached, and its message
            ' and stack trace are logged.
            LogEvent(" Policy tree build error " & ex.Message & " " & ex.StackTrace)
        End Try
        ' EndUpdate sits after the Try so the control repaints even after a failure; every
        ' top-level node is then expanded.
        treeRSOP.EndUpdate()
        For Each t As TreeNode In treeRSOP.Nodes
            t.Expand()
        Next

    End Sub


End Class
