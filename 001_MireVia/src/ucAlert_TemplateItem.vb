''' <summary>
''' A settings control for editing one alert template item. It covers which alert actions fire on
''' warnings and on errors, who receives them, an optional script, the days and time window, and the
''' alert and failure messages. On Load it fills the action grid from GetListOfAlertNames and fills
''' the combos from the cache. If an alert ID was given it reads the stored record back into the
''' controls, otherwise it applies LoadDefaults. Saving folds the grid's two check columns into two
''' bit masks, builds a record from the properties, stores it, raises TemplateSaved and closes the
''' host form.
''' </summary>
Public Class ucAlert_TemplateItem

#Region "Declarations"
   Private m_AlertID As Integer = 0
   Private m_AlertTemplateID As Integer = 0

   ''' <summary>
   ''' Bit masks of the checked error and warning actions. They are rebuilt only in btnSave_Click,
   ''' so AlertActions and WarningActions read zero until a save has run.
   ''' </summary>
   Private _errorActions As Integer = 0
   Private _warningActions As Integer = 0

   ''' <summary>
   ''' Chooses between the stacked layout and the side-by-side layout that SetVertical applies.
   ''' </summary>
   Private m_Vertical As Boolean = False

   ''' <summary>
   ''' Created in addToolTips and disposed when the control is disposed.
   ''' </summary>
   Private m_tTip As ToolTip

   ''' <summary>
   ''' The sender passed is the saved record, not this control.
   ''' </summary>
   Public Event TemplateSaved(sender As Object, e As EventArgs)

   ''' <summary>
   ''' Row order in the action grid matches this list. UpdateAlertActions and btnSave_Click rely on
   ''' that, pairing list index i with grid row i.
   ''' </summary>
   Private _alertNames As List(Of modUtil.SimpleDataHolder)

#End Region

#Region "Constructors"

   ''' <summary>
   ''' A positive alertID makes Load fetch the stored item, which then replaces m_AlertTemplateID
   ''' with the record's AlertActionID.
   ''' </summary>
   Public Sub New(alertTemplateID As Integer, alertID As Integer)
      InitializeComponent()

      m_AlertID = alertID

      m_AlertTemplateID = alertTemplateID

   End Sub

   ''' <summary>
   ''' With m_AlertID left at 0, Load takes the LoadDefaults path instead of reading a record.
   ''' </summary>
   Public Sub New()
      ' Standard Call
      InitializeComponent()

      'Objects and Settings that shouldn't change if only control is only instanced once in the application
      m_AlertID = 0

   End Sub

#End Region

#Region "Destructor"
   Private Sub ucAlertTemplate_Disposed(sender As System.Object, e As System.EventArgs) Handles Me.Disposed
      m_AlertID = Nothing
      m_Vertical = Nothing
      If m_tTip IsNot Nothing Then
         m_tTip.Dispose()
         m_tTip = Nothing
      End If
   End Sub
#End Region

#Region "Private Methods"

   ''' <summary>
   ''' Column 1 holds the warning check and column 2 the error check. True is returned as soon as
   ''' any row has either one set.
   ''' </summary>
   Private Function AnyALertsSelected() As Boolean

      For i = 0 To DataGridViewActions.Rows.Count - 1
         If CBool(Me.DataGridViewActions.Rows(i).Cells(1).Value) Then Return True
         If CBool(Me.DataGridViewActions.Rows(i).Cells(2).Value) Then Return True
      Next

      Return False

   End Function

   ''' <summary>
   ''' Writes the string "False" rather than a Boolean, the same form Load uses when it adds the
   ''' rows, and CBool reads either form.
   ''' </summary>
   Private Sub ClearAlertActions()
      For i = 0 To DataGridViewActions.Rows.Count - 1
         DataGridViewActions.Rows(i).Cells(1).Value = "False"
         DataGridViewActions.Rows(i).Cells(2).Value = "False"
      Next
   End Sub

   ''' <summary>
   ''' Each ID is a distinct power of two, so any set of actions combines into one Integer by Or.
   ''' For example, Email (2) plus Script (512) gives 514. Plugin overrides only rename an entry
   ''' whose AlertNumber matches an ID. A failure while checking one entry is logged and leaves that
   ''' entry's default text in place.
   ''' </summary>
   Friend Shared Function GetListOfAlertNames() As List(Of modUtil.SimpleDataHolder)
      Dim alertList As New List(Of modUtil.SimpleDataHolder)
      alertList.Add(New modUtil.SimpleDataHolder(1, "Raise Alert"))
      alertList.Add(New modUtil.SimpleDataHolder(2, "Email"))
      alertList.Add(New modUtil.SimpleDataHolder(4, "Pager"))
      alertList.Add(New modUtil.SimpleDataHolder(8, "Voice"))
      alertList.Add(New modUtil.SimpleDataHolder(16, "Fax"))
      alertList.Add(New modUtil.SimpleDataHolder(32, "Print"))
      alertList.Add(New modUtil.SimpleDataHolder(64, "File"))
      alertList.Add(New modUtil.SimpleDataHolder(128, "Messenger"))
      alertList.Add(New modUtil.SimpleDataHolder(256, "Instant Messenger"))
      alertList.Add(New modUtil.SimpleDataHolder(512, "Script"))
      alertList.Add(New modUtil.SimpleDataHolder(1024, "Ticket"))
      alertList.Add(New modUtil.SimpleDataHolder(2048, "Raise Warning"))
      alertList.Add(New modUtil.SimpleDataHolder(4096, "Raise Information"))
      alertList.Add(New modUtil.SimpleDataHolder(8192, "Custom Alert 1"))
      alertList.Add(New modUtil.SimpleDataHolder(16384, "Custom Alert 2"))
      alertList.Add(New modUtil.SimpleDataHolder(32768, "Custom Alert 3"))
      alertList.Add(New modUtil.SimpleDataHolder(65536, "Ticket Comment"))
      alertList.Add(New modUtil.SimpleDataHolder(131072, "Ticket Response"))
      alertList.Add(New modUtil.SimpleDataHolder(262144, "Custom Alert 4"))
      alertList.Add(New modUtil.SimpleDataHolder(524288, "Custom Alert 5"))

      ' ************************************************
      ' Modify the alerts list to include overridden names
      For Each item In alertList
         Try
            For Each objA As EvvaLin.Interfaces.IControlAlert In modMain.objPlugin.AlertPlugin
               If item.Id = objA.AlertNumber Then item.Text = objA.AlertName
            Next
         Catch ex As Exception
            modUtil.LogEvent(String.Format("Error checking for override for {0}:{1}", item.Text, ex.Message))
         End Try
      Next

      ' Return the modified list
      Return alertList
   End Function

      ''' <summary>
      ''' Expects Load to have added one grid row per _alertNames entry in the same order. Each row
      ''' is ticked when its bit is set in the mask. For example, warningActions = 514 ticks the
      ''' warning cells of Email and Script.
      ''' </summary>
      Public Sub UpdateAlertActions(ByVal warningActions As Integer, ByVal errorActions As Integer)
      Dim i = 0
      For Each alertName In _alertNames
         Dim alertID As Long = alertName.Id

         DataGridViewActions.Rows(i).Cells(1).Value = (warningActions And alertID) <> 0
         DataGridViewActions.Rows(i).Cells(2).Value = (errorActions And alertID) <> 0
         i += 1
      Next
   End Sub

#End Region

#Region "Form Events"
   ''' <summary>
   ''' Layout is applied first, then the grid rows and combo lists are built, and only after that is
   ''' a stored record selected into them. The FindInCombo lookups need the lists already filled.
   ''' </summary>
   Private Sub ucAlertTemplate_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

      'This will set the Form Conrols into a Horizontal manner to fit into a standard size dialog
      Me.SuspendLayout()
      SetVertical()
      Me.ResumeLayout()
      ' Get the Default Names
      _alertNames = GetListOfAlertNames()

      For Each actionItem In _alertNames
         ' Each row holds the action name, then the warning check, then the error check.
         DataGridViewActions.Rows.Add(New String() {actionItem.Text, "False", "False"})
      Next

      'create the default Lists of items we will populate into the combo boxes
      Try
         'Set the list of available Scripts
         cbxAutoFixAction.Items.Add("Not Selected " & vbNullChar & "0")
         ' If the cache list cannot be read, the empty Catch leaves only the "Not Selected" entry,
         ' and the same holds for the contact and user lists below.
         cbxAutoFixAction.Items.AddRange(modMain.objCache.Scriptslist.ToArray)
      Catch ex As Exception

      End Try

      cbxContacts.BeginUpdate()
      cbxContacts.Items.Clear()
      'set the list of available Contacts
      cbxContacts.Items.Add("Not Selected " & vbNullChar & "0")
      ' Negative IDs stand for the location contact (-1) and the computer contact (-2), not a
      ' stored contact.
      cbxContacts.Items.Add("Location Contact " & vbNullChar & "-1")
      cbxContacts.Items.Add("Computer Contact " & vbNullChar & "-2")
      Try
         cbxContacts.Items.AddRange(modMain.objCache.ContactsList.ToArray)
      Catch contacts As Exception

      End Try
      cbxContacts.EndUpdate()

      cbxUsers.BeginUpdate()
      cbxUsers.Items.Clear()
      'set the list of available Users
      cbxUsers.Items.Add("Not Selected " & vbNullChar & "0")
      Try
         cbxUsers.Items.AddRange(modMain.objCache.Userslist.ToArray)
      Catch users As Exception

      End Try
      cbxUsers.EndUpdate()

      If m_AlertID > 0 Then
         Dim sTmpArr() As String
         Dim record As modAlerts._AlertTemplateItem
         record = modAlerts.getAlertTemplateItem(m_AlertID)
         m_AlertTemplateID = record.AlertActionID
         ' The record's AlertAction field is the error mask, which goes to the error column.
         UpdateAlertActions(record.WarningAction, record.AlertAction)
         radContact.Checked = Not (record.ContactID = 0)
         If (record.ContactID <> 0) Then
            cbxContacts.SelectedIndex = modUtil.FindInCombo(cbxContacts, record.ContactID, 0)
            ' Landing on index 0 while a contact ID is stored means that contact was not among the
            ' cached entries. Its name and ID are queried in the same text-null-ID form, appended,
            ' and searched for again.
            If cbxContacts.SelectedIndex = 0 AndAlso record.ContactID <> 0 Then
               cbxContacts.Items.Add(modMain.objdbfrm.GetValue("Select Convert(concat(LastName,', ',FirstName,CHAR(0),ContactID) using UTF8) From Contacts Where ContactID=" & record.ContactID, "-9999"))
               cbxContacts.SelectedIndex = modUtil.FindInCombo(cbxContacts, record.ContactID, 0)
            End If
         Else
            cbxContacts.SelectedIndex = 0
         End If

         radUser.Checked = Not (record.UserID = 0)
         If (record.UserID <> 0) Then
            cbxUsers.SelectedIndex = modUtil.FindInCombo(cbxUsers, record.UserID, 0)
         Else
            cbxUsers.SelectedIndex = 0
         End If

         If (record.ScriptID > 0) Then
            cbxAutoFixAction.SelectedIndex = modUtil.FindInCombo(cbxAutoFixAction, record.ScriptID, 0)
         Else
            cbxAutoFixAction.SelectedIndex = 0
         End If

         UcDaysOfWeek1.Days = record.DayOfWeek
         ' TimeStart.ToString gives text such as "08:30:00", which Date.Parse reads as today's
         ' date at 08:30. Only the time part is used later through StartTime.
         dtpStart.Value = Date.Parse(record.TimeStart.ToString)
         dtpEndTime.Value = Date.Parse(record.TimeEnd.ToString)
         If Not record.Message Is Nothing Then
            ' Stored messages are "alert!!!failure", as built by the Message property. "Hello!!!"
            ' splits into "Hello" and "", so index 1 always exists once the marker is present.
            If record.Message.Contains("!!!") Then
               sTmpArr = Split(record.Message, "!!!")
               txtAlertMessage.Text = sTmpArr(0)
               txtAlertMessageFailure.Text = sTmpArr(1)
            Else
               'got here because of saving on single template instead of both
               txtAlertMessage.Text = record.Message
               txtAlertMessageFailure.Text = ""
            End If
         End If
         chkTrump.Checked = Not (record.Trump = 0)

         ' A saved diversion has the message "DIVERSION" and no actions. Ticking the box runs
         ' chkDivertAlert_CheckedChanged, which locks the grid and the message boxes again.
         If txtAlertMessage.Text = "DIVERSION" AndAlso Not AnyALertsSelected() Then
            chkDivertAlert.Checked = True
         End If

         'Clear and free any resources being used
         record = Nothing
      Else
         'use a sub that simply loads all default values so that they can be used elsewhere
         LoadDefaults()
      End If

      addToolTips()
      'A 24-hour short time pattern (no AM/PM designator) shows the times as HH:mm
      If Not Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("t") Then
         dtpStart.CustomFormat = "HH:mm"
         dtpEndTime.CustomFormat = "HH:mm"
      End If
   End Sub

   ''' <summary>
   ''' Sets a full-day window from 00:00 to 23:59 with no days, actions or recipients. The Count
   ''' checks let it run before the combos are filled.
   ''' </summary>
   Public Sub LoadDefaults()
      'need to clear out the alert id so that when selecting defaults, they get created new.
      m_AlertID = 0

      UpdateAlertActions(0, 0)

      If cbxContacts.Items.Count > 0 Then cbxContacts.SelectedIndex = 0
      If cbxUsers.Items.Count > 0 Then cbxUsers.SelectedIndex = 0
      If cbxAutoFixAction.Items.Count > 0 Then cbxAutoFixAction.SelectedIndex = 0
      UcDaysOfWeek1.Days = 0
      dtpStart.Value = Date.Parse("12:00 AM")
      dtpEndTime.Value = Date.Parse("11:59 PM")
      txtAlertMessage.Text = ""
      txtAlertMessageFailure.Text = ""
      chkTrump.Checked = False
   End Sub
#End Region

#Region "Methods for Controls"
   Private Sub addToolTips()
      m_tTip = New ToolTip
      ' The tooltips are attached only when the ShowToolTips window setting converts to True,
      ' though the ToolTip object is created either way.
      If CBool(objConfig.Windows("ShowToolTips")) Then
         m_tTip.RemoveAll()
         modToolTips.SetupToolTip(m_tTip, "Alert Item Setting", modToolTips.ToolTipType.[Default])
         With m_tTip
            .SetToolTip(DataGridViewActions, Justify("Select multiple actions to perform. Voice and Fax will only work when the system is run on a windows 2003 server with a compatible modem installed.", 30))
            .SetToolTip(cbxAutoFixAction, Justify("When Script is selected as one of the Alert Actions, A Script then may be selected to run when the monitor generates an alert.", 30))
            .SetToolTip(txtAlertMessage, Justify("The Alert Message will be passed to the Script as a Variable named @Message@", 30))
            .SetToolTip(cbxContacts, Justify("Select the contact to send the alert to.", 30))
            .SetToolTip(UcDaysOfWeek1, Justify("Select the individual days of the week, or everyday, to limit when these settings will be used.", 30))
            .SetToolTip(dtpStart, Justify("The begining of the time range; this denotes when these settings can be used.", 30))
            .SetToolTip(dtpEndTime, Justify("The end of the time range; this denotes when these settings can no longer be used.", 30))
            .SetToolTip(chkDivertAlert, Justify("Turns this time period into a maintenance mode, so failures that occur during this period are held until the end of the period and if they are still failed they are raised.", 30))
         End With
      End If
   End Sub

   ''' <summary>
   ''' Docking follows z-order, so pnlRight is brought to front last and its Fill takes the space
   ''' left by the other docked panels. Vertical mode puts pnlLeft on top and needs a tall minimum
   ''' size. Horizontal mode puts pnlLeft at the left and needs a wide one.
   ''' </summary>
   Private Sub SetVertical()
      If m_Vertical Then
         Me.pnlLeft.BringToFront()
         Me.pnlLeft.Dock = DockStyle.Top
         Me.Splitter1.Visible = False
         Me.pnlTrump.SendToBack()
         Me.pnlButtons.SendToBack()


         Me.pnlRight.BringToFront()
         Me.pnlRight.Dock = DockStyle.Fill

         Me.MinimumSize = New Drawing.Size(252, 595)
      Else
         Me.pnlLeft.BringToFront()
         Me.pnlLeft.Dock = DockStyle.Left
         Me.Splitter1.Visible = False
         Me.Splitter1.BringToFront()
         Me.pnlTrump.SendToBack()
         Me.pnlButtons.SendToBack()

         Me.pnlRight.BringToFront()
         Me.pnlRight.Dock = DockStyle.Fill

         Me.MinimumSize = New Drawing.Size(497, 312)
      End If
   End Sub

   ''' <summary>
   ''' Wired to both option buttons, so exactly the panel of whichever one is checked is shown.
   ''' </summary>
   Private Sub Contact_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radContact.CheckedChanged, radUser.CheckedChanged
      Me.pnlContacts.Visible = Me.radContact.Checked
      Me.pnlUsers.Visible = Me.radUser.Checked
   End Sub

   Private Sub lbxAlertAction_SelectedValueChanged(sender As System.Object, e As System.EventArgs)
      Me.pnlAlertScript.Enabled = DirectCast(sender, System.Windows.Forms.ListBox).SelectedItems.Contains("Script")
   End Sub

   Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
      ' A contact or a user must be chosen. Each ID property returns 0 unless its own option is
      ' checked.
      If Me.ContactID = 0 AndAlso Me.UserID = 0 Then
         MessageBox.Show("A Contact or User needs to be specified.", "Invalid Contact", MessageBoxButtons.OK, MessageBoxIcon.Error)
         Return
      End If
      ' The window cannot wrap past midnight. For example, a start of 22:00 and an end of 06:00 is
      ' rejected with the suggestion "(10:00 PM- 11:59 PM) and (12:00 AM - 6:00 AM)". Equal times
      ' are rejected too.
      If StartTime >= EndTime Then
         Dim stTime As TimeSpan = Me.StartTime
         ' TimeSpan.ToString yields "22:00:00", which matches the "H:mm:ss" pattern, and it is
         ' then re-rendered in 12-hour form.
         Dim Started As String = DateTime.ParseExact(stTime.ToString(), "H:mm:ss", Nothing).ToString("h:mm tt")

         stTime = Me.EndTime
         Dim EndAt As String = DateTime.ParseExact(stTime.ToString(), "H:mm:ss", Nothing).ToString("h:mm tt")

         MessageBox.Show("Start Time cannot be later than End Time. Two Alert Items should be used. Example: (" + Started + "- 11:59 PM) and (12:00 AM - " + EndAt + ").", "Invalid Time Period", MessageBoxButtons.OK, MessageBoxIcon.Error)
         Return
      End If

      Dim i = 0
      Dim alertId As Integer

      ' The masks are reset before the loop, so each save reflects only the current grid ticks.
      Me._errorActions = 0
      Me._warningActions = 0

      For Each alertName In _alertNames
         alertId = alertName.Id
         If CBool(DataGridViewActions.Rows(i).Cells(1).Value) Then
            _warningActions = Me._warningActions Or alertId
         End If
         If CBool(DataGridViewActions.Rows(i).Cells(2).Value) Then
            Me._errorActions = Me._errorActions Or alertId
         End If
         i += 1
      Next

      'save the record
      Dim record As modAlerts._AlertTemplateItem
      'Start off by Zeroing out the record we will store the data into
      record = New modAlerts._AlertTemplateItem
      record.AlertID = Me.AlertID
      record.AlertActionID = m_AlertTemplateID
      record.DayOfWeek = Me.DayOfWeek
      record.TimeStart = Me.StartTime
      record.TimeEnd = Me.EndTime
      record.AlertAction = Me.AlertActions
      record.ContactID = Me.ContactID
      record.UserID = Me.UserID
      ' The script is stored only while pnlAlertScript is enabled, which happens when the Script
      ' row has either box ticked. Otherwise 0 is stored whatever the combo shows.
      record.ScriptID = If(pnlAlertScript.Enabled, Me.ScriptID, 0)
      record.Message = Me.Message
      record.Trump = Me.Trump
      record.WarningAction = Me.WarningActions

      ' Subscribers are notified only when the save reports success.
      If modAlerts.saveAlertTemplateItem(record) Then
         ' Trigger Refresh Event
         RaiseEvent TemplateSaved(record, Nothing)
      End If

      'Clear and free any resources being used
      record = Nothing

      ' The host form is closed with OK whether or not the save reported success.
      FindForm.DialogResult = System.Windows.Forms.DialogResult.OK
      FindForm.Close()

   End Sub

   Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
      FindForm.DialogResult = System.Windows.Forms.DialogResult.Cancel
      FindForm.Close()
   End Sub
#End Region

#Region "Properties"
   Friend ReadOnly Property AlertTemplateID() As Integer
      Get
         Return m_AlertTemplateID
      End Get
   End Property

   Friend Property AlertID() As Integer
      Get
         Return m_AlertID
      End Get
      Set(value As Integer)
         m_AlertID = value
      End Set
   End Property

   ''' <summary>
   ''' Returns the error-column mask, which the record stores as AlertAction.
   ''' </summary>
   Friend ReadOnly Property AlertActions() As Integer
      Get
         Return Me._errorActions

      End Get
   End Property

   Friend ReadOnly Property WarningActions() As Integer
      Get
         Return Me._warningActions
      End Get
   End Property

   Friend ReadOnly Property DayOfWeek() As Integer
      Get
         Return UcDaysOfWeek1.Days
      End Get
   End Property

   Friend ReadOnly Property StartTime() As TimeSpan
      Get
         Return Me.dtpStart.Value.TimeOfDay
      End Get
   End Property

   Friend ReadOnly Property EndTime() As TimeSpan
      Get
         Return Me.dtpEndTime.Value.TimeOfDay
      End Get
   End Property

   ''' <summary>
   ''' Joins the two texts with "!!!" so Load can split them again. "A" and "B" give "A!!!B", "A"
   ''' alone gives "A!!!", "B" alone gives "!!!B", and two empty texts give "".
   ''' </summary>
   Friend ReadOnly Property Message() As String
      Get
         If Me.txtAlertMessage.Text.Length > 0 AndAlso Me.txtAlertMessageFailure.Text.Length > 0 Then
            Return Me.txtAlertMessage.Text + "!!!" + Me.txtAlertMessageFailure.Text
         ElseIf Me.txtAlertMessage.Text.Length > 0 Then
            Return Me.txtAlertMessage.Text + "!!!"
         ElseIf Me.txtAlertMessageFailure.Text.Length > 0 Then
            Return "!!!" + Me.txtAlertMessageFailure.Text
         Else
            Return ""
         End If
      End Get
   End Property

   ''' <summary>
   ''' Zero when the contact option is not checked, even if a contact is selected in the combo.
   ''' </summary>
   Friend ReadOnly Property ContactID() As Integer
      Get
         If Me.radContact.Checked Then
            Return GetIDFromCombo(Me.cbxContacts)
         End If
         Return 0
      End Get
   End Property

   Friend ReadOnly Property UserID() As Integer
      Get
         If Me.radUser.Checked Then
            Return GetIDFromCombo(Me.cbxUsers)
         End If
         Return 0
      End Get
   End Property

   Friend ReadOnly Property ScriptID() As Integer
      Get
         Return GetIDFromCombo(Me.cbxAutoFixAction)
      End Get
   End Property

   Friend ReadOnly Property Trump() As Integer
      Get
         ' The CheckState is returned as a number: 0 for unchecked, 1 for checked, 2 for
         ' indeterminate. Load treats any nonzero value as checked.
         Return Me.chkTrump.CheckState
      End Get
   End Property

   ''' <summary>
   ''' Setting this applies the layout at once, and Load applies it again when the control loads.
   ''' </summary>
   Public Property Vertical As Boolean
      Get
         Return m_Vertical
      End Get
      Set(value As Boolean)
         m_Vertical = value
         SetVertical()
      End Set
   End Property

#End Region

#Region "Throw Out Replacements"
   Private Sub txtAlertMessage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAlertMessage.KeyDown, txtAlertMessageFailure.KeyDown
      Select Case e.KeyCode
         ' F2 in either message box passes that same text box to ShowReplacements.
         Case Keys.F2
            ShowReplacements(Me.FindForm(), "", 0, -1, DirectCast(sender, TextBox))
      End Select
   End Sub
#End Region

   ''' <summary>
   ''' Checking the box clears every action, fixes the message to "DIVERSION" and locks the inputs.
   ''' Unchecking it clears the message and unlocks the inputs but does not restore the cleared
   ''' actions.
   ''' </summary>
   Private Sub chkDivertAlert_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDivertAlert.CheckedChanged
      If Me.chkDivertAlert.Checked Then
         ClearAlertActions()
         txtAlertMessage.Text = "DIVERSION"
         txtAlertMessageFailure.Text = ""
         Me.DataGridViewActions.Enabled = False
         txtAlertMessage.Enabled = False
         txtAlertMessageFailure.Enabled = False
      Else
         txtAlertMessage.Text = ""
         Me.DataGridViewActions.Enabled = True
         txtAlertMessage.Enabled = True
         txtAlertMessageFailure.Enabled = True
      End If
   End Sub

   Private Sub AlertActionsCurrentCellDirtyStateChanged(sender As System.Object, e As System.EventArgs) _
              Handles DataGridViewActions.CurrentCellDirtyStateChanged
      'Commits the cell edit at once. Without this handler, 
      'the cells value will change only if one clicks the check box cell
      If DirectCast(sender, DataGridView).IsCurrentCellDirty = True Then
         ' Committing right away makes CellValueChanged fire on the click itself, so the script
         ' panel toggles immediately.
         DirectCast(sender, DataGridView).CommitEdit(DataGridViewDataErrorContexts.Commit)
      End If
   End Sub

   Private Sub AlertActionsCheckedChanged(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) _
                 Handles DataGridViewActions.CellValueChanged
      ' A RowIndex of -1 is the header row, which has no checks.
      If e.RowIndex > -1 Then
         'Check the Warning and Error cells of the Script row and Determine if the script should be enabled or not.
         If DirectCast(sender, DataGridView).Rows(e.RowIndex).Cells(0).Value.ToString = "Script" Then
            ' The cells hold either the "False" text from Load or a Boolean after an edit.
            ' Converting through ToString and then CBool handles both forms.
            Dim value As Boolean = CBool(DirectCast(sender, DataGridView).Rows(e.RowIndex).Cells(1).Value.ToString) Or CBool(DirectCast(sender, DataGridView).Rows(e.RowIndex).Cells(2).Value.ToString)
            If value = True Then
               pnlAlertScript.Enabled = True
            Else
               pnlAlertScript.Enabled = False
            End If
         End If
      End If
   End Sub
End Class
