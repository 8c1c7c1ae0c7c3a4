' When a report node in tvReports is selected, the form rebuilds its record-selection filters for
' that report. It hides every standard filter panel, clears the dynamic field panels in
' FieldsPanel and empties the six advanced combo boxes, then decides what to show. If a
' reportfilters row exists for the node's Tag, its pipe-separated MainFilter, FormulaFilter and
' AdvancedFilter columns decide which panels appear, which BuildPanel calls run and which advanced
' choices are listed. Otherwise the panels are first chosen from the parent node's category text.
' Then, when the server name does not start with "http", the .rpt file is loaded and its tables,
' fields and report objects replace that choice. Layout suspension and the report document are
' cleaned up in Finally.
Imports System.Text.RegularExpressions
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    Private ClientID As Integer

    ''' <summary>
    ''' Handles tvReports.AfterSelect. It shows the wait cursor while it works. Any exception is
    ''' logged through LogEvent and swallowed, so a failure can leave the filter UI partly rebuilt,
    ''' but the cursor is still reset.
    ''' </summary>
    Private Sub tvReports_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvReports.AfterSelect
        ' The event can still arrive after the form is disposed, and touching its controls then
        ' would fail, so the method leaves before changing anything.
        If Me.IsDisposed Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        ' The sort group is hidden on every selection, and nothing in this method shows it again.
        GroupBoxSort.Visible = False
        ' Both values are declared outside the Try so the Finally block can see whether layout was
        ' suspended and whether a report document is still open.
        Dim layoutSuspended As Boolean = False
        Dim crReportDocument As ReportDocument = Nothing
        Try


            ' Nodes without a Tag change nothing beyond the hidden sort group and the cursor, so
            ' the previous report's filters stay on screen.
            If Me.tvReports.SelectedNode.Tag IsNot Nothing Then

                ' Layout is suspended while dozens of controls change visibility and are added.
                ' The flag makes sure ResumeLayout in Finally is only called after a matching
                ' SuspendLayout.
                Me.SplitContainer1.SuspendLayout()
                layoutSuspended = True

                ' Removes the field panels and spacer labels built for the previously selected
                ' report.
                Me.FieldsPanel.Controls.Clear()

                ' Every standard panel starts hidden, so each branch below only has to switch on
                ' the ones that apply.
                Me.pnlClient.Visible = False
                Me.pnlLocation.Visible = False
                Me.pnlComputerType.Visible = False
                Me.pnlComputer.Visible = False
                Me.pnlMobile.Visible = False
                Me.pnlGroup.Visible = False
                Me.pnlTicketID.Visible = False
                Me.pnlTicketPriority.Visible = False
                Me.pnlTicketRequestor.Visible = False
                Me.pnlTicketStatus.Visible = False

                Me.XtraTabPageAdvanced.PageVisible = False

                ' The six advanced rows share the same choice list. Unchecking them and clearing
                ' their items stops choices from the previous report from carrying over.
                Me.chkAdv1.Checked = False
                Me.chkAdv2.Checked = False
                Me.chkAdv3.Checked = False
                Me.chkAdv4.Checked = False
                Me.chkAdv5.Checked = False
                Me.chkAdv6.Checked = False
                Me.cbxAdv1.Items.Clear()
                Me.cbxAdv2.Items.Clear()
                Me.cbxAdv3.Items.Clear()
                Me.cbxAdv4.Items.Clear()
                Me.cbxAdv5.Items.Clear()
                Me.cbxAdv6.Items.Clear()

                ' For any tagged node, the selections tab control and its advanced page end up
                ' visible, whichever branch follows.
                XtraTabControlRecordSelections.Visible = True
                Me.XtraTabPageAdvanced.PageVisible = True

                ' Reads the filter definition for the node's Tag, escaped with
                ' MySqlHelper.EscapeString. IFNULL turns a null ReportID into -1 so the RID test
                ' below can reject it. The result is a Hashtable keyed by the column aliases RID,
                ' MainFilter, FormulaFilter and AdvancedFilter.
                Dim ht As Hashtable = objDB.getRowSet("SELECT IFNULL(ReportID, -1) RID, MainFilter, FormulaFilter, AdvancedFilter FROM reportfilters WHERE ReportID = '" & MySqlHelper.EscapeString(Me.tvReports.SelectedNode.Tag.ToString()) & "'")
                Dim filters(), formulas(), advs() As String
                ' The stored definition is used only when a row came back, its RID is not -1, and
                ' MainFilter is not the text "Failure". In every other case the Else branch
                ' chooses the filters by category and from the .rpt file.
                If ht IsNot Nothing AndAlso ht.Count > 0 AndAlso ht.Item("RID").ToString <> "-1" AndAlso ht.Item("MainFilter").ToString <> "Failure" Then
                    ' Each column is a pipe-separated list. For example, MainFilter
                    ' "clients|locations" gives two entries that show pnlClient and pnlLocation.
                    filters = ht.Item("MainFilter").ToString().Split(CChar("|"))
                    formulas = ht.Item("FormulaFilter").ToString().Split(CChar("|"))
                    advs = ht.Item("AdvancedFilter").ToString.Split(CChar("|"))
                    Dim pnl As Panel
                    Dim filter, txt As String
                    Dim i As Label
                    ' A column of zero or one character is treated as having no entries, so an
                    ' empty string split into one empty element never reaches the loops.
                    If ht.Item("MainFilter").ToString.Length > 1 Then
                        For Each filter In filters
                            ' Matching is exact and case-sensitive, and unknown entries are
                            ' ignored. "computers" shows both the type panel and the computer
                            ' panel, but only pnlComputer receives a Tag. Each Tag holds a braced
                            ' table.field name.
                            Select Case filter
                                Case "clients"
                                    Me.pnlClient.Visible = True
                                    Me.pnlClient.Tag = "{Clients.ClientID}"
                                Case "locations"
                                    Me.pnlLocation.Visible = True
                                    Me.pnlLocation.Tag = "{Locations.LocationID}"
                                Case "computers"
                                    Me.pnlComputerType.Visible = True
                                    Me.pnlComputer.Visible = True
                                    Me.pnlComputer.Tag = "{Computers.ComputerID}"
                                Case "mobiledevices"
                                    Me.pnlMobile.Visible = True
                                    Me.pnlMobile.Tag = "{Mobiledevices.MobileID}"
                                Case "subgroupwchildren"
                                    Me.pnlGroup.Visible = True
                                    Me.pnlGroup.Tag = "{Subgroupwchildren.GroupID}"
                                Case "tickets"
                                    Me.pnlTicketID.Visible = True
                                    Me.pnlTicketID.Tag = "{Tickets.TicketID}"
                                Case "ticketstatus"
                                    Me.pnlTicketStatus.Visible = True
                                    Me.pnlTicketStatus.Tag = "{TicketStatus.TicketStatusID}"
                                Case "ticketpriority"
                                    Me.pnlTicketPriority.Visible = True
                                    Me.pnlTicketPriority.Tag = "{TicketPriority.Priority}"
                            End Select
                        Next


                    End If
                    ' Each pipe-separated formula entry is split on commas and passed to the
                    ' BuildPanel overload that takes a string array. For example, "a,b,c" becomes
                    ' {"a","b","c"}, and what each element means is decided by BuildPanel.
                    If ht.Item("FormulaFilter").ToString.Length > 1 Then
                        For Each filter In formulas
                            pnl = BuildPanel(filter.Split(","c))
                            ' BuildPanel may return Nothing for an entry it cannot build, and such
                            ' entries are skipped.
                            If pnl IsNot Nothing Then
                                Me.FieldsPanel.Controls.Add(pnl)
                                pnl.Dock = DockStyle.Top
                                ' A 3-pixel label docked after each panel acts as a spacer between
                                ' stacked field panels.
                                Dim sp As New Label With {.AutoSize = False, .Height = 3}
                                i = sp
                                Me.FieldsPanel.Controls.Add(i)
                                i.Dock = DockStyle.Top
                            End If
                        Next
                    End If
                    ' The same advanced list is added to all six combo boxes, so every advanced
                    ' row offers the same choices.
                    If ht.Item("AdvancedFilter").ToString.Length > 1 Then
                        Me.XtraTabPageAdvanced.PageVisible = True
                        For Each txt In advs
                            ' Each "^" is replaced with a NUL character. This matches the Chr(0)
                            ' separator used when the choices are built from the .rpt file, so
                            ' both sources produce items in the same shape.
                            Me.cbxAdv1.Items.Add(txt.Replace("^"c, CChar(vbNullChar)))
                            Me.cbxAdv2.Items.Add(txt.Replace("^"c, CChar(vbNullChar)))
                            Me.cbxAdv3.Items.Add(txt.Replace("^"c, CChar(vbNullChar)))
                            Me.cbxAdv4.Items.Add(txt.Replace("^"c, CChar(vbNullChar)))
                            Me.cbxAdv5.Items.Add(txt.Replace("^"c, CChar(vbNullChar)))
                            Me.cbxAdv6.Items.Add(txt.Replace("^"c, CChar(vbNullChar)))
                        Next
                    End If
                Else
                    ' Fallback when there is no usable stored definition. The client panel is
                    ' always shown, here with a lowercase "{clients.ClientID}" Tag.
                    Me.pnlClient.Visible = True
                    Me.pnlClient.Tag = "{clients.ClientID}"
                    Me.pnlLocation.Visible = False
                    Me.pnlComputerType.Visible = False
                    Me.pnlComputer.Visible = False
                    Me.pnlMobile.Visible = False
                    Me.pnlGroup.Visible = False
                    Me.pnlTicketID.Visible = False
                    Me.pnlTicketPriority.Visible = False
                    Me.pnlTicketStatus.Visible = False
                    ' The category is the parent node's text. "Client Reports" keeps only the
                    ' client panel. Any category not listed gets the location, computer type,
                    ' computer and group panels.
                    Dim catg As String = Me.tvReports.SelectedNode.Parent.Text.ToString()
                    Select Case catg
                        Case "Client Reports"
                        Case "Location Reports"
                            Me.pnlLocation.Visible = True
                            Me.pnlLocation.Tag = "{locations.LocationID}"
                        Case "Mobile Reports"
                            Me.pnlLocation.Visible = True
                            Me.pnlLocation.Tag = "{locations.LocationID}"
                            Me.pnlComputer.Visible = False
                            Me.pnlMobile.Visible = True
                            Me.pnlMobile.Tag = "{mobiledevices.MobileID}"
                        Case "Ticketing Reports"
                            Me.pnlLocation.Visible = True
                            Me.pnlLocation.Tag = "{locations.LocationID}"
                            Me.pnlComputerType.Visible = True
                            Me.pnlComputer.Visible = True
                            Me.pnlComputer.Tag = "{computers.ComputerID}"
                            Me.pnlTicketID.Visible = True
                            Me.pnlTicketID.Tag = "{tickets.TicketID}"
                        Case Else
                            Me.pnlLocation.Visible = True
                            Me.pnlLocation.Tag = "{locations.LocationID}"
                            Me.pnlComputerType.Visible = True
                            Me.pnlComputer.Visible = True
                            Me.pnlComputer.Tag = "{computers.ComputerID}"
                            Me.pnlGroup.Visible = True
                            Me.pnlGroup.Tag = "{subgroupwchildren.GroupID}"
                    End Select

                    ' The report file is only inspected when the server name does not start with
                    ' "http". Otherwise the category-based panels above are final.
                    If Not objConfig.ServerName.StartsWith("http") Then
                        ' E.g. node "Ticket Summary" gives "\Reports\Ticket Summary.rpt". It is
                        ' looked for under the ElnoLin folder first, then under the application
                        ' folder.
                        Dim rptPath As String = $"\Reports\{Me.tvReports.SelectedNode.Text}.rpt"
                        ' The value of objConfig.Main("ElnoLin") is used as a folder prefix in
                        ' front of the relative report path.
                        If File.Exists(objConfig.Main("ElnoLin").ToString() & rptPath) Then
                            rptPath = $"{objConfig.Main("ElnoLin")}{rptPath}"
                        ElseIf File.Exists(Application.StartupPath & rptPath) Then
                            rptPath = Application.StartupPath & rptPath
                        Else
                            ' When neither file exists, Exit Try keeps the category-based panels.
                            ' Finally still runs, and the cursor is still reset.
                            Me.XtraTabControlRecordSelections.Visible = True
                            Exit Try
                        End If
                        ' If Load throws, the Catch logs the error and Finally disposes the partly
                        ' created document.
                        crReportDocument = New ReportDocument()
                        crReportDocument.Load(rptPath)
                        Me.XtraTabControlRecordSelections.Visible = True
                        ' Once the report loads, the category choice is discarded. Only the tables
                        ' and fields actually present in the report switch panels back on.
                        Me.pnlClient.Visible = False
                        Me.pnlLocation.Visible = False
                        Me.pnlComputerType.Visible = False
                        Me.pnlComputer.Visible = False
                        Me.pnlMobile.Visible = False
                        Me.pnlGroup.Visible = False
                        Me.pnlTicketID.Visible = False
                        Me.pnlTicketPriority.Visible = False
                        Me.pnlTicketStatus.Visible = False

                        Me.XtraTabPageAdvanced.PageVisible = True

                        Dim i, p As Integer
                        ' Walks every field of every table in the report. Only database fields are
                        ' used, and formula, parameter and other field kinds are skipped.
                        For i = 0 To crReportDocument.Database.Tables.Count - 1
                            For p = 0 To crReportDocument.Database.Tables(i).Fields.Count - 1

                                If crReportDocument.Database.Tables(i).Fields(p).Kind = FieldKind.DatabaseField Then
                                    Dim fieldName As String
                                    ' Only non-string, non-memo fields can drive the standard
                                    ' panels. Field and table names are compared in lowercase, and
                                    ' table names are also trimmed. For example, a numeric
                                    ' "ComputerID" in table "Computers" shows pnlComputer and
                                    ' pnlComputerType, and the Tag gets that field's FormulaName.
                                    If crReportDocument.Database.Tables(i).Fields(p).ValueType <> FieldValueType.StringField AndAlso
                            crReportDocument.Database.Tables(i).Fields(p).ValueType <> FieldValueType.TransientMemoField AndAlso
                            crReportDocument.Database.Tables(i).Fields(p).ValueType <> FieldValueType.PersistentMemoField Then
                                        fieldName = crReportDocument.Database.Tables(i).Fields(p).Name.ToLower()
                                        Select Case fieldName
                                            Case "clientid"
                                                If crReportDocument.Database.Tables(i).Name.ToLower().Trim() = "clients" Then
                                                    Me.pnlClient.Visible = True
                                                    Me.pnlClient.Tag = crReportDocument.Database.Tables(i).Fields(p).FormulaName
                                                End If
                                            Case "computerid"
                                                If crReportDocument.Database.Tables(i).Name.ToLower().Trim() = "computers" Then
                                                    Me.pnlComputer.Visible = True
                                                    Me.pnlComputer.Tag = crReportDocument.Database.Tables(i).Fields(p).FormulaName
                                                    ' The computer type panel is shown together with the
                                                    ' computer panel but receives no Tag.
                                                    Me.pnlComputerType.Visible = True
                                                End If
                                            Case "locationid"
                                                If crReportDocument.Database.Tables(i).Name.ToLower().Trim() = "locations" Then
                                                    Me.pnlLocation.Visible = True
                                                    Me.pnlLocation.Tag = crReportDocument.Database.Tables(i).Fields(p).FormulaName
                                                End If
                                            Case "groupid"
                                                If crReportDocument.Database.Tables(i).Name.ToLower().Trim() = "subgroupwchildren" Then
                                                    Me.pnlGroup.Visible = True
                                                    Me.pnlGroup.Tag = crReportDocument.Database.Tables(i).Fields(p).FormulaName
                                                End If
                                            Case "ticketid"
                                                If crReportDocument.Database.Tables(i).Name.ToLower().Trim() = "tickets" Then
                                                    Me.pnlTicketID.Visible = True
                                                    Me.pnlTicketID.Tag = crReportDocument.Database.Tables(i).Fields(p).FormulaName
                                                End If
                                            Case "mobileid"
                                                If crReportDocument.Database.Tables(i).Name.ToLower().Trim() = "mobiledevices" Then
                                                    Me.pnlMobile.Visible = True
                                                    Me.pnlMobile.Tag = crReportDocument.Database.Tables(i).Fields(p).FormulaName
                                                End If
                                            Case "ticketstatusid"
                                                If crReportDocument.Database.Tables(i).Name.ToLower().Trim() = "ticketstatus" Then
                                                    Me.pnlTicketStatus.Visible = True
                                                    Me.pnlTicketStatus.Tag = crReportDocument.Database.Tables(i).Fields(p).FormulaName
                                                End If
                                            Case "priority"
                                                If crReportDocument.Database.Tables(i).Name.ToLower().Trim() = "ticketpriority" Then
                                                    Me.pnlTicketPriority.Visible = True
                                                    Me.pnlTicketPriority.Tag = crReportDocument.Database.Tables(i).Fields(p).FormulaName
                                                End If
                                        End Select
                                    End If

                                    ' Every database field becomes an advanced choice, string
                                    ' fields included, in the form "Location:Name", a NUL, the
                                    ' FormulaName, then a type digit. For example, an Int32 field
                                    ' TicketID in table location "tickets" gives
                                    ' "tickets:TicketID", a NUL, its formula name and "1".
                                    Dim advancedChoice As String = String.Format("{0}:{1}{2}{3}", crReportDocument.Database.Tables(i).Location, crReportDocument.Database.Tables(i).Fields(p).Name, Chr(0), crReportDocument.Database.Tables(i).Fields(p).FormulaName)
                                    ' The digit is 1 for integer, number and currency fields, 2
                                    ' for date, time and date-time fields, and 3 for strings. Any
                                    ' other type, such as memo or boolean, gets no digit.
                                    Select Case crReportDocument.Database.Tables(i).Fields(p).ValueType
                                        Case FieldValueType.Int8sField, FieldValueType.Int8uField, FieldValueType.Int16sField, FieldValueType.Int16uField, FieldValueType.Int32sField, FieldValueType.Int32uField, FieldValueType.NumberField, FieldValueType.CurrencyField
                                            advancedChoice = $"{advancedChoice}1"
                                        Case FieldValueType.DateField, FieldValueType.TimeField, FieldValueType.DateTimeField
                                            advancedChoice = $"{advancedChoice}2"
                                        Case FieldValueType.StringField
                                            advancedChoice = $"{advancedChoice}3"
                                    End Select
                                    Me.cbxAdv1.Items.Add(advancedChoice)
                                    Me.cbxAdv2.Items.Add(advancedChoice)
                                    Me.cbxAdv3.Items.Add(advancedChoice)
                                    Me.cbxAdv4.Items.Add(advancedChoice)
                                    Me.cbxAdv5.Items.Add(advancedChoice)
                                    Me.cbxAdv6.Items.Add(advancedChoice)
                                End If
                            Next
                        Next

                        ' create list to be compared
                        Dim fieldlist As HashSet(Of String) = New HashSet(Of String)
                        Dim r, s As Integer
                        ' Walks every report object in every section and uses only FieldObjects.
                        ' This finds the fields the report actually displays, as opposed to every
                        ' field of its tables.
                        For r = 0 To crReportDocument.ReportDefinition.Sections.Count - 1
                            For s = 0 To crReportDocument.ReportDefinition.Sections(r).ReportObjects.Count - 1
                                If crReportDocument.ReportDefinition.Sections(r).ReportObjects(s).Kind = ReportObjectKind.FieldObject Then
                                    Dim reportField As FieldObject = CType(crReportDocument.ReportDefinition.Sections(r).ReportObjects(s), FieldObject)
                                    If reportField.DataSource.Kind = FieldKind.DatabaseField Then
                                        Dim myDs As FieldDefinition = reportField.DataSource
                                        Dim dbFieldName As String = myDs.Name.ToLower()
                                        ' VB Select Case does not fall through. The listed ID,
                                        ' status and priority names have empty bodies, so they get
                                        ' no field panel, and only "name" runs the block below.
                                        Select Case dbFieldName
                                            Case "clientid"
                                            Case "computerid"
                                            Case "computerid"
                                            Case "locationid"
                                            Case "ticketid"
                                            Case "mobileid"
                                            Case "status"
                                            Case "ticketstatus"
                                            Case "priority"
                                            Case "name"
                                                ' Need to just get rid of the naming thing
                                                Dim reg = New Regex("clients.|locations.|computers.|tickets.|mobiledeviceinfo.")
                                                If Not reg.IsMatch(myDs.FormulaName.ToLower()) Then
                                                    ' Removes the braces from the formula name and turns
                                                    ' the dot into a space to make a readable label.
                                                    Dim fieldName As String = myDs.FormulaName.TrimStart("{"c).TrimEnd("}"c).Replace(".", " ")
                                                    If Not fieldlist.Contains(fieldName) Then
                                                        fieldlist.Add(fieldName)
                                                        Dim pnl As Panel = BuildPanel(fieldName, myDs.ValueType, myDs.FormulaName)
                                                        If pnl IsNot Nothing Then
                                                            Me.FieldsPanel.Controls.Add(pnl)
                                                            pnl.Dock = DockStyle.Top
                                                            Dim sp As New Label With {.AutoSize = False, .Height = 3}
                                                            Dim lbl As Label = sp
                                                            Me.FieldsPanel.Controls.Add(lbl)
                                                            lbl.Dock = DockStyle.Top
                                                        End If
                                                    End If
                                                End If
                                                Exit Select
                                            Case Else
                                                ' Any other displayed database field is labelled
                                                ' with its raw name, first letter uppercased. For
                                                ' example, "serialNumber" becomes "SerialNumber".
                                                Dim fieldName As String = myDs.Name
                                                fieldName = fieldName.Substring(0, 1).ToUpper() & fieldName.Substring(1)
                                                If Not fieldlist.Contains(fieldName) Then
                                                    fieldlist.Add(fieldName)
                                                    Dim pnl As Panel = BuildPanel(fieldName, myDs.ValueType, myDs.FormulaName)
                                                    If pnl IsNot Nothing Then
                                                        Me.FieldsPanel.Controls.Add(pnl)
                                                        pnl.Dock = DockStyle.Top
                                                        Dim sp As New Label With {.AutoSize = False, .Height = 3}
                                                        Dim lbl As Label = sp
                                                        Me.FieldsPanel.Controls.Add(lbl)
                                                        lbl.Dock = DockStyle.Top
                                                    End If
                                                End If
                                        End Select
                                    ElseIf reportField.DataSource.Kind = FieldKind.FormulaField Then
                                        ' Formula fields whose formula text contains "LT_Remove"
                                        ' are left out of the filter list.
                                        Dim myFor As FormulaFieldDefinition = reportField.DataSource
                                        If Not myFor.Text.Contains("LT_Remove") Then
                                            ' The label is the last underscore-separated part of
                                            ' the formula's name, trimmed. For example,
                                            ' "Ticket_Count" gives "Count".
                                            Dim nameParts() As String = myFor.Name.Split("_"c)
                                            Dim fieldLabel As String = nameParts(nameParts.Length - 1).Trim()
                                            nameParts = Nothing
                                            ' A last part of "name" says too little on its own, so
                                            ' the braced formula name with dots turned into spaces
                                            ' is used instead.
                                            If fieldLabel.ToLower() = "name" Then
                                                fieldLabel = myFor.FormulaName.TrimStart("{"c).TrimEnd("}"c).Replace(".", " ")
                                            End If

                                            ' Uppercases the first character so formula labels
                                            ' match the style of the database field labels before
                                            ' the duplicate check.
                                            fieldLabel = fieldLabel.Substring(0, 1).ToUpper() & fieldLabel.Substring(1)
                                            If Not fieldlist.Contains(fieldLabel) Then
                                                fieldlist.Add(fieldLabel)

                                                Dim pnl As Panel = BuildPanel(fieldLabel, myFor.ValueType, myFor.FormulaName)
                                                If pnl IsNot Nothing Then
                                                    Me.FieldsPanel.Controls.Add(pnl)
                                                    pnl.Dock = DockStyle.Top
                                                    Dim sp As New Label With {.AutoSize = False, .Height = 3}
                                                    Dim lbl As Label = sp
                                                    Me.FieldsPanel.Controls.Add(lbl)
                                                    lbl.Dock = DockStyle.Top
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        Next
                        ' Disposed on the normal path and set to Nothing, so the Finally block
                        ' does not dispose it a second time.
                        crReportDocument.Dispose()
                        crReportDocument = Nothing
                    End If
                End If

            End If

        Catch ex As Exception
            ' Only the exception message is logged. The exception is not rethrown, so the form
            ' stays open with whatever filters were built before the failure.
            LogEvent("Exception in frmReport -> btnReadFilter_Click: " & ex.Message)
        Finally
            ' Releases a report document that is still open when an exception or Exit Try left the
            ' Try block.
            If crReportDocument IsNot Nothing Then
                crReportDocument.Dispose()
                crReportDocument = Nothing
            End If
            ' Resumes layout only if it was suspended, keeping SuspendLayout and ResumeLayout
            ' balanced on every path.
            If layoutSuspended Then
                Me.SplitContainer1.ResumeLayout()
            End If
        End Try
        ' Reached on every path except the IsDisposed early exit, because every exception is
        ' caught, so the wait cursor is always cleared.
        Me.Cursor = Cursors.Default
    End Sub
End Class
