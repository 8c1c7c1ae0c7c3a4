''' <summary>
''' A dialog for creating or editing one tray menu record, loaded in the constructor by menu ID,
''' where ID 0 means a new blank record. The Load event calls displayMenu to copy the record into
''' the controls. Choosing an action shows the one matching panel and resizes the form to fit it.
''' The m_Loading flag stops change events raised during construction or filling from enabling Save.
''' Save copies the controls back through saveValues, stores the record, and on success writes the
''' returned ID back so the caller can read it through TrayMenu.
''' </summary>
Public Class frmTrayMenuDialog
    Private m_TrayMenu As modMenus._TrayMenu
    ''' <summary>
    ''' Starts True so that change events raised inside InitializeComponent do not enable the Save
    ''' button.
    ''' </summary>
    Private m_Loading As Boolean = True
    Public Sub New(Optional menuID As Integer = 0)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_TrayMenu = modMenus.getTrayMenu(menuID)
        m_Loading = False
    End Sub

    Private Sub frmTrayMenuDialog_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        displayMenu()
    End Sub

    Private Sub subMenus_MenuSaved(sender As Object, e As EventArgs) Handles subMenus.MenuSaved
        ' Adds the saved menu to the active list as "Name" + null char + ID, the same format
        ' saveValues splits on the null char to recover the ID.
        subMenus.ActiveMenuList.Items.Add(CType(sender, modMenus._TrayMenu).Name & vbNullChar & CType(sender, modMenus._TrayMenu).MenuID)
    End Sub

    Private Sub subMenus_MenuDeleted(sender As Object, e As EventArgs) Handles subMenus.MenuDeleted
        ' Rebuilds both menu lists from the stored record, so the lists no longer show the deleted
        ' menu.
        displayMenu()
    End Sub


    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        saveValues()
        Dim rc As Integer

        ' A return value above zero means success and is the record's ID; zero or less means
        ' failure and closes the dialog with Cancel.
        rc = modMenus.saveTrayMenu(m_TrayMenu)

        If rc > 0 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            ' Needed for a new record (ID 0), so a caller reading TrayMenu after OK gets the ID it
            ' was stored under.
            m_TrayMenu.MenuID = rc
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
        rc = 0

        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub TrayMenu_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtName.TextChanged, txtDescription.TextChanged, txtText.TextChanged, txtImageURL.TextChanged, cbxAction.TextChanged, txtExePath.TextChanged, chkRootOnly.CheckedChanged, txtMessageTitle.TextChanged, txtMessageBody.TextChanged, _
        txtExeParameters.TextChanged, txtHeight.TextChanged, txtWidth.TextChanged, subMenus.ItemChanged, cbxScripts.TextChanged, txtScriptParameters.TextChanged, txtMessageImageURL.TextChanged, txtURL.TextChanged
        ' Any edit enables Save, except edits made by code while m_Loading is set.
        If Not m_Loading Then btnSave.Enabled = True
    End Sub

    Private Sub cbxAction_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxAction.SelectedIndexChanged
        ' All panels are hidden first so that at most one is visible after the switch.
        pnlExe.Visible = False
        pnlMenu.Visible = False
        pnlMessage.Visible = False
        pnlScript.Visible = False
        pnlURL.Visible = False

        Select Case cbxAction.Text
            Case "EXE"
                pnlExe.Visible = True
                ' The form height is the minimum height plus the visible panel, e.g. 200 + 150 =
                ' 350 for a 150-pixel panel.
                Me.Height = Me.MinimumSize.Height + pnlExe.Height
            Case "MENU"
                pnlMenu.Visible = True
                Me.Height = Me.MinimumSize.Height + pnlMenu.Height
            Case "MESSAGE"
                pnlMessage.Visible = True
                Me.Height = Me.MinimumSize.Height + pnlMessage.Height
            Case "SVCEXE"
                pnlExe.Visible = True
                Me.Height = Me.MinimumSize.Height + pnlExe.Height
            Case "SCRIPT"
                pnlScript.Visible = True
                Me.Height = Me.MinimumSize.Height + pnlScript.Height
                ' The script list is refilled each time SCRIPT is chosen, and the record's stored
                ' script is reselected.
                FillScriptsDropDown()
            Case "URL"
                pnlURL.Visible = True
                Me.Height = Me.MinimumSize.Height + pnlURL.Height
            ' Any unlisted action falls back to the EXE panel.
            Case Else
                pnlExe.Visible = True
                Me.Height = Me.MinimumSize.Height + pnlExe.Height
        End Select
    End Sub

    Private Sub displayMenu()
        Dim item As Object


        ' Also blocks re-entry, because this method sets the flag itself while it fills the
        ' controls.
        If m_Loading Then Exit Sub

        m_Loading = True
        If m_TrayMenu.MenuID = 0 Then
            'blank settings, for creating a new record.
            cbxAction.SelectedIndex = 0
            subMenus.ActiveMenuList.Items.Clear()
            subMenus.AllMenuList.Items.Clear()
            subMenus.AllMenuList.Items.AddRange(getTrayMenuList("", False).ToArray)
        Else
            txtName.Text = m_TrayMenu.Name
            txtDescription.Text = m_TrayMenu.Description
            txtText.Text = m_TrayMenu.Text
            txtImageURL.Text = m_TrayMenu.ImageURL
            chkRootOnly.Checked = m_TrayMenu.RootOnly
            ' Setting SelectedIndex raises SelectedIndexChanged, which shows the right panel and,
            ' for SCRIPT, fills cbxScripts before the loop below searches it. If the action is not
            ' in the list, IndexOf gives -1 and nothing is selected.
            cbxAction.SelectedIndex = cbxAction.Items.IndexOf(m_TrayMenu.Action)

            Select Case cbxAction.Text
                Case "EXE", "SVCEXE"
                    txtExePath.Text = m_TrayMenu.URLorEXE
                    txtExeParameters.Text = m_TrayMenu.Parameters
                Case "MENU"
                    subMenus.ActiveMenuList.Items.Clear()
                    subMenus.AllMenuList.Items.Clear()
                    ' The list string is this menu's ID followed by its child IDs. For example,
                    ' MenuID 3 with Parameters "4,7" passes "3,4,7".
                    subMenus.AllMenuList.Items.AddRange(getTrayMenuList(m_TrayMenu.MenuID.ToString & "," & m_TrayMenu.Parameters, True).ToArray)
                    ' An empty Parameters means there are no child menus, so the active list stays
                    ' empty.
                    If m_TrayMenu.Parameters.Length > 0 Then subMenus.ActiveMenuList.Items.AddRange(getTrayMenuList(m_TrayMenu.Parameters, False).ToArray)
                Case "MESSAGE"
                    txtMessageTitle.Text = m_TrayMenu.MsgTitle
                    txtMessageBody.Rtf = m_TrayMenu.MsgBody
                    txtWidth.Text = m_TrayMenu.MsgWidth.ToString
                    txtHeight.Text = m_TrayMenu.MsgHeight.ToString
                    txtMessageImageURL.Text = m_TrayMenu.URLorEXE
                Case "SCRIPT"
                    For Each item In cbxScripts.Items
                        ' Script items end in a null char plus the ID, so the match is on that
                        ' suffix.
                        If item.ToString.EndsWith(vbNullChar & m_TrayMenu.ScriptID) Then
                            cbxScripts.SelectedIndex = cbxScripts.Items.IndexOf(item)
                            Exit For
                        End If
                    Next
                    txtScriptParameters.Text = m_TrayMenu.Parameters
                Case "URL"
                    txtURL.Text = m_TrayMenu.URLorEXE
            End Select
        End If
        m_Loading = False
    End Sub

    Private Sub saveValues()
        Dim Parameters As String
        Dim item As Object


        m_TrayMenu.Name = txtName.Text
        m_TrayMenu.Description = txtDescription.Text
        m_TrayMenu.Text = txtText.Text
        m_TrayMenu.ImageURL = txtImageURL.Text
        m_TrayMenu.RootOnly = chkRootOnly.Checked
        m_TrayMenu.Action = cbxAction.Text
        Select Case cbxAction.Text
            Case "EXE", "SVCEXE"
                m_TrayMenu.URLorEXE = txtExePath.Text
                m_TrayMenu.Parameters = txtExeParameters.Text
            Case "MENU"
                Parameters = ""
                For Each item In subMenus.ActiveMenuList.Items
                    ' Each item is "Name" + null char + ID. For example, items for IDs 4 and 7
                    ' build "4,7,", which TrimEnd turns into "4,7". An empty list gives "".
                    Parameters = Parameters & item.ToString.Substring(item.ToString.IndexOf(vbNullChar) + 1) & ","
                Next
                m_TrayMenu.Parameters = Parameters.TrimEnd(","c)
                Parameters = Nothing
            Case "MESSAGE"
                m_TrayMenu.MsgTitle = txtMessageTitle.Text
                ' The RTF text is stored rather than plain text, so formatting survives a reload
                ' into txtMessageBody.Rtf.
                m_TrayMenu.MsgBody = txtMessageBody.Rtf.ToString
                Try
                    ' Text that CInt cannot convert, including an empty box, falls back to 50.
                    ' CInt rounds decimals, so "12.6" becomes 13.
                    m_TrayMenu.MsgWidth = CInt(txtWidth.Text)
                Catch ex As Exception
                    m_TrayMenu.MsgWidth = 50
                End Try
                Try
                    m_TrayMenu.MsgHeight = CInt(txtHeight.Text)
                Catch ex As Exception
                    m_TrayMenu.MsgHeight = 50
                End Try
                m_TrayMenu.URLorEXE = txtMessageImageURL.Text
            Case "SCRIPT"
                ' Reads the ID of the selected script entry.
                m_TrayMenu.ScriptID = GetIDFromCombo(cbxScripts)
                m_TrayMenu.Parameters = txtScriptParameters.Text
            Case "URL"
                m_TrayMenu.URLorEXE = txtURL.Text
        End Select

    End Sub
    Private Sub FillScriptsDropDown()
        cbxScripts.Items.Clear()
        cbxScripts.Items.AddRange(objCache.Scriptslist.ToArray)
        For Each item As Object In cbxScripts.Items
            If item.ToString.EndsWith(vbNullChar & m_TrayMenu.ScriptID) Then
                cbxScripts.SelectedIndex = cbxScripts.Items.IndexOf(item)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Gives the caller the edited record, including the ID set by a successful save.
    ''' </summary>
    Friend Property TrayMenu() As modMenus._TrayMenu
        Get
            Return m_TrayMenu
        End Get
        Set(Value As modMenus._TrayMenu)
            m_TrayMenu = Value
        End Set
    End Property

End Class
