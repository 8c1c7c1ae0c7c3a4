Imports EvvaLinCommon

Public Class frmCustomCommands
  ''' <summary>
  ''' Command row being edited: 0 opens the form for a new command, a positive value is the
  ''' CustomCommands ID to load and save, and any negative value closes the form on load.
  ''' </summary>
  Private m_CMDID As Integer
  ''' <summary>
  ''' Database helper taken from objdbfrm in the Load handler and released in Closing, so it is only
  ''' usable while the form is open.
  ''' </summary>
  Private objDB As db

  Public Sub New(ByVal parent As Form, Optional ByVal CmdID As Integer = 0)
    m_CMDID = CmdID
    InitializeComponent()
    ModCombos(Me)
  End Sub

  Private tTip As ToolTip

  ''' <summary>
  ''' Builds a fresh ToolTip and attaches help text to the main fields only when the ShowToolTips
  ''' window setting is on; otherwise the controls get no tooltips.
  ''' </summary>
  Private Sub refreshToolTips()
    With Me
      tTip = New ToolTip
      If objConfig.Windows.Item("ShowToolTips") Then
        tTip.RemoveAll()
        tTip.SetToolTip(.txtCmdArgs, Justify("Arguments to pass to the above command. Use %ASK%%[WHAT]%%[DEFAULT]% to ask the user for parameters when command is executed, Replace [WHAT] and [DEFAULT] with parameters.", 30))
        tTip.SetToolTip(.txtName, Justify("The name that will display in the treeview.", 30))
        tTip.SetToolTip(.cbxAppid, Justify("The Distributed App to make sure is installed before executing command.", 30))
        tTip.SetToolTip(.cbxExtraField, Justify("The field to save the returned data too. This field will have the most recent return data it.", 30))
        tTip.SetToolTip(.txtCommand, Justify("The Command to execute, Environmental variables will be expanded and RegReplacement syntax is valid also..", 30))
      End If
    End With
  End Sub

  Private Sub CloseMe()
    Me.Close()
  End Sub

  Private Sub frmCustomCommands_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    ' GetHicon creates an unmanaged icon handle, and the icon built from it is cloned so that the
    ' handle can be destroyed two lines down without invalidating the form's icon.
    Dim hIcon As IntPtr = DirectCast(objFrmMain.imgListNav.Images(21), System.Drawing.Bitmap).GetHicon
    Me.Icon = DirectCast(Drawing.Icon.FromHandle(hIcon).Clone(), Drawing.Icon)
    LibWrap.DestroyIcon(hIcon)
    objDB = objdbfrm
    getObjectBounds(Me)
    refreshToolTips()
    ' Each combo item is a display name and an ID joined by Chr(0); the first entry stands for ID
    ' 0, meaning no app or field is required.
    cbxAppid.Items.Add("None Required" & Chr(0) & "0")
    cbxAppid.Items.AddRange(objCache.GetList(objCache.RSApps.Tables(0).Select(), "Name", "AppID", "", Chr(0)))
    cbxExtraField.Items.Add("None Required" & Chr(0) & "0")
    cbxExtraField.Items.AddRange(objCache.EDFComputers.ToArray)
    If m_CMDID = 0 Then
      If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CustomCommands_Access) Then
        'access denied
        BeginInvoke(New MethodInvoker(AddressOf CloseMe))
        Exit Sub
      End If
      Me.btnAddNew.Text = "Add New"
      Me.btnAddNew.Tag = "NEW"
      ' Setting these indexes fires the change handlers, which enable the save button; it is
      ' disabled again below so a blank new form does not count as edited.
      Me.cbxAppid.SelectedIndex = 0
      Me.cbxExtraField.SelectedIndex = 0
      Me.cbxLocal.SelectedIndex = 0
      Me.btnAddNew.Enabled = False
    ElseIf m_CMDID > 0 Then
      Me.btnAddNew.Text = "Save"
      Me.btnAddNew.Tag = "SAVE"
      LoadData(m_CMDID)
    Else
      'invalid data
      Me.Close()
    End If
    ' The thread only waits and then marshals DeselectText back to the UI thread, so the selection
    ' is cleared after the form has finished loading.
    Dim tThread As System.Threading.Thread
    tThread = New System.Threading.Thread(AddressOf DeselectText)
    tThread.IsBackground = True
    tThread.Start()
  End Sub

  Private Sub DeselectText()
    Try
      ' On the background thread this sleeps 100 ms and reposts itself; the second pass, on the UI
      ' thread, does the actual work. Errors, such as the form having closed meanwhile, are
      ' swallowed.
      If Me.InvokeRequired Then
        System.Threading.Thread.Sleep(100)
        Me.BeginInvoke(New MethodInvoker(AddressOf DeselectText))
        Exit Sub
      End If
      'Deselect and Remove Focus from Main Text Box
      cbxAppid.Select(0, 0)
      cbxExtraField.Select(0, 0)
      Me.BringToFront()
      Me.Focus()
      Me.Activate()
    Catch
      'Ignore Errors
    End Try
  End Sub

  ''' <summary>
  ''' Fills the fields from the CustomCommands row with the given ID, joined to the app and
  ''' extra-field names; IDs below 1 stop after recording the ID.
  ''' </summary>
  Private Sub LoadData(ByVal CMDID As Integer)
    m_CMDID = CMDID
    If CMDID < 1 Then Exit Sub
    ' btnAddNew.Enabled acts as the unsaved-changes flag; when it is set, a True result from
    ' SaveMessage stops the reload so the edits stay.
    If btnAddNew.Enabled Then
      If SaveMessage() Then Exit Sub
    End If
    Dim rsTmp As DataSet
    Try
      objDB.SQLString = "Select CustomCommands.ID,CustomCommands.Name ,CustomCommands.Command,CustomCommands.Parameters,CustomCommands.AppID,CustomCommands.ExtraField,AvailableApps.Name as AName,ExtraField.Name as EName,CustomCommands.Local,CustomCommands.OutPutFile,CustomCommands.DataToSend From (CustomCommands Left Join AvailableApps on CustomCommands.AppID=AvailableApps.AppID) left join ExtraField on ExtraField.ID=CustomCommands.ExtraField Where CustomCommands.ID=" & m_CMDID
      rsTmp = objDB.ExecuteDataTable(objDB.SQLString)
      If Not rsTmp Is Nothing AndAlso rsTmp.Tables(0).Rows.Count > 0 Then
        Dim dr As DataRow
        ' Every returned row overwrites the fields, so if more than one row came back the last one
        ' would win.
        For Each dr In rsTmp.Tables(0).Rows
          Me.txtName.Text = dr(1).ToString
          Me.txtCommand.Text = dr(2).ToString
          Me.txtCmdArgs.Text = dr(3).ToString
          If CInt(dr(4)) = 0 Then
            Me.cbxAppid.SelectedIndex = 0
          Else
            ' The item text is rebuilt the way Load built it, e.g. app name "Tools" with AppID 7
            ' gives "Tools" & Chr(0) & "7"; if no item matches, IndexOf gives -1 and the combo
            ' shows no selection.
            Me.cbxAppid.SelectedIndex = Me.cbxAppid.Items.IndexOf(dr(6).ToString & Chr(0) & dr(4).ToString)
          End If
          If CInt(dr(5)) = 0 Then
            Me.cbxExtraField.SelectedIndex = 0
          Else
            Me.cbxExtraField.SelectedIndex = Me.cbxExtraField.Items.IndexOf(dr(7).ToString & Chr(0) & dr(5).ToString)
          End If
          ' Local is stored as the combo's index, so the value is used directly as the index to
          ' select.
          If CInt(dr(8)) = 0 Then
            Me.cbxLocal.SelectedIndex = 0
          Else
            Me.cbxLocal.SelectedIndex = CInt(dr(8))
          End If
          Me.txtOutFile.Text = dr(9).ToString
          Me.txtDataToSend.Text = dr(10).ToString
        Next
      End If
      Try
        rsTmp.Dispose()
      Catch
        'ignore errors
      End Try
      rsTmp = Nothing
    Catch
      'ignore errors
    End Try
    ' Loading fires the change handlers, so the flag is cleared afterwards to mark the form as
    ' matching the database.
    Me.btnAddNew.Enabled = False
  End Sub

  Private Sub frmCustomCommands_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
    ' With unsaved edits, a True answer from SaveMessage cancels the close.
    If btnAddNew.Enabled Then
      If SaveMessage() Then
        e.Cancel = True
        Exit Sub
      End If
    End If
    ' The window is removed from the open-windows list and its bounds stored only when the close
    ' actually goes ahead.
    g_OpenWindows.Close(sender, e)
    setObjectBounds(Me)
    m_CMDID = 0
    objDB = Nothing
  End Sub

  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    Me.Close()
  End Sub

  Private Sub btnAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNew.Click
    Dim sSQL As String
    Try
      ' The button's Tag, set in Load, chooses between updating the loaded row and inserting a new
      ' one.
      Select Case btnAddNew.Tag.ToString
        Case "SAVE"
          ' Rows with an ID below the HostedCommandLock setting are refused; e.g. with the setting
          ' at 50, ID 42 cannot be saved but ID 50 can. The default of 0 blocks no positive ID.
          If CInt(objConfig.Prop("HostedCommandLock", "0")) > m_CMDID Then
            MsgBox("This item is controlled by a Master system and cannot be changed here.", MsgBoxStyle.Critical, "Edit Access Denied")
            Exit Sub
          End If
          sSQL = "Update CustomCommands SET "
          ' No comma is written between these assignments here; each CheckString call is passed
          ' "," as its separator, and the last column, Local, is followed directly by the Where
          ' clause.
          sSQL &= "Name=" & CheckString(Me.txtName.Text, ",", True)
          sSQL &= "Command=" & CheckString(Me.txtCommand.Text, ",", True)
          sSQL &= "OutPutFile=" & CheckString(Me.txtOutFile.Text, ",", True)
          sSQL &= "DataToSend=" & CheckString(Me.txtDataToSend.Text, ",", True)
          sSQL &= "Parameters=" & CheckString(Me.txtCmdArgs.Text, ",", True)
          sSQL &= "AppID=" & GetIDFromCombo(Me.cbxAppid) & ","
          sSQL &= "ExtraField=" & GetIDFromCombo(Me.cbxExtraField) & ","
          sSQL &= "Local=" & Me.cbxLocal.SelectedIndex
          sSQL &= " Where ID=" & m_CMDID
          ' A negative result from Execute is turned into an exception so the Catch shows the
          ' error and the form stays open with the edits.
          If objDB.Execute(sSQL) < 0 Then Throw New Exception("The database refused the statement.")
          FullTreeRefresh()
        Case "NEW"
          ' The column list order must match the order in which the values are appended below.
          sSQL = "Insert into CustomCommands (Name,Command,Parameters,OutPutFile,DataToSend,AppID,ExtraField,Local) Values("
          sSQL &= CheckString(txtName.Text, ",", True)
          sSQL &= CheckString(txtCommand.Text, ",", True)
          sSQL &= CheckString(txtCmdArgs.Text, ",", True)
          sSQL &= CheckString(txtOutFile.Text, ",", True)
          sSQL &= CheckString(txtDataToSend.Text, ",", True)
          sSQL &= GetIDFromCombo(cbxAppid) & ","
          sSQL &= GetIDFromCombo(cbxExtraField) & ","
          sSQL &= Me.cbxLocal.SelectedIndex & ");"
          If objDB.Execute(sSQL) < 0 Then Throw New Exception("The database refused the statement.")
          sSQL = Nothing
          FullTreeRefresh()
      End Select
      ' Clearing the flag before Close keeps the Closing handler from asking about unsaved
      ' changes.
      Me.btnAddNew.Enabled = False
    Catch ex As Exception
      MsgBox("The command could not be saved." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Save Failed")
      Exit Sub
    End Try
    ' The form closes only when the statement succeeded; on an error it stays open with the edits.
    Me.Close()
  End Sub

  Private Sub All_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged, txtCommand.TextChanged
    Dim tmpTextBox As TextBox = DirectCast(sender, TextBox)
    ' An empty name or command is only marked with a tinted background; saving is not blocked.
    If tmpTextBox.Text.Length <= 0 Then
      tmpTextBox.BackColor = Color.MistyRose
    Else
      tmpTextBox.BackColor = System.Drawing.SystemColors.Window
    End If
    ' Users without CustomCommands access can type, but the save button is never enabled for them.
    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CustomCommands_Access) Then
      btnAddNew.Enabled = True
    End If
    tmpTextBox = Nothing
  End Sub


  Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
    Dim btn As Button = DirectCast(sender, Button)
    Dim FileName As String
    FileName = saveFile("SQL File|*.sql|EvvaLin Expansion|*.exe", "")
    ' An empty file name means the dialog was cancelled, so nothing is exported.
    If FileName.Length > 0 Then
      If FileName.ToLower.EndsWith(".exe") Then
        Dim LTSPath As String
        ' The .exe export looks up the file name of the selected app; a result longer than one
        ' character is prefixed with the configured transfer folder, otherwise it is passed on as
        ' returned.
        LTSPath = objDB.GetValue("Select Filename From AvailableApps Where AppID=" & GetIDFromCombo(cbxAppid), "")
        If LTSPath.Length > 1 Then
          LTSPath = objConfig.Main("ElnoLin").ToString & "\Transfer\Apps\" & LTSPath
        End If
        objDB.MakeExpansion("customcommands", "ID", m_CMDID.ToString, True, FileName, LTSPath)
        LTSPath = Nothing
      Else
        ' The extra field and app rows are written before the command row, and the command's
        ' ExtraField and AppID columns are written as the placeholders %ID1% and %ID2%.
        objDB.ExportTable("ExtraField", "ID", "Select ExtraField From customcommands Where ID=" & m_CMDID.ToString & " ", True, FileName, False, "", "", "", "")
        objDB.ExportTable("availableapps", "AppID", "Select AppID From customcommands Where ID=" & m_CMDID.ToString & " ", True, FileName, True, "", "", "", "")
        objDB.ExportTable("customcommands", "ID", m_CMDID.ToString, True, FileName, True, "ExtraField", "%ID1%", "AppID", "%ID2%")
      End If
      MsgBox("Export Successful", MsgBoxStyle.Information)
    End If
    FileName = Nothing
    btn = Nothing
  End Sub

  Private Sub RadioButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.Click
    ' These template handlers fill only empty fields, so a command or arguments the user already
    ' typed are never overwritten when switching options.
    If txtCommand.Text = "" Then txtCommand.Text = "%windir%\System32\RunAs.exe"
    If txtCmdArgs.Text = "" Then txtCmdArgs.Text = "/profile /user:USERNAME cmd.exe /c " & Chr(34) & Chr(34) & ""
    If txtDataToSend.Text = "" Then txtDataToSend.Text = "PASSWORD"
  End Sub

  Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
    If txtCommand.Text = "" Then txtCommand.Text = "%windir%\System32\RunDLL32.exe"
    If txtCmdArgs.Text = "" Then txtCmdArgs.Text = "FullPathToDLL.dll,FunctionName"
  End Sub

  Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
    If txtCommand.Text = "" Then txtCommand.Text = "%windir%\System32\CMD.exe"
    If txtCmdArgs.Text = "" Then txtCmdArgs.Text = "/C " & Chr(34) & Chr(34) & ""
  End Sub

  Private Sub txtCmdArgs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDataToSend.TextChanged, txtOutFile.TextChanged, txtCmdArgs.TextChanged
    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CustomCommands_Access) Then
      btnAddNew.Enabled = True
    End If
  End Sub

  Private Sub cbxAppid_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxExtraField.SelectedIndexChanged, cbxAppid.SelectedIndexChanged, cbxLocal.SelectedIndexChanged
    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CustomCommands_Access) Then
      btnAddNew.Enabled = True
    End If
  End Sub

  ''' <summary>
  ''' Function-key shortcuts; F5 reloads through LoadData, which asks first when there are unsaved
  ''' edits, and any error from a shortcut is ignored.
  ''' </summary>
  Private Sub frmClients_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
    Try
      Select Case e.KeyCode
        Case Keys.F5
          LoadData(m_CMDID)
        Case Keys.F7
          If g_SpellCheck Is Nothing Then Exit Select
          g_SpellCheck.SpellCheck(Me)
        Case Keys.F8
          Me.btnCancel.PerformClick()
        Case Keys.F6
          Me.btnAddNew.PerformClick()
        Case Keys.F11
          FindInTree(m_CMDID, Me.Name)
        Case Keys.F12
          Search(Me)
        Case Keys.F1
          OpenHelp(Me.Name)
        Case Keys.F2
          ' Replacement picking is offered only while one of the four command text boxes has
          ' focus.
          If Me.ActiveControl.Name = "txtCmdArgs" Or Me.ActiveControl.Name = "txtDataToSend" Or Me.ActiveControl.Name = "txtOutFile" Or Me.ActiveControl.Name = "txtCommand" Then ShowReplacements(Me, "", 0, -2, Nothing)
      End Select
    Catch
      'ignore errors
    End Try
  End Sub

End Class
