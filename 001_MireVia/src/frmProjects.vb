Imports System.ComponentModel

''' <summary>
''' frmProjects
''' </summary>
''' <remarks>
''' This form allows users to create a new project or modify a existing project.
''' </remarks>
Public Class frmProjects

#Region "Variable Declarations"
    Private m_ClientForm As frmClients
    Private m_projectID As Integer
    Private m_ClientID As Integer
    Private objDB As db
    Private tTip As ToolTip
    Private m_OrigDueDate As Date
    Private m_leaderID As Integer
    Private m_ticketID As Integer
#End Region



    ''' <summary>
    ''' A projectID of 0 puts the form in add mode.
    ''' </summary>
    Public Sub New(ByVal ClientID As Integer, Optional ByVal projectID As Integer = 0,
                   Optional ByVal ClientForm As frmClients = Nothing)
        m_ClientID = ClientID
        m_projectID = projectID
        m_ClientForm = ClientForm
        InitializeComponent()

        'make combos un-scrollable when they have focus
        Call ModCombos(Me)
    End Sub

#Region "Form Specific Business Logic"
    ''' <summary>
    ''' Refresh the tool tip text.
    ''' </summary>
    Private Sub refreshToolTips()
        With Me
            tTip = New ToolTip

            ' tTip is created above this check, so closing can always dispose it.
            If objConfig.Windows("ShowToolTips") Then
                tTip.RemoveAll()
                SetupToolTip(tTip, Me.Text, ToolTipType.Default)

                'Textboxes
                tTip.SetToolTip(.txtName, Justify("This will display as the ticket subject.", 30))
                tTip.SetToolTip(.btnFinish, Justify("Finish this project and Close the associated Tickets.", 30))

                'Combo Boxes
                tTip.SetToolTip(.cbxleader, Justify("This technician will own the ticket that is created.", 30))


                'Date/Time Pickers - Due
                tTip.SetToolTip(.txtDueDate, Justify("Date the projects due.", 30))
            End If
        End With
    End Sub
#End Region

#Region "Method Calls"
    Private Sub CloseMe()
        Me.Close()
    End Sub

    ''' <remarks>This sub is called when the project form loads
    ''' It populates the combo boxes on the form and checks what permistions
    ''' effect the form.
    ''' </remarks>
    Private Sub frmproject_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim hIcon As IntPtr = DirectCast(objFrmMain.imgListNav.Images(85), Bitmap).GetHicon
        Icon = DirectCast(System.Drawing.Icon.FromHandle(hIcon).Clone(), System.Drawing.Icon)
        LibWrap.DestroyIcon(hIcon)

        'Set the active Database.
        objDB = objdbfrm
        'Refresh tooltips variable.
        refreshToolTips()

        'Set the original due date to the current date been editing
        'and load the combo box with possible leaders
        m_OrigDueDate = Now.Date
        Me.cbxleader.Items.AddRange(objCache.Userslist.ToArray)

        ' m_OrigDueDate must be set before this line. Setting Value raises ValueChanged, which
        ' compares against m_OrigDueDate to decide whether the hider shows.
        Me.txtDueDate.Value = Now.Date

        'Change the default text that is initially displayed in the button from Add to Save if the form is used to modify a existing project.
        If m_projectID <> 0 Then
            Me.btnOK.Text = "Save"
            Me.btnOK.Tag = "SAVE"
            Me.btnFinish.Visible = True

            'disable Ok button if the permistions don't allow for modifing projects
            If Not g_Permissions.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.Projects, m_ClientID) Then
                Me.btnOK.Enabled = False


            End If
            'Change the name of the form to Modify a Existing Project.
            Me.Text = "Modify an Existing Project"

            'disable the save button and start loading the data in
            Me.btnOK.Enabled = False
            LoadData()


        Else


            'Disable the ok button if permistions do not allow for adding new projects
            If Not g_Permissions.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.Projects, m_ClientID) Then
                MsgBox("You do not have permission to insert new items.",
                       MsgBoxStyle.Critical)
                ' The close is deferred until Load has finished. OK is still disabled, so Closing
                ' shows no save prompt.
                Me.BeginInvoke(New MethodInvoker(AddressOf CloseMe))
                Exit Sub
            End If

            'Change the default text in the Ok button from Save to Add New
            Me.btnOK.Text = "Add New"
            Me.btnOK.Tag = "ADD"

            'Disable the ok button initially
            Me.btnOK.Enabled = False

            'Change the name of the form to Add ANew Project
            Me.Text = "Add a New Project"

        End If


    End Sub

    ''' <remarks>This sub is called when the project form is about to close.
    ''' It checks if there are pending changes and ask the user if they
    ''' wish to save before closing the form.
    ''' </remarks>
    Private Sub frmproject_Closing(sender As Object, e As CancelEventArgs) _
        Handles Me.Closing
        ' An enabled OK button is the only marker of unsaved changes. When SaveMessage returns
        ' True, the close is cancelled.
        If btnOK.Enabled AndAlso SaveMessage() Then
            e.Cancel = True
            Exit Sub
        Else
            ' tTip is always created in refreshToolTips during Load, even when tooltips are
            ' switched off.
            tTip.Dispose()
            ' Update the list of open windows in the Window menu.
            g_OpenWindows.Close(sender, e)
            Exit Sub
        End If
    End Sub

#End Region

#Region "Load Data"

    ''' <remarks>This sub populates the forms components with data from the Projects
    ''' table of the database. The info will populate the form when the user opens
    ''' the form for a existing project.
    ''' </remarks>
    Sub LoadData()

        ' Check for changes before proceeding
        If btnOK.Enabled AndAlso SaveMessage() Then Exit Sub

        ' Make the call to the database to get the project details for a specific
        ' project using the ProjectID field as the key.
        objDB.SQLString = "Select projects.Name,projects.Description,projects.Leader," + _
            "projects.DateDue,projects.Finished,projects.Last_date,projects.Last_User," & _
            "projects.started,projects.TicketID,users.name as username " & _
            "from projects Join Users on Projects.Leader=Users.UserID " & _
            "where projectID=" & m_projectID

        Try
            'Execute the database call to get the projects info and fill the dataset with the info
            Dim ds As DataSet = objDB.ExecuteDataTable(objDB.SQLString)

            ' The inner join on Users means a project whose leader has no user row returns
            ' nothing, and the form stays empty.
            If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then

                Dim dr As DataRow
                ' Setting the text boxes and the leader combo fires txtName_TextChanged, which
                ' enables OK. The btnOK.Enabled = False after the loop resets it, so a freshly
                ' loaded project does not count as changed.
                For Each dr In ds.Tables(0).Rows
                    ' Add the info from the database into the components of the form
                    txtName.Text = dr(0).ToString()
                    txtDescription.Text = dr(1).ToString()
                    m_leaderID = CInt(dr(2))
                    ' A null TicketID makes CInt throw. The outer Catch reports it and closes the
                    ' form.
                    m_ticketID = CInt(dr(8))
                    cbxleader.SelectedIndex = FindInCombo(cbxleader, CInt(dr(2)), 0)
                    ' Getting the completion date
                    If Not dr.IsNull(3) Then
                        m_OrigDueDate = dr(3)
                        txtDueDate.Value = dr(3)
                        ' Due date and start date stay equal when a project was added without
                        ' picking a date, because both are written from the same NOW(). The hider
                        ' then stays visible and shows "Due Date Not Set".
                        If CDate(dr(3)) <> CDate(dr(7)) Then
                            txtDueHider.Visible = False
                        End If
                    End If
                    ' If finished has a date hide the finished button
                    If Not dr.IsNull(4) Then
                        btnFinish.Visible = False
                    End If

                    ' Add the date and user that made the last change to the project to the status bar.
                    Try
                        ' Only the part of Last_User before "@" is shown, so "abc@host" becomes
                        ' "abc". With no "@", IndexOf returns -1 and Substring throws, which falls
                        ' through to the UNKNOWN text.
                        barStatus.Text = "Last Edited on " & dr(5).ToString & " by " & dr(6).ToString.Substring(0, dr(6).ToString.IndexOf(Char.Parse("@")))
                    Catch
                        barStatus.Text = "Change by UNKNOWN on UNKNOWN DATE"

                    End Try
                Next

            End If

            Try
                ds.Dispose()
            Catch
            End Try
            ds = Nothing

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Me.BeginInvoke(New MethodInvoker(AddressOf CloseMe))
        End Try

        ' Set the OK button to false to disable it.
        btnOK.Enabled = False

    End Sub

#End Region

#Region "Form Control Actions"

    ''' <summary>
    ''' Cancels the current action by closing the user form
    ''' </summary>
    ''' <param name="sender">The object invoking this method</param>
    ''' <param name="e">Arguments sent to this method</param>
    ''' <remarks>Cancels the associated user form.</remarks>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles btnCancel.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Entry point for the modifying an existing project or adding a new project
    ''' </summary>
    ''' <param name="sender">The object invoking this method</param>
    ''' <param name="e">Arguments sent to this method</param>
    ''' <remarks>Determines if we are adding a project or modifying
    ''' a project and passes the flow to the designated area of code
    ''' </remarks>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles btnOK.Click
        Dim Reason As String
        Dim insert As String
        Dim modify As String
        Try

            ' The list is DropDownList, so -1 only means no leader was chosen.
            If cbxleader.SelectedIndex = -1 Then
                MsgBox("Choose a Project Leader.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' Tag is set to "ADD" or "SAVE" in Load. Any other value saves nothing and the form
            ' just closes.
            Reason = btnOK.Tag.ToString()

            Select Case Reason
                Case "ADD"
                    ' Add a new project if the user has permission.
                    If g_Permissions.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.Projects, m_ClientID) Then
                        insert = "Insert into Projects (ClientID,Name,Description,Leader," & _
                            "DateDue,Started) Values(" & m_ClientID & ","
                        insert &= CheckString(txtName.Text, ",", True)
                        insert &= CheckString(txtDescription.Text, ",", True)

                        'separate out ID from list combos
                        insert &= CStr(cbxleader.Items(cbxleader.SelectedIndex)).Substring(cbxleader.Text.Length + 1) & ","

                        'tacking on now if duedate is original due date
                        If txtDueDate.Value = m_OrigDueDate Then
                            ' Both columns get the same NOW(), which LoadData later reads as "due
                            ' date not set".
                            insert &= "NOW(),NOW())"
                        Else
                            ' The time part is zeroed. The suffix closes the values list with
                            ' Started=NOW().
                            insert &= CheckString(txtDueDate.Value.Date.ToString("yyyy-MM-dd HH:mm:ss"), ",NOW())", True)

                        End If

                        'auditing event
                        m_projectID = objDB.ExecuteSQLL(insert)
                        ' From here m_projectID holds the ID returned by the insert, which
                        ' CreateTicket below uses.
                        g_Audit.AuditAction(Text, ModuleActionType.ADD, m_projectID, objDB, "")

                        'Creating the Ticket for the Project
                        m_ticketID = CreateTicket(m_ClientID, 0, m_projectID, getUserEmail(GetIDFromCombo(cbxleader)), _
                                                  "", "Project: " & txtName.Text, 10, objdbTik.Conn, _
                                                  1, GetIDFromCombo(cbxleader), 0, 0, 0)


                        ' A ticket item is added only for a positive ticket ID. The TicketID
                        ' update below runs either way and stores whatever CreateTicket returned.
                        If m_ticketID > 0 Then
                            CreateTicketItem(m_ticketID, 1, txtDescription.Text, "", _
                                             GetIDFromCombo(cbxleader), m_ClientID, 0, objdbTik.Conn, _
                                             Nothing, "", "", 1, "NOW()", True, 0)
                        End If
                        insert = "Update Projects set TicketID=" & m_ticketID & " Where ProjectID=" & m_projectID
                        objDB.Execute(insert)

                    End If

                Case "SAVE"
                    ' Update the project information if the user has permission.
                    If g_Permissions.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.Projects, m_ClientID) Then
                        ' Build the SQL update statement to save the information from the form
                        ' into the project table.
                        modify = "Update Projects Set "

                        modify &= "Name=" & CheckString(txtName.Text, ",", True)
                        modify &= "Description=" & CheckString(txtDescription.Text, ",", True)

                        'separate out ID from list combos
                        modify &= "Leader=" & CStr(cbxleader.Items(cbxleader.SelectedIndex)).Substring(cbxleader.Text.Length + 1) & ","
                        ' DateDue is always written here, even when the date picker was not
                        ' changed.
                        modify &= "DateDue=" & CheckString(txtDueDate.Value.Date.ToString("yyyy-MM-dd HH:mm:ss"), " ", True)

                        modify = modify & " Where ProjectID=" & m_projectID
                        objDB.Execute(modify)

                        ' Call the state aware code to audit the action
                        g_Audit.AuditAction(Text, ModuleActionType.MODIFY, m_projectID, objDB, "")

                        ' If the leader has changed, reassign the project's ticket to the new leader.
                        If CInt(CStr(cbxleader.Items(cbxleader.SelectedIndex)).Substring(cbxleader.Text.Length + 1)) <> m_leaderID Then
                            modify = "Update Tickets set UserID=" & CStr(cbxleader.Items(cbxleader.SelectedIndex)).Substring(cbxleader.Text.Length + 1).ToString & " Where TicketID=" & m_ticketID
                            objDB.Execute(modify)

                        End If
                    End If
            End Select
            ' OK is disabled before Close so Closing does not prompt again. If an exception skips
            ' this line, OK stays enabled and Closing asks about saving.
            btnOK.Enabled = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try
        ' Close runs only when no exception was raised.
        Close()
    End Sub


    Private Sub btnFinish_Click(sender As Object, e As EventArgs) Handles btnFinish.Click
        Try

            ''check if user has access
            If g_Permissions.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.Projects, m_ClientID) Then
                ' Finishing neither closes the form nor hides the button.
                If MsgBox("Close Project and mark it Finished?", MsgBoxStyle.YesNo, "Finish Project") = MsgBoxResult.Yes Then
                    'update the project table
                    Dim modify As String = "Update Projects Set "
                    ' Once Finished is set, LoadData hides this button on every later load.
                    modify &= "Finished=NOW()"
                    modify &= " Where ProjectID=" & m_projectID
                    objDB.Execute(modify)

                    ''create ticket item
                    Dim ID As Integer = CreateTicketItem(m_ticketID, 6, objConfig.Username, "",
                                                         g_Permissions.User.UserID, 0, 0, objdbTik.Conn,
                                                         Nothing, "", "", 1, "NOW()", True, 0)


                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub txtDueDate_ValueChanged(sender As Object, e As EventArgs) Handles txtDueDate.ValueChanged
        'hide the Due date hider text if the date is different from the original
        If txtDueDate.Value <> m_OrigDueDate Then
            ' The hider shows only while the picker equals the loaded or default due date.
            txtDueHider.Visible = False
        Else
            txtDueHider.Visible = True

        End If

    End Sub

#End Region


#Region "Navigation & Page Specific HotKeys"

    Private Sub MEKeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        Try
            Select Case e.KeyCode

                Case Keys.F12
                    Search(Me)
                Case Keys.F5
                    ' For a new project (ID 0) the query matches no row. The only effect is that
                    ' OK is disabled.
                    LoadData()
                Case Keys.F7
                    If Not g_SpellCheck Is Nothing Then
                        g_SpellCheck.SpellCheck(Me)
                    End If
                Case Keys.F8
                    btnCancel.PerformClick()
                Case Keys.F6
                    ' PerformClick does nothing while OK is disabled.
                    btnOK.PerformClick()
            End Select
        Catch
        End Try
    End Sub

#End Region

    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged, _
        txtDescription.TextChanged, cbxleader.SelectedIndexChanged
        ' Without permission OK is never enabled, so no save prompt appears on close.
        If g_Permissions.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.Projects, m_ClientID) Then
            btnOK.Enabled = True
        End If
    End Sub

End Class
