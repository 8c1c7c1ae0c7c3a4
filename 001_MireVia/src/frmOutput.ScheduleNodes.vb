' Builds a TreeNode that describes one schedule for display in the output form's tree.
' GetScheduleNodes reads one row of the schedules table through the shared objDB object and labels
' a parent node with the schedule name. It then adds one child line for each scan column that
' holds a value. Each scan column is a date used as packed settings: its month picks the weekday,
' its day picks an hourly repeat, and its time of day gives the start time. Any failure is
' swallowed, and the node as built so far is returned.
Imports DevExpress.XtraNavBar.Customization
Imports ICSharpCode.SharpZipLib.Zip
Imports EvvaLin
Imports EvvaLin.DataFunctions
Imports EvvaLin.devEDF
Imports EvvaLin.Extensions
Imports EvvaLin.NetworkingFunctions
Imports EvvaLin.SecurityFunctions
Imports EvvaLin.Data
Imports EvvaLin.Controls
Imports EvvaLin.ExcelFunctions

Partial Public Class frmOutput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns a node even when the row is missing or an error occurs, so callers never get Nothing
    ''' from this method.
    ''' </summary>
    Public Function GetScheduleNodes(ScheduleID As Integer) As TreeNode
        Dim NewNode As New TreeNode
        Try
            ' The SQL text is stored on objDB.SQLString and passed back into ExecuteDataTable on
            ' the next line. ScheduleID is an Integer, so only digits are joined into the query.
            objDB.SQLString = "select Name,`UpdateConfig`, `SystemInv`, `DriveScan`, `ProcessScan`, `SpywareScan`, `SoftwareInv`, `EventScan`, `PrinterScan`, `Propagate`, `NetAnalisys`,HotFixScan,ServicesScan,NetworkScan,SysInfoScan,ProbeScan From schedules where ScheduleID= " & ScheduleID

            Dim result As DataSet = objDB.ExecuteDataTable(objDB.SQLString)
            ' The "Not Set" branch below runs when the query returns Nothing or the first table
            ' has no rows.
            If (result Is Nothing) = False AndAlso result.Tables(0).Rows.Count > 0 Then
                ' Each row overwrites Text and Tag and appends its children to the same node. With
                ' duplicate ScheduleID rows, the last name wins and the child lines repeat.
                For Each objView As DataRow In result.Tables(0).Rows
                    NewNode.Text = objView.Item(0).ToString() & " Schedule "
                    ' The "S" prefix plus the ID lets tree handlers tell a schedule node apart and
                    ' recover its ID. The Not Set node gets no Tag.
                    NewNode.Tag = "S" & ScheduleID
                    ' Image 52 is used both for a found schedule and for the Not Set node.
                    NewNode.ImageIndex = 52
                    NewNode.SelectedImageIndex = NewNode.ImageIndex
                    ' The same pattern repeats for every column below. Month minus one gives the
                    ' weekday: month 1 means "Everyday", and month 3 gives WeekdayName(2), which
                    ' is Monday with the default Sunday-first week. A day from 2 to 19 adds a
                    ' repeat of day minus one hours, so day 5 yields "repeat every 4 hours". Day
                    ' 1, or 20 and above, adds no repeat text. A time of 14:30 prints as "2:30PM".
                    If objView.IsNull("SystemInv") = False Then
                        ' IIf evaluates both branches, so WeekdayName runs even in the Everyday
                        ' case. Math.Max keeps its argument at 1 there, because WeekdayName throws
                        ' for 0. If CDate cannot convert a value, the error jumps to the outer
                        ' Catch and keeps the children already added.
                        NewNode.Nodes.Add("Hardware and System Inventory:  " & IIf(CDate(objView("SystemInv")).Month - 1 = 0, "Everyday", WeekdayName(Math.Max(1, CDate(objView("SystemInv")).Month - 1))).ToString() & " at " & CDate(objView("SystemInv")).ToString("h:mmtt").ToString & IIf(CDate(objView("SystemInv")).Day > 1 And CDate(objView("SystemInv")).Day < 20, " repeat every " & (CDate(objView("SystemInv")).Day - 1).ToString & " hours", "").ToString)
                    End If
                    If objView.IsNull("DriveScan") = False Then
                        NewNode.Nodes.Add("Disk and Defrag Inventory:  " & IIf(CDate(objView("DriveScan")).Month - 1 = 0, "Everyday", WeekdayName(Math.Max(1, CDate(objView("DriveScan")).Month - 1))).ToString() & " at " & CDate(objView("DriveScan")).ToString("h:mmtt").ToString & IIf(CDate(objView("DriveScan")).Day > 1 And CDate(objView("DriveScan")).Day < 20, " repeat every " & (CDate(objView("DriveScan")).Day - 1).ToString & " hours", "").ToString)
                    End If
                    If objView.IsNull("ProcessScan") = False Then
                        NewNode.Nodes.Add("Process and Tasks Inventory:  " & IIf(CDate(objView("ProcessScan")).Month - 1 = 0, "Everyday", WeekdayName(Math.Max(1, CDate(objView("ProcessScan")).Month - 1))).ToString() & " at " & CDate(objView("ProcessScan")).ToString("h:mmtt").ToString & IIf(CDate(objView("ProcessScan")).Day > 1 And CDate(objView("ProcessScan")).Day < 20, " repeat every " & (CDate(objView("ProcessScan")).Day - 1).ToString & " hours", "").ToString)
                    End If
                    If objView.IsNull("SpywareScan") = False Then
                        NewNode.Nodes.Add("Startup Scan:  " & IIf(CDate(objView("SpywareScan")).Month - 1 = 0, "Everyday", WeekdayName(Math.Max(1, CDate(objView("SpywareScan")).Month - 1))).ToString() & " at " & CDate(objView("SpywareScan")).ToString("h:mmtt").ToString & IIf(CDate(objView("SpywareScan")).Day > 1 And CDate(objView("SpywareScan")).Day < 20, " repeat every " & (CDate(objView("SpywareScan")).Day - 1).ToString & " hours", "").ToString)
                    End If
                    If objView.IsNull("SoftwareInv") = False Then
                        NewNode.Nodes.Add("Software Inventory:  " & IIf(CDate(objView("SoftwareInv")).Month - 1 = 0, "Everyday", WeekdayName(Math.Max(1, CDate(objView("SoftwareInv")).Month - 1))).ToString() & " at " & CDate(objView("SoftwareInv")).ToString("h:mmtt").ToString & IIf(CDate(objView("SoftwareInv")).Day > 1 And CDate(objView("SoftwareInv")).Day < 20, " repeat every " & (CDate(objView("SoftwareInv")).Day - 1).ToString & " hours", "").ToString)
                    End If
                    If objView.IsNull("EventScan") = False Then
                        NewNode.Nodes.Add("Event Log Scan:  " & IIf(CDate(objView("EventScan")).Month - 1 = 0, "Everyday", WeekdayName(Math.Max(1, CDate(objView("EventScan")).Month - 1))).ToString() & " at " & CDate(objView("EventScan")).ToString("h:mmtt").ToString & IIf(CDate(objView("EventScan")).Day > 1 And CDate(objView("EventScan")).Day < 20, " repeat every " & (CDate(objView("EventScan")).Day - 1).ToString & " hours", "").ToString)
                    End If
                    If objView.IsNull("PrinterScan") = False Then
                        NewNode.Nodes.Add("Printer Inventory:  " & IIf(CDate(objView("PrinterScan")).Month - 1 = 0, "Everyday", WeekdayName(Math.Max(1, CDate(objView("PrinterScan")).Month - 1))).ToString() & " at " & CDate(objView("PrinterScan")).ToString("h:mmtt").ToString & IIf(CDate(objView("PrinterScan")).Day > 1 And CDate(objView("PrinterScan")).Day < 20, " repeat every " & (CDate(objView("PrinterScan")).Day - 1).ToString & " hours", "").ToString)
                    End If
                    ' UpdateConfig comes first in the SELECT, but its line is added here, after
                    ' the printer line. Child order follows these blocks, not the column order of
                    ' the query.
                    If objView.IsNull("UpdateConfig") = False Then
                        NewNode.Nodes.Add("Update Template, Schedules and Settings:  " & IIf(CDate(objView("UpdateConfig")).Month - 1 = 0, "Everyday", WeekdayName(Math.Max(1, CDate(objView("UpdateConfig")).Month - 1))).ToString() & " at " & CDate(objView("UpdateConfig")).ToString("h:mmtt").ToString & IIf(CDate(objView("UpdateConfig")).Day > 1 And CDate(objView("UpdateConfig")).Day < 20, " repeat every " & (CDate(objView("UpdateConfig")).Day - 1).ToString & " hours", "").ToString)
                    End If
                    If objView.IsNull("NetAnalisys") = False Then
                        NewNode.Nodes.Add("Network Analysis:  " & IIf(CDate(objView("NetAnalisys")).Month - 1 = 0, "Everyday", WeekdayName(Math.Max(1, CDate(objView("NetAnalisys")).Month - 1))).ToString() & " at " & CDate(objView("NetAnalisys")).ToString("h:mmtt").ToString & IIf(CDate(objView("NetAnalisys")).Day > 1 And CDate(objView("NetAnalisys")).Day < 20, " repeat every " & (CDate(objView("NetAnalisys")).Day - 1).ToString & " hours", "").ToString)
                    End If
                    If objView.IsNull("HotFixScan") = False Then
                        NewNode.Nodes.Add("Hotfix Inventory:  " & IIf(CDate(objView("HotFixScan")).Month - 1 = 0, "Everyday", WeekdayName(Math.Max(1, CDate(objView("HotFixScan")).Month - 1))).ToString() & " at " & CDate(objView("HotFixScan")).ToString("h:mmtt").ToString & IIf(CDate(objView("HotFixScan")).Day > 1 And CDate(objView("HotFixScan")).Day < 20, " repeat every " & (CDate(objView("HotFixScan")).Day - 1).ToString & " hours", "").ToString)
                    End If
                    If objView.IsNull("ServicesScan") = False Then
                        NewNode.Nodes.Add("Service Status Inventory:  " & IIf(CDate(objView("ServicesScan")).Month - 1 = 0, "Everyday", WeekdayName(Math.Max(1, CDate(objView("ServicesScan")).Month - 1))).ToString() & " at " & CDate(objView("ServicesScan")).ToString("h:mmtt").ToString & IIf(CDate(objView("ServicesScan")).Day > 1 And CDate(objView("ServicesScan")).Day < 20, " repeat every " & (CDate(objView("ServicesScan")).Day - 1).ToString & " hours", "").ToString)
                    End If
                    If objView.IsNull("NetworkScan") = False Then
                        NewNode.Nodes.Add("Network Topology Inventory:  " & IIf(CDate(objView("NetworkScan")).Month - 1 = 0, "Everyday", WeekdayName(Math.Max(1, CDate(objView("NetworkScan")).Month - 1))).ToString() & " at " & CDate(objView("NetworkScan")).ToString("h:mmtt").ToString & IIf(CDate(objView("NetworkScan")).Day > 1 And CDate(objView("NetworkScan")).Day < 20, " repeat every " & (CDate(objView("NetworkScan")).Day - 1).ToString & " hours", "").ToString)
                    End If
                    If objView.IsNull("SysInfoScan") = False Then
                        NewNode.Nodes.Add("System Info and Virus Scanner Inventory:  " & IIf(CDate(objView("SysInfoScan")).Month - 1 = 0, "Everyday", WeekdayName(Math.Max(1, CDate(objView("SysInfoScan")).Month - 1))).ToString() & " at " & CDate(objView("SysInfoScan")).ToString("h:mmtt").ToString & IIf(CDate(objView("SysInfoScan")).Day > 1 And CDate(objView("SysInfoScan")).Day < 20, " repeat every " & (CDate(objView("SysInfoScan")).Day - 1).ToString & " hours", "").ToString)
                    End If
                Next
            Else
                ' Reached for a missing schedule or a Nothing result. The node then has no
                ' children and no Tag.
                NewNode.Text = "Schedule: Not Set"
                NewNode.ImageIndex = 52
                NewNode.SelectedImageIndex = NewNode.ImageIndex
            End If
            ' When result is Nothing, Dispose raises a NullReferenceException. This inner Try
            ' absorbs it so the node is still returned.
            Try
                result.Dispose()
            Catch ex As Exception
            End Try
            ' Clearing the reference ends this method's use of the DataSet after disposal.
            result = Nothing
        Catch ex As Exception
        End Try
        ' After any caught error, the partly filled node is returned as it stands, possibly with
        ' only some of its child lines.
        Return NewNode
    End Function

End Class
