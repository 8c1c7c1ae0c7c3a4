' Runs a tabbed wizard that configures a network probe for one computer at one location and saves
' the settings to the database. The constructor reads the location's chosen login and template and
' any saved probe settings, and puts them into the form. Next and Skip both call MoveToNextTab:
' Next checks the current tab first, and Skip does not. On the first move forward the template and
' login drop downs are filled. On the last tab the Finish button calls SaveToDatabase, which
' updates the location row and then inserts or updates the probeconfig row.
Imports EvvaLinCommon

Public Class frmProbeSetupWizard

    ''' <summary>
    ''' Shared database object, passed in by the caller and used by every query in the form.
    ''' </summary>
    Private _currentDBObject As db
    ''' <summary>
    ''' Saved subnet list from probeconfig, kept between the constructor and SaveToDatabase, which
    ''' edits it before writing it back.
    ''' </summary>
    Private _existingSubnets As String = String.Empty
    Private _clientID As Integer = 0
    Private _locationID As Integer = 0
    Private _computerID As Integer = 0
    Private _adminPasswordID As Integer = 0
    Private _deploymentTemplateID As Integer = 0

    ''' <summary>
    ''' Set after the first forward move so the template and login drop downs are filled only once
    ''' per wizard.
    ''' </summary>
    Private _adminFieldsLoaded As Boolean = False
    Private _probeSettingsLoaded As Boolean = False

    Public Sub New(ByVal argClientID As Integer, ByVal argLocationID As Integer, ByVal argComputerID As Integer, ByVal argObjDB As db)

        ' This call is required by the Windows Form Designer.
        Call InitializeComponent()

        _currentDBObject = argObjDB
        _clientID = argClientID
        _locationID = argLocationID
        _computerID = argComputerID

        'Collect any existing values (if any) for the selected location
        Dim LocationValues As Hashtable = _currentDBObject.GetValuesTable("SELECT PasswordID, TemplateID FROM locations WHERE LocationID = " & _locationID, False)
        ' The query asks for two columns, so a count above one means the location row was found
        ' and both values can be read.
        If LocationValues.Count > 1 Then
            _adminPasswordID = LocationValues.Item("PasswordID")
            _deploymentTemplateID = LocationValues.Item("TemplateID")
        End If

        'Load any existing values
        Dim intScanFrequencyIndex As Integer = 0
        Dim existingProbeConfig As Hashtable = _currentDBObject.GetValuesTable("SELECT ProbeID,Usernames,CommunityStrings,IpPorts,ScanFrequency,Subnets,CollectionOn,EvvalinPush FROM probeconfig WHERE ProbeID = " & _computerID, False)
        ' Same test as above: a missing probeconfig row leaves the controls as they are, and no
        ' blank defaults are applied.
        If existingProbeConfig.Count > 1 Then
            txtCommunityStrings.Text = existingProbeConfig.Item("CommunityStrings").ToString
            txtScanningPorts.Text = existingProbeConfig.Item("IpPorts").ToString
            _existingSubnets = existingProbeConfig.Item("Subnets").ToString
            chkCollectionOn.Checked = existingProbeConfig.Item("CollectionOn")
            chkAutoPush.Checked = existingProbeConfig.Item("EvvalinPush")

            'Load the defaults for blank items
            If txtCommunityStrings.Text.Trim.Length = 0 Then txtCommunityStrings.Text = "public,private,admin"
            If txtScanningPorts.Text.Trim.Length = 0 Then txtScanningPorts.Text = "80,21,23"

            'Set the scan frequency value from the database
            Dim intDBScanFreq As Integer = 0
            ' A ScanFrequency value that is not a number stays 0, which falls to Case Else and
            ' selects the one day entry.
            Integer.TryParse(existingProbeConfig.Item("ScanFrequency").ToString(), intDBScanFreq)

            ' Maps minutes to a drop down index by rounding down to the nearest choice, which is
            ' the reverse of the table in SaveToDatabase. For example, 100 passes the >= 60 case,
            ' gives index 4 and is saved back as 60. Values under 5 fall back to index 0, one day.
            Select Case intDBScanFreq
                Case Is >= 1440
                    intScanFrequencyIndex = 0
                Case Is >= 720
                    intScanFrequencyIndex = 1
                Case Is >= 360
                    intScanFrequencyIndex = 2
                Case Is >= 240
                    intScanFrequencyIndex = 3
                Case Is >= 60
                    intScanFrequencyIndex = 4
                Case Is >= 30
                    intScanFrequencyIndex = 5
                Case Is >= 15
                    intScanFrequencyIndex = 6
                Case Is >= 5
                    intScanFrequencyIndex = 7
                Case Else
                    intScanFrequencyIndex = 0
            End Select
        End If

        'Select the scan frequency value based on the database value (if any) or default value (one day)
        cbxScanFrequency.SelectedIndex = intScanFrequencyIndex
    End Sub

    Private Sub RefreshAdminPasswordDropdown()
        cbxAdminPassword.Items.Clear()
        ' Each item holds a title and an ID separated by Chr(0). This first placeholder carries ID
        ' 0, which the other methods treat as no login selected.
        cbxAdminPassword.Items.Add("Not Selected " & Chr(0) & "0")
        ' The query builds items in the same title, Chr(0), ID form, limited to this client's
        ' passwords and sorted by title.
        cbxAdminPassword.Items.AddRange(_currentDBObject.GetValues("select convert(Concat(Title,CHAR(0),PasswordID) using latin1) From Passwords where clientid=" & _clientID & " ORDER BY Title").ToArray())
        ' Selects the login saved for the location, or the placeholder at index 0.
        cbxAdminPassword.SelectedIndex = FindInCombo(cbxAdminPassword, _adminPasswordID, 0)
    End Sub
    Private Sub SaveToDatabase(ByVal argSelectedPasswordID As Integer)
        'Build and execute query (location tab)
        Dim strSQLQuery As String = "UPDATE locations SET "
        ' Location values come straight from the two drop downs, so a placeholder selection writes
        ' ID 0.
        strSQLQuery &= "PasswordID=" & GetIDFromCombo(cbxAdminPassword) & ","
        strSQLQuery &= "TemplateID=" & GetIDFromCombo(cbxDeploymentTemplate)
        strSQLQuery &= " WHERE LocationID=" & _locationID
        _currentDBObject.Execute(strSQLQuery)

        ' 1440 stays as the default when the index is outside 0 to 7, such as -1 when nothing is
        ' selected.
        Dim intScanFrequency As Integer = 1440
        Select Case cbxScanFrequency.SelectedIndex
            Case 0
                intScanFrequency = 1440
            Case 1
                intScanFrequency = 720
            Case 2
                intScanFrequency = 360
            Case 3
                intScanFrequency = 240
            Case 4
                intScanFrequency = 60
            Case 5
                intScanFrequency = 30
            Case 6
                intScanFrequency = 15
            Case 7
                intScanFrequency = 5
        End Select

        'Build and execute query (probe settings tab)
        Dim existingProbeConfig As Hashtable = _currentDBObject.GetValuesTable("SELECT A.LocalAddress, B.ProbeID, B.Usernames, B.Subnets FROM computers A" & _
                                                                               " LEFT JOIN probeconfig B ON A.ComputerID = B.ProbeID WHERE ComputerID = " & _computerID, False)
        Dim strLocalSubnet As String = existingProbeConfig.Item("LocalAddress").ToString
        ' Turns the computer's address a.b.c.d into the subnet entry a.b.c.1,253| by keeping
        ' everything up to the last dot. An address with no dot is used unchanged, without the
        ' trailing |.
        If strLocalSubnet.IndexOf("."c) > -1 Then strLocalSubnet = strLocalSubnet.Substring(0, strLocalSubnet.LastIndexOf("."c)) & ".1,253|"

        'Check and make sure the subnet has not already been added
        If (_existingSubnets.Contains(strLocalSubnet)) Then _existingSubnets = _existingSubnets.Remove(_existingSubnets.IndexOf(strLocalSubnet), strLocalSubnet.Length)

        strLocalSubnet &= _existingSubnets

        'Add any new probe login by adding it to the list
        Dim strLoginList As String = existingProbeConfig.Item("Usernames").ToString
        ' An empty ProbeID means the LEFT JOIN found no probeconfig row for this computer.
        If existingProbeConfig.Item("ProbeID").ToString.Length = 0 Then
            'Probe config doesn't exist, insert a row
            _currentDBObject.Execute("Insert Into ProbeConfig (ProbeID,Usernames,CommunityStrings,IpPorts,ScanFrequency,Subnets,CollectionOn,EvvalinPush) Values(" & _
                                _computerID & ",'" & If(argSelectedPasswordID > 0, argSelectedPasswordID & ",", "") & "'," & CheckString(txtCommunityStrings.Text, ",", True) & CheckString(txtScanningPorts.Text, ",", True) & _
                                "'" & intScanFrequency & "'," & CheckString(strLocalSubnet, ",", True) & "'" & IIf(chkCollectionOn.Checked, "1", "0").ToString & "','" & IIf(chkAutoPush.Checked, "1", "0").ToString & "');")
        Else
            ' True when the selected ID is already one of the comma separated entries, in which
            ' case nothing is appended.
            Dim ArraysDoesNotContain As Boolean = False
            For Each strUsername As String In strLoginList.Split(","c)
                'Stop when the selected password is already in the list
                If strUsername = argSelectedPasswordID.ToString Then
                    ArraysDoesNotContain = True
                    Exit For
                End If
            Next

            ' For example, the list "3,7," with ID 9 becomes "3,7,9". With ID 7 it stays as it is.
            ' With an empty list and ID 5 it becomes "5".
            If Not ArraysDoesNotContain AndAlso argSelectedPasswordID > 0 Then strLoginList &= argSelectedPasswordID

            'Update query
            _currentDBObject.Execute("UPDATE probeconfig SET " &
                                "Usernames = " & CheckString(strLoginList.Trim(","c) & ",", ",", True) & " " &
                                "CommunityStrings = " & CheckString(txtCommunityStrings.Text, ",", True) &
                                " IpPorts = " & CheckString(txtScanningPorts.Text, ",", True) &
                                " ScanFrequency = '" & intScanFrequency & "', " &
                                "Subnets = " & CheckString(strLocalSubnet, ",", True) & " " &
                                "CollectionOn='" & IIf(chkCollectionOn.Checked, "1", "0").ToString & "', " &
                                "EvvalinPush='" & IIf(chkAutoPush.Checked, "1", "0").ToString & "' WHERE ProbeID = " & _computerID)
        End If
    End Sub

    Private Sub MoveToNextTab(argSkipRequiredCheck As Boolean)
        Try
            ' Read before any check because the Finish branch passes it to SaveToDatabase.
            Dim selectedPasswordID As Integer = GetIDFromCombo(cbxAdminPassword)

            'Validate control values before moving on.
            If tcMainTabs.SelectedTab.Equals(tpDeploymentSettings) And Not argSkipRequiredCheck Then
                'Verify that the deployment login username is in the correct format
                If cbxDeploymentTemplate.SelectedIndex > 0 AndAlso cbxAdminPassword.SelectedIndex > 0 Then
                    'Get the username from the db
                    Dim strUsernames As Hashtable = _currentDBObject.GetValuesTable("SELECT UserName FROM Passwords WHERE PasswordID = " & selectedPasswordID, False)

                    'Make sure the selected login still exists
                    If strUsernames.Count = 0 Then
                        MessageBox.Show("The selected administrator login is not valid.  Please select a different value from the login drop down list.", "Invalid Login Selected",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                        RefreshAdminPasswordDropdown()
                        Return
                    End If

                    'copy db username to a working value
                    Dim strCurrentUsername As String = strUsernames.Item("UserName").ToString

                    'Check if the selected password is valid
                    Dim regUsernames As System.Text.RegularExpressions.Regex = New System.Text.RegularExpressions.Regex("(\.|.+)\\.+")
                    Dim blnIsValidUsername As Boolean = regUsernames.Match(strCurrentUsername).Success

                    If Not blnIsValidUsername Then
                        MessageBox.Show(String.Concat("Please select a login that has a username in the format of ""domain\user"" (or "".\user"" for local accounts).", vbCrLf, vbCrLf,
                                    "For example, the username of the selected password is """, strCurrentUsername, """, but should be either ""domain\", strCurrentUsername, """ or "".\", strCurrentUsername, """."),
                                "Username Format Invalid",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    End If
                Else
                    MessageBox.Show("Please select an administrator login and deployment template from the drop down lists before proceeding.", "Missing Values",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
            ElseIf tcMainTabs.SelectedTab.Equals(tpDetectionSettings) And Not argSkipRequiredCheck Then
                'Verify the data entered for the database fields
                Dim strSimpleCheckError As String = String.Empty

                'Community strings check
                If txtCommunityStrings.Text.Length > 0 AndAlso txtCommunityStrings.Text(txtCommunityStrings.Text.Length - 1) = ","c Then
                    txtCommunityStrings.Text = txtCommunityStrings.Text.Substring(0, txtCommunityStrings.Text.Length - 1)
                End If
                Dim regCommunityStrings As New System.Text.RegularExpressions.Regex("([a-zA-Z_@#\-0-9]+)(,[a-zA-Z_@#\-0-9]+)*")
                Dim calCommunityStrings = regCommunityStrings.Match(txtCommunityStrings.Text)
                ' The regex is not anchored, so the first match must equal the whole text. In
                ' "public,pr!vate" the match stops at "public,pr" and the check fails. Empty text
                ' cannot match and also fails. The pattern also allows @ and #.
                If Not (calCommunityStrings.Success AndAlso (calCommunityStrings.Value = txtCommunityStrings.Text)) Then
                    strSimpleCheckError &= "- The community strings value must be comma separated and should only contain alphanumeric characters, hyphens (-), and underscore characters (_).  Example: public,private,admin" & Chr(13) & Chr(10)
                End If

                'Scanning ports check
                If txtScanningPorts.Text.Length > 0 AndAlso txtScanningPorts.Text(txtScanningPorts.Text.Length - 1) = ","c Then
                    txtScanningPorts.Text = txtScanningPorts.Text.Substring(0, txtScanningPorts.Text.Length - 1)
                End If
                Dim regScanningPorts As New System.Text.RegularExpressions.Regex("([0-9]+)(,[0-9]+)*")
                Dim calScanningPorts = regScanningPorts.Match(txtScanningPorts.Text)
                ' Same whole text test: "80,,21" matches only "80" and is rejected.
                If Not (calScanningPorts.Success AndAlso (calScanningPorts.Value = txtScanningPorts.Text)) Then
                    strSimpleCheckError &= "- The scanning ports value must be comma separated (Example: 80,21,23)." & Chr(13) & Chr(10)
                End If

                ' Errors from both fields are collected so they appear in one message.
                If strSimpleCheckError.Length > 0 Then
                    MessageBox.Show(String.Concat("The following issues need to be resolved before you can continue:", Chr(13), Chr(10), Chr(13), Chr(10), strSimpleCheckError), "Invalid Entries",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
            End If

            'Save changes to the database and move to the next tab
            If tcMainTabs.SelectedIndex < tcMainTabs.TabPages.Count - 1 Then
                tcMainTabs.SelectedIndex += 1

                'Perform any logic to load value controls for the select tab
                If tcMainTabs.SelectedTab.Equals(tpDeploymentSettings) Then
                    ' Runs each time the deployment tab is entered, not only once.
                    objPasswords.LoadPasswords(_clientID, _locationID, "passwords.ClientID = " & _clientID.ToString)
                End If

                'Load fields for the specific tab one time
                If Not _adminFieldsLoaded Then
                    'Setup deployment template drop down
                    cbxDeploymentTemplate.Items.Clear()
                    cbxDeploymentTemplate.Items.Add("Not Selected" & Chr(0) & "0")
                    cbxDeploymentTemplate.Items.AddRange(objCache.Templatelist.ToArray)
                    cbxDeploymentTemplate.SelectedIndex = FindInCombo(cbxDeploymentTemplate, _deploymentTemplateID, 0)

                    'Setup admin password drop down
                    RefreshAdminPasswordDropdown()

                    _adminFieldsLoaded = True
                End If

                'Update button values
                btnNext.Text = If(tcMainTabs.SelectedIndex = tcMainTabs.TabPages.Count - 1, "Finish", "&Next >")
                btnBack.Visible = True
                btnSkip.Enabled = If(tcMainTabs.SelectedIndex = tcMainTabs.TabPages.Count - 1, False, True)
            Else
                'save changes and return
                SaveToDatabase(selectedPasswordID)
                ' Setting DialogResult closes a form shown with ShowDialog and returns OK to the
                ' caller.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            LogEvent("Error at 'frmProbeSetupWizard.vb -> MoveToNextTab'.  Message: " & ex.Message)
        End Try
    End Sub

    Private Sub btnRefreshAdminPasswords_Click(sender As Object, e As EventArgs) Handles btnRefreshAdminPasswords.Click
        RefreshAdminPasswordDropdown()
    End Sub

    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        Try
            If (tcMainTabs.SelectedIndex > 0) Then
                tcMainTabs.SelectedIndex = tcMainTabs.SelectedIndex - 1
            End If

            'Update navigation button status
            btnSkip.Enabled = If(tcMainTabs.SelectedIndex = 0, False, True)
            btnBack.Visible = If(tcMainTabs.SelectedIndex > 0, True, False)
            btnNext.Text = "&Next >"
        Catch ex As Exception
            LogEvent("Error at 'frmProbeSetupWizard.vb -> btnBack_Click'.  Message: " & ex.Message)
        End Try
    End Sub
    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        MoveToNextTab(False)
    End Sub
    Private Sub btnSkip_Click(sender As Object, e As EventArgs) Handles btnSkip.Click
        ' Moves forward without the current tab's checks. It cannot reach the save, because Skip
        ' is turned off on the last tab.
        MoveToNextTab(True)
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Closes the wizard without saving anything.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
