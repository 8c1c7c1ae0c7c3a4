' Edits one probe collection rule in a dialog. The constructor takes the rule to edit and some
' context flags. The Load handler fills every combobox with comboboxObject entries, each a display
' name plus a hidden string value, and loadRules then copies the old rule into the controls.
' Selections of rule type and interval drive updateFormControls and populateIntervals. These show
' one option panel at a time and chain the monitor, collection and historical interval lists, so
' each child list only offers multiples of its parent's seconds. On OK the inputs are checked,
' saveRules writes them into currentRule, and the CollectionRuleClosed event passes the rule on;
' Cancel and any close raise the event with Nothing.
Imports EvvaLinCommon
Friend Class frmProbeCollectionRule
    ' Events
    Public Event CollectionRuleClosed(ByVal dResult As DialogResult, ByRef ruleValues As collectionRule)

    ' Variables
    Private isParentSub As Boolean
    ''' <summary>
    ''' Screen rectangle of the owning form, used only by positionWindow to centre this dialog over
    ''' it.
    ''' </summary>
    Private parentBox As Rectangle
    ''' <summary>
    ''' True when a non-empty custom table name was passed in; it adds the Custom Table Walk rule
    ''' type and the Custom storage area to their lists.
    ''' </summary>
    Private hasCustomTable As Boolean
    ''' <summary>
    ''' Maps each interval label to its length in seconds; populateIntervals reads it to build the
    ''' monitor, collection and historical lists.
    ''' </summary>
    Private intervalTimes As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Starts as a fresh rule so loadRules still has values to copy when the caller passes no rule.
    ''' </summary>
    Private oldRule As New collectionRule
    ''' <summary>
    ''' The rule handed to CollectionRuleClosed on OK; loadRules seeds its identity fields and
    ''' saveRules fills in the rest.
    ''' </summary>
    Private currentRule As New collectionRule
    ''' <summary>
    ''' Starts at -1 so the first updateFormControls call always rebuilds the panel layout, since no
    ''' real index equals -1.
    ''' </summary>
    Private lastSelectedRuleTypeIndex As Integer = -1

    ' Constant
    Private Const allowedOIDcharacters As String = "0123456789."
    ''' <summary>
    ''' Labels for the first entry of each interval list, stored with value "-1" so getIntValue
    ''' reports a disabled interval the same way as no selection.
    ''' </summary>
    Private Const monitorDisabled As String = "<Monitor Alerts Disabled>"
    Private Const collectionDisabled As String = "<Data Collection Disabled>"
    Private Const historyDisabled As String = "<Historical Collection Disabled>"

    ''' <summary>
    ''' Setup for incoming/old rule.
    ''' </summary>
    ''' <param name="isParentSubProcedure">Is this part of a parent?</param>
    ''' <param name="parentFormRectangle">Parent form reference?</param>
    ''' <param name="customTable">Custom table setting.</param>
    ''' <param name="oldCollectionRule">Collection rule that's submitted.</param>
    Sub New(ByVal isParentSubProcedure As Boolean, ByVal parentFormRectangle As Rectangle, ByVal customTable As String, Optional ByVal oldCollectionRule As collectionRule = Nothing)
        InitializeComponent()
        ' When true, the rule belongs to a sub-procedure, so Load leaves out the Call
        ' Sub-procedure type and the sub-procedure list.
        isParentSub = isParentSubProcedure
        parentBox = parentFormRectangle
        ' Only the presence of a table name matters here; the name itself is not kept.
        If customTable IsNot Nothing AndAlso customTable.Length > 0 Then hasCustomTable = True
        ' A Nothing argument keeps the empty default rule, so the form opens with default
        ' selections.
        If oldCollectionRule IsNot Nothing Then oldRule = oldCollectionRule
    End Sub

    ''' <summary>
    ''' This event is fired once the Form is shown after the form object is created
    ''' </summary>
    Private Sub frmProbeCollectionRule_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Any exception is logged and the rest of the setup is skipped, so the form can stay open
        ' half-filled.
        Try
            ' Setup intervals
            intervalTimes.Add("15 seconds", 15)
            intervalTimes.Add("30 Seconds", 30)
            intervalTimes.Add("1 Minute", 60)
            intervalTimes.Add("2 Minutes", 120)
            intervalTimes.Add("3 Minutes", 180)
            intervalTimes.Add("4 Minutes", 240)
            intervalTimes.Add("5 Minutes", 300)
            intervalTimes.Add("10 Minutes", 600)
            intervalTimes.Add("15 Minutes", 900)
            intervalTimes.Add("30 Minutes", 1800)
            intervalTimes.Add("1 Hour", 3600)
            intervalTimes.Add("2 Hours", 7200)
            intervalTimes.Add("3 Hours", 10800)
            intervalTimes.Add("4 Hours", 14400)
            intervalTimes.Add("6 Hours", 21600)
            intervalTimes.Add("8 Hours", 28800)
            intervalTimes.Add("12 Hours", 43200)
            intervalTimes.Add("1 Day", 86400)
            ' Passing the monitor list as its own parent works because the list is still empty:
            ' getIntValue returns -1, and every interval Mod -1 is 0, so all intervals are added
            ' after the disabled entry. Selecting that entry fires
            ' cbMonitorInterval_SelectedIndexChanged, which in turn fills the collection list and,
            ' through it, the historical list.
            populateIntervals(cbMonitorInterval, cbMonitorInterval, monitorDisabled)

            ' * * * Main options * * *
            cbCollectionInterval.SelectedIndex = 9 ' 15 min default (900s)

            ' Initialize ucComparerControl
            Dim dictionary As Dictionary(Of Integer, String) = EvvaLinComparer.GetDictionaryOfOptions(Nothing)
            ' Each option stores the comparer's integer key as its value, which saveRules later
            ' turns back into a comparer with Enum.Parse.
            Dim newComparerOption As comboboxObject
            ' Every comparer is offered (EvvaLinComparer has no OK comparer to leave out).
            ' SelectedIndex = 0 below assumes at least one option exists.
            For Each opComparer In dictionary.Keys
                newComparerOption = New comboboxObject(dictionary(opComparer), opComparer)
                cbxComparor.Items.Add(newComparerOption)
            Next
            cbxComparor.SelectedIndex = 0

            ' Add collection rule options
            cbRuleType.Items.Add(New comboboxObject("Internal Query", qCollections.Internal_Query))
            cbRuleType.Items.Add(New comboboxObject("Retrieve OID", qCollections.Retrieve_OID))
            cbRuleType.Items.Add(New comboboxObject("Perform Walk", qCollections.Perform_Walk))
            ' Custom Table Walk is offered only when a custom table exists, so loadRules cannot
            ' select it for a rule whose form lacks the table.
            If hasCustomTable Then
                cbRuleType.Items.Add(New comboboxObject("Custom Table Walk ", qCollections.Custom_Table_Walk))
            End If
            ' Only a rule that is not itself inside a sub-procedure may call one.
            If Not isParentSub Then
                cbRuleType.Items.Add(New comboboxObject("Call Sub-procedure", qCollections.Sub_Procedure))

                ' Add sub-procedures as possible choice (children can't have sub-procedures)
                For Each dRow As DataRow In frmProbeControlCenter.dsProbeData.Tables("ProbeCollectionTemplates").Rows
                    ' Templates flagged IsSubLevel become choices, with the template GUID as the
                    ' hidden value; because a GUID isn't numeric, this list is read with
                    ' getStringValue.
                    If CBool(dRow.Item("IsSubLevel")) Then
                        cbSubProcedure.Items.Add(New comboboxObject(dRow.Item("TemplateName").ToString, dRow.Item("GUID").ToString))
                    End If
                Next
            End If
            ' Setting the index raises SelectedIndexChanged, which runs updateFormControls and
            ' shows the Internal Query panel as the default.
            cbRuleType.SelectedIndex = 0

            ' * * * Specific Functions of options * * *
            ' Internal Query
            cbInternalQuery.Items.Add(New comboboxObject("Interface Sample Table", queries.Interface_Sample_Table))
            cbInternalQuery.Items.Add(New comboboxObject("Interface Sample Table II", queries.Interface_Sample_Table_II))
            cbInternalQuery.Items.Add(New comboboxObject("Interface Table", queries.Interface_Table))
            cbInternalQuery.Items.Add(New comboboxObject("Interface Table II", queries.Interface_Table_II))
            cbInternalQuery.Items.Add(New comboboxObject("Hosted Resources Table", queries.Hosted_Resources_Table))
            cbInternalQuery.Items.Add(New comboboxObject("Printer Errors Table", queries.Printer_Errors_Table))
            cbInternalQuery.Items.Add(New comboboxObject("Printer Markers Table", queries.Printer_Markers_Table))
            cbInternalQuery.Items.Add(New comboboxObject("Printer Marker Supply Table", queries.Printer_Marker_Supply_Table))
            cbInternalQuery.Items.Add(New comboboxObject("SNMP Information", queries.SNMP_Information))
            cbInternalQuery.Items.Add(New comboboxObject("Storage Areas Table", queries.Storage_Areas_Table))
            ' Triggers cbInternalQuery_SelectedIndexChanged, so the description label is filled
            ' before the form appears.
            cbInternalQuery.SelectedIndex = 0

            ' Storage Table
            cbStorageArea.Items.Add(New comboboxObject("Data Storage Table", storageAreas.Data))
            ' The data table is always the first storage choice; the custom table is appended only
            ' when one was supplied.
            If hasCustomTable Then _
                cbStorageArea.Items.Add(New comboboxObject("Custom Storage Table", storageAreas.Custom))
            cbStorageArea.SelectedIndex = 0

            ' Response parsing
            cbParseAs.Items.Add(New comboboxObject("Integer", dataTypes.type_integer))
            cbParseAs.Items.Add(New comboboxObject("Readable Text", dataTypes.type_text))
            cbParseAs.Items.Add(New comboboxObject("Standard Time (Ticks)", dataTypes.type_time))
            cbParseAs.Items.Add(New comboboxObject("MAC Address", dataTypes.type_macaddress))
            cbParseAs.Items.Add(New comboboxObject("Bit Value", dataTypes.type_bit))
            cbParseAs.Items.Add(New comboboxObject("Byte Encoded Time (y,m,d,...)", dataTypes.type_byte))
            cbParseAs.SelectedIndex = 0

            ' * * * Monitor Configuration * * *
            chkExpressions.Visible = False
            ' The comparer value control is made editable here; btnOK_Click later asks it to
            ' validate its text.
            UcComparerData1.InitializeControl()
            UcComparerData1.ReadOnly = False

            ' * * * Update controls / load data / position window * * *
            loadRules()
            updateFormControls()
            positionWindow()
        Catch ex As Exception
            modUtil.LogEvent("Error loading probe collection rules. Exception: " & ex.Message)
        End Try
    End Sub

    Private Sub positionWindow()
        ' Centres the dialog on the parent rectangle. For a parent at X=100, Width=800 and a
        ' dialog Width=400, X becomes 100 + 200 = 300; odd differences give x.5, which CInt rounds
        ' to the nearest even number.
        SetDesktopLocation(parentBox.X + CInt(((parentBox.Width - Width) / 2)), parentBox.Y + CInt(((parentBox.Height - Height) / 2)))
    End Sub

    Private Sub updateFormControls()
        Try
            ' -1 means no rule type is selected yet, as happens while Load fills the interval
            ' lists before the rule types exist.
            Dim intValue As Integer = getIntValue(cbRuleType)
            If intValue = -1 Then Exit Sub

            ' If rule selection has changed
            If cbRuleType.SelectedIndex <> lastSelectedRuleTypeIndex Then

                ' Make sure everything is cleared
                pInternalQuery.Visible = False
                pSpecificOid.Visible = False
                pSubroutine.Visible = False
                pPerformWalk.Visible = False
                pTableWalk.Visible = False
                ' The monitor interval is switched off for every type but Retrieve OID, which
                ' makes the Monitor Configuration tab disappear below.
                cbMonitorInterval.Enabled = False
                ' Reads the rule type again after the panels are reset; the value matches the one
                ' read above.
                intValue = getIntValue(cbRuleType)

                ' Only show the specified options
                Select Case intValue
                    Case qCollections.Internal_Query
                        pInternalQuery.Visible = True
                    Case qCollections.Retrieve_OID
                        pSpecificOid.Visible = True
                        cbMonitorInterval.Enabled = True
                    Case qCollections.Sub_Procedure
                        pSubroutine.Visible = True
                    Case qCollections.Perform_Walk
                        pPerformWalk.Visible = True
                    Case qCollections.Custom_Table_Walk
                        pTableWalk.Visible = True
                End Select
            End If

            ' Recorded after the check, so the next call rebuilds panels only if the rule type
            ' changes again.
            lastSelectedRuleTypeIndex = cbRuleType.SelectedIndex

            ' Check if monitoring is set
            If cbMonitorInterval.SelectedIndex > 0 AndAlso cbMonitorInterval.Enabled = True Then
                TabMonitorConfiguration.Visible = True
                ' A hidden TabPage still shows its header in a TabControl, so the page is also
                ' removed from and re-added to the control collection; the Contains check stops it
                ' being added twice.
                If Not TabControl1.Controls.Contains(TabMonitorConfiguration) Then TabControl1.Controls.Add(TabMonitorConfiguration)
            Else
                TabMonitorConfiguration.Visible = False
                TabControl1.Controls.Remove(TabMonitorConfiguration)
            End If
        Catch ex As Exception
            LogEvent("Error updating probe collection rule controls.  Exception: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds combobox with the disabled entry, when a message is given, plus every interval that
    ''' is a whole multiple of the parent's selection. For a parent of 120 seconds this keeps 2 and
    ''' 4 minutes, 10 and 30 minutes and longer, but drops 3, 5 and 15 minutes. It then restores the
    ''' child's earlier selection if that value is still listed.
    ''' </summary>
    Private Sub populateIntervals(ByRef parentcombobox As ComboBox, ByRef combobox As ComboBox, Optional ByVal disabledMessage As String = "")
        Dim intValue As Integer
        Dim parentValue As Integer
        Dim hasDisabledOption As Boolean = False

        ' Get current values
        intValue = getIntValue(combobox)
        parentValue = getIntValue(parentcombobox)

        ' Populate combobox with disabled message if set
        combobox.Items.Clear()
        If disabledMessage <> "" Then combobox.Items.Add(New comboboxObject(disabledMessage, "-1"))

        ' Populate intervals that are >= parent interval
        For Each kvp As KeyValuePair(Of String, Integer) In intervalTimes
            ' A parent of 0 keeps everything, and so does a parent of -1 (disabled or none),
            ' because any value Mod -1 is 0.
            If (parentValue = 0) OrElse (kvp.Value Mod parentValue = 0 AndAlso kvp.Value > 0) Then
                combobox.Items.Add(New comboboxObject(kvp.Key, kvp.Value.ToString))
            End If
        Next

        ' Select appropriate item
        If Not setComboBox(combobox, intValue.ToString) Then
            If combobox.Items.Count > 0 Then
                combobox.SelectedIndex = 0
            Else
                combobox.SelectedIndex = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the combobox to the selected value.
    ''' </summary>
    Public Shared Function setComboBox(ByRef combobox As ComboBox, ByVal value As String) As Boolean
        ' Matches on the hidden value string, not the display text, and selects the first match;
        ' changing SelectedItem raises SelectedIndexChanged like a user choice. Returns False when
        ' nothing matches, leaving the current selection as it was.
        Dim selectedItem As Boolean = False
        Try
            ' The loop casts every item to comboboxObject; an item of any other type throws, and
            ' the exception is logged with the method returning False.
            For Each item As comboboxObject In combobox.Items
                If item.value = value Then
                    combobox.SelectedItem = item
                    selectedItem = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            g_Logger.LogEventHandler("None", ex) ' Log crash
        End Try

        Return selectedItem
    End Function

    Public Shared Function getIntValue(ByRef combobox As ComboBox) As Integer
        If combobox.SelectedIndex = -1 Then Return -1
        Dim retVal As Integer
        Try
            ' The string value is converted to Integer implicitly; a non-numeric value such as a
            ' GUID throws and is reported as -1, the same as no selection or a disabled entry.
            retVal = CType(combobox.SelectedItem, comboboxObject).value
        Catch ex As Exception
            g_Logger.LogEventHandler("None", ex) ' Log crash
            retVal = -1
        End Try
        Return retVal
    End Function

    Public Shared Function getStringValue(ByRef combobox As ComboBox) As String
        If combobox.SelectedIndex = -1 Then Return "-1"
        Dim retVal As String
        Try
            ' Returns the raw value string, so GUIDs and enum numbers both come through; "-1"
            ' stands for no selection.
            retVal = CType(combobox.SelectedItem, comboboxObject).value
        Catch ex As Exception
            g_Logger.LogEventHandler("None", ex) ' Log crash
            retVal = "-1"
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Removes the pair and entry separators so a user's text cannot break the key=value;key=value
    ''' string that ConvertToDictionary parses.
    ''' </summary>
    Private Sub stripDelimeters(ByRef str As String)
        str = str.Replace(";", "")
        str = str.Replace("=", "")
    End Sub

    ''' <summary>
    ''' Splits a "key=value;key=value;" string into pairs. For "bit=3;on=Up;off=Down;" the split on
    ''' ";" yields three pairs plus a trailing empty piece, which is skipped because it has no "=".
    ''' Pieces with no "=" or more than one are ignored.
    ''' </summary>
    Public Function ConvertToDictionary(ByVal s As String) As Dictionary(Of String, String)
        Dim dict As New Dictionary(Of String, String)

        ' A repeated key makes Add throw; the empty Catch swallows it and the pairs read before
        ' the duplicate are returned.
        Try
            If s IsNot Nothing Then
                Dim pairs As String() = s.Split(New Char() {";"})
                For Each word As String In pairs
                    Dim tmp As String() = word.Split(New Char() {"="})
                    If tmp.Length = 2 Then
                        dict.Add(tmp(0), tmp(1))
                    End If
                Next
            End If
        Catch
        End Try

        Return dict
    End Function


    ''' <summary>
    ''' Loads the old collection rule values into form components.  New rule created in this class.
    ''' </summary>
    Private Sub loadRules()
        ' These identity fields have no controls on the form, so they are carried from the old
        ' rule straight into the rule that will be returned.
        currentRule.ruleNumber = oldRule.ruleNumber
        currentRule.templateId = oldRule.templateId
        currentRule.isActive = oldRule.isActive
        currentRule.SNMPversion = oldRule.SNMPversion

        txtName.Text = oldRule.Name
        ' Enum values are compared as their integer strings, matching how the comboboxObject
        ' values were built in Load.
        setComboBox(cbRuleType, CType(oldRule.collectionType, Integer).ToString)
        ' The order matters: each interval selection repopulates the next list filtered by its own
        ' value, so monitor must be set before collection and collection before historical, or the
        ' child's loaded value would be cleared or rejected.
        setComboBox(cbMonitorInterval, CType(oldRule.MonitorInterval, Integer).ToString)
        setComboBox(cbCollectionInterval, CType(oldRule.CollectionInterval, Integer).ToString)
        setComboBox(cbHistoricalInterval, CType(oldRule.HistoricalInterval, Integer).ToString)
        setComboBox(cbxComparor, CType(oldRule.comparisonOperator, Integer).ToString)

        UcComparerData1.Text = oldRule.comparisonValue
        chkExpressions.CheckState = oldRule.useExpression

        'Load Alert Template Selector
        With alertTemplateSelector
            .AlertTemplateID = oldRule.alert.ID
        End With

        ' Alert Extra Properties
        With alertProperties
            .alertStyleID = oldRule.alert.styleID
            .reportCategoryID = oldRule.alert.reportCategoryID
            .ticketCategoryID = oldRule.alert.ticketCategoryID
            .scriptToRunID = oldRule.alert.scriptID
        End With

        ' Load values into rule type stuff
        Select Case oldRule.collectionType
            Case qCollections.Internal_Query
                setComboBox(cbInternalQuery, oldRule.arg1)
                setComboBox(cbStorageArea, oldRule.arg2)

            Case qCollections.Retrieve_OID
                txtSpecificOid.Text = oldRule.arg1
                txtOIDName.Text = oldRule.arg2
                setComboBox(cbParseAs, CType(oldRule.ParseAs, Integer).ToString)

                ' Bit Value
                Dim valueString As String
                ' Keys are lowercased, so "Bit", "ON" and "off" are all recognised; keys the form
                ' doesn't know are ignored.
                For Each item As KeyValuePair(Of String, String) In ConvertToDictionary(oldRule.ParseSupport)
                    valueString = item.Key.ToLower
                    If valueString = "bit" Then
                        txtSupport.Text = item.Value
                    ElseIf valueString = "on" Then
                        txtSupportOn.Text = item.Value
                    ElseIf valueString = "off" Then
                        txtSupportOff.Text = item.Value
                    End If
                Next

                ' The OID is copied into the other OID boxes so that switching the rule type in
                ' the form keeps it.
                txtPerformWalkOid.Text = oldRule.arg1 ' For use if changed to a Perform Walk
                TextBoxTableWalkOid.Text = oldRule.arg1 ' For use if changed to a Table Walk

            Case qCollections.Sub_Procedure
                setComboBox(cbSubProcedure, oldRule.arg1)

            Case qCollections.Perform_Walk
                txtPerformWalkOid.Text = oldRule.arg1
                txtSpecificOid.Text = oldRule.arg1 ' For use if changed to specific OID
                TextBoxTableWalkOid.Text = oldRule.arg1 ' For use if changed to a Table Walk

            Case qCollections.Custom_Table_Walk
                TextBoxTableWalkOid.Text = oldRule.arg1
                TextBoxTableWalkIndexes.Text = oldRule.arg2
                TextBoxTableWalkData.Text = oldRule.arg3
                txtSpecificOid.Text = oldRule.arg1 ' For use if changed to a specific OID
                txtPerformWalkOid.Text = oldRule.arg1 ' For use if changed to a Perform Walk
        End Select
    End Sub

    ''' <summary>
    ''' save form components to collection rule
    ''' </summary>
    Private Sub saveRules()
        ' Reads every interval whatever the rule type; a disabled or empty list is saved as -1.
        currentRule.Name = txtName.Text
        currentRule.collectionType = getIntValue(cbRuleType)
        currentRule.MonitorInterval = getIntValue(cbMonitorInterval)
        currentRule.CollectionInterval = getIntValue(cbCollectionInterval)
        currentRule.HistoricalInterval = getIntValue(cbHistoricalInterval)

        ' Comparer and alert settings are saved only when monitoring has a real interval;
        ' otherwise currentRule keeps whatever it held before.
        If currentRule.MonitorInterval > 0 Then
            ' The combobox holds the comparer's integer key, and Enum.Parse turns that numeric
            ' string back into the matching Comparers value.
            currentRule.comparisonOperator = [Enum].Parse(GetType(EvvaLinComparer.Comparers), getIntValue(cbxComparor).ToString)
            currentRule.comparisonValue = UcComparerData1.Text
            currentRule.useExpression = chkExpressions.CheckState

            'Load Alert Template Selector
            With alertTemplateSelector
                currentRule.alert.ID = .AlertTemplateID
            End With

            ' Alert Extra Properties
            With alertProperties
                currentRule.alert.styleID = .alertStyleID
                currentRule.alert.reportCategoryID = .reportCategoryID
                currentRule.alert.ticketCategoryID = .ticketCategoryID
                currentRule.alert.scriptID = .scriptToRunID
            End With
        End If


        ' Pull form components for current rule type
        Select Case currentRule.collectionType
            Case qCollections.Internal_Query
                currentRule.arg1 = getStringValue(cbInternalQuery)
                currentRule.arg2 = getStringValue(cbStorageArea)
            Case qCollections.Retrieve_OID
                currentRule.arg1 = txtSpecificOid.Text
                currentRule.arg2 = txtOIDName.Text

                ' Override
                currentRule.ParseAs = getIntValue(cbParseAs)
                ' ParseSupport is rebuilt from scratch on each save. For bit 3, on "Up" and off
                ' "Down" the result is "bit=3;on=Up;off=Down;"; with no bit text it stays empty
                ' even if the on/off boxes have text.
                currentRule.ParseSupport = ""
                If txtSupport.TextLength > 0 Then
                    ' If this comboBoxIndexValue is "Bit Value", txtSupport will be enabled and its value will always be written into the FIRST part of the value.
                    ' txtSupportOn will contain what is displayed when the value is 1 and txtSupportOff will contain what is displayed when the value is 0.
                    currentRule.ParseSupport &= String.Format("bit={0};", txtSupport.Text)

                    If txtSupportOn.TextLength > 0 Then
                        ' Passing the Text property ByRef makes VB write the stripped string back
                        ' into the textbox before the next line reads it.
                        stripDelimeters(txtSupportOn.Text)
                        currentRule.ParseSupport &= String.Format("on={0};", txtSupportOn.Text)
                    End If

                    If txtSupportOff.TextLength > 0 Then
                        stripDelimeters(txtSupportOff.Text)
                        currentRule.ParseSupport &= String.Format("off={0};", txtSupportOff.Text)
                    End If
                End If
            Case qCollections.Sub_Procedure
                ' Read as a string because the value is a template GUID.
                currentRule.arg1 = getStringValue(cbSubProcedure)
            Case qCollections.Perform_Walk
                currentRule.arg1 = txtPerformWalkOid.Text
            Case qCollections.Custom_Table_Walk
                currentRule.arg1 = TextBoxTableWalkOid.Text
                currentRule.arg2 = TextBoxTableWalkIndexes.Text
                currentRule.arg3 = TextBoxTableWalkData.Text
        End Select
    End Sub

    ''' <summary>
    ''' OK Button clicked.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try
            ' Checks run in order and the first failure shows a message and leaves the dialog open
            ' with nothing saved or raised.
            If txtName.Text.Length = 0 Then
                MessageBox.Show("Please enter a name for this rule.", "Rule Name Not Entered", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Check that durations have been set
            Dim monitorDuration As Integer = getIntValue(cbMonitorInterval)
            ' Both readings count as unset at -1, which covers the disabled entries as well as no
            ' selection, so at least one of the two intervals must be real.
            If monitorDuration = -1 Then
                Dim collectDuration As Integer = getIntValue(cbCollectionInterval)
                If collectDuration = -1 Then
                    MessageBox.Show("Please set Monitor Interval or Collection Interval", "Interval Not Set", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If


            ' Check that data has been entered based off current rule type
            Dim ruleType As Integer = getIntValue(cbRuleType)
            Select Case ruleType
                Case qCollections.Internal_Query
                    ' Not much to check here
                Case qCollections.Retrieve_OID
                    If txtSpecificOid.Text.Length = 0 OrElse txtOIDName.Text.Length = 0 Then
                        MessageBox.Show("Please enter an OID value and name for this rule.", "OID Not Entered", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                Case qCollections.Sub_Procedure
                    If cbSubProcedure.SelectedIndex < 0 Then
                        MessageBox.Show("Please select a sub-procedure to use for this rule.  If there are none, then you must first create a collection template that is set as a sub-procedure.", "Sub-procedure Not Selected", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                Case qCollections.Perform_Walk
                    If txtPerformWalkOid.Text.Length = 0 Then
                        MessageBox.Show("Please enter an OID Value", "Data Not Entered", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                Case qCollections.Custom_Table_Walk
                    If TextBoxTableWalkOid.Text.Length = 0 OrElse TextBoxTableWalkIndexes.Text.Length = 0 OrElse TextBoxTableWalkData.Text.Length = 0 Then
                        MessageBox.Show("Please enter an OID Value, at least one index, and at least one data column", "Data Not Entered", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                ' Reached when no rule type is selected, since getIntValue then returns -1.
                Case Else
                    MessageBox.Show("Please select a rule type.", "Rule Type Not Selected", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
            End Select

            ' The comparer control checks its own text; a False result stops the save, and any
            ' message comes from the control.
            If Not UcComparerData1.CheckValidity(True) Then Exit Sub

            ' Save new values
            saveRules()

            ' Pass the new rule through event
            RaiseEvent CollectionRuleClosed(DialogResult.OK, currentRule)

            ' Close the window
            Close()
        Catch ex As Exception
            LogEvent("Error setting collection rules.  Exception: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Cancel button clicked.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Don't save new values

        ' Pass the old rule through event
        RaiseEvent CollectionRuleClosed(DialogResult.Cancel, Nothing)

        ' Close the window
        Close()
    End Sub

    ''' <summary>
    ''' OID button selector is clicked so we need to start up OIDSelector form.
    ''' </summary>
    Private Sub btnOIDSelector_Click(sender As Object, e As EventArgs) Handles btnSpecificOIDSelector.Click, btnWalkOIDSelector.Click, pbTableWalkOidSelector.Click
        ' Exit Try still runs the Finally block, so the cursor is reset even when the MIB table is
        ' not ready.
        Try
            If g_IsMIBTableLoading Then
                MessageBox.Show("The global MIB table has not finished loading.  This operation requires the process to complete first.  Please try again soon.", "MIB Loading Incomplete", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Try
            End If

            Cursor = Cursors.WaitCursor
            ' One handler serves three buttons, and the target is chosen by which option panel is
            ' visible rather than by sender; updateFormControls shows at most one of these panels
            ' at a time.
            Using frm As New frmOidSelector
                ' See what started this
                If pSpecificOid.Visible Then
                    ' The current OID is passed in as the starting selection, and the boxes change
                    ' only when the selector returns OK.
                    If txtSpecificOid.Text.Length > 0 Then frm.SelectedOid = txtSpecificOid.Text
                    If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                        txtSpecificOid.Text = frm.ReportingOid
                        txtOIDName.Text = frm.ReportingName
                    End If
                ElseIf pPerformWalk.Visible Then
                    If txtPerformWalkOid.Text.Length > 0 Then frm.SelectedOid = txtPerformWalkOid.Text
                    If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                        txtPerformWalkOid.Text = frm.ReportingOid
                    End If
                ElseIf pTableWalk.Visible Then
                    If TextBoxTableWalkOid.Text.Length > 0 Then frm.SelectedOid = TextBoxTableWalkOid.Text
                    If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                        TextBoxTableWalkOid.Text = frm.ReportingOid
                    End If
                End If
            End Using
        Catch ex As Exception
            LogEvent("Error at 'frmProbeCollectionRule.vb -> btnOIDSelector_Click'.  Message: " & ex.Message)
        Finally
            Cursor = Cursors.Arrow
        End Try


    End Sub

    ''' <summary>
    ''' Also handles collection interval changes, so moving that interval re-evaluates whether the
    ''' monitor tab should show.
    ''' </summary>
    Private Sub cbRuleType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbRuleType.SelectedIndexChanged, cbCollectionInterval.SelectedIndexChanged
        updateFormControls()
    End Sub

    Private Sub cbInternalQuery_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbInternalQuery.SelectedIndexChanged
        ' Fills the description label for the chosen built-in query; unknown values clear it.
        Select Case getIntValue(cbInternalQuery)
            Case queries.SNMP_Information
                lblQueryDescription.Text = "Collects basic SNMP information from device, such as name, description, and uptime."
            Case queries.Interface_Table
                lblQueryDescription.Text = "Collects information from the interface table, which monitors network traffic."
            Case queries.Hosted_Resources_Table
                lblQueryDescription.Text = "Queries the Hosted Resources table, which lists all physical components of this device."
            Case queries.Printer_Markers_Table
                lblQueryDescription.Text = "Gets printer marker information (what the printer is using to create an impression). Only valid for printers."
            Case queries.Printer_Marker_Supply_Table
                lblQueryDescription.Text = "Gets printer marker supply information, such as ink levels and usage counts. Only valid for printers."
            Case queries.Storage_Areas_Table
                lblQueryDescription.Text = "Gets information for all storage areas in the device."
            Case queries.Interface_Sample_Table
                lblQueryDescription.Text = "Takes a sample of network traffic from devices on the network."
            Case queries.Interface_Sample_Table_II
                lblQueryDescription.Text = "Takes a sample of network traffic from devices on the network. Uses SNMP v2 supported 64 bit values."
            Case queries.Interface_Table_II
                lblQueryDescription.Text = "Collects information from the interface table, which monitors network traffic. Uses SNMP v2 supported 64 bit values."
            Case queries.Printer_Errors_Table
                lblQueryDescription.Text = "Gets any error conditions detected by the printer."
            Case Else
                lblQueryDescription.Text = ""
        End Select
    End Sub


    ''' <summary>
    ''' Updates the tab visibility first, then narrows the collection list to multiples of the new
    ''' monitor interval, which in turn narrows the historical list through its own handler.
    ''' </summary>
    Private Sub cbMonitorInterval_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbMonitorInterval.SelectedIndexChanged
        updateFormControls()

        ' Prevent you from setting a smaller interval than the next interval.
        populateIntervals(cbMonitorInterval, cbCollectionInterval, collectionDisabled)
    End Sub

    ''' <summary>
    ''' Repopulating the historical list keeps only multiples of the chosen collection interval,
    ''' restoring the old historical choice when it still fits.
    ''' </summary>
    Private Sub cbCollectionInterval_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbCollectionInterval.SelectedIndexChanged
        ' Prevent you from setting a smaller interval than the next interval.
        populateIntervals(cbCollectionInterval, cbHistoricalInterval, historyDisabled)
    End Sub

    Private Sub cbParseAs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbParseAs.SelectedIndexChanged
        ' Hidden by default so that only the Bit Value parse type shows the bit index input; the
        ' empty cases leave it hidden.
        bit_flag_index.Visible = False
        Select Case getIntValue(cbParseAs)
            Case dataTypes.type_integer
            Case dataTypes.type_byte
            Case dataTypes.type_text
            Case dataTypes.type_time
            Case dataTypes.type_macaddress
            Case dataTypes.type_bit
                bit_flag_index.Visible = True
        End Select
    End Sub


    ''' <summary>
    ''' This handles Key events for the main Form.
    ''' </summary>
    Private Sub frmProbeCollectionRule_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' F6 and F8 go through PerformClick, so keyboard save and cancel run the same checks and
        ' raise the same events as the buttons.
        Try
            Dim k As Keys = e.KeyCode
            Select Case k
                Case Keys.F7  '- Spell Check
                    If g_SpellCheck IsNot Nothing Then g_SpellCheck.SpellCheck(Me)
                Case Keys.F8  '- Cancel
                    btnCancel.PerformClick()
                Case Keys.F6  '- Save
                    btnOK.PerformClick()
                Case Keys.F1  '- Get Help
                    OpenHelp(Name)
                Case Keys.F3, Keys.F2, Keys.F4, Keys.F5, Keys.F9, Keys.F10, Keys.F11  'no actions
                Case Keys.F12  ' Clear All
                    Search(Me)
            End Select
        Catch ex As Exception
            LogEvent("Error at 'frmProbeCollectionRule.vb -> frmProbeCollectionRule_KeyUp'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' FormClosed for when form is closed by whatever means. Treat this as a cancel.
    ''' Good for when the program is closing, the form is just hidden, etc.
    ''' </summary>
    Private Sub frmProbeCollectionRule_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Raised on every close, including after OK and Cancel, so a subscriber must treat Nothing
        ' as no change.
        RaiseEvent CollectionRuleClosed(DialogResult.Cancel, Nothing)
    End Sub

    ''' <summary>
    ''' Shared by the three OID boxes. Characters other than digits and dots are removed and double
    ''' dots are collapsed. Each change to box.Text raises TextChanged again, so the handler
    ''' re-enters on the new text until it stops changing; the loop itself walks the string it
    ''' started with.
    ''' </summary>
    Private Sub validateOID(ByVal sender As Object, ByVal e As EventArgs) Handles txtSpecificOid.TextChanged, txtPerformWalkOid.TextChanged, TextBoxTableWalkOid.TextChanged
        Dim box As TextBox = DirectCast(sender, TextBox)

        For Each character As Char In box.Text
            If Not allowedOIDcharacters.Contains(character) Then
                box.Text = box.Text.Replace(character, "")
            ElseIf character = "." Then
                box.Text = box.Text.Replace("..", ".")
            End If
        Next

        ' Move cursor to the end
        box.Select(box.TextLength, 0)
    End Sub

    Private Sub validateSupport(ByVal sender As Object, ByVal e As EventArgs) Handles txtSupport.TextChanged
        Dim box As TextBox = DirectCast(sender, TextBox)

        For Each character As Char In box.Text
            ' Keeps only characters IsNumeric accepts, so the bit index written into ParseSupport
            ' never holds a ";" or "=".
            If Not IsNumeric(character) Then
                box.Text = box.Text.Replace(character, "")
            End If
        Next

        ' Move cursor to the end
        box.Select(box.TextLength, 0)
    End Sub

    Private Sub cbxComparor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxComparor.SelectedIndexChanged
        Try
            ' Tells the value control which comparer is chosen; this also runs when Load first
            ' sets the selection to index 0.
            UcComparerData1.SetComparor(getIntValue(cbxComparor))
        Catch exception As Exception
            LogEvent("Error handling comparer change:" & exception.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Helper class in that it allows an item in a dropdown to have a different "Text" than "Value" property associated with it. 
    ''' This is important as any class instance which is added via .Items.Add, must be of an Object type, the text it displays in
    ''' the dropdown is usually taken as thru the .ToString method. In our case, .ToString gives us the name of the type. The .Text
    ''' property you add to it shows up perfectly in the dropdown. Set the value property as whatever "hidden" value that you wanted
    ''' to associate with .Text. 
    ''' </summary>
    Public Class comboboxObject
        ''' <summary>
        ''' Shown in the dropdown through ToString.
        ''' </summary>
        Public Property name As String
        ''' <summary>
        ''' Always stored as text, so one class serves enum numbers and GUIDs; getIntValue converts
        ''' back when a number is needed.
        ''' </summary>
        Public Property value As String

        Public Sub New(ByVal n As String, ByVal v As String)
            name = n
            value = v
        End Sub

        Public Sub New(ByVal n As String, ByVal v As Integer)
            name = n
            ' Integers are turned into strings here, so setComboBox comparisons work on text such
            ' as "900".
            value = v.ToString
        End Sub

        Public Overrides Function ToString() As String
            Return name
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            ' Two items are equal only when both are exactly comboboxObject and share the same
            ' value; the display name is ignored.
            If obj Is Nothing OrElse Not Me.GetType() Is obj.GetType() Then
                Return False
            End If

            Dim item As comboboxObject = CType(obj, comboboxObject)

            If value = item.value Then
                Return True
            End If
            Return False
        End Function
    End Class

End Class
