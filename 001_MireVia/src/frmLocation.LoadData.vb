' Loads one location's record and its related lists into this form, and keeps some of the form's
' controls in step with each other. LoadData must run first: it sets m_LocationID, m_ClientID and
' the diagram document IDs V1ID and V2ID, which LoadBackUp, LoadPasswords and the LoadVisio
' methods then read. The LoadVisio methods write stored document data to temp files and point the
' two viewers at them. The backup section parses a pipe-separated parameter string into check
' boxes and text fields, and the size box and the track bar update each other.
Imports EvvaLinCommon
Imports MireVia.modUtil

Partial Public Class frmLocation
 Inherits System.Windows.Forms.Form

 ''' <summary>
 ''' A locationid below 1 keeps the previous m_LocationID and returns once the router list is
 ''' filled. Any other exception is logged with the requested ID, and the remaining load steps are
 ''' skipped.
 ''' </summary>
 Public Sub LoadData(ByVal locationid As Integer)

  Try



   ' The router list is filled only while it is empty, so loading the form again does not add
   ' duplicate entries.
   If cbxRouters.Items.Count = 0 Then cbxRouters.Items.AddRange(objCache.GetList(objCache.RSRouter.Tables(0).Select, "Name", "RouterID", "", vbNullChar))
   'update local memory copy if value provided
   If locationid > 0 Then m_LocationID = locationid
   ' A positive ID has already replaced m_LocationID. Zero or a negative ID leaves the form as it
   ' was.
   If locationid < 1 Then Exit Sub

   ' These IDs are held until the password and contact lists are rebuilt after the row loop. They
   ' stay 0 when no row is found.
   Dim l_ContactID As Integer, l_MaintenanceID As Integer, l_PasswordID As Integer

   LoadTrayTicketCategories()

   ' m_ClientID here still holds the value from before this location's row is read.
   If g_Permissions.ClientAccess(ClientPermissions.EditLocation, m_ClientID) Then
    btnAddNew.Visible = True
   Else
    btnAddNew.Visible = False

   End If

   Using rs As DataSet = objDB.ExecuteDataTable("SELECT `LocationID`, `ClientID`, `locations`.`Name`, `Address`, `Address2`, `City`, `State`, `Zip`, `Phone`, `Fax`, `ContactID`, `Comments`, `Schedule`, `locations`.`Router`, `locations`.`RouterPort`, `locations`.`Last_Date`, `locations`.`Last_User`, `Data1`, `Data2`, `Country`, `PasswordID`, `GroupID`, `ProbeID`, `AlertMessage`, `AlertAction`, `TemplateID`, `locations`.`Router`, `SCDrive`, `SCUsername`, `SCPassword`, `SCRouterAddress`, `SCExtra1`, `SCExtra2`, `MaintenanceID`, `SNMPCommunity` FROM `locations` WHERE  `LocationID` = " & m_LocationID)

    If rs IsNot Nothing AndAlso rs.Tables(0).Rows.Count > 0 Then
     ' LocationID is the only filter, so each returned row overwrites the same controls.
     For Each row As DataRow In rs.Tables(0).Rows
      m_ClientID = CType(row("ClientID"), Integer)
      If (row.IsNull("Name") = False) Then
       txtName.Text = row("Name").ToString
       ' The title is set only when QAMode is off. For example, it reads "Client A - Main Office
       ' (LocationID: 42)".
       If objConfig.Prop("QAMode", "False") = False Then Text = String.Format("{0} - {1}    (LocationID: {2})", getClientName(m_ClientID, "Not Selected"), row("Name").ToString, m_LocationID)
      End If
      If (row.IsNull("Address") = False) Then txtAddress.Text = row("Address").ToString
      If (row.IsNull("Address2") = False) Then Address2TextBox.Text = row("Address2").ToString
      If (row.IsNull("City") = False) Then txtCity.Text = row("City").ToString
      If (row.IsNull("State") = False) Then txtState.Text = row("State").ToString
      If (row.IsNull("Zip") = False) Then txtZip.Text = row("Zip").ToString
      If (row.IsNull("Phone") = False) Then txtPhone.Text = row("Phone").ToString
      If (row.IsNull("Country") = False) Then txtCountry.Text = row("Country").ToString
      If (row.IsNull("Fax") = False) Then txtFax.Text = row("Fax").ToString
      ' A null contact or password becomes 0. A null MaintenanceID leaves the local value at 0.
      If (row.IsNull("ContactID") = False) Then l_ContactID = CType(row("ContactID"), Integer) Else l_ContactID = 0
      If (row.IsNull("PasswordID") = False) Then l_PasswordID = CType(row("PasswordID"), Integer) Else l_PasswordID = 0
      If (row.IsNull("Comments") = False) Then txtComment.Text = row("Comments").ToString
      If (row.IsNull("MaintenanceID") = False) Then l_MaintenanceID = CType(row("MaintenanceID"), Integer)

      If (row.IsNull("SCDrive") = False) Then txtSCDrive.Text = row("SCDrive").ToString
      If (row.IsNull("SCUsername") = False) Then txtSCUser.Text = row("SCUsername").ToString
      If (row.IsNull("SCPassword") = False) Then txtSCPass.Text = row("SCPassword").ToString
      If (row.IsNull("SCRouterAddress") = False) Then txtSCRouterIP.Text = row("SCRouterAddress").ToString
      If (row.IsNull("SCExtra1") = False) Then txtSCExtra1.Text = row("SCExtra1").ToString
      If (row.IsNull("SCExtra2") = False) Then txtSCExtra2.Text = row("SCExtra2").ToString


      ' Each combo has its own Try, so a null or unmatched ID is logged and the other combos are
      ' still filled. CType throws on a null column.
      Try
       cbxGroup.SelectedIndex = FindInCombo(cbxGroup, CType(row("GroupID"), Integer), 0)
      Catch ex As Exception
       LogEvent("Exception caught while Filling out the Groups ComboBox: " & ex.Message & " - Please check your Groups tables to verify consistency.")
      End Try

      Try
       cbxRouters.SelectedIndex = FindInCombo(cbxRouters, CType(row("Router"), Integer), 0)
      Catch ex As Exception
       LogEvent("Exception caught while Filling out the Routers ComboBox: " & ex.Message & " - Please check your Routers table to verify consistency.")
      End Try

      Try
       cbxTemplate.SelectedIndex = FindInCombo(cbxTemplate, CType(row("TemplateID"), Integer), 0)
      Catch ex As Exception
       LogEvent("Exception caught while filling out the Templates ComboBox: " & ex.Message & " - Please check your Templates table to verify consistency.")
      End Try

      If (row.IsNull("RouterPort") = False) Then txtRouterPort.Text = row("RouterPort").ToString

      Try
       ' Last_User is cut at its first "@", so "admin@site" shows as "admin". With no "@",
       ' Substring throws. With a null Last_Date, the date conversion throws. In both cases the
       ' label falls back to the UNKNOWN text.
       lblLastedit.Text = "Changed by " & row("Last_User").ToString.Substring(0, row("Last_User").ToString.IndexOf("@"c)) & " on " & row("Last_Date").ToString
       RecordDate = CType(row("Last_Date"), Date)
      Catch
       lblLastedit.Text = "Change by UNKNOWN on UNKNOWN DATE"
      End Try

      ' These document IDs are read later by the LoadVisio methods. A null here throws to the
      ' outer handler, and the password, contact and maintenance steps are skipped.
      V1ID = CType(row("Data1"), Integer)
      V2ID = CType(row("Data2"), Integer)

      'de-code SNMP access entry
      If row.IsNull("SNMPCommunity") = False Then
       Dim tSNMP = row("SNMPCommunity").ToString
       If tSNMP.Length > 0 Then
        Try
         Dim tAccess As SnmpAccess = SnmpAccess.DecodeAccessString(tSNMP)
         ' The SNMP version maps to a list position, so version 2 selects index 1. Versions 1 and
         ' 2 fill only the community name. Version 3 uses the method numbers directly as list
         ' indexes.
         cbSelfProbeSnmpVersion.SelectedIndex = tAccess.SnmpVersion - 1
         Select Case tAccess.SnmpVersion
          Case 1, 2
           textBoxSelfProbingV1ComunityName.Text = tAccess.CommunityName
          Case 3
           comboBoxSelfProbeAuthMethod.SelectedIndex = tAccess.AuthMethod
           comboBoxSelfProbeEncrMethod.SelectedIndex = tAccess.EncryptMethod
           TextBoxSelfProbeV3UserName.Text = tAccess.UserName
           TextBoxSelfProbeV3AuthPassword.Text = tAccess.AuthKey
           TextBoxSelfProbeV3EncPassword.Text = tAccess.EncryptKey
         End Select
        Catch ex As Exception
         LogEvent("Error filling in SNMP information:" & ex.Message)
        End Try
       End If
      End If

      ' This runs for every row, including rows with no SNMP entry, so the SNMP controls match
      ' whatever version is now selected.
      UpdateSnmpControls()
     Next
    End If
   End Using

   Me.Visible = True

   cbxPasswords.Items.Clear()


   ' The placeholder has ID 0 and uses the same text, null character, ID shape that the query
   ' builds for each password of this client.
   cbxPasswords.Items.Add("Not Selected " & vbNullChar & "0")
   cbxPasswords.Items.AddRange(objDB.GetValues("select convert(Concat(Title,CHAR(0),PasswordID) using latin1) From Passwords where clientid=" & m_ClientID & " ORDER BY Title").ToArray)
   ' A count of 1 means only the placeholder is present. Its text changes, but its ID stays 0.
   If cbxPasswords.Items.Count = 1 Then cbxPasswords.Items(0) = "No Passwords for Location " & vbNullChar & "0"

   cbxPasswords.SelectedIndex = FindInCombo(cbxPasswords, l_PasswordID, 0)


   cbxContact.Items.Clear()


   cbxContact.Items.Add("Not Selected " & vbNullChar & "0")
   cbxContact.Items.AddRange(objCache.GetContactListing(m_ClientID, objDB))
   cbxContact.SelectedIndex = FindInCombo(cbxContact, l_ContactID, 0)

   MaintenanceWindowSelector.WindowID = l_MaintenanceID


   ' Both are reset after every completed load, so state from an earlier location does not carry
   ' over.
   btnAddNew.Enabled = False
   m_beenWarned = False

  Catch ex As Exception
   LogEvent(String.Format("Error loading location #{0}: {1}", locationid, ex.Message))
  End Try
 End Sub

 ''' <summary>
 ''' Reads the backup schedule (scriptID 1, ClientID 0) for m_LocationID. Parameters must hold at
 ''' least five pipe-separated slots, or the indexing below throws. No row disables the backup
 ''' controls.
 ''' </summary>
 Public Sub LoadBackUp()
  Dim rs As DataSet
  rs = objDB.ExecuteDataTable("select Parameters,NextRun,`Interval` From ScheduledScripts where scriptID=1 and ClientID=0 and LocationID= " & m_LocationID & " LIMIT 1")
  Dim ss As String()
  Dim row As DataRow
  Dim Control As Control
  Dim Control1 As Control
  Dim KBox As CheckBox
  If rs IsNot Nothing AndAlso rs.Tables(0).Rows.Count > 0 Then
   For Each row In rs.Tables(0).Rows
    ' Parameters is pipe-separated key=value pairs. Slot 1 is the directory, 2 the password, 3 the
    ' size, and 4 the extension list. The directory and password take everything after the first
    ' "="; the size and extension list take only the text up to a second "=".
    ss = Split(row(0).ToString, "|")
    ' Every control inside each child of gbxExtensions is cast to CheckBox, so only check boxes
    ' may sit inside those groups. For example, a box labelled "doc" is checked for the list
    ' "doc,xls" but not for "docx".
    For Each Control In gbxExtensions.Controls

     For Each Control1 In Control.Controls
      KBox = CType(Control1, CheckBox)
      ' A box is checked when its text appears in the list with no letter, digit or underscore
      ' directly before or after it, so a longer listed entry does not check it.
      If System.Text.RegularExpressions.Regex.IsMatch(ss(4).Split("="c)(1), "(?<!\w)" & System.Text.RegularExpressions.Regex.Escape(KBox.Text) & "(?!\w)") Then
       KBox.Checked = True
      Else
       KBox.Checked = False
      End If
     Next
    Next
    ' For "Dir=D:\x=1", the box gets "D:\x=1".
    txtBackupDir.Text = ss(1).Substring(ss(1).IndexOf("="c) + 1)
    txtBackupPass.Text = ss(2).Substring(ss(2).IndexOf("="c) + 1)
    txtBackupSize.Text = ss(3).Split("="c)(1)
    dtpNextRun.Value = CType(row(1), Date)
    cbxInterval.Text = row(2).ToString
    ' Interval days map to list positions, so "8" selects index 2. Any other value keeps the raw
    ' text with no matching selection.
    Select Case cbxInterval.Text
     Case "1"
      cbxInterval.SelectedIndex = 0
     Case "7"
      cbxInterval.SelectedIndex = 1
     Case "8"
      cbxInterval.SelectedIndex = 2
     Case "14"
      cbxInterval.SelectedIndex = 3
     Case "31"
      cbxInterval.SelectedIndex = 4
    End Select
   Next
   btnBackup.Text = "Change Backup"
   chkbackup.Checked = True
   chkbackup.Enabled = True
  Else
   gbxBackup.Enabled = False
   chkbackup.Checked = False
   chkbackup.Enabled = False
  End If
  ' rs is Nothing when the query returned nothing. Disposing it would then throw, and the empty
  ' Catch absorbs that.
  Try
   rs.Dispose()
  Catch
  End Try

 End Sub

 Public Sub LoadPasswords()
  ' Passes the current client and location, plus a filter built from the location ID.
  objPasswords.LoadPasswords(m_ClientID, m_LocationID, "locationID=" & m_LocationID)
 End Sub

 ''' <summary>
 ''' Fetches both diagrams. Each one is saved in the temp folder under its stored file name, given
 ''' the stored edit time as its write time, and shown in its viewer. Both diagrams share one Try,
 ''' so a failure on the first skips the second.
 ''' </summary>
 Public Sub LoadVisio()
  Dim line As String

  Try


   If V1ID > 0 Then
    objDB.SQLString = "Select Filename,lastedit from Documents where DocumentID=" & V1ID & ";"
    Dim rs As DataSet = objDB.ExecuteDataTable(objDB.SQLString)
    If rs IsNot Nothing AndAlso rs.Tables(0).Rows.Count > 0 Then
     For Each row As DataRow In rs.Tables(0).Rows
      line = Environment.ExpandEnvironmentVariables("%Temp%\" & row(0).ToString)
      SaveFileFromSql(line, "Select Data,LENGTH(Data) from Documents where DocumentID=" & V1ID, Nothing)
      Dim tmpfileinfo = New IO.FileInfo(line)
      V1Date = CType(row(1), Date)
      tmpfileinfo.LastWriteTime = CType(row(1), Date)
      AxViewer1.SRC = line
      AxViewer1.Zoom = -1
     Next
    End If
    Try
     rs.Dispose()
    Catch
    End Try
    rs = Nothing
   End If


   If V2ID > 0 Then
    objDB.SQLString = "Select Filename,lastedit from Documents where DocumentID=" & V2ID & ";"
    Dim rs As DataSet = objDB.ExecuteDataTable(objDB.SQLString)
    If rs IsNot Nothing AndAlso rs.Tables(0).Rows.Count > 0 Then
     For Each row As DataRow In rs.Tables(0).Rows
      line = Environment.ExpandEnvironmentVariables("%Temp%\" & row(0).ToString)
      SaveFileFromSql(line, "Select Data,LENGTH(Data) from Documents where DocumentID=" & V2ID, Nothing)
      Dim tmpfileinfo = New IO.FileInfo(line)
      V2Date = CType(row(1), Date)
      tmpfileinfo.LastWriteTime = CType(row(1), Date)
      AxViewer2.SRC = line
      AxViewer2.Zoom = -1
     Next
    End If
    Try
     rs.Dispose()
    Catch
    End Try
    rs = Nothing
   End If
  Catch ex As Exception
   LogEvent("Error loading location diagrams: " & ex.Message)
  End Try

 End Sub


 Public Sub LoadVisio1()
  Dim line As String

  Try


   ' The diagram loads only once per viewer, while the viewer has no source yet. V1Loaded marks
   ' success, and errors are discarded silently.
   If V1ID > 0 AndAlso AxViewer1.SRC Is Nothing Then
    objDB.SQLString = "Select Filename,lastedit from Documents where DocumentID=" & V1ID & ";"
    Dim rs As DataSet = objDB.ExecuteDataTable(objDB.SQLString)
    If rs IsNot Nothing AndAlso rs.Tables(0).Rows.Count > 0 Then
     For Each row As DataRow In rs.Tables(0).Rows
      line = Environment.ExpandEnvironmentVariables("%Temp%\" & row(0).ToString)
      SaveFileFromSql(line, "Select Data,LENGTH(Data) from Documents where DocumentID=" & V1ID, Nothing)
      Dim tmpfileinfo = New IO.FileInfo(line)
      V1Date = CType(row(1), Date)
      tmpfileinfo.LastWriteTime = CType(row(1), Date)
      AxViewer1.SRC = line
      AxViewer1.Zoom = -1
      V1Loaded = True
     Next
    End If
    Try
     rs.Dispose()
    Catch
    End Try
    rs = Nothing
   End If


  Catch ex As Exception
  End Try
 End Sub

 Public Sub LoadVisio2()
  Dim line As String

  Try


   ' This uses And rather than AndAlso, so AxViewer2.SRC is read even when V2ID is 0.
   If V2ID > 0 And AxViewer2.SRC Is Nothing Then
    objDB.SQLString = "Select Filename,lastedit from Documents where DocumentID=" & V2ID & ";"
    Dim rs As DataSet = objDB.ExecuteDataTable(objDB.SQLString)
    If rs IsNot Nothing AndAlso rs.Tables(0).Rows.Count > 0 Then
     For Each row As DataRow In rs.Tables(0).Rows
      line = Environment.ExpandEnvironmentVariables("%Temp%\" & row(0).ToString)
      SaveFileFromSql(line, "Select Data,LENGTH(Data) from Documents where DocumentID=" & V2ID, Nothing)
      Dim tmpfileinfo = New IO.FileInfo(line)
      V2Date = CType(row(1), Date)
      tmpfileinfo.LastWriteTime = CType(row(1), Date)
      AxViewer2.SRC = line
      AxViewer2.Zoom = -1
      V2Loaded = True
     Next
    End If
    Try
     rs.Dispose()
    Catch
    End Try
    rs = Nothing
   End If


  Catch ex As Exception
  End Try
 End Sub

 ''' <summary>
 ''' Collapses the label's parent to 18 pixels, or expands it to 20 pixels per other child plus 18.
 ''' For example, 5 children gives 4*20+18 = 98.
 ''' </summary>
 Private Sub ToggleExtra_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
  Try
   Dim minheight As Integer
   Dim lbl As Label = DirectCast(sender, Label)
   minheight = 18
   If lbl.Parent.Height <> minheight Then
    lbl.Parent.Height = minheight
   Else
    lbl.Parent.Height = (lbl.Parent.Controls.Count - 1) * 20 + minheight
   End If

  Catch ex As Exception

  End Try
 End Sub

 Private Sub tbSize_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbSize.ValueChanged
  Try
   ' The inequality check stops the two handlers from setting each other again once the values
   ' match.
   If txtBackupSize.Text <> tbSize.Value.ToString Then
    txtBackupSize.Text = tbSize.Value.ToString
   End If
  Catch ex As Exception
  End Try
 End Sub

 Private Sub txtBackupSize_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBackupSize.TextChanged
  Try
   ' Text that is not an integer, or is outside the track bar's range, throws. The track bar then
   ' stays where it was.
   tbSize.Value = CType(txtBackupSize.Text, Integer)
  Catch
  End Try
 End Sub

 Private Sub SaveFields_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
  Try
   If e.KeyCode = Keys.Enter Then
    ' The sender must be a TextBox whose Tag converts to the extra data field's integer ID.
    Dim tbox As TextBox = DirectCast(sender, TextBox)
    Dim EDFID As Integer
    EDFID = CType(tbox.Tag, Integer)
    ' The value is saved only on Enter, and any failure is logged and shown.
    ExtraDataFields.WriteEDF(objDB, EDFID, Me.m_LocationID, CheckString(tbox.Text, "", True))
   End If
  Catch ex As Exception
   LogEvent("Error saving extra field: " & ex.Message)
   MessageBox.Show("The field could not be saved: " & ex.Message)
  End Try
 End Sub

 Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
  ' AddNew is disabled before the form closes.
  btnAddNew.Enabled = False
  Close()
 End Sub
End Class
