' Builds the filter-entry rows of the report form and turns the user's choices into the Selection
' string that is passed to RunReport. Both BuildPanel overloads make one docked row from a display
' name, a field type and a field name. The row gets an operator combo with an input box, a date
' range, or a time range, and the input controls carry a type letter and the field name in their
' Tag. The client, location and computer combo handlers cascade: each change clears the lists
' below it and reloads them from the database. SetSelectionCriteria joins the fixed combos and
' every criteria panel into Selection, and print preview reads it right after.
Imports nsoftware.IPWorksSSNMP
Imports EvvaLin.Controls
Imports EvvaLin.Security
Imports System.Management
Imports DevExpress.XtraEditors
Imports System.Drawing.Printing
Imports DevExpress.XtraGrid
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports EvvaLin.Data
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports IxbeDor
Imports EvvaLinCommon

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Record-selection formula rebuilt from scratch by each SetSelectionCriteria call, then handed
    ''' to RunReport by the print preview button.
    ''' </summary>
    Private Selection As String


    ''' <summary>
    ''' PanelDefinition holds the display name at index 0, the type name at index 1 and the field
    ''' name at index 2. Index 2 is read only when the type name matches a case below. The returned
    ''' panel is tagged "P", unlike the other overload's.
    ''' </summary>
    Public Function BuildPanel(PanelDefinition() As String) As Panel

        Dim pnlGen As New Panel With {.Height = 21, .Tag = "P"}
        Dim pnl As Panel = pnlGen
        Dim lBL As Label
        Dim tBX As TextBox
        Dim cBX As ComboBox
        Dim dtmFromLBL As Label
        Dim dtmFromDTP As DateTimePicker
        Dim dtmToDTP As DateTimePicker
        Dim chkFromDate As CheckBox
        Dim tmeFromDTP As DateTimePicker
        Dim tmeFromLBL As Label
        Dim tmeToDTP As DateTimePicker
        Dim chkFromTime As CheckBox
        Dim cBXSelect As ComboBox
        Dim tTBX As TextBox

        ' An empty display name gives a row with no label, and date and time rows then also get no
        ' checkbox.
        If PanelDefinition(0).Length > 0 Then
            lBL = New Label With {.Text = TableToColumnName(PanelDefinition(0)) & ":"}
            pnl.Controls.Add(lBL)
            ' Controls docked Left are laid out in reverse z-order. Leaving the label unraised
            ' while every later control calls BringToFront keeps the row in creation order, with
            ' the label leftmost.
            lBL.Dock = DockStyle.Left
            lBL.Width = 100
            lBL.TextAlign = ContentAlignment.MiddleLeft
        End If

        Select Case PanelDefinition(1)
            Case "CurrencyField", "Int16sField", "Int16uField", "Int8sField", "Int8uField", "Int32sField", "Int32uField", "NumberField"

                ' Numeric fields get six comparison operators at fixed indexes 0 to 5, so any code
                ' that reads SelectedIndex depends on this order.
                cBX = New ComboBox
                cBX.Items.Insert(0, "Equals")

                cBX.Items.Insert(1, "Greater Than")
                cBX.Items.Insert(2, "Less Than")
                cBX.Items.Insert(3, "Greater Than/Equals")
                cBX.Items.Insert(4, "Less Than/Equals")
                cBX.Items.Insert(5, "Not Equals")
                pnl.Controls.Add(cBX)
                cBX.Dock = DockStyle.Left
                cBX.BringToFront()
                cBX.SelectedIndex = 0
                cBX.DropDownWidth = 100
                cBX.Width = 100

                tBX = New TextBox
                tBX.Text = ""
                ' The Tag records "N" for a numeric input plus the field name, e.g.
                ' "N|{orders.Total}", so the input can be matched back to its field.
                tBX.Tag = "N|" & PanelDefinition(2)
                pnl.Controls.Add(tBX)
                tBX.Dock = DockStyle.Fill
                tBX.BringToFront()

            Case "DateTimeField", "DateField"
                ' The checkbox is 20 pixels wide with no text and sits left of the from-picker; it
                ' is created only for labelled rows.
                If PanelDefinition(0).Length > 0 Then
                    chkFromDate = New CheckBox With {.Text = ""}
                    pnl.Controls.Add(chkFromDate)
                    chkFromDate.Dock = DockStyle.Left
                    chkFromDate.BringToFront()
                    chkFromDate.Width = 20
                End If

                dtmFromDTP = New DateTimePicker
                dtmFromDTP.Format = DateTimePickerFormat.Short
                dtmFromDTP.Width = 100
                ' Both pickers share the same "D|" tag, so from and to are told apart only by
                ' their order within the panel.
                dtmFromDTP.Tag = "D|" & PanelDefinition(2)
                pnl.Controls.Add(dtmFromDTP)
                dtmFromDTP.Dock = DockStyle.Left
                dtmFromDTP.BringToFront()

                dtmFromLBL = New Label With {.Text = " to: ", .Width = 20, .TextAlign = ContentAlignment.MiddleCenter}
                pnl.Controls.Add(dtmFromLBL)
                dtmFromLBL.Dock = DockStyle.Left
                dtmFromLBL.BringToFront()

                dtmToDTP = New DateTimePicker
                dtmToDTP.Format = DateTimePickerFormat.Short
                dtmToDTP.Width = 100
                dtmToDTP.Tag = "D|" & PanelDefinition(2)
                pnl.Controls.Add(dtmToDTP)
                dtmToDTP.Dock = DockStyle.Left
                dtmToDTP.BringToFront()

            Case "TimeField"
                If PanelDefinition(0).Length > 0 Then
                    chkFromTime = New CheckBox With {.Text = ""}
                    pnl.Controls.Add(chkFromTime)
                    chkFromTime.Dock = DockStyle.Left
                    chkFromTime.BringToFront()
                    chkFromTime.Width = 20
                End If

                tmeFromDTP = New DateTimePicker
                ' Time rows use up/down spinners in Time format instead of a calendar drop-down,
                ' and their tags use the "T" prefix.
                tmeFromDTP.Format = DateTimePickerFormat.Time
                tmeFromDTP.ShowUpDown = True
                tmeFromDTP.Width = 100
                tmeFromDTP.Tag = "T|" & PanelDefinition(2)
                pnl.Controls.Add(tmeFromDTP)
                tmeFromDTP.Dock = DockStyle.Left
                tmeFromDTP.BringToFront()

                tmeFromLBL = New Label With {.Text = " to: ", .Width = 20, .TextAlign = ContentAlignment.MiddleCenter}
                pnl.Controls.Add(tmeFromLBL)
                tmeFromLBL.Dock = DockStyle.Left
                tmeFromLBL.BringToFront()

                tmeToDTP = New DateTimePicker
                tmeToDTP.Format = DateTimePickerFormat.Time
                tmeToDTP.ShowUpDown = True
                tmeToDTP.Width = 100
                tmeToDTP.Tag = "T|" & PanelDefinition(2)
                pnl.Controls.Add(tmeToDTP)
                tmeToDTP.Dock = DockStyle.Left
                tmeToDTP.BringToFront()

            Case "StringField", "TransientMemoField", "PersistentMemoField"
                ' Text fields get pattern, equality and list operators together with their
                ' negations, at fixed indexes 0 to 5.
                cBXSelect = New ComboBox
                cBXSelect.Items.Insert(0, "Like")
                cBXSelect.Items.Insert(1, "Equals")
                cBXSelect.Items.Insert(2, "In")
                cBXSelect.Items.Insert(3, "Not Like")
                cBXSelect.Items.Insert(4, "Not Equals")
                cBXSelect.Items.Insert(5, "Not In")
                pnl.Controls.Add(cBXSelect)
                cBXSelect.Dock = DockStyle.Left
                cBXSelect.BringToFront()
                cBXSelect.SelectedIndex = 0
                cBXSelect.DropDownWidth = 50
                cBXSelect.Width = 50

                tTBX = New TextBox
                ' A field name starting with "{@" is a Crystal formula-field reference, and such
                ' rows get no search button.
                If Not PanelDefinition(2).StartsWith("{@") Then
                    Dim btn As New Button
                    btn.Text = ""
                    ' The button copies its look from btnSearchTicketID and reuses that button's
                    ' click handler, with width set equal to height to keep it square.
                    btn.Image = imgListNav.Images.Item(13)
                    btn.Padding = btnSearchTicketID.Padding
                    btn.Size = btnSearchTicketID.Size
                    btn.Width = btn.Height
                    AddHandler btn.Click, AddressOf btnSearchTicketID_Click
                    pnl.Controls.Add(btn)
                    btn.Dock = DockStyle.Right
                    ' The Tag links the button to the text box it belongs to, so the shared
                    ' handler can work out which row was clicked.
                    btn.Tag = tTBX
                End If

                tTBX.Text = ""
                tTBX.Tag = "S|" & PanelDefinition(2)
                pnl.Controls.Add(tTBX)
                tTBX.Dock = DockStyle.Fill
                tTBX.BringToFront()

        End Select

        ' Every matched type adds at least two controls, so a count of one or less means the type
        ' name matched no case. For example, an unknown type with a label leaves one control and
        ' returns Nothing.
        If pnl.Controls.Count > 1 Then
            Return pnl
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Same layout as the string-based overload, but the type comes as a Crystal FieldValueType
    ''' value. The returned panel carries no "P" tag.
    ''' </summary>
    Public Function BuildPanel(Name As String, ValueType As CrystalDecisions.Shared.FieldValueType, FieldName As String) As Panel

        Dim pnlGen As New Panel With {.Height = 21}
        Dim pnl As Panel = pnlGen
        Dim lBL As Label
        Dim tBX As TextBox
        Dim cBX As ComboBox
        Dim dtmFromLBL As Label
        Dim dtmFromDTP As DateTimePicker
        Dim dtmToDTP As DateTimePicker
        Dim chkFromDate As CheckBox
        Dim tmeFromDTP As DateTimePicker
        Dim tmeFromLBL As Label
        Dim tmeToDTP As DateTimePicker
        Dim chkFromTime As CheckBox
        Dim cBXSelect As ComboBox
        Dim tTBX As TextBox

        ' With an empty Name the row has no label, and date and time rows also get no checkbox.
        If Name.Length > 0 Then
            lBL = New Label With {.Text = TableToColumnName(Name) & ":"}
            pnl.Controls.Add(lBL)
            lBL.Dock = DockStyle.Left
            lBL.Width = 100
            lBL.TextAlign = ContentAlignment.MiddleLeft
        End If

        Select Case ValueType
            Case CrystalDecisions.Shared.FieldValueType.Int8sField, CrystalDecisions.Shared.FieldValueType.Int8uField, CrystalDecisions.Shared.FieldValueType.Int16sField, CrystalDecisions.Shared.FieldValueType.Int16uField, CrystalDecisions.Shared.FieldValueType.Int32sField, CrystalDecisions.Shared.FieldValueType.Int32uField, CrystalDecisions.Shared.FieldValueType.NumberField, CrystalDecisions.Shared.FieldValueType.CurrencyField
                cBX = New ComboBox
                cBX.Items.Insert(0, "Equals")
                cBX.Items.Insert(1, "Greater Than")
                cBX.Items.Insert(2, "Less Than")
                cBX.Items.Insert(3, "Greater Than/Equals")
                cBX.Items.Insert(4, "Less Than/Equals")
                cBX.Items.Insert(5, "Not Equals")
                pnl.Controls.Add(cBX)
                cBX.Dock = DockStyle.Left
                cBX.BringToFront()
                cBX.SelectedIndex = 0
                cBX.DropDownWidth = 100
                cBX.Width = 100

                tBX = New TextBox
                tBX.Text = ""
                ' "N|" plus the field name marks this box as numeric input for that field.
                tBX.Tag = "N|" & FieldName
                pnl.Controls.Add(tBX)
                tBX.Dock = DockStyle.Fill
                tBX.BringToFront()

            Case CrystalDecisions.Shared.FieldValueType.DateField, CrystalDecisions.Shared.FieldValueType.DateTimeField
                If Name.Length > 0 Then
                    chkFromDate = New CheckBox With {.Text = ""}
                    pnl.Controls.Add(chkFromDate)
                    chkFromDate.Dock = DockStyle.Left
                    chkFromDate.BringToFront()
                    chkFromDate.Width = 20
                End If

                dtmFromDTP = New DateTimePicker
                dtmFromDTP.Format = DateTimePickerFormat.Short
                dtmFromDTP.Width = 100
                dtmFromDTP.Tag = "D|" & FieldName
                pnl.Controls.Add(dtmFromDTP)
                dtmFromDTP.Dock = DockStyle.Left
                dtmFromDTP.BringToFront()

                dtmFromLBL = New Label With {.Text = " to: ", .Width = 20, .TextAlign = ContentAlignment.MiddleCenter}
                pnl.Controls.Add(dtmFromLBL)
                dtmFromLBL.Dock = DockStyle.Left
                dtmFromLBL.BringToFront()

                dtmToDTP = New DateTimePicker
                dtmToDTP.Format = DateTimePickerFormat.Short
                dtmToDTP.Width = 100
                dtmToDTP.Tag = "D|" & FieldName
                pnl.Controls.Add(dtmToDTP)
                dtmToDTP.Dock = DockStyle.Left
                dtmToDTP.BringToFront()

            Case CrystalDecisions.Shared.FieldValueType.TimeField
                If Name.Length > 0 Then
                    chkFromTime = New CheckBox With {.Text = ""}
                    pnl.Controls.Add(chkFromTime)
                    chkFromTime.Dock = DockStyle.Left
                    chkFromTime.BringToFront()
                    chkFromTime.Width = 20
                End If

                tmeFromDTP = New DateTimePicker
                tmeFromDTP.Format = DateTimePickerFormat.Time
                tmeFromDTP.ShowUpDown = True
                tmeFromDTP.Width = 100
                tmeFromDTP.Tag = "T|" & FieldName
                pnl.Controls.Add(tmeFromDTP)
                tmeFromDTP.Dock = DockStyle.Left
                tmeFromDTP.BringToFront()

                tmeFromLBL = New Label With {.Text = " to: ", .Width = 20, .TextAlign = ContentAlignment.MiddleCenter}
                pnl.Controls.Add(tmeFromLBL)
                tmeFromLBL.Dock = DockStyle.Left
                tmeFromLBL.BringToFront()

                tmeToDTP = New DateTimePicker
                tmeToDTP.Format = DateTimePickerFormat.Time
                tmeToDTP.ShowUpDown = True
                tmeToDTP.Width = 100
                tmeToDTP.Tag = "T|" & FieldName
                pnl.Controls.Add(tmeToDTP)
                tmeToDTP.Dock = DockStyle.Left
                tmeToDTP.BringToFront()

            Case CrystalDecisions.Shared.FieldValueType.StringField, CrystalDecisions.Shared.FieldValueType.TransientMemoField, CrystalDecisions.Shared.FieldValueType.PersistentMemoField

                cBXSelect = New ComboBox
                cBXSelect.Items.Insert(0, "Like")
                cBXSelect.Items.Insert(1, "Equals")
                cBXSelect.Items.Insert(2, "In")
                cBXSelect.Items.Insert(3, "Not Like")
                cBXSelect.Items.Insert(4, "Not Equals")
                cBXSelect.Items.Insert(5, "Not In")
                pnl.Controls.Add(cBXSelect)
                cBXSelect.Dock = DockStyle.Left
                cBXSelect.BringToFront()
                cBXSelect.SelectedIndex = 0
                cBXSelect.DropDownWidth = 50
                cBXSelect.Width = 50

                tTBX = New TextBox()
                ' Rows for Crystal formula fields, written "{@...}", get no search button.
                If Not FieldName.StartsWith("{@") Then
                    Dim btn As New Button
                    btn.Text = ""
                    btn.Image = imgListNav.Images.Item(13)
                    btn.Padding = btnSearchTicketID.Padding
                    btn.Size = btnSearchTicketID.Size
                    btn.Width = btn.Height
                    AddHandler btn.Click, AddressOf btnSearchTicketID_Click
                    pnl.Controls.Add(btn)
                    btn.Dock = DockStyle.Right
                    btn.Tag = tTBX
                End If

                tTBX.Text = ""
                tTBX.Tag = "S|" & FieldName
                pnl.Controls.Add(tTBX)
                tTBX.Dock = DockStyle.Fill
                tTBX.BringToFront()

        End Select

        ' Nothing comes back only when ValueType matched none of the cases, because each matched
        ' case adds two or more controls.
        If pnl.Controls.Count > 1 Then
            Return pnl
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Clears the location and computer lists and refills them for the newly chosen client. Each
    ''' item holds a display name and an ID joined by Chr(0), and index 0 is always the "Not
    ''' Specified" entry with ID 0.
    ''' </summary>
    Private Sub cbxClients_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxClientID.SelectedIndexChanged

        ' BeginUpdate holds off repainting while the list is cleared and refilled.
        cbxLocationID.BeginUpdate()
        cbxLocationID.Items.Clear()
        cbxLocationID.Items.Add("Not Specified" & Chr(0) & 0)
        ' The ClientID member is updated before the query, and the query uses its value.
        ClientID = GetIDFromCombo(cbxClientID)
        Try
            ' Index 0 is the "Not Specified" entry, so no query runs for it and only the
            ' placeholder remains.
            If cbxClientID.SelectedIndex > 0 Then
                cbxLocationID.Items.AddRange(objDB.GetValues(String.Format("select convert(concat(Name,CHAR(0),LocationID) using utf8) from locations where clientid={0} order by Name", ClientID)).ToArray())
            End If
        Catch ex As Exception
            ' If the query fails, the error is logged and the list keeps only the placeholder,
            ' which is still selected below.
            g_Logger.LogEventHandler("None", ex)
        End Try
        ' Clear resets SelectedIndex to -1, so setting it to 0 raises
        ' cbxLocations_SelectedIndexChanged before the computer list is reset here.
        cbxLocationID.SelectedIndex = 0
        cbxLocationID.EndUpdate()

        cbxComputerID.Items.Clear()
        cbxComputerID.Items.Add("Not Specified" & Chr(0) & 0)
        cbxComputerID.SelectedIndex = 0

        btnClose.Enabled = True

    End Sub

    ''' <summary>
    ''' Reloads computers, and mobile devices when that combo is shown, for the chosen location,
    ''' each behind a "Not Specified" entry with ID 0.
    ''' </summary>
    Private Sub cbxLocations_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxLocationID.SelectedIndexChanged

        cbxComputerID.Items.Clear()
        cbxComputerID.Items.Add("Not Specified" & Chr(0) & 0)
        Try
            If cbxLocationID.SelectedIndex > 0 Then
                cbxComputerID.Items.AddRange(objDB.GetValues(String.Format("select convert(concat(Name,CHAR(0),ComputerID) using utf8) from computers where locationid={0} order by Name", GetIDFromCombo(cbxLocationID))).ToArray())
            End If

            ' The mobile list is reset even when the location is "Not Specified", and the query
            ' then runs with that entry's ID.
            If cbxMobile.Visible Then
                cbxMobile.Items.Clear()
                cbxMobile.Items.Add("Not Specified" & Chr(0) & 0)
                cbxMobile.SelectedIndex = 0
                cbxMobile.Items.AddRange(objDB.GetValues(String.Format("SELECT CONVERT(CONCAT(DeviceName, CHAR(0), mobileid) USING UTF8) FROM v_mobiledevices WHERE locationID = {0} ORDER BY DeviceName", GetIDFromCombo(cbxLocationID))).ToArray())
            End If
        Catch ex As Exception
            g_Logger.LogEventHandler("None", ex)
        End Try

        cbxComputerID.SelectedIndex = 0

        btnClose.Enabled = True

    End Sub


    ''' <summary>
    ''' Choosing a computer type (index above 0) disables the specific-computer combo, so the two
    ''' filters are never both in use.
    ''' </summary>
    Private Sub cbxComputerType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxComputerType.SelectedIndexChanged

        Try
            If cbxComputerType.SelectedIndex > 0 Then
                cbxComputerID.Enabled = False
            Else
                cbxComputerID.Enabled = True
            End If
        Catch ex As Exception
            g_Logger.LogEventHandler("None", ex)
        End Try

        btnClose.Enabled = True
        ' Resets the computer choice to "Not Specified", so a type and a specific computer are
        ' never combined.
        cbxComputerID.SelectedIndex = 0

    End Sub


    ''' <summary>
    ''' Choosing a specific computer disables the type filter and, when shown, the mobile filter;
    ''' choosing "Not Specified" turns them back on.
    ''' </summary>
    Private Sub cbxComputerID_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxComputerID.SelectedIndexChanged

        Try
            If cbxComputerID.SelectedIndex > 0 Then
                cbxComputerType.Enabled = False
                If cbxMobile.Visible Then cbxMobile.Enabled = False
            Else
                cbxComputerType.Enabled = True
                If cbxMobile.Visible Then cbxMobile.Enabled = True
            End If
        Catch ex As Exception
            g_Logger.LogEventHandler("None", ex)
        End Try

        btnClose.Enabled = True
        ' The count check avoids setting index 0 on an empty list, which would throw.
        If cbxComputerType.Items.Count > 0 Then
            cbxComputerType.SelectedIndex = 0
        End If

    End Sub


    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs only for tree nodes whose Tag is set, and looks up the report file by node text, e.g.
    ''' node "Tickets" opens "\Reports\Tickets.rpt". Any exception, including having no selected
    ''' node, ends the click with no message.
    ''' </summary>
    Private Sub btnPrintPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintPreview.Click
        Try
            If Me.tvReports.SelectedNode.Tag IsNot Nothing Then
                ' Must run first, because RunReport is handed the Selection this call rebuilds.
                SetSelectionCriteria()

                RunReport(String.Format("\Reports\{0}.rpt", tvReports.SelectedNode.Text), Selection, "", Nothing, "", False, False)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Builds Selection by joining clauses with " and ". Each fixed-combo clause has the form
    ''' "&lt;parent Tag&gt;=&lt;ID&gt;", so a combo's parent container must carry the report field
    ''' reference in its Tag.
    ''' </summary>
    Public Sub SetSelectionCriteria()
        Dim c As Control
        Dim chk As CheckBox
        Dim pnl As Panel
        Dim chkCrit As Control
        Dim intcnt As Integer

        Selection = ""

        ' A specific computer is the narrowest filter, and the location and type clauses below are
        ' skipped when one is chosen.
        If cbxComputerID.Visible AndAlso cbxComputerID.SelectedIndex > 0 Then
            If Not Selection.Length = 0 Then Selection &= " and "
            Selection &= String.Format("{0}={1}", cbxComputerID.Parent.Tag, GetIDFromCombo(cbxComputerID))
        End If

        ' Index 1 keeps computers whose OS text contains "server" or "linux"; index 2 keeps the
        ' rest.
        If cbxComputerType.Visible AndAlso cbxComputerType.SelectedIndex > 0 AndAlso cbxComputerID.SelectedIndex = 0 Then
            If Not Selection.Length = 0 Then Selection &= " and "
            If cbxComputerType.SelectedIndex = 1 Then Selection &= "(instr({computers.OS},'server',1)>0 or instr({computers.OS},'linux',1)>0)"
            If cbxComputerType.SelectedIndex = 2 Then Selection &= "(instr({computers.OS},'server',1)=0 and instr({computers.OS},'linux',1)=0)"
        End If

        ' Location applies only when no specific computer and no mobile device is chosen, since
        ' those already narrow the results.
        If cbxLocationID.Visible AndAlso cbxLocationID.SelectedIndex > 0 AndAlso cbxComputerID.SelectedIndex = 0 AndAlso cbxMobile.SelectedIndex = 0 Then
            If Not Selection.Length = 0 Then Selection &= " and "
            Selection &= String.Format("{0}={1}", cbxLocationID.Parent.Tag, GetIDFromCombo(cbxLocationID))
        End If

        ' Client applies only when no location is chosen. For example, client ID 7 with "Not
        ' Specified" location gives "<client tag>=7".
        If cbxClientID.Visible AndAlso cbxClientID.SelectedIndex > 0 AndAlso cbxLocationID.SelectedIndex = 0 Then
            If Not Selection.Length = 0 Then Selection &= " and "
            Selection &= String.Format("{0}={1}", cbxClientID.Parent.Tag, GetIDFromCombo(cbxClientID))
        End If

        If cbxGroupID.Visible And cbxGroupID.SelectedIndex > 0 Then
            If Not Selection.Length = 0 Then Selection &= " and "
            Selection &= String.Format("{0}={1}", cbxGroupID.Parent.Tag, GetIDFromCombo(cbxGroupID))
        End If

        If cbxMobile.Visible And cbxMobile.SelectedIndex > 0 Then
            If Not Selection.Length = 0 Then Selection &= " and "
            Selection &= String.Format("{0}={1}", cbxMobile.Parent.Tag, GetIDFromCombo(cbxMobile))
        End If

        ' Ticket ID is used only when its text is numeric, and the text goes into the formula as
        ' typed.
        If txtTicketID.Visible And IsNumeric(txtTicketID.Text) Then
            If Not Selection.Length = 0 Then Selection &= " and "
            Selection &= String.Format("{0}={1}", txtTicketID.Parent.Tag, txtTicketID.Text)
        End If

        If cbxStatus.Visible And cbxStatus.SelectedIndex > 0 Then
            If Not Selection.Length = 0 Then Selection &= " and "
            Selection &= String.Format("{0}={1}", cbxStatus.Parent.Tag, GetIDFromCombo(cbxStatus))
        End If

        If cbxPriority.Visible And cbxPriority.SelectedIndex > 0 Then
            If Not Selection.Length = 0 Then Selection &= " and "
            Selection &= String.Format("{0}={1}", cbxPriority.Parent.Tag, GetIDFromCombo(cbxPriority))
        End If

        ' fieldspanel panels
        For Each c In FieldsPanel.Controls
            If TypeOf c Is Panel Then
                Selection &= ProcessSelectionFromPanel(c)
            End If
        Next
        ' The six advanced sections each pair a checkbox with a panel, and a section counts only
        ' when its checkbox is ticked.
        For intcnt = 1 To 6

            chk = Nothing
            pnl = Nothing
            Select Case intcnt
                Case 1
                    chk = chkAdv1
                    pnl = pnlAdv1
                Case 2
                    chk = chkAdv2
                    pnl = pnlAdv2
                Case 3
                    chk = chkAdv3
                    pnl = pnlAdv3
                Case 4
                    chk = chkAdv4
                    pnl = pnlAdv4
                Case 5
                    chk = chkAdv5
                    pnl = pnlAdv5
                Case 6
                    chk = chkAdv6
                    pnl = pnlAdv6
                Case Else
                    Exit Sub
            End Select

            If chk.Checked Then
                For Each chkCrit In pnl.Controls
                    If TypeOf chkCrit Is Panel Then
                        Selection &= ProcessSelectionFromPanel(chkCrit)
                    End If
                Next
            End If
        Next

        ' When a "%" is present, SQL-style wildcards become Crystal "like" wildcards across the
        ' whole formula: every "%" turns into "*" and every "_" into "?", e.g. "abc%" becomes
        ' "abc*".
        If Selection.Contains("%") Then
            Selection = Selection.Replace("%", "*").Replace("_", "?")
        End If

    End Sub

End Class
