' Prepares the template editing form for three cases: a new template, an existing template, or a
' read-only view of one computer's settings. The constructor records which template or computer
' the form is for. The Load handler then sets control defaults, binds the language pack controls,
' applies permission checks, and loads stored data or prepares a blank template. The save button's
' Enabled state marks unsaved changes: Load and the policy loader switch it off, and the Closing
' handler reads it to decide whether closing may go ahead. Focus clean-up runs later through a
' background thread that hands its work back to the UI thread.
Imports LTServiceKeys
Imports System.Security.Permissions
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports EvvaLinCommon

Partial Public Class frmTemplate
    Inherits Form
    Implements INotifyPropertyChanged

    Private Perms As New Hashtable
    ''' <summary>
    ''' Bound to DeletePropertyListView. loadNewTemplate adds a clone of this item to the property
    ''' list's context menu, because a WinForms MenuItem can belong to only one menu at a time.
    ''' </summary>
    Private DeletePropertyMenu As New MenuItem("Delete Property", AddressOf DeletePropertyListView)
    Private bPropertyAddMode As Boolean = True

#Region "Form Methods"

    ''' <summary>
    ''' Both IDs default to 0. A positive TemplateID or ComputerID makes Load treat the form as an
    ''' edit. Both IDs at zero or below mean a new template. The IDs are stored before
    ''' InitializeComponent runs.
    ''' </summary>
    Public Sub New(Optional ByVal TemplateID As Integer = 0, Optional ByVal ComputerID As Integer = 0)
        MyBase.New()
        m_TemplateID = TemplateID
        m_ComputerID = ComputerID
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Creates a new ToolTip on every call, and registers texts only when the ShowToolTips setting
    ''' is true. tTip therefore always exists after Load, which the Dispose call in the Closing
    ''' handler relies on.
    ''' </summary>
    Private Sub refreshToolTips()
        With Me
            tTip = New ToolTip
            If CBool(objConfig.Windows("ShowToolTips")) Then
                tTip.RemoveAll()
                SetupToolTip(tTip, Me.Text, ToolTipType.Default)
                tTip.SetToolTip(.txtName, Justify("Name of this Template.", 30))
                tTip.SetToolTip(.txtSvrAddress, Justify("The address this agent will report into, Seperate multiple addresses with a |.", 30))
                tTip.SetToolTip(.txtTempDir, Justify("The temp directory the agent will use, defaults to %windir%\temp.", 30))
                tTip.SetToolTip(.txtCacheDir, Justify("The cache directory the agent will use, defaults to %windir%\temp\LTCache..", 30))
                tTip.SetToolTip(.chkCUpdate, Justify("Use the cache for EvvaLin internal transfers and updates, if grayed out use the defaults or other template settings.", 30))
                tTip.SetToolTip(.chkCApps, Justify("Use the cache when transfering files from the evvalin server, if grayed out use the defaults or other template settings.", 30))
                tTip.SetToolTip(.chkCPatch, Justify("Use the cache when installing Patches and all other External links, if grayed out use the defaults or other template settings.", 30))
                tTip.SetToolTip(.cbxSchedule, Justify("The schedule to use.", 30))
                tTip.SetToolTip(.btnEditSched, Justify("Edit the selected schedule.", 30))
                tTip.SetToolTip(.btnNewSched, Justify("Create a new schedule.", 30))
                tTip.SetToolTip(.cbxUDay, Justify("The day of the week to perform the EvvaLin Update.", 30))
                tTip.SetToolTip(.cbxBDay, Justify("The day of the week to perform the Offline Backup.", 30))
                tTip.SetToolTip(.cbxSDay, Justify("The day of the week to perform the Software Installs.", 30))
                tTip.SetToolTip(.cbxPDay, Justify("The day of the week to perform Patching.", 30))
                tTip.SetToolTip(.cbxUTime, Justify("The Time of day to perform the EvvaLin Update.", 30))
                tTip.SetToolTip(.cbxBTime, Justify("The Time of day to perform the Offline Backup.", 30))
                tTip.SetToolTip(.cbxSTime, Justify("The Time of day to perform Software Installs.", 30))
                tTip.SetToolTip(.cbxPTime, Justify("The Time of day to perform Patching.", 30))
                tTip.SetToolTip(.cbxUWindow, Justify("The Window of time to complete the task.", 30))
                tTip.SetToolTip(.cbxBWindow, Justify("The Window of time to complete the task.", 30))
                tTip.SetToolTip(.cbxSWindow, Justify("The Window of time to complete the task.", 30))
                tTip.SetToolTip(.cbxPWindow, Justify("The Window of time to complete the task.", 30))
                tTip.SetToolTip(.txtTrayText, Justify("The text to display in the Tray.", 30))
                tTip.SetToolTip(.chkShowTray, Justify("Show the tray Icon, if grayed out use the defaults or other template settings.", 30))
                tTip.SetToolTip(.cbxReboot, Justify("How to reboot the system when the reboot, logoff or shutdown commands are issued, leave blank for system defult of Now.", 30))
                tTip.SetToolTip(.cbxVNCMode, Justify("Ask then deny will not allow you to VNC unless a user is logged in and allows it. Ask then Allow will ask the user and if the user does not respond in 90 seconds it allows the connection. Ask mode only asks the user if trying to vnc into a users session but allows connection if no user is on the machine.", 30))
                tTip.SetToolTip(.chkAllowVNC, Justify("Allow the user to diable VNC access to the Computer from the tray.", 30))
                tTip.SetToolTip(.txtSupport, Justify("The URL to navigate to when the user click Support Ticket in the Tray, If blank the system will create a EvvaLin Ticket.", 30))
                tTip.SetToolTip(.chkShowSupport, Justify("Show the Support Ticket menu item in the tray, if grayed out use the defaults or other template settings.", 30))
                tTip.SetToolTip(.txtHelp, Justify("The URL to navigate to when the user clicks Help in the Tray.", 30))
                tTip.SetToolTip(.chkShowSupport, Justify("Show the Support Ticket menu item in the tray, if grayed out use the defaults or other template settings.", 30))
                tTip.SetToolTip(.txtCustomMenu, Justify("The text of the Custom menu item.", 30))
                tTip.SetToolTip(.txtCustom, Justify("The URL to navigate to when the user clicks the custom menu in the Tray.", 30))
                tTip.SetToolTip(.chkShowCustom, Justify("Show the Custom menu item in the tray, if grayed out use the defaults or other template settings.", 30))
                tTip.SetToolTip(.txtAddRem, Justify("The text to display in the services list, add remove programs and the about screen.", 30))
                tTip.SetToolTip(.txtBackupSvr, Justify("The backup server address to use, leave blank for system defults.", 30))
                tTip.SetToolTip(.txtBackupUser, Justify("The backup server username to use, leave blank for system defults.", 30))
                tTip.SetToolTip(.txtBackupPass, Justify("The backup server password to use, leave blank for system defults.", 30))
                tTip.SetToolTip(.txtNASDrive, Justify("The location of your NAS drive is loaded as %NASDrive% in scripts. This value is only used to make distributing applications with scripts manageable.", 30))
            End If
        End With
    End Sub

    ''' <summary>
    ''' Runs only in add mode. It fills the property name list with an empty-string argument and
    ''' gives the property list a fresh context menu. With m_TemplateID still 0, the policy loader
    ''' then queries TemplateID=0.
    ''' </summary>
    Private Sub loadNewTemplate()
        FillInPropertyNames(String.Empty)
        lstProperties.ContextMenu = New ContextMenu
        lstProperties.ContextMenu.MenuItems.Add(DeletePropertyMenu.CloneMenu)
        ListView_AddCommonMenu(lstProperties)
        LoadAvPolicyTemplates()
    End Sub

    Private Sub frmTemplate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Must be assigned before any loader below, because LoadAvPolicyTemplates and
        ' GetComputerMeldedPolicyDisplay both query through objDB.
        objDB = objdbfrm
        ' Restores the saved window bounds; the Closing handler writes them back with
        ' setObjectBounds.
        Settings.getObjectBounds(Me)
        Me.refreshToolTips()
        If m_ComputerID <= 0 AndAlso (m_TemplateID <= 0) Then
            loadNewTemplate()
        End If
        ' Each schedule item holds a name and an ID joined by a null character. GetList is given
        ' vbNullChar as its separator so its items follow the same format, and the "Not Set" entry
        ' carries ID 0.
        cbxSchedule.Items.Add("Not Set" & vbNullChar & "0")
        cbxSchedule.Items.AddRange(objCache.GetList(objCache.RSSchedule.Tables(0).Select(), "Name", "ScheduleID", String.Empty, vbNullChar))
        If cbxSchedule.Items.Count > 0 Then
            cbxSchedule.SelectedIndex = 0
        End If
        ' These indexes and the 2:00 AM times below are starting values only. When editing,
        ' LoadData runs afterwards and can overwrite them.
        cbxFreq.SelectedIndex = 3
        cbxWindowsUpdateMode.SelectedIndex = 0
        cbxFileExMode.SelectedIndex = 0
        cbxRegEditMode.SelectedIndex = 0
        cbxEventLogMode.SelectedIndex = 0
        cbxScreenShotMode.SelectedIndex = 0
        cbxReboot.SelectedIndex = 0
        cbxVNCMode.SelectedIndex = 0
        cbxUWindow.SelectedIndex = 2
        cbxSWindow.SelectedIndex = 2
        cbxBWindow.SelectedIndex = 2
        cbxPWindow.SelectedIndex = 2
        cbxUDay.SelectedIndex = 0
        cbxSDay.SelectedIndex = 0
        cbxBDay.SelectedIndex = 0
        cbxPDay.SelectedIndex = 0
        cbxBTime.Value = #1/1/2007 2:00:00 AM#
        cbxUTime.Value = #1/1/2007 2:00:00 AM#
        cbxPTime.Value = #1/1/2007 2:00:00 AM#
        cbxSTime.Value = #1/1/2007 2:00:00 AM#

        ' The combo's SelectedValue is bound two ways to SelectedLanguagePack. Both the combo's
        ' Enabled property and the checkbox's Checked property are bound to LanguagePackEnabled,
        ' so ticking the box enables the combo. OnPropertyChanged writes each change back
        ' immediately, and updates flow to the controls through the form's PropertyChanged event.
        Me.DefaultEvvaLinLanguagePackCombo.DataSource = Me.AvailableLanguagePacks
        Me.DefaultEvvaLinLanguagePackCombo.DataBindings.Add("SelectedValue", Me, "SelectedLanguagePack", False, DataSourceUpdateMode.OnPropertyChanged)
        Dim langPackBinding = New Binding("Enabled", Me, "LanguagePackEnabled", False, DataSourceUpdateMode.OnPropertyChanged)
        Me.DefaultEvvaLinLanguagePackCombo.DataBindings.Add(langPackBinding)
        Me.DefaultEvvaLinLanguagePackEnabledCheckBox.DataBindings.Add("Checked", Me, "LanguagePackEnabled", False, DataSourceUpdateMode.OnPropertyChanged)

        ' Edit mode. Without ModifyTemplate the save button is hidden and all creation buttons are
        ' disabled, leaving the form view-only.
        If m_TemplateID > 0 Or m_ComputerID > 0 Then
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ModifyTemplate) Then
                btnSave.Visible = False
                NewAvPolicyButton.Enabled = False
                btnNewSched.Enabled = False
                ButtonAddProperty.Enabled = False
            End If
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.DeleteTemplate) Then
                DeleteAvPolicyButton.Enabled = False
            End If
            ' Starts disabled before LoadData fills the controls.
            btnSave.Enabled = False
            ' A failure in LoadData is reported and the form closes instead of showing the defaults
            ' set above.
            Try
                LoadData()
            Catch ex As System.Exception
                MessageBox.Show("Error loading template data: " & ex.Message)
                ' Posts CloseMe to the message queue, so the form closes only after the Load
                ' handler has returned.
                BeginInvoke(New MethodInvoker(AddressOf CloseMe))
                Return
            End Try

            ' Computer view. After ActivateEveryThing runs, all custom property controls are
            ' disabled, so properties cannot be edited from here.
            If (m_ComputerID > 0) Then
                ActivateEveryThing(Me)
                ComboBoxPropertyNames.Enabled = False
                ButtonAddProperty.Enabled = False
                ButtonClearProperty.Enabled = False
                ButtonManageProperties.Enabled = False
                lstProperties.Enabled = False

            End If
        Else
            ' Add mode. A user without ModifyTemplate cannot create a template, so the form closes
            ' straight away.
            btnSave.Text = "Add"
            Me.Text = "Add Template"
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ModifyTemplate) Then
                BeginInvoke(New MethodInvoker(AddressOf CloseMe))
                Return
            End If
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.DeleteTemplate) Then
                DeleteAvPolicyButton.Enabled = False
            End If
        End If
        ' Switched off again once every default and loaded value is in place, so the form opens
        ' with nothing pending to save.
        btnSave.Enabled = False
        ' DeselectText waits on a background thread marked IsBackground, so it never keeps the
        ' process alive, then runs its control work on the UI thread; any exception it raises is
        ' swallowed inside it.
        Dim tDeselect As New Threading.Thread(AddressOf DeselectText)
        tDeselect.IsBackground = True
        tDeselect.Start()

        ' Examples: TemplateID=5 loads that template's policy. TemplateID=0 with ComputerID=7
        ' shows computer 7's applied policies. With both at 0, neither branch runs, because
        ' loadNewTemplate has already loaded the policies.
        If m_TemplateID <> 0 Then
            LoadAvPolicyTemplates()
        ElseIf m_ComputerID <> 0 Then
            GetComputerMeldedPolicyDisplay(m_ComputerID)
        End If

    End Sub

    ''' <summary>
    ''' Target for BeginInvoke, so that closing is deferred out of the Load handler.
    ''' </summary>
    Private Sub CloseMe()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads the template's AvTemplatePolicyId and passes -1 to LoadAvTemplates when there is no
    ''' table, no row, or a NULL value. m_TemplateID is an Integer, so only a number is formatted
    ''' into the query. On any exception a generic message is shown and the save button is left as
    ''' it was.
    ''' </summary>
    Private Sub LoadAvPolicyTemplates()
        Try
            Dim avTemplateId As Integer = -1
            Dim cmd As String
            cmd = String.Format("SELECT `AvTemplatePolicyId` FROM templates WHERE `TemplateID`={0}", m_TemplateID)
            ' Using disposes the DataSet once the ID has been read.
            Using DT As DataSet = objDB.ExecuteDataTable(cmd)
                If DT IsNot Nothing AndAlso DT.Tables.Count > 0 AndAlso DT.Tables(0).Rows.Count > 0 Then
                    Dim row As DataRow = DT.Tables(0).Rows(0)
                    avTemplateId = If(Not IsDBNull(row("AvTemplatePolicyId")), CInt(row("AvTemplatePolicyId")), -1)
                End If
            End Using
            LoadAvTemplates(avTemplateId)
            ' Filling the policy controls must not count as a pending change, so saving is
            ' switched off again.
            btnSave.Enabled = False
        Catch ex As System.Exception
            MessageBox.Show("Error loading Av Policy Templates")
        End Try
    End Sub

    ''' <summary>
    ''' Disables every policy editing control and shows the read-only labels. The label then lists
    ''' the names of the policies stored in the computer's AVPolicies field, which holds policy IDs
    ''' separated by commas.
    ''' </summary>
    Private Sub GetComputerMeldedPolicyDisplay(ByVal argCompId As Integer)
        AvPolicyComboBox.Enabled = False
        NewAvPolicyButton.Enabled = False
        EditAvPolicyButton.Enabled = False
        DeleteAvPolicyButton.Enabled = False
        EditAvPolicyLabel.Visible = True
        EffectiveTemplatePolicyLabel.Visible = True
        Try
            Dim policyList As New ArrayList

            Dim CMD As String
            CMD = String.Format("SELECT AVPolicies FROM computerconfig WHERE computerId = {0}", argCompId)
            ' The second argument "-9999" is treated here as the no-result marker for both
            ' lookups.
            Dim meldedPolicies As String = objDB.GetSQL(CMD, "-9999")

            Dim Templates() As String
            If meldedPolicies <> "-9999" Then
                ' No trimming is needed, because Integer.TryParse accepts surrounding whitespace.
                ' Example: "3, x,8" triggers lookups for 3 and 8 and skips "x". If 8 has no name
                ' row, only the name for 3 is listed.
                Templates = meldedPolicies.Split(CType(",", Char))
                    For Each tempId As String In Templates
                        Dim policyId As Integer
                        If Integer.TryParse(tempId, policyId) Then
                            CMD = String.Format("SELECT Name FROM antivirustemplatepolicy WHERE TemplatePolicyId={0}", policyId)
                            Dim policyName As String = objDB.GetSQL(CMD, "-9999")
                            If policyName <> "-9999" Then
                                policyList.Add(policyName)
                            End If
                        End If
                    Next
            End If

            ' Builds the label as a heading followed by one policy name per line. With no names
            ' found, only the heading appears.
            EffectiveTemplatePolicyLabel.Text = "Applied Policies: " & vbCrLf
            For Each policy As String In policyList
                EffectiveTemplatePolicyLabel.Text += policy + vbCrLf
            Next


        Catch ex As Exception

        End Try
    End Sub

    Private Sub DeselectText()
        Try
            ' On the background thread, it waits 100 ms off the UI thread and then re-posts
            ' itself, so the selection work below always runs on the UI thread.
            If Me.InvokeRequired Then
                Threading.Thread.Sleep(100)
                Me.BeginInvoke(New MethodInvoker(AddressOf DeselectText))
                Return
            End If
            ' Selects each combo in turn and finishes on txtName, so the name box is the active
            ' control when the form comes to the front.
            cbxFreq.Select()
            cbxSchedule.Select()
            cbxSchedule.Select()
            cbxRegEditMode.Select()
            cbxWindowsUpdateMode.Select()
            cbxEventLogMode.Select()
            cbxScreenShotMode.Select()
            cbxReboot.Select()
            cbxVNCMode.Select()
            cbxUWindow.Select()
            cbxSWindow.Select()
            cbxBWindow.Select()
            cbxPWindow.Select()
            cbxUDay.Select()
            cbxSDay.Select()
            cbxBDay.Select()
            cbxPDay.Select()
            txtName.Select()
            Me.BringToFront()
            Me.Focus()
            Me.Activate()
        Catch
        End Try
    End Sub

    Private Sub frmTemplate_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' When there are unsaved changes and SaveMessage returns True, closing is cancelled. The
        ' form then stays open, and the bounds saving and tooltip disposal below are skipped.
        If btnSave.Enabled AndAlso SaveMessage() Then
            e.Cancel = True
            Exit Sub
        End If

        Settings.setObjectBounds(Me)
        tTip.Dispose()
        ' Passes the same sender and event arguments on to the open-window tracker once this form
        ' has finished its own clean-up.
        g_OpenWindows.Close(sender, e)
    End Sub

#End Region

End Class
