' Provides a dialog for adding or editing one client's product key row in the productkeys table.
' The constructor records the client and an optional product ID, where 0 means a new record. Load
' fills the computer list, tags btnOK as ADD or SAVE, and loads an existing row through LoadData.
' Every field-change handler enables btnOK when the user may manage product keys, so btnOK.Enabled
' also serves as the unsaved-changes flag that Closing and LoadData check with SaveMessage.
' Clicking btnOK validates the fields, runs an INSERT or UPDATE, writes an audit entry and closes
' the form.
Imports EvvaLinCommon

Public Class frmProductKey
	Dim m_ClientForm As frmClients
	Dim m_productID As Integer
	Dim m_ClientID As Integer
	Dim objDB As db
	Dim tTip As ToolTip
	Dim m_OrigDueDate As Date
	Dim m_leaderID As Integer
	Dim m_ticketID As Integer

	Public Sub New(ByVal ClientID As Integer, Optional ByVal productID As Integer = 0, Optional ByVal ClientForm As frmClients = Nothing)
		m_ClientID = ClientID
		m_productID = productID
		m_ClientForm = ClientForm
		InitializeComponent()
		ModCombos(Me)
	End Sub

	Private Sub refreshToolTips()
		With Me
			tTip = New ToolTip
			' The tooltip is created even when tooltips are switched off, because the Closing
			' handler always disposes it.
			If CBool(objConfig.Windows("ShowToolTips")) Then
				tTip.RemoveAll()
				SetupToolTip(tTip, Me.Text, ToolTipType.Default)
				tTip.SetToolTip(.txtName, Justify("This will display as the ticket subject.", 30))
			End If
		End With
	End Sub
	Private Sub CloseMe()
		Me.Close()
	End Sub
	Private Sub frmproduct_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		'//----------------------------------------------------------------
		'// Description: Form Load event
		'//----------------------------------------------------------------
		objDB = objDBFrm

		refreshToolTips()

		' Today's date is both the starting value and the reference value, so an add whose date
		' the user never changed stores the database's now() rather than the picker value.
		m_OrigDueDate = (Now.Date)
		txtExpireDate.Value = Now.Date

		cbxComputer.Items.Add("Not Selected" & Chr(0) & "0")
		' Each entry holds the computer name and its ID joined by a null character, and the "Not
		' Selected" entry carries ID 0.
		cbxComputer.Items.AddRange(objDB.GetValues("Select convert(concat(Name,CHAR(0),ComputerID) using utf8) From Computers Where ClientID=" & m_ClientID & " Order by Name;").ToArray)

		cbxComputer.SelectedIndex = 0

		If m_productID <> 0 Then
			btnOK.Text = "Save"
			btnOK.Tag = "SAVE"
			If Not g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.ManageClientProductKeys, m_ClientID) Then
				btnOK.Enabled = False
			End If

			Me.Text = "Modify an Existing Product"
			' btnOK is disabled before LoadData so that LoadData sees no unsaved changes and does
			' not call SaveMessage on first load.
			btnOK.Enabled = False
			LoadData()
		Else
			If Not g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.ManageClientProductKeys, m_ClientID) Then
				MsgBox("You do not have permission to insert new items.", MsgBoxStyle.Critical)
				' The close is posted through BeginInvoke, so it runs after the Load handler has
				' returned.
				Me.BeginInvoke(New MethodInvoker(AddressOf CloseMe))
			Else
				btnOK.Text = "Add New"
				btnOK.Tag = "ADD"
				btnOK.Enabled = False
				Me.Text = "Add a New Product"
			End If
		End If
	End Sub
	Private Sub frmproduct_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		'//----------------------------------------------------------------
		'// Description: Form Closing event
		'//----------------------------------------------------------------
		If btnOK.Enabled Then
			' When SaveMessage returns True, the close is cancelled and the tooltip disposal and
			' open-window cleanup below are skipped.
			If SaveMessage() Then
				e.Cancel = True
				Exit Sub
			End If
		End If
		tTip.Dispose()
		g_openwindows.Close(sender, e)
	End Sub
	Public Sub LoadData()
		'//----------------------------------------------------------------
		'// Description: Loads the product key data into the form
		'//----------------------------------------------------------------
		If btnOK.Enabled Then
			' When SaveMessage returns True, the reload is abandoned and the form keeps the user's
			' pending edits.
			If SaveMessage() Then
				Exit Sub
			End If
		End If
		Dim SQLstring As String
		Dim dr As DataRow
		SQLstring = "Select productName,serial,license,expiredate,Notes,UseExpire,ComputerID " & _
			"from productkeys where ID=" & m_productID
		objDB.SQLString = SQLstring
		Try
			Dim ds As DataSet
			ds = objDB.ExecuteDataTable(objDB.SQLString)
			If Not ds Is Nothing Then
				If ds.Tables(0).Rows.Count > 0 Then
					For Each dr In ds.Tables(0).Rows
						txtName.Text = dr(0).ToString
						txtSerial.Text = dr(1).ToString
						txtLicense.Text = dr(2).ToString
						' This selects the combo entry whose ID matches the stored ComputerID, and
						' 0 is passed as the final argument.
						cbxComputer.SelectedIndex = FindInCombo(cbxComputer, CInt(dr("ComputerID")), 0)
						If Not dr.IsNull(3) Then
							m_OrigDueDate = CDate(dr(3)).Date
							' A stored expire date of 1/1/1700 puts the current time in the
							' picker, although m_OrigDueDate still keeps the stored date.
							If CDate(dr(3)).Date = CDate("1/1/1700") Then
								txtExpireDate.Value = Now
							Else
								txtExpireDate.Value = CDate(dr(3)).Date
								' A nonzero UseExpire value ticks the box and hides txtDueHider. A
								' zero value leaves the checkbox unchanged.
								If CInt(dr(5)) Then
									chkExpire.Checked = True
									txtDueHider.Visible = False
								End If
							End If
						End If
						txtNotes.Text = dr(4).ToString
					Next
				End If
			End If
			Try
				ds.Dispose()
			Catch
			End Try
			ds = Nothing
		Catch ex As Exception
			MsgBox("Unable to load the product key: " & ex.Message, MsgBoxStyle.Critical)
			Me.BeginInvoke(New MethodInvoker(AddressOf CloseMe))
		End Try
		' Filling the fields raises the change handlers, which enable btnOK, so it is disabled
		' again here and a freshly loaded record counts as unchanged.
		btnOK.Enabled = False
	End Sub
	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		'//----------------------------------------------------------------
		'// Description: Cancel button click event
		'//----------------------------------------------------------------
		Me.Close()
	End Sub
	Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
		'//----------------------------------------------------------------
		'// Description: Ok button click event
		'//----------------------------------------------------------------
		Dim SQLstring As String
		Try
			If String.IsNullOrEmpty(txtName.Text.Trim) Then
				MsgBox("Product Name Required.", MsgBoxStyle.Exclamation)
				Exit Sub

			ElseIf String.IsNullOrEmpty(txtSerial.Text.Trim) Then
				MsgBox("Serial Number Required.", MsgBoxStyle.Exclamation)
				Exit Sub
			End If
			' The Tag set in Load picks the branch, and the permission check is repeated before
			' any SQL is run.
			Select Case btnOK.Tag.ToString
				Case "ADD"
					If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.ManageClientProductKeys, m_ClientID) Then
						SQLstring = "Insert into productkeys " & _
							" (ClientID,ProductName,Serial,License,UseExpire,Notes,ComputerID,ExpireDate)" & _
							" Values(" & m_ClientID & ","
						SQLstring &= CheckString(txtName.Text, ",", True)
						SQLstring &= CheckString(txtSerial.Text, ",", True)
						SQLstring &= CheckString(txtLicense.Text, ",", True)
						If chkExpire.Checked Then
							SQLstring &= "1,"
						Else
							SQLstring &= "0,"
						End If
						SQLstring &= CheckString(txtNotes.Text, ",", True)
						SQLstring &= CheckString(GetIDFromCombo(cbxComputer).ToString, ",", True)
						' The picker value is compared with today's date recorded in Load, so
						' leaving the date untouched inserts now().
						If txtExpireDate.Value = m_OrigDueDate Then
							SQLstring &= "now())"
						Else
							' Only the date part is formatted, so the time part is always
							' 00:00:00.
							SQLstring &= CheckString(txtExpireDate.Value.Date.ToString("yyyy-MM-dd HH:mm:ss"), ")", True)
						End If
						objDB.Execute(SQLstring)
						g_Audit.AuditAction(txtName.Text, AuditRecord.AuditItem.Product, m_ClientID, objDB, "")
					End If

				Case "SAVE"
					If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.ManageClientProductKeys, m_ClientID) Then
						SQLstring = "Update productkeys Set "
						SQLstring &= "ProductName=" & CheckString(txtName.Text, ",", True)
						SQLstring &= "Serial=" & CheckString(txtSerial.Text, ",", True)
						SQLstring &= "License=" & CheckString(txtLicense.Text, ",", True)
						SQLstring &= "Notes=" & CheckString(txtNotes.Text, ",", True)
						SQLstring &= "ComputerID=" & CheckString(GetIDFromCombo(cbxComputer).ToString, ",", True)
						If chkExpire.Checked Then
							SQLstring &= "UseExpire=1,"
						Else
							SQLstring &= "UseExpire=0,"
						End If
						' Unlike the add branch, a save always writes the picker's date.
						SQLstring &= "ExpireDate=" & CheckString(txtExpireDate.Value.Date.ToString("yyyy-MM-dd HH:mm:ss"), " ", True)
						SQLstring &= " Where ID=" & m_productID

						' The backup argument is built before the update below runs.
						Dim strBackup As String = GenerateUpdateBackup("productkeys", m_productID, "ID", objDB)
						objDB.Execute(SQLstring)
						g_Audit.AuditAction(txtName.Text, AuditRecord.AuditItem.EditProductKey, m_productID, objDB, strBackup)
					End If

			End Select
			' btnOK is disabled before Close so that the Closing handler does not prompt about
			' unsaved changes.
			btnOK.Enabled = False
		Catch ex As Exception
			MsgBox("Unable to save the product key: " & ex.Message, MsgBoxStyle.Critical)
			' After a failure the form stays open with btnOK still enabled, so the user can retry
			' the save.
			Exit Sub
		End Try


		Me.Close()
	End Sub

	Private Sub chkExpire_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkExpire.CheckedChanged
		If chkExpire.Checked Then
			'Enable the date.
			txtDueHider.Visible = False
		Else
			'Disable the date
			txtDueHider.Visible = True
		End If
		' Toggling the checkbox counts as an edit, but only for users allowed to manage this
		' client's product keys.
		If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.ManageClientProductKeys, m_ClientID) Then
			btnOK.Enabled = True
		End If
	End Sub
	Private Sub MEKeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
		'//----------------------------------------------------------------
		'// Description: Handles key press events for the F keys
		'//----------------------------------------------------------------
		Try
			Select Case e.KeyCode
				Case Keys.F1 'Help
					OpenHelp(Me.Name)
				Case Keys.F5 'Reload
					' If there are unsaved edits, LoadData first asks through SaveMessage before
					' discarding them.
					LoadData()
					Exit Sub
				Case Keys.F6
					btnOK.PerformClick()
				Case Keys.F7
					If g_SpellCheck IsNot Nothing Then
						g_SpellCheck.SpellCheck(Me)
					End If
				Case Keys.F8
					btnCancel.PerformClick()
				Case Keys.F12 'Global Search
					Search(Me)
			End Select
		Catch
		End Try
	End Sub

	''' <summary>
	''' One handler serves every editable field, including the picker and the combo. Setting
	''' SelectedIndex in Load and filling fields in LoadData also raise it, which is why btnOK is
	''' disabled again after each of those steps.
	''' </summary>
	Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged, txtExpireDate.ValueChanged, txtSerial.TextChanged, txtLicense.TextChanged, txtNotes.TextChanged, cbxComputer.SelectedIndexChanged
		If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.ManageClientProductKeys, m_ClientID) Then
			btnOK.Enabled = True
		End If
	End Sub
End Class
