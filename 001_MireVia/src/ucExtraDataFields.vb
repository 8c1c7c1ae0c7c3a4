' Shows and edits the extra data fields for one object, identified by an instance id and a
' form-type code, as a Windows Forms user control. Loading queries the field definitions with
' their stored values, builds one tab per section and one docked row per field (a textbox,
' checkbox or dropdown), and registers each control by field id. Edit handlers add field ids to a
' dirty set and enable the save button. Saving reads each dirty control, encrypts values where the
' field is flagged, writes upsert statements, and then audits and queues a control command. The
' per-field delete and the clear actions remove stored values and show defaults from instance 0.
' Permission checks use a client id that is worked out lazily from the form code and cached until
' the instance id changes.
Imports EvvaLinCommon

Public Class ucExtraDataFields

#Region "Properties"
    ''' <summary>
    ''' Shared by every instance of the control. It is keyed by GUID string and filled once, while
    ''' it is empty, from the IgniteGUIDS table. Fields whose LTGuid is a key here are left out of
    ''' the built tabs everywhere except under TCExtraDefaults. A duplicate GUID row makes Add
    ''' throw; LoadIgniteGuids catches and logs this, so the set keeps only the GUIDs added before
    ''' the duplicate.
    ''' </summary>
    Private Shared m_IgniteGuids As New Hashtable
    ' Fired when the Extra Data's state has been set to dirty (and may need to be refreshed in other views).
    Public Event ExtraDataChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Returns the relevant clientId (using a cache and database). If no client is relevant, -9999 is returned.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private ReadOnly Property ClientId() As Integer
        Get
            ' -1 means "not yet determined". DetermineClientId leaves it at -1 for form codes 7
            ' and 17 and for codes with no case, so for those codes every read repeats the lookup
            ' and returns -1. A missing database row instead gives -9999, which then stays cached.
            If m_clientId = -1 Then
                DetermineClientId()
            End If

            Return m_clientId
        End Get
    End Property

    ''' <summary>
    ''' ID of the object for which we are compiling the appropriate Extra Data fields. Typically be the clientId, computerId, etc.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property InstanceId() As Integer
        Get
            Return m_ID
        End Get
        Set(ByVal Value As Integer)
            ' Clearing the cached client id forces the next ClientId read to look it up again for
            ' the new object. ID does the same thing, so either setter can be used.
            m_ID = Value
            m_clientId = -1
        End Set
    End Property

    ''' <summary>
    ''' ID code for the specific type of form for which we are compiling appropriate Extra Data fields.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FormId() As Integer
        Get
            Return m_FormID
        End Get
        Set(ByVal Value As Integer)
            m_FormID = Value
        End Set
    End Property

    ''' <summary>
    ''' Same backing field and same cache reset as InstanceId. GetEDFVariables and the save audit
    ''' read this property rather than m_ID.
    ''' </summary>
    Public Property ID() As Integer
        Get
            Return m_ID
        End Get
        Set(ByVal Value As Integer)
            m_ID = Value
            m_clientId = -1
        End Set
    End Property

    ''' <summary>
    ''' Set of fields that this instance of the form has (potentially) changed.
    ''' This is intended to be reset when either the data is reloaded or the changes are saved into the database.
    ''' </summary>
    ''' <remarks></remarks>
    Dim changedFieldIds As New HashSet(Of Integer)

    ''' <summary>
    ''' ID of the object for which we are compiling the appropriate Extra Data fields. Typically will be the ClientId, ComputerId, etc.
    ''' </summary>
    ''' <remarks></remarks>
    Private m_ID As Integer
    ''' <summary>
    ''' ID code for the specific type of Object for which we are compiling appropriate Extra Data fields.
    ''' </summary>
    ''' <remarks></remarks>
    Private m_FormID As Integer

    Private m_DB As db
    ''' <summary>
    ''' Re-entrancy flag for LoadData. That method can show a message box and click save, and both
    ''' can lead back into another load.
    ''' </summary>
    Private m_Loading As Boolean
    ' The ID the field controls were last built for.
    Private m_LoadedID As Integer

    Dim m_ToolTip As ToolTip
    Dim NewLine As String = Environment.NewLine

    ''' <summary>
    ''' Lazily filled cache behind the ClientId property. The InstanceId and ID setters reset it to
    ''' -1.
    ''' </summary>
    Private m_clientId As Integer = -1
    ''' <summary>
    ''' Compared with the result of ExtraDataFields.ReadEDF in DisplayDefaultValue_ForField to
    ''' detect that no default is stored.
    ''' </summary>
    Private Const missingValue As String = "B53184A0-3F99-4DE9-A67C-1FD2BB290B7F"
#End Region

#Region "Encrypted Fields"
    ''' <summary>
    ''' Set of fieldIds that are flagged as being encrypted.
    ''' </summary>
    ''' <remarks></remarks>
    Dim encryptedFieldIds As HashSet(Of Integer)

#End Region

#Region "Control Management"
    ''' <summary>
    ''' Dictionary we can use to search for controls that are currently being used to display and/or modify a given field.
    ''' </summary>
    ''' <remarks></remarks>
    Private FieldsToControlsDict As New Dictionary(Of Integer, Windows.Forms.Control)

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Instance id 0 and form code 0 until the caller sets InstanceId/ID and FormId, normally
    ''' before the Load event runs LoadData.
    ''' </summary>
    Public Sub New()
        Me.New(0, 0)
    End Sub

    Public Sub New(ByVal ID As Integer, ByVal formID As Integer)
        InitializeComponent()
        m_ID = ID
        m_FormID = formID
        ' Uses the shared objdbfrm connection. LoadData builds nothing while this is Nothing.
        m_DB = objdbfrm
        m_ToolTip = New ToolTip()
        ' Filled in CreateExtraFieldGroups with ids flagged IsEncrypted. btnSave_Click uses it to
        ' decide which values to encrypt before writing.
        encryptedFieldIds = New HashSet(Of Integer)
    End Sub
#End Region

#Region "ClientId determination"
    ''' <summary>
    ''' Maps the form code to the owning client. Codes 1 and 4 look up computers, 2 locations, 3 the
    ''' client itself, 5 network devices through their location, 6 tickets and 13 contacts. GetValue
    ''' returns "-9999" when no row is found. Example: FormId 2 and m_ID 12, not in the cache, runs
    ''' the locations query; a missing location sets m_clientId to -9999.
    ''' </summary>
    Private Sub DetermineClientId()
        Select Case m_FormID
            Case 1, 4
                ' The cache is checked first so the common case avoids a database round trip.
                If objCache.ComputerClientID.Contains(m_ID) Then
                    m_clientId = CInt(objCache.ComputerClientID(m_ID))
                Else
                    m_clientId = CInt(objdbfrm.GetValue(String.Format("SELECT clientId FROM computers WHERE computerId = {0} LIMIT 1", m_ID), "-9999"))
                End If

            Case 3
                m_clientId = m_ID

            Case 13
                m_clientId = CInt(objdbfrm.GetValue(String.Format("SELECT clientId FROM contacts WHERE ContactId = {0} LIMIT 1", m_ID), "-9999"))

            Case 7
                ' not relevant (No clientId that should be used to look up Additional Info for these objects.)

            Case 2
                If objCache.LocationClientID.Contains(m_ID) Then
                    m_clientId = CInt(objCache.LocationClientID(m_ID))
                Else
                    m_clientId = CInt(objdbfrm.GetValue(String.Format("SELECT clientId FROM locations WHERE LocationId = {0} LIMIT 1", m_ID), "-9999"))
                End If

            ' A network device has no client column of its own, so the client is reached through
            ' the device's location.
            Case 5
                Dim sqlString As String = "SELECT clients.clientid FROM networkdevices" & NewLine &
                                          "JOIN locations" & NewLine &
                                          "  ON locations.locationId = networkDevices.LocationId" & NewLine &
                                          "JOIN clients" & NewLine &
                                          "  ON clients.clientId = locations.clientId" & NewLine &
                                          "WHERE networkDevices.deviceId = {0}" & NewLine &
                                          "LIMIT 1"
                sqlString = String.Format(sqlString, m_ID)

                m_clientId = CInt(objdbfrm.GetValue(sqlString, "-9999"))

            Case 17 ' Entry in the Form(s) table - but Hook Point is not relevant for these objects.

            Case 6
                m_clientId = CInt(objdbfrm.GetValue(String.Format("SELECT clientId FROM tickets WHERE ticketId = {0} LIMIT 1", m_ID), "-9999"))

            Case Else
                ' No default value. If the value was not explicitly set by a Case above, it is not clear we should be using any Extra Data at all
        End Select
    End Sub

    ''' <summary>
    ''' Returns True when the user has userSec rows for at least one computer in the group. Example:
    ''' GetValues yields {"3","8"}, which joins to "3,8" and splits to [3, 8]; a groupId of 8
    ''' returns True and a groupId of 5 returns False.
    ''' </summary>
    Private Function UserHasAccessToAComputerInGroup(ByVal userId As Integer, ByVal groupId As Integer, ByVal adb As db) As Boolean
        Dim result As Boolean = False
        Dim sqlQuery As String = "SELECT DISTINCT groupId " & NewLine &
                                 "FROM subGroupWChildren" & NewLine &
                                 "JOIN userSec" & NewLine &
                                 "  ON subGroupWChildren.computerId = userSec.computerId " & NewLine &
                                 "WHERE userSec.userId = " & userId
        ' Joining the values into one CSV string allows the single "-9999" comparison below before
        ' the string is split.
        Dim groupIdList As String = String.Join(",", adb.GetValues(sqlQuery).ToArray)

        ' The result is read as a comma-separated list of group ids. No rows gives an empty list,
        ' which gives False.
        If groupIdList <> "-9999" Then
            Dim groupIds As Integer() = groupIdList.Split({","c}, System.StringSplitOptions.RemoveEmptyEntries).Select(Function(s) CInt(s)).ToArray
            If groupIds.Contains(groupId) Then
                result = True
            End If
        End If

        Return result
    End Function

#End Region

#Region "Load data"
    ''' <summary>
    ''' The parent form is only known once the control is sited. Hooking its FormClosing here lets
    ''' unsaved edits prompt before the window closes.
    ''' </summary>
    Private Sub ucExtraDataFields_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Me.ParentForm IsNot Nothing Then AddHandler Me.ParentForm.FormClosing, AddressOf ParentForm_FormClosing

        LoadData()
    End Sub

    ''' <summary>
    ''' Public wrapper for loading interface objects related to this instance of the Extra Data UI object. (Intended for use on initial set up and refresh / updating.)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadData()
        ' Re-entrancy guard. The flag is cleared when the load finishes.
        If m_Loading Then Return
        ' A negative id disables every child control and skips the rebuild, so tabs from an
        ' earlier load stay visible but inert.
        m_Loading = True
        If m_ID < 0 Then
            For Each c As Control In Me.Controls
                c.Enabled = False
            Next
        Else
            For Each c As Control In Me.Controls
                c.Enabled = True
            Next
            ' Pending edits come from the previous object. Either the user saves them now or they
            ' are dropped below, because the rebuild replaces the controls that hold them.
            If changedFieldIds.Count > 0 Then
                If MsgBox("Would you like to save the changes before proceeding?", MsgBoxStyle.YesNo, "Save Changes?") = MsgBoxResult.Yes Then
                    ' The edits belong to the object the controls were built for, even after
                    ' InstanceId has moved on.
                    Dim newId As Integer = m_ID
                    m_ID = m_LoadedID
                    btnSave.PerformClick()
                    m_ID = newId
                End If
                ' This runs for both answers, so answering No discards the edits.
                changedFieldIds.Clear()
                btnSave.Enabled = False
            End If
            If m_DB IsNot Nothing Then
                ' The tab control is hidden while pages are cleared and rebuilt, so partly built
                ' pages are never drawn.
                tcMain.Visible = False
                tcMain.TabPages.Clear()
                CreateExtraFieldGroups(tcMain, m_ID, m_FormID, m_DB)
                ' Records which object the new controls belong to. The save-on-switch path above
                ' needs it the next time InstanceId changes.
                m_LoadedID = m_ID
                tcMain.Visible = True
            End If
        End If
        m_Loading = False
    End Sub

    ''' <summary>
    ''' Fills the shared m_IgniteGuids set. It returns at once under TCExtraDefaults, so in that
    ''' context the set stays empty and all fields are shown. Failures, including a missing parent,
    ''' are caught and logged.
    ''' </summary>
    Private Sub LoadIgniteGuids(ByVal objDb As db)
        'Only allow showing the igniteGUIDS in edit mode
        Try
            Dim sql As String = "Select GUID From IgniteGUIDS"
            If Me.Parent.Parent IsNot Nothing AndAlso Me.Parent.Parent.Name = "TCExtraDefaults" Then Return
            Using dsIgnite As DataSet = objDb.ExecuteDataTable(sql)
                If dsIgnite IsNot Nothing AndAlso dsIgnite.Tables.Count > 0 AndAlso dsIgnite.Tables(0).Rows.Count > 0 Then
                    For Each row As DataRow In dsIgnite.Tables(0).Rows
                        m_IgniteGuids.Add(row(0).ToString, row(0).ToString)
                    Next
                End If
            End Using
        Catch ex As Exception
            LogEvent("Error getting ignite guids:" & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The checkbox's Tag holds the textbox built in AddTextBox. Toggling ignores the Checked value
    ''' and simply flips the mask, so the two stay in step only while nothing else changes
    ''' PasswordChar.
    ''' </summary>
    Private Sub ToggleHidePass(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim cbox As CheckBox = sender
        Dim txtbox As TextBox = cbox.Tag
        If txtbox.PasswordChar <> Chr(0) Then
            ' Treat chrw(0) as normal text.
            txtbox.PasswordChar = Chr(0)
        Else
            txtbox.PasswordChar = "*"
        End If
    End Sub
    ''' <summary>
    ''' allowEdit is ByRef. Clearing it at the end of the password branch also clears the caller's
    ''' flag, and the caller then omits the delete button for that row.
    ''' </summary>
    Private Sub AddTextBox(ByRef p As Panel, ByVal rowData As DataRow, ByRef allowEdit As Boolean)
        Dim l As New Label()
        p.Controls.Add(l)
        ' Each BringToFront sets the z-order that WinForms docking follows. The label and splitter
        ' therefore stack from the left, and the textbox, brought to front last at the end of this
        ' method, fills the remaining width.
        l.BringToFront()
        l.Dock = DockStyle.Left
        l.TextAlign = ContentAlignment.MiddleLeft
        l.Text = rowData("name").ToString.Trim
        l.Width = 170

        Dim spl As New Splitter
        p.Controls.Add(spl)
        spl.BringToFront()
        spl.Dock = DockStyle.Left
        spl.Width = 2

        Dim t As TextBox
        t = New TextBox()
        t.Dock = DockStyle.Fill
        p.Controls.Add(t)
        ' Password fields start masked. The enabled state needs both the caller's edit right and
        ' ViewAdditionalInfoPassword for the resolved client.
        If rowData("IsPassword") Then
            t.PasswordChar = "*"

            'If allowEdit is already turned off it means the user does not have permission to edit Info Tab fields
            t.Enabled = (allowEdit And g_Permissions.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.ViewAdditionalInfoPassword, Me.ClientId))
            Dim allowSystemPasswordDisplay As Boolean = False 'initialize to secure value

            ' Form code 7 has no client, so whether passwords may be shown depends on the user
            ' reaching at least one computer in the group, with m_ID used as the group id.
            If m_FormID <> 7 Then
                'Does the user have permission to view the specified object Info tab Password fields?
                allowSystemPasswordDisplay = (g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.ViewDevicePasswords) OrElse g_Permissions.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.ViewLocationPasswords, Me.ClientId))
            Else
                'This is a computer group so let's see if the person has access to at least one computer in that group
                allowSystemPasswordDisplay = Me.UserHasAccessToAComputerInGroup(g_Permissions.User.UserID, m_ID, m_DB)
            End If

            If allowSystemPasswordDisplay Then
                Dim CheckBox1 As New CheckBox
                ' Starts checked because the textbox starts masked. Each click flips the mask
                ' through ToggleHidePass.
                CheckBox1.Checked = True
                CheckBox1.Text = "Hide"

                CheckBox1.Dock = DockStyle.Right
                CheckBox1.Tag = t
                CheckBox1.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
                CheckBox1.AutoSize = True
                p.Controls.Add(CheckBox1)
                AddHandler CheckBox1.CheckedChanged, AddressOf ToggleHidePass
            End If

            ' A password field is editable only when the user has both the view and the edit
            ' password permissions for the client.
            If Not (g_Permissions.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.ViewAdditionalInfoPassword, Me.ClientId) And _
                    g_Permissions.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.EditAdditionalInfoPassword, Me.ClientId)) Then
                allowEdit = False
            End If

        End If


        t.BringToFront()
        ' The field id travels in Tag as a string. SaveExtraFieldCheck turns it back into an
        ' integer to mark the field dirty.
        t.Tag = rowData("id").ToString()
        t.Multiline = False
        t.ScrollBars = ScrollBars.None
        t.AcceptsTab = True
        t.MaxLength = 1000000


        Dim tText As New ToolTip


        ' Fill can be "options|tooltip|style". For a textbox only the tooltip and style parts are
        ' used. Example: "x|Enter serial|1" gives the tooltip "Enter serial" and a bold red label,
        ' and a style of "2" gives a bold label only. A Fill with no pipe is used whole as the
        ' tooltip.
        If rowData.IsNull("Fill") = False Then
            If rowData("Fill").ToString.Contains("|") Then
                Dim strToolTipInfo() As String = rowData("Fill").ToString.Split({"|"c})
                tText.SetToolTip(t, strToolTipInfo(1))
                If strToolTipInfo.Length > 2 Then

                    If strToolTipInfo(2) = "1" Then
                        l.Font = New Font(l.Font, FontStyle.Bold)
                        l.ForeColor = Color.Red
                    ElseIf strToolTipInfo(2) = "2" Then
                        l.Font = New Font(l.Font, FontStyle.Bold)
                    End If
                End If
            Else
                tText.SetToolTip(t, rowData("Fill").ToString)
            End If
        End If

        ' The stored value is loaded before any change handler is attached, so filling the box
        ' does not mark the field dirty.
        If rowData.IsNull("value") = False Then
            t.Text = rowData("value").ToString.Trim()
        End If
        ' Registers the control so save, delete and default display can find it by field id. A
        ' repeated id makes Add throw, and the per-row catch in CreateExtraFieldGroups logs that
        ' row.
        FieldsToControlsDict.Add(CInt(rowData("id")), t)

        ' Editable boxes mark the field dirty on any text change. Read-only boxes block keystrokes
        ' in PreventTextboxChange but still allow the double-click viewer.
        If allowEdit Then
            AddHandler t.TextChanged, AddressOf SaveExtraFieldCheck
        Else
            AddHandler t.KeyDown, AddressOf PreventTextboxChange
        End If
        AddHandler t.DoubleClick, AddressOf ExtraFields_DoubleClick
    End Sub

    Private Sub AddCheckBox(ByRef p As Panel, ByVal rowData As DataRow, ByVal allowEdit As Boolean)

        Dim c As New CheckBox()
        Dim tText As New ToolTip

        p.Controls.Add(c)
        c.Dock = DockStyle.Fill
        c.Width = 170
        ' Tag keeps the raw id value rather than a string. SaveExtraFieldCheck's CInt accepts
        ' either form.
        c.Tag = rowData("id")
        c.Text = rowData("name").ToString.Trim
        ' A numeric value is checked when it is nonzero. Text is checked only when it is "checked"
        ' in any case. Example: "0" is unchecked, "1" is checked and "Checked " is checked.
        If rowData.IsNull("value") = False Then
            If IsNumeric(rowData("value")) Then
                c.Checked = CInt(rowData("value")) <> 0
            ElseIf rowData("value").ToString.Trim.ToLower = "checked" Then
                c.Checked = True
            Else
                c.Checked = False
            End If
        Else
            c.Checked = False
        End If
        ' A numeric value is then applied again as a CheckState: 0 is unchecked, 1 checked and 2
        ' indeterminate. A number outside 0 to 2 is rejected by the CheckState setter, and that
        ' row is logged by the per-row catch before the control is registered.
        If rowData.IsNull("value") = False AndAlso IsNumeric(rowData("value")) Then
            c.CheckState = CInt(rowData("value"))
        ElseIf rowData.IsNull("value") Then
            c.Checked = False
        End If
        If rowData.IsNull("Fill") = False Then
            If rowData("Fill").ToString.Contains("|") Then
                Dim strToolTipInfo() As String = rowData("Fill").ToString.Split({"|"c})
                tText.SetToolTip(c, strToolTipInfo(1))
                If strToolTipInfo.Length > 2 Then
                    If strToolTipInfo(2) = "1" Then
                        c.Font = New Font(c.Font, FontStyle.Bold)
                        c.ForeColor = Color.Red
                    ElseIf strToolTipInfo(2) = "2" Then
                        c.Font = New Font(c.Font, FontStyle.Bold)
                    End If
                End If
            Else
                tText.SetToolTip(c, rowData("Fill").ToString)
            End If
        End If
        FieldsToControlsDict.Add(CInt(rowData("id")), c)
        ' Read-only checkboxes get a handler that flips every click back, because a CheckBox has
        ' no read-only mode.
        If allowEdit Then
            AddHandler c.CheckedChanged, AddressOf SaveExtraFieldCheck
        Else
            AddHandler c.CheckedChanged, AddressOf PreventCheckBoxChange
        End If

    End Sub

    ''' <summary>
    ''' Builds a dropdown list from Fill. "A~B~C" gives fixed items, "~&lt;sql&gt;" fills the list
    ''' from a query, and an optional "|tooltip|style" suffix works as in AddTextBox.
    ''' </summary>
    Private Sub AddDropDown(ByRef p As Panel, ByVal rowData As DataRow, ByVal allowEdit As Boolean, ByVal objDB As db)
        'Combo Boxes
        Dim l As New Label()
        Dim t As New ComboBox()
        Dim tText As New ToolTip
        p.Controls.Add(l)
        l.BringToFront()
        l.Dock = DockStyle.Left
        l.TextAlign = ContentAlignment.MiddleLeft
        l.Text = rowData("name").ToString.Trim
        l.Width = 170

        Dim spl As New Splitter
        p.Controls.Add(spl)
        spl.BringToFront()
        spl.Dock = DockStyle.Left
        spl.Width = 2

        p.Controls.Add(t)
        With t
            .Dock = DockStyle.Fill
            .DropDownStyle = ComboBoxStyle.DropDownList
            .BringToFront()
            .Tag = rowData("id").ToString()
            .Width = 150
        End With

        ' With no Fill, strVal keeps a single element and the length check below leaves the list
        ' empty.
        Dim strVal() As String = {""}

        If rowData.IsNull("Fill") = False Then
            Dim strTemp() As String
            ' With a pipe, only the part before the first pipe holds the options. The second part
            ' is the tooltip and the third, if present, is the label style.
            If rowData("Fill").ToString.Contains("|") Then
                strTemp = rowData("Fill").ToString.Split({"|"c})
                strVal = strTemp(0).Split({"~"c})
                If tText IsNot Nothing Then
                    tText.SetToolTip(t, strTemp(1))

                End If
                If strTemp.Length > 2 Then
                    If strTemp(2) = "1" Then
                        l.Font = New Font(l.Font, FontStyle.Bold)
                        l.ForeColor = Color.Red
                    ElseIf strTemp(2) = "2" Then
                        l.Font = New Font(l.Font, FontStyle.Bold)
                    End If

                End If
            Else
                strVal = rowData("Fill").ToString.Split({"~"c})

            End If
        End If

        ' At least two elements are needed. A single option without "~" produces an empty list.
        ' Example: "Low~Medium~High" adds three items.
        If strVal.Length > 1 Then
            If strVal(0).Length > 0 Then
                For i As Integer = 0 To strVal.Length - 1
                    t.Items.Add(strVal(i))
                Next
            Else
                ' An empty first element means the second element is a query. Any % variables in
                ' it are replaced from GetEDFVariables before it runs.
                If strVal(1).Contains("%") Then
                    Dim ht As Hashtable = GetEDFVariables(CInt(rowData("form")), objDB)
                    strVal(1) = ReplaceVariables(strVal(1), ht)
                End If
                ' This exact query text is served from objCache.AlertTemplatelist instead of the
                ' database. The comparison ignores case and surrounding spaces.
                If strVal(1).ToLower().Trim() = "Select Convert(Concat(Name,CHAR(0),AlertActionID) Using UTF8) From AlertTemplate".ToLower().Trim() Then
                    t.Items.AddRange(objCache.AlertTemplatelist.ToArray)
                Else
                    t.Items.AddRange(objDB.GetValues(strVal(1)).ToArray)
                End If

            End If
        End If

        If rowData.IsNull("value") = False Then
            ' Items that contain Chr(0) are "name<NUL>id" pairs, as produced by the CHAR(0)
            ' concatenation in the alert template query. A numeric stored value is then the id,
            ' and FindInCombo turns it into an index (-1 when it is not found).
            If t.Items.Count > 0 AndAlso IsNumeric(rowData("value")) AndAlso t.Items(0).ToString.Contains(Chr(0)) Then
                t.SelectedIndex = FindInCombo(t, CInt(rowData("value")), -1)
            Else
                Dim dropListIndex As Integer = 0

                ' Plain items match the stored value by exact text. The loop does not stop at a
                ' match, so with duplicate items the last match is selected.
                For Each dropItem As String In t.Items
                    If dropItem = rowData("value").ToString Then
                        t.SelectedIndex = dropListIndex
                    End If
                    dropListIndex += 1
                Next
            End If

        Else
            t.Text = ""

        End If

        FieldsToControlsDict.Add(CInt(rowData("id")), t)

        ' A read-only dropdown gets no handler. The user can still change the selection, but it is
        ' never marked dirty and so is never saved.
        If allowEdit Then
            AddHandler t.SelectedIndexChanged, AddressOf SaveExtraFieldCheck
        End If
    End Sub

    ''' <summary>
    ''' Collects replacement variables for dropdown queries by calling LoadVariables for several
    ''' scopes. The third argument selects the scope, as LoadVariables defines it. It always uses
    ''' the instance id from ID, not the parameter. It then walks up from the object to its location
    ''' and client, so a variable name set in more than one scope takes whatever value LoadVariables
    ''' leaves last.
    ''' </summary>
    Private Function GetEDFVariables(ByVal intForm As Integer, ByVal objDB As db) As Hashtable
        Dim ht As New Hashtable
        Dim tid As Integer
        LoadVariables(ht, ID, 7, objDB.Conn, "%")
        LoadVariables(ht, g_Permissions.User.UserID, 17, objDB.Conn, "%")

        Select Case intForm
            Case 1, 4
                LoadVariables(ht, ID, 1, objDB.Conn, "%")
                LoadVariables(ht, ID, 8, objDB.Conn, "%")

                LoadVariables(ht, getLocationID(ID, objDB), 3, objDB.Conn, "%")
                LoadVariables(ht, getClientID(ID, objDB), 2, objDB.Conn, "%")
            Case 2
                LoadVariables(ht, ID, 3, objDB.Conn, "%")
                LoadVariables(ht, CInt(objCache.LocationClientID(ID)), 2, objDB.Conn, "%")
            Case 3
                LoadVariables(ht, ID, 2, objDB.Conn, "%")
            Case 5
                LoadVariables(ht, ID, 9, objDB.Conn, "%")
                tid = CInt(objDB.GetValue("Select ComputerID From NetworkDevices Where DeviceID=" & ID, "-9999"))
                LoadVariables(ht, tid, 1, objDB.Conn, "%")
                LoadVariables(ht, getLocationID(tid, objDB), 3, objDB.Conn, "%")
                LoadVariables(ht, getClientID(tid, objDB), 2, objDB.Conn, "%")
            Case 6
                ' A ticket linked to a computer takes the computer, location and client variables.
                ' Otherwise it falls back to the ticket's client alone.
                tid = CInt(objDB.GetValue("Select ComputerID From Tickets Where TicketID=" & ID, "-9999"))
                If tid > 0 Then
                    LoadVariables(ht, tid, 1, objDB.Conn, "%")
                    LoadVariables(ht, getLocationID(tid, objDB), 3, objDB.Conn, "%")
                    LoadVariables(ht, getClientID(tid, objDB), 2, objDB.Conn, "%")
                Else
                    tid = CInt(objDB.GetValue("Select ClientID From Tickets Where TicketID=" & ID, "-9999"))
                    LoadVariables(ht, tid, 2, objDB.Conn, "%")
                End If

        End Select
        Return ht
    End Function

    ''' <summary>
    ''' Rebuilds the tab pages for one object. Per-row failures are logged and that row is skipped,
    ''' and a failure in the setup is logged once. The early Exit Sub comes before SuspendLayout, so
    ''' skipping ResumeLayout in that case leaves nothing suspended.
    ''' </summary>
    Private Sub CreateExtraFieldGroups(ByVal tabMain As TabControl, ByVal ID As Integer, ByVal intForm As Integer, ByVal objDB As db)
        Try

            If ID < 0 Then Exit Sub

            tabMain.SuspendLayout()

            ' A non-empty tab name is required before the shared GUID set is loaded. An empty
            ' result leaves the set at zero, so the query runs again on each load.
            If m_IgniteGuids.Count = 0 AndAlso tabMain.Name <> "" Then
                LoadIgniteGuids(objDB)
            End If

            ' The LEFT JOIN keeps every field of the form and adds up to two data rows per field:
            ' one for this instance and one for instance 0, the system default. dataId is 0 both
            ' for the default row and when no data exists.
            objDB.SQLString = String.Format("SELECT extrafield.ID," & NewLine &
                            "    IFNULL(extraFieldData.ID, 0) as 'dataId'," & NewLine &
                            "    extrafield.Form," & NewLine &
                            "    extrafield.NAME," & NewLine &
                            "    extrafieldData.value," & NewLine &
                            "    extrafield.`Sort`," & NewLine &
                            "    extrafield.FType," & NewLine &
                            "    extrafield.Section," & NewLine &
                            "    extrafield.UnEditable," & NewLine &
                            "    extrafield.IsPassword," & NewLine &
                            "    extrafield.IsEncrypted," & NewLine &
                            "    extrafield.IsHidden," & NewLine &
                            "    extrafield.IsRestricted," & NewLine &
                            "    extrafield.ViewPermissions," & NewLine &
                            "    extrafield.EditPermissions," & NewLine &
                            "    extrafield.Fill," & NewLine &
                            "    IFNULL(extrafielddata.ExtraFieldID, 0) as 'ExtraFieldId'," & NewLine &
                            "    extrafield.LTGuid" & NewLine &
                            "FROM extrafield" & NewLine &
                            "LEFT JOIN extrafielddata ON extrafield.id = extrafielddata.extrafieldid" & NewLine &
                            "    AND extrafieldData.ID in ({0}, 0)" & NewLine &
                            "    WHERE extrafield.Form = {1}" & NewLine &
                            "ORDER BY Section," & NewLine &
                            "    `SORT` ASC," & NewLine &
                            "    NAME ASC" & NewLine,
                            ID, intForm)

            Dim ds As DataSet = objDB.ExecuteDataTable(objDB.SQLString)
            Dim sPanelName As String = ""
            'Create Tab Page
            Dim relevantExtraFieldIds = From r As DataRow In ds.Tables(0).Rows
                                        Where CInt(r("dataId")) <> 0
                                        Select CInt(r("ExtraFieldId"))


            ' Drops the default row of any field that also has an instance row. Example with ID
            ' 42: field 5 has rows for 42 and 0 and keeps the 42 row; field 6 has only a 0 row and
            ' shows the default; field 7 has no data and keeps one row with a null value. When ID
            ' is 0, every field shows its default.
            Dim rowData As DataRow() = (From r As DataRow In ds.Tables(0).Rows
                                        Where Not (relevantExtraFieldIds.Contains(CInt(r("ExtraFieldId"))) AndAlso CInt(r("dataId")) = 0)).ToArray


            'Add Data
            Dim panelTab As TabPage
            Dim p As Panel

            ' The old controls went with the cleared tab pages, so the lookup is rebuilt from
            ' scratch.
            FieldsToControlsDict.Clear()
            For Each r As DataRow In rowData
                Try
                    ' Hidden fields and fields whose GUID is in m_IgniteGuids are skipped, except
                    ' under TCExtraDefaults where every field is listed.
                    If Me.Parent.Parent IsNot Nothing AndAlso Me.Parent.Parent.Name <> "TCExtraDefaults" Then 'Show Ignite Hidden Only from Default Tab in Edit Mode
                        If m_IgniteGuids.ContainsKey(r("LTGuid").ToString) OrElse CBool(r("IsHidden")) Then
                            'Ignore Ignite Managed EDF
                            Continue For
                        End If
                    End If
                    Dim intDefaultEditable As Boolean = True

                    ' Restricted fields for non-superadmins are visible only when the user's
                    ' classes overlap ViewPermissions. They are editable only when the classes
                    ' also overlap EditPermissions. Example: classes "2,5" against view "5,9" are
                    ' visible, but against edit "9" the field is read-only.
                    If g_Permissions.SuperAdmin = False AndAlso CBool(r("IsRestricted")) Then


                        Dim intUserPerms = From s As String In EvvaLinCommon.SqlHelper.IntegerListToCSV(g_Permissions.User.UserClasses).Split({","c}, StringSplitOptions.RemoveEmptyEntries)
                                           Select s.Trim()
                        Dim intEDFViewPerms = From s As String In r("ViewPermissions").ToString().Split({","c}, StringSplitOptions.RemoveEmptyEntries)
                                              Select s.Trim()
                        Dim hasView As Boolean = intUserPerms.Intersect(intEDFViewPerms).Any
                        If hasView = False Then
                            Continue For
                        End If


                        Dim intEDFEditPerms = From s As String In r("EditPermissions").ToString().Split({","c}, StringSplitOptions.RemoveEmptyEntries)
                                              Select s.Trim()
                        intDefaultEditable = intUserPerms.Intersect(intEDFEditPerms).Any

                    End If

                    ' UnEditable overrides every permission, superadmins included.
                    If CBool(r("UnEditable")) Then
                        intDefaultEditable = False
                    End If

                    ' A blank section lands on a tab named "Default". btnClearTab_Click maps that
                    ' tab name back to an empty section when deleting.
                    sPanelName = r("section").ToString.Trim
                    If sPanelName = "" Then
                        sPanelName = "Default"
                    End If

                    ' Tabs are found by Name. The first field of a section creates its tab, and
                    ' later fields reuse it.
                    If tabMain.TabPages.ContainsKey(sPanelName) Then
                        panelTab = tabMain.TabPages(sPanelName)
                    Else
                        panelTab = New TabPage(sPanelName) With {.Name = sPanelName, .Text = sPanelName}
                        panelTab.Padding = New Padding(2)
                        ' The tab's list of field ids lets btnClearTab_Click take that tab's
                        ' fields out of the dirty set.
                        panelTab.Tag = New List(Of Integer)()
                        panelTab.AutoScroll = True
                        tabMain.Controls.Add(panelTab)
                    End If

                    CType(panelTab.Tag, List(Of Integer)).Add(CInt(r("id")))
                    ' Encrypted values are decrypted in the row before any control reads them.
                    ' Recording the id makes btnSave_Click encrypt the edited value again.
                    If CBool(r("IsEncrypted")) Then
                        encryptedFieldIds.Add(CInt(r("id")))
                        If Not r.IsNull("value") Then
                            r("value") = EvvaLinHash.Decrypt(r("value").ToString(), "", "<encryption-passphrase>")
                        End If
                    End If

                    'Create Panel and docking
                    p = New Panel()
                    ' Each row panel is 25 pixels high and docked to the top. Bringing each new
                    ' panel to the front docks it after the earlier ones, so rows appear top to
                    ' bottom in query order: section, sort, then name.
                    panelTab.Controls.Add(p)

                    With p
                        .Height = 25
                        .Dock = DockStyle.Top
                        .DockPadding.All = 2
                        .BringToFront()
                    End With

                    'Create Extra Data Field
                    Dim typeParseSuccess As Boolean
                    Dim myType As EDFType = Nothing
                    ' Enum.TryParse accepts an enum name or a number. A number that names no
                    ' member passes the parse but matches no case below, which leaves an empty
                    ' panel with only the delete button.
                    typeParseSuccess = System.Enum.TryParse(r("FType").ToString(), myType)
                    If Not typeParseSuccess Then
                        LogEvent(String.Format("Could not parse FType ({0}) while populating EDF page - defaulting to TextBox", r("FType").ToString()))
                        myType = EDFType.Textbox
                    End If
                    Select Case myType
                        Case EDFType.Textbox
                            AddTextBox(p, r, intDefaultEditable)
                        Case EDFType.Checkbox
                            AddCheckBox(p, r, intDefaultEditable)
                        Case EDFType.Dropdown
                            AddDropDown(p, r, intDefaultEditable, objDB)
                    End Select

                    'Delete Button
                    If intDefaultEditable Then
                        ' Only editable fields get a delete button. This includes password fields
                        ' whose editability AddTextBox revoked through its ByRef flag.
                        Dim b As New Button
                        b.Text = "x"
                        b.Width = 19
                        b.FlatStyle = FlatStyle.Standard
                        b.Dock = DockStyle.Right
                        b.TextAlign = ContentAlignment.TopRight

                        ' The button's Tag carries the field id that deleteExtraFieldData removes
                        ' and then shows the default for.
                        b.Tag = CInt(r("id"))
                        With b

                            m_ToolTip.SetToolTip(b, "Click to remove this value and use the system wide default value." & NewLine &
                                                    "After deleting the value reload the Info Tab to see the default values populate.")
                            AddHandler b.Click, AddressOf deleteExtraFieldData
                            AddHandler b.MouseEnter, AddressOf Delete_MouseEnter
                            AddHandler b.MouseLeave, AddressOf Delete_MouseLeave

                        End With
                        p.Controls.Add(b)
                    End If

                Catch ex As Exception
                    ' One bad field is logged and skipped while the remaining rows are still
                    ' built. Controls it had already added stay in its panel.
                    LogEvent("Error creating EDF user control for extrafield.id:" & r("id").ToString)
                End Try
            Next r

        Catch ex As Exception
            LogEvent("Error creating EDF user controls for form.id:" & ID.ToString)
        End Try
        ' ResumeLayout is outside the Try, so layout resumes even after a setup failure.
        tabMain.ResumeLayout()
    End Sub

#End Region

#Region "Save data (user changes)"

    ''' <summary>
    ''' Deletes the ExtraFieldData for a given field value for this instance of the object. In the UI, re-sets the control for that field to the system default value.
    ''' </summary>
    ''' <param name="Sender">Should be a button tagged with the extraFieldId (and positioned immediately adjacent to the control that usually holds the extra field's value)</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub deleteExtraFieldData(ByVal Sender As Object, ByVal e As EventArgs)
        ' The confirmation comes before the permission check, so a user without rights is asked
        ' first and then shown the denial.
        If Not (TypeOf Sender Is Button) Then Return

        Dim yesOrNo As DialogResult
        yesOrNo = MessageBox.Show("Remove this value and reset it to system-wide default?", "Reset to default value?", MessageBoxButtons.OKCancel)
        If yesOrNo <> System.Windows.Forms.DialogResult.OK Then Return

        Dim btn As Button = DirectCast(Sender, Button)
        ' A missing tag gives 0. DisplayDefaultValue_ForField then finds no control, and the
        ' DELETE matches no row unless a field with id 0 exists.
        Dim extraFieldId As Integer = IIf(btn.Tag Is Nothing, 0, btn.Tag)

        'Do they have delete EDF permission?
        If Not UserHasPermission("Delete") Then
            ' UserHasPermission has already shown the denial message.
            Return
        End If

        ' The control is reset to the default before the row is deleted. If the delete fails, the
        ' message box reports it, but the control keeps showing the default.
        Me.DisplayDefaultValue_ForField(extraFieldId)

        'Delete the value from the DB
        Try

            ' Only this instance's row is removed, so the field falls back to its instance-0
            ' default. The control command is queued only when a row was actually deleted.
            If objdbfrm.Execute("delete from extrafielddata where ExtraFieldID=" & extraFieldId & " and ID=" & m_ID & " limit 1;") > 0 Then
                objdbfrm.Execute("INSERT IGNORE dbaseagentcontrol (Command,Parameters) Values(13,'')")
            End If
        Catch ex As Exception
            LogEvent("Error deleting EDF value for extrafield.id:" & extraFieldId.ToString & " " & ex.Message)
            MsgBox("The value could not be removed: " & ex.Message, MsgBoxStyle.Exclamation, "Reset to default value")
        End Try

    End Sub

    ''' <summary>
    ''' Display the default value (from ExtraFieldData) or blank (if no fieldData in ExtraFieldData) for the appropriate control (symbolized by the fieldId that is provided.)
    ''' </summary>
    ''' <param name="fieldId"></param>
    ''' <remarks></remarks>
    Private Sub DisplayDefaultValue_ForField(ByVal fieldId As Integer)
        ' Any failure is swallowed, leaving the control as it was.
        Try
            Dim defaultValue As String = ""
            Dim theControl As Control = Nothing

            ' Field id 0 skips the lookup and blanks the control.
            If fieldId <> 0 Then
                ' Instance id 0 holds the system-wide default. A result equal to missingValue,
                ' or ReadEDF's "-9999", means no default exists, and the control is blanked.
                defaultValue = ExtraDataFields.ReadEDF(objdbfrm, fieldId, 0)
                If defaultValue = missingValue OrElse defaultValue = "-9999" Then
                    defaultValue = ""
                End If
            End If

            ' Setting the value fires the change handler, which marks the field dirty and may
            ' enable save. The removal just after undoes that, because the shown default matches
            ' what is now stored.
            If Me.FieldsToControlsDict.TryGetValue(fieldId, theControl) Then
                If TypeOf theControl Is TextBox Then
                    DirectCast(theControl, TextBox).Text = defaultValue

                ElseIf TypeOf theControl Is ComboBox Then
                    Dim cb As ComboBox = DirectCast(theControl, ComboBox)
                    ' Uses the same "name<NUL>id" convention as AddDropDown, so a numeric default
                    ' selects by id.
                    If cb.Items.Count > 0 AndAlso IsNumeric(defaultValue) AndAlso cb.Items(0).ToString.Contains(Chr(0)) Then
                        cb.SelectedIndex = FindInCombo(cb, CInt(defaultValue), -1)
                    Else
                        cb.SelectedItem = defaultValue
                    End If

                Else  ' must be a CheckBox
                    ' Example: "1" gives checked, "0" unchecked, "True" checked, and "yes"
                    ' unchecked, because TryParse fails and leaves False.
                    Dim boolChecked As Boolean = False
                    ' Numeric defaults such as "1" are read as numbers; otherwise Boolean.TryParse
                    ' accepts only "True" or "False" in any case.
                    If IsNumeric(defaultValue) Then
                        boolChecked = CInt(defaultValue) <> 0
                    Else
                        Boolean.TryParse(defaultValue, boolChecked)
                    End If
                    DirectCast(theControl, CheckBox).Checked = boolChecked
                End If

                ' The current state is synonymous with the default value for the field
                Me.changedFieldIds.Remove(fieldId)
                ' The save button stays enabled while other fields are still dirty.
                If Me.changedFieldIds.Count = 0 Then
                    'Disable save button
                    btnSave.Enabled = False
                End If

            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Removes all the extra field data entries from the objectId for this instance of the form. (Reloads the data for the selected tab when done.)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearAll.Click
        ' Deletes every instance value for fields of this form, then rebuilds the tabs so defaults
        ' show.
        Try

            If Not UserHasPermission("Delete") Then
                Return
            End If

            ' The cancel check comes after the permission check, so a user without rights never
            ' sees this prompt.
            If MsgBox("Delete all values?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

            'Delete the fields from extrafielddata table ONLY VERY Specific values

            If objdbfrm.Execute("DELETE FROM extraFieldData WHERE Id = '" & m_ID & "' AND extrafieldid IN (SELECT extrafield.ID FROM extrafield WHERE Form='" & m_FormID & "')") > 0 Then
                ' The reload runs only when rows were deleted.
                objdbfrm.Execute("INSERT IGNORE INTO dbaseagentcontrol (Command,Parameters) Values(13,'')")
                ' The selected index is captured because LoadData clears the pages and rebuilds
                ' them in query order.
                Dim i As Integer = tcMain.SelectedIndex
                ' changedFieldIds is cleared only afterwards, so pending edits still trigger
                ' LoadData's save prompt here.
                LoadData()
                tcMain.SelectTab(i)
            End If

            changedFieldIds.Clear()
            btnSave.Enabled = False
        Catch ex As Exception
            LogEvent("Error deleting EDF values for form.id:" & m_FormID.ToString & " " & ex.Message)
            MsgBox("The values could not be deleted: " & ex.Message, MsgBoxStyle.Exclamation, "Delete all values")
        End Try


    End Sub

    ''' <summary>
    ''' Removes the extra field data entries from the objectId from the current tab for this instance of the form. (Reloads the data for the selected tab when done.)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClearTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearTab.Click
        If Not UserHasPermission("Delete") Then
            Return
        End If
        ' The "Default" tab stands for fields with an empty section, as set in
        ' CreateExtraFieldGroups.
        Dim strSec As String = (IIf(tcMain.SelectedTab.Text = "Default", "", tcMain.SelectedTab.Text)).ToString()

        If MsgBox("Delete all values on this tab?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        ' Deletes this instance's values only for fields of this form in the selected section. The
        ' section name is escaped with MySqlHelper.EscapeString before formatting.
        Dim sqlString As String = "DELETE" & NewLine &
                                  "FROM extrafielddata" & NewLine &
                                  "WHERE ID = '{0}'" & NewLine &
                                  "    AND extrafieldid IN" & NewLine &
                                  "       (SELECT extrafield.ID" & NewLine &
                                  "        FROM extrafield" & NewLine &
                                  "        WHERE Form = '{1}'" & NewLine &
                                  "            AND Section = '{2}')" & NewLine
        sqlString = String.Format(sqlString, m_ID, m_FormID, MySql.Data.MySqlClient.MySqlHelper.EscapeString(strSec))

        'Delete the fields from extrafielddata table ONLY VERY SPECIFIC VALUES
        If objdbfrm.Execute(sqlString) > 0 Then

            ' Each form code gets a display name for audit action 137. Codes with no case write no
            ' audit entry.
            Select Case m_FormID
                Case 1
                    g_Audit.AuditAction(getComputerName(m_ID), 137, m_ID, objdbfrm, "")
                Case 2
                    g_Audit.AuditAction(getLocationName(m_ID, "Not Selected"), 137, m_ID, objdbfrm, "")
                Case 3
                    g_Audit.AuditAction(getClientName(m_ID, "Not Selected"), 137, m_ID, objdbfrm, "")
                Case 4
                    g_Audit.AuditAction("Probe " & m_ID, 137, m_ID, objdbfrm, "")
                Case 5
                    g_Audit.AuditAction("Device " & m_ID, 137, m_ID, objdbfrm, "")
                Case 6
                    g_Audit.AuditAction("Ticket#" & m_ID, 137, m_ID, objdbfrm, "")
                Case 7
                    g_Audit.AuditAction("Group " & m_ID, 137, m_ID, objdbfrm, "")
                Case 13
                    g_Audit.AuditAction("Contact " & m_ID, 137, m_ID, objdbfrm, "")
                Case 17
                    g_Audit.AuditAction("Services " & m_ID, 137, m_ID, objdbfrm, "")
            End Select

            objdbfrm.Execute("INSERT IGNORE INTO dbaseagentcontrol (Command,Parameters) Values(13,'')")
            Dim i As Integer = tcMain.SelectedIndex

            ' The cleared tab's field ids are taken out of the dirty set before reloading, so
            ' LoadData asks only about edits on other tabs.
            For Each fieldId As Integer In CType(tcMain.SelectedTab.Tag, List(Of Integer))
                changedFieldIds.Remove(fieldId)
            Next

            If changedFieldIds.Count = 0 Then
                btnSave.Enabled = False
            End If

            LoadData()
            tcMain.SelectTab(i)
        End If

    End Sub

    ''' <summary>
    ''' Allows other modules to trigger a data-save of the Extra Data UI object.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Save()
        ' Runs through the click handler, so the permission check and the dirty-set logic apply
        ' exactly as for a user click.
        btnSave.PerformClick()
    End Sub

    ''' <summary>
    ''' Returns true if the user has permission to perform the operation for the current form type.
    ''' </summary>
    ''' <param name="operation"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UserHasPermission(ByVal operation As String) As Boolean
        ' Checks one permission per form code and shows the denial with the operation name. Form
        ' codes 4, 5, 17 and any others without a case are always allowed.
        Dim blncontinue As Boolean
        Dim strMsg As String
        Dim hasDeny As Boolean = False
        strMsg = ""
        Select Case m_FormID
            Case 1
                If Not g_Permissions.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.EditInfoTab, m_ID) Then
                    strMsg = "missing Computer Permission: Edit Info"
                    hasDeny = True
                End If
            Case 2
                If Not g_Permissions.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.EditLocation, CInt(objCache.LocationClientID(m_ID))) Then
                    strMsg = "missing Client Permission: Edit Location"
                    hasDeny = True
                End If
            Case 3
                If Not g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.EditClient) Then
                    strMsg = "missing User Permission: Edit Client"
                    hasDeny = True
                End If
            Case 7
                If Not g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.GroupInfoUpdate) Then
                    strMsg = "missing User Permission: Group Info Update"
                    hasDeny = True
                End If
            Case 6
                If Not g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.UpdateTickets) Then
                    strMsg = "missing User Permission: Update Tickets"
                    hasDeny = True
                End If
            Case 13
                If Not g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.EditContact) Then
                    strMsg = "missing User Permission: Edit Contact"
                    hasDeny = True
                End If
        End Select

        ' Example: operation "Save" on form 6 without UpdateTickets shows "Save Denied, missing
        ' User Permission: Update Tickets" and returns False.
        If hasDeny Then
            blncontinue = False
            MsgBox(String.Format("{0} Denied, {1}", operation, strMsg), MsgBoxStyle.Exclamation, "Cannot update Additional Fields")
        Else
            blncontinue = True
        End If

        Return blncontinue
    End Function

    ''' <summary>
    ''' Save changes to the current instance of the Extra Data module to the database.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Writes only fields in changedFieldIds, all as one batch of statements, then audits and
        ' queues the control command. The instance id is m_ID at call time, which LoadData
        ' temporarily sets to the previously loaded object.
        Dim ctrl As Control
        Dim value As String
        Dim dbValuesList As String = ""

        If Not UserHasPermission("Save") Then
            Return
        End If

        ' Construct INSERT Value List string(s) to be used in the actual database call.
        value = ""

        For Each eFieldId As Integer In Me.changedFieldIds
            ' Every dirty id came from a control registered in FieldsToControlsDict during the
            ' current build, since LoadData clears the set before rebuilding.
            ctrl = Me.FieldsToControlsDict(eFieldId)

            If TypeOf ctrl Is TextBox Then
                value = DirectCast(ctrl, TextBox).Text
            ElseIf TypeOf ctrl Is CheckBox Then
                value = If(DirectCast(ctrl, CheckBox).Checked, "1", "0")
            ElseIf TypeOf ctrl Is ComboBox Then
                ' For "name<NUL>id" lists the id is stored, as GetIDFromCombo returns it. Plain
                ' lists store the item text.
                If DirectCast(ctrl, ComboBox).Items(0).ToString().Contains(Chr(0)) Then
                    Dim ddValue As Integer = GetIDFromCombo(DirectCast(ctrl, ComboBox))
                    value = ddValue.ToString()
                Else
                    value = DirectCast(ctrl, ComboBox).Text
                End If
            End If

            ' Encryption happens before CheckString, so the ciphertext itself is what gets escaped
            ' into the SQL literal.
            If encryptedFieldIds.Contains(eFieldId) Then
                value = EvvaLinHash.Encrypt(value, "", "", "<encryption-passphrase>")
            End If

            value = CheckString(value, "", True)


            ' Example: ID 42, field 7 and value abc give "INSERT into extrafielddata (ID,
            ' ExtraFieldID, `Value`) VALUES (42, 7, 'abc') ON DUPLICATE KEY UPDATE ...". An
            ' existing row that collides on a unique key has its Value replaced instead.
            dbValuesList &= String.Format("INSERT into extrafielddata (ID, ExtraFieldID, `Value`) VALUES ({0}, {1}, '{2}') ON DUPLICATE KEY UPDATE `Value`=VALUES(`Value`);{3}", Me.m_ID, eFieldId, value, NewLine)
        Next

        ' With nothing dirty, no statement, audit or control command is issued, but the state
        ' below is still reset.
        If dbValuesList.Length > 0 Then
            'Add the new values to the database.
            objdbfrm.Execute(dbValuesList)

            ' Audit action 104 uses the same display-name mapping per form code as
            ' btnClearTab_Click. Unlisted codes write no audit entry.
            Select Case m_FormID
                Case 1
                    g_Audit.AuditAction(getComputerName(ID), 104, ID, objdbfrm, "")
                Case 2
                    g_Audit.AuditAction(getLocationName(ID, "Not Selected"), 104, ID, objdbfrm, "")
                Case 3
                    g_Audit.AuditAction(getClientName(ID, "Not Selected"), 104, ID, objdbfrm, "")
                Case 4
                    g_Audit.AuditAction("Probe " & ID, 104, ID, objdbfrm, "")
                Case 5
                    g_Audit.AuditAction("Device " & ID, 104, ID, objdbfrm, "")
                Case 6
                    g_Audit.AuditAction("Ticket#" & ID, 104, ID, objdbfrm, "")
                Case 7
                    g_Audit.AuditAction("Group " & ID, 104, ID, objdbfrm, "")
                Case 13
                    g_Audit.AuditAction("Contact " & ID, 104, ID, objdbfrm, "")
                Case 17
                    g_Audit.AuditAction("Services " & ID, 104, ID, objdbfrm, "")

            End Select

            'This is an update.
            objdbfrm.Execute("INSERT IGNORE INTO dbaseagentcontrol (Command,Parameters) Values(13,'')")
        End If

        ' Purge all of the field ids (the state for this instance of the object is no longer dirty)
        changedFieldIds.Clear()

        'Disable save button
        btnSave.Enabled = False
    End Sub

    ''' <summary>
    ''' Refreshes from the database. LoadData first offers to save any pending edits.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        LoadData()
    End Sub

    ''' <summary>
    ''' Only offers to save and never cancels the close. Failures are swallowed so the form still
    ''' closes.
    ''' </summary>
    Private Sub ParentForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Try
            ' AndAlso keeps the prompt from appearing when nothing is dirty.
            If changedFieldIds.Count > 0 AndAlso MsgBox("Would you like to save the changes to the extra data before proceeding?", MsgBoxStyle.YesNo, "Save Changes?") = MsgBoxResult.Yes Then
                btnSave.PerformClick()
            End If
        Catch
        End Try
    End Sub

#End Region

#Region "Field value syncronization (user changes in UI)"

    ''' <summary>
    ''' When a checkbox is changed without edit permission, set its state back.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub PreventCheckBoxChange(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The handler is detached before flipping the value back. Otherwise the flip would raise
        ' CheckedChanged again and undo itself in an endless loop.
        RemoveHandler CType(sender, System.Windows.Forms.CheckBox).CheckedChanged, AddressOf PreventCheckBoxChange
        CType(sender, System.Windows.Forms.CheckBox).Checked = Not CType(sender, System.Windows.Forms.CheckBox).Checked
        AddHandler CType(sender, System.Windows.Forms.CheckBox).CheckedChanged, AddressOf PreventCheckBoxChange
    End Sub

    Private Sub PreventTextboxChange(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Every key is suppressed except Ctrl+A and Ctrl+C, so read-only text can still be
        ' selected and copied.
        If Not ((e.KeyCode = System.Windows.Forms.Keys.A Or e.KeyCode = System.Windows.Forms.Keys.C) And e.Control) Then    'Allow Ctrl+A and Ctrl+C.
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Add the EDF field id to the changedFieldIds set and enable the save button.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SaveExtraFieldCheck(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Used by all three control types. Each stores its field id in Tag, as a string or an
        ' integer that CInt accepts.
        Dim ctrlControl = TryCast(sender, Control)
        If ctrlControl IsNot Nothing Then
            Dim eFieldId = CInt(ctrlControl.Tag)

            ' ExtraDataChanged fires only when a field first becomes dirty. Example: three edits
            ' to field 7 raise it once, and a later edit to field 9 raises it again.
            If Not Me.changedFieldIds.Contains(eFieldId) Then
                Me.changedFieldIds.Add(eFieldId)
                RaiseEvent ExtraDataChanged(sender, Nothing)
                btnSave.Enabled = True
            End If
        End If

    End Sub

#End Region

#Region "Field value display  (updates to the UI display after saving the field data)"

    ''' <summary>
    ''' Display's the field in a text window.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ExtraFields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Chooses a viewer from the content. Masked passwords are ignored, and any failure is
        ' swallowed.
        Try
            Dim tb As TextBox = sender
            If tb.PasswordChar <> Chr(0) OrElse tb.UseSystemPasswordChar Then Return
            ' HTML is tested first, so long HTML still opens as HTML. Each type overwrites a fixed
            ' file name in %TEMP%, replacing the previous content.
            If tb.Text.ToLower.StartsWith("<html") Or tb.Text.ToLower.IndexOf("<!doctype html") > -1 Then
                Dim w As New IO.StreamWriter(Environment.ExpandEnvironmentVariables("%TEMP%\LTExtra.html"), False)
                w.Write(tb.Text)
                w.Close()
                objFrmMain.OpenWindow_Link(Environment.ExpandEnvironmentVariables("%TEMP%\LTExtra.html"), Nothing, False)
            ElseIf tb.Text.ToLower.StartsWith("<?xml") Then
                Dim w As New IO.StreamWriter(Environment.ExpandEnvironmentVariables("%TEMP%\LTExtra.xml"), False)
                w.Write(tb.Text)
                w.Close()
                objFrmMain.OpenWindow_Link(Environment.ExpandEnvironmentVariables("%TEMP%\LTExtra.xml"), Nothing, False)
            ElseIf tb.Text.Length > 300 Then
                Dim w As New IO.StreamWriter(Environment.ExpandEnvironmentVariables("%TEMP%\LTExtra.txt"), False)
                w.Write(tb.Text)
                w.Close()
                objFrmMain.OpenWindow_Link(Environment.ExpandEnvironmentVariables("%TEMP%\LTExtra.txt"), Nothing, False)
            ElseIf tb.Text.ToLower.StartsWith("http://") OrElse tb.Text.ToLower.StartsWith("www.") OrElse tb.Text.ToLower.StartsWith("ftp://") Then
                objFrmMain.OpenWindow_Link(Environment.ExpandEnvironmentVariables(tb.Text), Nothing, False)
            ElseIf tb.Text <> "" Then
                MsgBox(tb.Text)
            End If
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' A Color Event (Changes Mouse over Color to White)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub Delete_MouseEnter(ByVal sender As Object, ByVal e As EventArgs)
        ' The button's parent is the field's row panel, so hovering highlights the whole row that
        ' the delete would reset.
        DirectCast(sender, Button).Parent.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' A Color Event (Change Color back to original)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub Delete_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        ' Restores the row panel to the standard control color when the pointer leaves.
        DirectCast(sender, Button).Parent.BackColor = SystemColors.Control
    End Sub

#End Region

End Class
