''' <summary>
''' A user control that shows a ticket list with an optional reading pane below it, where a web
''' browser previews the selected ticket. Load takes the shared database object, adds a "Reading
''' View" toggle to the list's options menu and restores the pane from the registry. LoadTickets
''' must run after Load, since it needs m_objDB to configure the list. Each selection change
''' rebuilds the preview and shows or hides context-menu actions by how many tickets are selected.
''' Temporary files collected in m_TempFiles are deleted before each new preview and when the
''' control is disposed.
''' </summary>
Public Class ucTicketsList

    ''' <summary>
    ''' File paths handed to ReadingView on each preview; this class deletes whatever the collection
    ''' holds on the next selection and again on dispose. It is set to Nothing after dispose, so
    ''' every reader checks for Nothing first.
    ''' </summary>
    Private m_TempFiles As New Collection
    ''' <summary>
    ''' Copied from objdbMain in Load and cleared on dispose; LoadTickets does nothing while it is
    ''' Nothing.
    ''' </summary>
    Private m_objDB As db

    ''' <summary>
    ''' Saves the pane height and list settings, then deletes the temp files. Any delete error is
    ''' swallowed so disposal always finishes.
    ''' </summary>
    Private Sub ucTickets_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        '==================================
        '== Save Reading pane height
        '==================================
        modRegistry.RegWrite("HKCU\Software\Evvalin\Client:ReadingHeight:" & pnlReading.Height.ToString, 0)

        '==================================
        '== Save lstTicket Settings
        '==================================
        If lstTickets.SaveSettingsOnExitToolStripMenuItem.Checked Then lstTickets.SaveListInfo()

        '==================================
        '== Delete Temp Files
        '==================================
        Try
            ' The check is needed because the collection is set to Nothing below, after the first
            ' pass.
            If Not m_TempFiles Is Nothing Then
                For Each FileToDelete As String In m_TempFiles
                    If IO.File.Exists(FileToDelete) Then
                        IO.File.Delete(FileToDelete)
                    End If
                Next
                ' Clearing the reference makes the Nothing checks here and in the selection
                ' handler skip the file loop from now on.
                m_TempFiles = Nothing
            End If
        Catch
        End Try

        m_objDB = Nothing
    End Sub

    ''' <summary>
    ''' The menu item has to be added before the registry values are applied, because the restore
    ''' code looks it up by its key "mnuReadingView".
    ''' </summary>
    Private Sub ucTickets_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '==================================
        '== Get db object
        '==================================
        m_objDB = objdbMain

        '==================================
        '== Do Event Handlers
        '==================================
        lstTickets.AddOptionsMenuItem(New ToolStripMenuItem("Reading View", Nothing, AddressOf mnuReading_Click, "mnuReadingView"))

        '==================================
        '== Prep Browser
        '==================================
        Call PrepBrowserWindow(wbReading)

        ' The pane starts collapsed and only opens when the saved Reading View setting says so.
        pnlReading.Height = 0

        '==================================
        '== Fill Form
        '==================================
        If Not RegRead("HKCU\Software\Evvalin\Client:ReadingView") = "" Then
            ' A stored value that CBool or CInt cannot convert lands in the empty Catch. The pane
            ' then stays at height 0 and the splitter visibility is not updated.
            Try
                CType(lstTickets.btnOptions.DropDownItems("mnuReadingView"), ToolStripMenuItem).Checked = CBool(RegRead("HKCU\Software\Evvalin\Client:ReadingView"))
                If CType(lstTickets.btnOptions.DropDownItems("mnuReadingView"), ToolStripMenuItem).Checked And IsNumeric(RegRead("HKCU\Software\Evvalin\Client:ReadingHeight")) Then
                    ' The saved height is capped at 70% of the control's height. With a control
                    ' 600 high the cap is 420, so a stored 500 opens at 420 and a stored 300 opens
                    ' at 300.
                    pnlReading.Height = Math.Min(CInt(Me.Height * 0.7), CInt(RegRead("HKCU\Software\Evvalin\Client:ReadingHeight")))
                End If
                Splitter1.Visible = CType(lstTickets.btnOptions.DropDownItems("mnuReadingView"), ToolStripMenuItem).Checked
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' This toggles the Reading View item by hand; it is wired through AddressOf in Load rather
    ''' than Handles. Turning it on restores a height, and turning it off collapses the pane to 0.
    ''' </summary>
    Private Sub mnuReading_Click(sender As Object, e As EventArgs)

        If Not CType(lstTickets.btnOptions.DropDownItems("mnuReadingView"), ToolStripMenuItem).Checked Then
            CType(lstTickets.btnOptions.DropDownItems("mnuReadingView"), ToolStripMenuItem).Checked = True
            ' Checked was just set to True, so only the IsNumeric test decides between the capped
            ' saved height and the fallback.
            If CType(lstTickets.btnOptions.DropDownItems("mnuReadingView"), ToolStripMenuItem).Checked And IsNumeric(RegRead("HKCU\Software\Evvalin\Client:ReadingHeight")) Then
                pnlReading.Height = Math.Min(CInt(Me.Height * 0.7), CInt(RegRead("HKCU\Software\Evvalin\Client:ReadingHeight")))
            Else
                ' A fixed 280 is used when there is no numeric saved height, and it is not capped
                ' like the restored value.
                pnlReading.Height = 280
            End If
            ' The preview was not built while the pane was off, so the selection handler is called
            ' directly to fill it for the current selection straight away.
            lstTickets_SelectedIndexChanged(lstTickets)
        Else
            CType(lstTickets.btnOptions.DropDownItems("mnuReadingView"), ToolStripMenuItem).Checked = False
            pnlReading.Height = 0
        End If

        '==================================
        '== Save Reading Now
        '==================================
        Try
            ' The new state is written at once rather than at dispose, and a registry failure does
            ' not stop the splitter update below.
            modRegistry.RegWrite("HKCU\Software\Evvalin\Client:ReadingView:" & CType(lstTickets.btnOptions.DropDownItems("mnuReadingView"), ToolStripMenuItem).Checked.ToString, 0)
        Catch ex As Exception
        End Try

        Splitter1.Visible = CType(lstTickets.btnOptions.DropDownItems("mnuReadingView"), ToolStripMenuItem).Checked
    End Sub

    ''' <summary>
    ''' The list control raises this on every selection change, and mnuReading_Click also calls it
    ''' directly. It has two independent parts, each with its own Try. First it rebuilds the preview
    ''' when Reading View is on, then it adjusts context-menu visibility for the selection.
    ''' </summary>
    Private Sub lstTickets_SelectedIndexChanged(labList As EvvaLin.Interfaces.ILabListView) Handles lstTickets.SelectItemChanged
        If CType(labList.OptionsButton.DropDownItems("mnuReadingView"), ToolStripMenuItem).Checked Then
            Try
                If labList.SelectedItems.Count > 0 Then
                    Try
                        ' Delete Files
                        If Not m_TempFiles Is Nothing Then
                            ' Paths stay in the collection after deletion, so File.Exists is what
                            ' lets later passes skip files that are already gone.
                            For Each FileToDelete As String In m_TempFiles
                                If IO.File.Exists(FileToDelete) Then
                                    IO.File.Delete(FileToDelete)
                                End If
                            Next
                        End If
                    Catch
                    End Try

                    ' The old preview is blanked before DoEvents, so the previous ticket is not
                    ' left on screen while the new HTML is built.
                    wbReading.Document.Body.InnerHtml = ""

                    ' This line does an Application.DoEvents() so we don't lock the GUI performing database operations
                    Application.DoEvents()

                    ' Only the first selected ticket is previewed. Its Tag must convert to
                    ' Integer; otherwise the exception is logged and the pane stays blank.
                    wbReading.Document.Body.InnerHtml = ReadingView(CType(labList.SelectedItems(0).Tag, Integer), m_objDB.Conn, True, m_TempFiles, False)
                End If
            Catch ex As Exception
                ' A failed preview is only logged, and the menu-visibility section below still
                ' runs.
                LogEvent("Exception in ucTicketsList.lstTickets_SelectedIndexChanged -> reading view: " & ex.Message)
            End Try
        End If

        Try
            ' With no selection collection, the first context-menu item is hidden, and the second
            ' is hidden as well when it is a "-" separator.
            If labList.SelectedItems Is Nothing Then
                labList.ListMenu.MenuItems(0).Visible = False
                If labList.ListMenu.MenuItems(1).Text = "-" Then labList.ListMenu.MenuItems(1).Visible = False
            Else
                labList.ListMenu.MenuItems(0).Visible = True
                If labList.ListMenu.MenuItems(1).Text = "-" Then labList.ListMenu.MenuItems(1).Visible = True

                ' Several selected tickets hide the single-ticket actions and show Combine;
                ' exactly one reverses this. A non-null selection of zero items leaves the
                ' sub-items as they were. Each ContainsKey guard lets a menu that lacks a given
                ' action be skipped without an exception.
                If labList.SelectedItems.Count > 1 Then
                    If labList.ListMenu.MenuItems(0).MenuItems.ContainsKey("Reply") Then
                        labList.ListMenu.MenuItems(0).MenuItems("Reply").Visible = False
                    End If
                    If labList.ListMenu.MenuItems(0).MenuItems.ContainsKey("Comment") Then
                        labList.ListMenu.MenuItems(0).MenuItems("Comment").Visible = False
                    End If
                    If labList.ListMenu.MenuItems(0).MenuItems.ContainsKey("View Ticket") Then
                        labList.ListMenu.MenuItems(0).MenuItems("View Ticket").Visible = False
                    End If
                    If labList.ListMenu.MenuItems(0).MenuItems.ContainsKey("Finish") Then
                        labList.ListMenu.MenuItems(0).MenuItems("Finish").Visible = False
                    End If
                    If labList.ListMenu.MenuItems(0).MenuItems.ContainsKey("Active Timeslip") Then
                        labList.ListMenu.MenuItems(0).MenuItems("Active Timeslip").Visible = False
                    End If
                    If labList.ListMenu.MenuItems(0).MenuItems.ContainsKey("Combine") Then
                        labList.ListMenu.MenuItems(0).MenuItems("Combine").Visible = True
                    End If
                ElseIf labList.SelectedItems.Count = 1 Then
                    If labList.ListMenu.MenuItems(0).MenuItems.ContainsKey("Reply") Then
                        labList.ListMenu.MenuItems(0).MenuItems("Reply").Visible = True
                    End If
                    If labList.ListMenu.MenuItems(0).MenuItems.ContainsKey("Comment") Then
                        labList.ListMenu.MenuItems(0).MenuItems("Comment").Visible = True
                    End If
                    If labList.ListMenu.MenuItems(0).MenuItems.ContainsKey("View Ticket") Then
                        labList.ListMenu.MenuItems(0).MenuItems("View Ticket").Visible = True
                    End If
                    If labList.ListMenu.MenuItems(0).MenuItems.ContainsKey("Finish") Then
                        labList.ListMenu.MenuItems(0).MenuItems("Finish").Visible = True
                    End If
                    If labList.ListMenu.MenuItems(0).MenuItems.ContainsKey("Active Timeslip") Then
                        labList.ListMenu.MenuItems(0).MenuItems("Active Timeslip").Visible = True
                    End If
                    If labList.ListMenu.MenuItems(0).MenuItems.ContainsKey("Combine") Then
                        labList.ListMenu.MenuItems(0).MenuItems("Combine").Visible = False
                    End If
                End If
            End If
        Catch ex As Exception
            LogEvent("Exception in ucTicketsList.lstTickets_SelectedIndexChanged -> multi select permissions: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The item's owning ListView is passed rather than the item itself, with Nothing as the second
    ''' argument.
    ''' </summary>
    Private Sub lstTickets_DoubleClickListItem(Li As ListViewItem) Handles lstTickets.DoubleClickListItem
        Call objFrmMain.OpenWindow_Ticket(Li.ListView, Nothing)
    End Sub

    ''' <summary>
    ''' The list is configured only once. On later calls the existing list is just refreshed, so
    ''' sqlWhere and settingsName are ignored after the first successful call.
    ''' </summary>
    Public Sub LoadTickets(Optional sqlWhere As String = "", Optional settingsName As String = "Default Tickets")
        If m_objDB Is Nothing Then Exit Sub 'No DB connection

        With lstTickets
            ' The list's m_objdb is assigned only at the end of the first configuration, so a
            ' non-null value means the properties are already set.
            If Not (.m_objdb Is Nothing) Then
                .RefreshList()
                Exit Sub ' List Already Exists
            End If

            ' This defines the select fields, visible and hidden columns, the FROM/JOIN body, the
            ' caller's WHERE and default sorting. Inside the field list, function arguments are
            ' written with ";;" instead of commas. In formatControl, Hex(...).Substring(2) drops
            ' the first two hex digits of each configured color, so a color whose hex form is
            ' FF336699 becomes 336699.
            Dim m_ListProperties As New EvvaLin.Interfaces.ILabListView.LabListViewProperties() With { _
                .fieldlist = LabListView_Agent_LinkFields() & _
                    "tickets.TicketID as `Ticket ID`," & _
                    "tickets.Subject as `Ticket Subject`," & _
                    "ticketpriority.name as `Ticket Priority`," & _
                    "tickets.requestoremail as `Ticket Email`," & _
                    "tickets.StartedDate as `Ticket Started Date`," & _
                    "users.Name as `Ticket Owner`," & _
                    "Convert(IF(Tickets.DueDate>Tickets.StartedDate;;tickets.DueDate;;NULL) using UTF8) as `Ticket Due Date`," & _
                    "tickets.ContactDate as `Ticket Last Contact Date`," & _
                    "tickets.UpdateDate as `Ticket Last Update Date`," & _
                    "IF(tickets.ContactDate > tickets.UpdateDate;;'True';;'False') as `Ticket Updated`," & _
                    "tickets.UserID, " & _
                    "tickets.Status as `Ticket Status #`," & _
                    "(Select Ticketdatatypes.Ticketdatatype From TicketData Straight_Join TicketDataTypes on TicketData.DataType=TicketDataTypes.TicketDataID Where TicketData.ticketid=tickets.ticketid Order by TicketData.TicketDataID DESC limit 1) as `Ticket Last Action`," & _
                    "(Select Substring_Index(ticketdata.data;;'<-Message Headers->';;1) From TicketData Where TicketData.DataType=1 and TicketData.ticketid=tickets.ticketid Order by TicketData.TicketDataID ASC limit 1) as `Ticket Request`," & _
                    "(Select Substring_Index(Ticketdata.data;;'<-Message Headers->';;1) From TicketData Where TicketData.DataType=6 and TicketData.ticketid=tickets.ticketid Order by TicketData.TicketDataID DESC limit 1) as `Ticket Finish`," & _
                    "Tickets.Priority as `Ticket Priority #`," & _
                    "Tickets.CCEmail as `Ticket CC Email`," & _
                    "Tickets.Level as `Ticket Level`," & _
                    "DateDiff(NOW();;Tickets.StartedDate) as `Ticket Age`," & _
                    "DateDiff(NOW();;Tickets.UpdateDate) as `Ticket Days Since Last`," & _
                    "TimeStampDiff(Hour;;Tickets.startedDate;;NOW()) as `Ticket Age in Hours`," & _
                    "TimeStampDiff(Hour;;Tickets.UpdateDate;;NOW()) as `Ticket Hours Since Last`," & _
                    "TicketStatus.TicketStatus as `Ticket Status`," & _
                    "Projects.Name as `Project Name`, " & _
                    "Projects.Description as `Project Description`, " & _
                    "Projects.Started as `Project Started Date`, " & _
                    "Projects.Finished as `Project Finished Date`, " & _
                    "(Select Name From Users Where USerID=Projects.Leader) as `Project Leader`, " & _
                    "Projects.DateDue as `Project Due Date`," & _
                    "infocategory.CategoryName as `Infobase Category`, " & _
                    "infocategory.Keywords as `Infobase Keywords`, " & _
                    "infocategory.Description as `Infobase Description`",
                .columnlist = "Ticket ID,Client Name,Ticket Subject,Ticket Age,Ticket Status,Ticket Priority,Ticket Email,Ticket Started Date,Ticket Owner,Ticket Due Date",
                .hiddenlist = "Ticket Status #,Ticket Age in Hours,Ticket Priority #,Ticket Updated",
                .body = "from ((((((( Tickets Straight_JOIN Ticketpriority on TicketPriority.Priority=Tickets.Priority) Straight_JOIN TicketStatus on TicketStatus.TicketStatusID=Tickets.Status) LEFT JOIN clients ON Clients.ClientID=Tickets.clientid) LEFT JOIN Projects ON Projects.ProjectID=Tickets.Projectid) LEFT JOIN Computers ON Computers.ComputerID=Tickets.ComputerID) " & _
                " LEFT JOIN Locations ON Computers.LocationID=Locations.LocationID) LEFT JOIN infocategory ON infocategory.ID=Tickets.Category) LEFT JOIN Users ON Users.UserID=Tickets.UserID",
                .where = sqlWhere,
                .idColumn = "Tickets.TicketID",
                .groupField = "",
                .sortField = "Ticket Started Date",
                .sortOrder = 0,
                .filterControl = "Project Total Time,0,0,,1|Ticket Last Action,0,0,,1|Ticket Request,0,0,,1|Ticket Finish,0,0,,1|Time Spent,0,0,,1|Time Finish Time,0,0,,1|",
                .formatControl = "Ticket ID,A,,,1,,0,#,|" & _
                    "Ticket Age in Hours,A,,,1,,0,, hrs,3," & objConfig.Prop("TicketOldHours", "1").ToString & ",1," & Hex(objConfig.Colors("TicketOld")).Substring(2) & ",,2|" & _
                    "Ticket Age,A,,,1,,0,, days|" & _
                    "Ticket Priority #,A,,,2,,0,,,3," & objConfig.Prop("TicketHighPriority", "15").ToString & ",1," & Hex(objConfig.Colors("HighPriority")).Substring(2) & ",,2|" & _
                    "Ticket Updated,A,,,1,,0,,,1,True,1," & Hex(objConfig.Colors("TicketUpdated")).Substring(2) & ",,2|" & _
                    "Ticket Status,A,,,2,,0,,,|" & _
                    "Ticket Days Since Last,A,,,1,,0,, days|" & _
                    "Ticket Hours Since Last,A,,,1,,0,, hrs|" & _
                    "Ticket Priority,A,,,2,,0,,|" & _
                    "Ticket Status #,A,,,2,,0,,,1,4,0,000000,,2|" & _
                    "Ticket Due Date,A,,,2,Not Set,0,,|" & _
                        "CPU Usage,A,,,2,,0,,%,3,90,1,FF0000,,1|" & _
                        "MAC,A,,,2,,0,,|" & _
                        "Memory Total,A,,,1,,0,,mb|" & _
                        "Memory Avail,A,,,1,,0,,mb|" & _
                    "Project Finished Date,A,,,1,In Progress,0,,|" & _
                    "Project Due Date,A,,,1,Not Set,0,,|",
                .iconControl = "90|Ticket Status #|1,1,89|1,2,90|1,3,91|1,4,87|",
                .imageList = objFrmMain.imgListNav,
                .settingsName = settingsName
                }

            ' m_objdb is assigned before Properties; it is also the marker tested above to skip
            ' reconfiguration on later calls.
            .m_objdb = m_objDB
            .SearchVisibleColumnsToolStripMenuItem.Checked = True
            .WildCardSearchToolStripMenuItem.Checked = True
            .Properties = m_ListProperties
        End With

        ' Link menus are attached after the properties are set, and only then is the list filled
        ' from the database.
        LabListview_LinkMenus(lstTickets, "tickets.ComputerID", "computers.ClientID", "computers.LocationID", 0, 0, "", "")
        lstTickets.RefreshList()

    End Sub


    ''' <summary>
    ''' The splitter is highlighted while the mouse is over it, to show it can be dragged to resize
    ''' the reading pane.
    ''' </summary>
    Private Sub Splitter1_MouseEnter(sender As Object, e As EventArgs) Handles Splitter1.MouseEnter
        CType(sender, Splitter).BackColor = SystemColors.Highlight
    End Sub

    ''' <summary>
    ''' The hover color is replaced with ActiveCaption when the mouse leaves.
    ''' </summary>
    Private Sub Splitter1_MouseLeave(sender As Object, e As EventArgs) Handles Splitter1.MouseLeave
        CType(sender, Splitter).BackColor = SystemColors.ActiveCaption
    End Sub
End Class
