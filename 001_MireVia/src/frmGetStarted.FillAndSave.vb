' Drives a setup wizard form: it loads company, contact, mail and branding settings from the
' database into text boxes, and writes edited values back with UPDATE statements built by
' concatenating CheckString results. It also adds technician users and checks a redirector
' hostname against an external test page. Each Fill method returns early if its key fields already
' hold text, so returning to a wizard page keeps the user's edits instead of reloading them. Each
' Save method asks for confirmation first and returns True when the user declines. All database
' work goes through objdb, which the Load handler takes from modMain.objdbfrm, so Load must run
' before any Fill or Save.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Security.Cryptography
Imports ICSharpCode.SharpZipLib.Zip.Compression.Streams
Imports Microsoft.Win32

Imports EvvaLin.Library.Ticketing
Imports EvvaLin.Core
Imports EvvaLin.Data
Imports EvvaLin.Extensions
Imports EvvaLin.Settings

Partial Public Class frmGetStarted
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates, then writes the same company details into one clients row, two locations rows and
    ''' one contacts row so they stay consistent. Returns False on an empty company name or on any
    ''' exception while building or executing the statements, and True otherwise.
    ''' </summary>
    Public Function SaveClient() As Boolean
        If txtCCompany.Text.Length = 0 Then
            MsgBox("Company name cannot be empty.", MsgBoxStyle.Exclamation, "Company Information")
            Return False
        End If

        ' Declining counts as success: nothing is written and True is returned, the same result as
        ' a completed save.
        If MsgBox("Apply Client Changes?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Return True
        Try

            Dim SQLString = "Update clients SET Address2='',"
            ' CheckString is given the separator that must follow the value, so each call ends its
            ' own assignment. The comma after the literal Address2='' starts the chain.
            SQLString &= "FirstName=" & CheckString(txtFirstName.Text, ",", True)
            ' The company text is written to both the Name and the Company columns.
            SQLString &= "Name=" & CheckString(txtCCompany.Text, ",", True)
            SQLString &= "LastName=" & CheckString(txtLastName.Text, ",", True)
            SQLString &= "Company=" & CheckString(txtCCompany.Text, ",", True)
            SQLString &= "Address1=" & CheckString(txtCAddress1.Text, ",", True)
            SQLString &= "City=" & CheckString(txtCCity.Text, ",", True)
            SQLString &= "State=" & CheckString(txtCState.Text, ",", True)
            SQLString &= "Zip=" & CheckString(txtCZip.Text, ",", True)
            SQLString &= "Country=" & CheckString(txtCCountry.Text, ",", True)
            SQLString &= "Phone=" & CheckString(txtPhone.Text, ",", True)
            ' Fax is the last assignment, so its separator is " WHERE " instead of a comma, and
            ' the next line supplies the condition.
            SQLString &= "Fax=" & CheckString(txtFax.Text, " WHERE ", True)
            SQLString &= " ClientID=1"
            objdb.Execute(SQLString)

            SQLString = "Update locations SET "

            ' Location 2 gets the company address and the fixed name 'Main Office'. Location 1
            ' below gets the same address fields but keeps its name. Both rows point ContactID at
            ' 1.
            SQLString &= "Address=" & CheckString(txtCAddress1.Text, ",", True)
            SQLString &= "Name='Main Office',"
            SQLString &= "City=" & CheckString(txtCCity.Text, ",", True)
            SQLString &= "State=" & CheckString(txtCState.Text, ",", True)
            SQLString &= "Zip=" & CheckString(txtCZip.Text, ",", True)
            SQLString &= "Country=" & CheckString(txtCCountry.Text, ",", True)
            SQLString &= "Phone=" & CheckString(txtPhone.Text, ",", True)
            SQLString &= "Fax=" & CheckString(txtFax.Text, ",", True)
            ' ContactID is the last assignment and ends with a space instead of a comma, so the
            ' WHERE clause can follow.
            SQLString &= "ContactID=1 "

            SQLString &= " WHERE LocationID=2"
            objdb.Execute(SQLString)

            SQLString = "Update locations SET "

            SQLString &= "Address=" & CheckString(txtCAddress1.Text, ",", True)
            SQLString &= "City=" & CheckString(txtCCity.Text, ",", True)
            SQLString &= "State=" & CheckString(txtCState.Text, ",", True)
            SQLString &= "Zip=" & CheckString(txtCZip.Text, ",", True)
            SQLString &= "Country=" & CheckString(txtCCountry.Text, ",", True)
            SQLString &= "Phone=" & CheckString(txtPhone.Text, ",", True)
            SQLString &= "Fax=" & CheckString(txtFax.Text, ",", True)
            SQLString &= "ContactID=1 "

            SQLString &= " WHERE LocationID=1"
            objdb.Execute(SQLString)

            ' Contact 2 is tied to client 1 and takes the person and address from the company
            ' page, with the messenger fields cleared. Contact 1 is written separately by
            ' Savecontact.
            SQLString = "Update Contacts SET "
            SQLString &= "ClientID=1,"
            SQLString &= "LocationID=0,address2='',msn='',icq='',aim='',"
            SQLString &= "firstname=" & CheckString(txtFirstName.Text, ",", True)
            SQLString &= "lastname=" & CheckString(txtLastName.Text, ",", True)
            SQLString &= "address1=" & CheckString(txtCAddress1.Text, ",", True)
            SQLString &= "city=" & CheckString(txtCCity.Text, ",", True)
            SQLString &= "state=" & CheckString(txtCState.Text, ",", True)
            SQLString &= "zip=" & CheckString(txtCZip.Text, ",", True)
            SQLString &= "phone=" & CheckString(txtPhone.Text, ",", True)
            SQLString &= "fax=" & CheckString(txtFax.Text, ",", True)
            ' Email is the last assignment, so its separator is a space and WHERE follows
            ' directly.
            SQLString &= "email=" & CheckString(txtCEmail.Text, " ", True)
            SQLString &= "WHERE ContactID=2"
            objdb.Execute(SQLString)
        Catch ex As Exception
            Return False
        End Try
        Return True

    End Function
    ''' <summary>
    ''' Loads contact 1 into the account fields by column position rather than by name. The contacts
    ''' table's column order must therefore match indexes 3 to 14, with 6 and 13 unused. Nothing is
    ''' loaded if the first name, email or phone field already has text.
    ''' </summary>
    Private Sub FillContact()
        If txtAFirstName.Text.Length > 0 Or txtAEmail.Text.Length > 0 Or txtAPhone.Text.Length > 0 Then Return
        objdb.SQLString = "select * From contacts where ContactID=1"

        ' ExecuteDataTable returns a DataSet. When it returns Nothing, the fields are left as they
        ' were.
        Dim ds As DataSet = objdb.ExecuteDataTable(objdb.SQLString)
        If ds IsNot Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then

                ' ContactID=1 should match one row; if more rows come back, the last one's values
                ' remain in the fields.
                For Each dr As DataRow In ds.Tables(0).Rows
                    txtAFirstName.Text = dr.Item(3).ToString
                    txtALastName.Text = dr.Item(4).ToString
                    txtAAddress.Text = dr.Item(5).ToString
                    txtACity.Text = dr.Item(7).ToString
                    txtAState.Text = dr.Item(8).ToString
                    txtAZip.Text = dr.Item(9).ToString
                    txtAPhone.Text = dr.Item(10).ToString
                    txtACell.Text = dr.Item(11).ToString
                    txtAFax.Text = dr.Item(12).ToString
                    txtAEmail.Text = dr.Item(14).ToString
                Next dr

            End If
        End If

        ' The Try absorbs the NullReferenceException raised when ds is Nothing, so a failed query
        ' does not stop the form.
        Try
            ds.Dispose()
        Catch
        End Try
        ds = Nothing

    End Sub


    ''' <summary>
    ''' Requires first name, last name and email, then writes them with the address fields to
    ''' contact 1, resetting ClientID and LocationID to 0. It follows the same confirm and return
    ''' rules as SaveClient.
    ''' </summary>
    Public Function Savecontact() As Boolean

        If txtAFirstName.Text.Length = 0 Then
            MsgBox("First name cannot be empty.", MsgBoxStyle.Exclamation, "Company Information")
            Return False
        End If
        If txtALastName.Text.Length = 0 Then
            MsgBox("Last name cannot be empty.", MsgBoxStyle.Exclamation, "Company Information")
            Return False
        End If
        If txtAEmail.Text.Length = 0 Then
            MsgBox("Email Address cannot be empty.", MsgBoxStyle.Exclamation, "Company Information")
            Return False
        End If

        If MsgBox("Apply Contact Changes?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Return True
        Try

            Dim SQLString = "Update Contacts SET "
            SQLString &= "ClientID=0,"
            SQLString &= "LocationID=0,"

            SQLString &= "firstname=" & CheckString(txtAFirstName.Text, ",", True)
            SQLString &= "lastname=" & CheckString(txtALastName.Text, ",", True)
            SQLString &= "address1=" & CheckString(txtAAddress.Text, ",", True)
            SQLString &= "city=" & CheckString(txtACity.Text, ",", True)
            SQLString &= "state=" & CheckString(txtAState.Text, ",", True)
            SQLString &= "zip=" & CheckString(txtAZip.Text, ",", True)
            SQLString &= "phone=" & CheckString(txtAPhone.Text, ",", True)
            SQLString &= "cell=" & CheckString(txtACell.Text, ",", True)
            SQLString &= "fax=" & CheckString(txtAFax.Text, ",", True)
            SQLString &= "email=" & CheckString(txtAEmail.Text, " ", True)

            SQLString &= "WHERE ContactID=1"
            objdb.Execute(SQLString)

        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Sends one batch of semicolon-separated UPDATEs that sets the chosen alert template ID on
    ''' every row of eight tables. It then saves that ID as the DefaultAlertAction config property.
    ''' There is no Try here, so a database exception reaches the caller.
    ''' </summary>
    Sub SetMonitors()
        If MsgBox("Apply Monitor Changes?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Return
        Dim SQLString As String = ""

        ' cboAlertTemplates is filled by LoadAlertTemplates, and GetIDFromCombo reads the ID from
        ' its selected item.
        Dim alertActionID As Integer = GetIDFromCombo(cboAlertTemplates)

        SQLString = "Update Agents Set AlertAction=" & alertActionID & ";"
        SQLString &= "Update locations Set AlertAction=" & alertActionID & ";"
        SQLString &= "Update groupdagents Set AlertAction=" & alertActionID & ";"
        SQLString &= "Update groupagents Set AlertAction=" & alertActionID & ";"
        SQLString &= "Update networkdevices Set AlertAction=" & alertActionID & ";"
        SQLString &= "Update probeconfig Set AlertAction=" & alertActionID & ";"
        ' The two trap tables name the column AlertActionID, unlike the AlertAction column in the
        ' tables above.
        SQLString &= "Update snmptraps Set AlertActionID=" & alertActionID & ";"
        SQLString &= "Update syslogtraps Set AlertActionID=" & alertActionID & ";"

        If SQLString.Length > 0 Then
            objdb.Execute(SQLString)
        End If

        modMain.objConfig.SaveProp("DefaultAlertAction", CStr(alertActionID), objdb)
    End Sub
    ''' <summary>
    ''' Adds one item per alert template, sorted by name. Each item is a single string: the template
    ''' name, a NUL character, then the alertactionid. Any failure is swallowed and the combo keeps
    ''' whatever items it already had.
    ''' </summary>
    Sub LoadAlertTemplates()
        Try
            ' CONVERT ... USING UTF8 turns the concatenated value into text, so GetValues returns
            ' strings rather than binary data.
            cboAlertTemplates.Items.AddRange(objdb.GetValues("Select convert(concat(`name`, CHAR(0), `alertactionid`) USING UTF8) from alerttemplate order by `name`").ToArray())
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Refills the list with non-null names of users whose userid is above 0, and sets the three
    ''' connection-info labels from objConfig. It also clears the new-user fields, which is why
    ''' btnAddUser calls it after a successful insert.
    ''' </summary>
    Private Sub LoadUsers()

        lstUsers.Items.Clear()
        Dim Ds As DataSet
        Ds = objdb.ExecuteDataTable("select Name From Users  where userid>0 order by Name")
        If Ds IsNot Nothing Then
            If Ds.Tables(0).Rows.Count > 0 Then
                For Each dr As DataRow In Ds.Tables(0).Rows
                    If Not dr.IsNull(0) Then
                        lstUsers.Items.Add(dr.Item(0).ToString)

                    End If
                Next dr
            End If
        End If
        If Ds IsNot Nothing Then Ds.Dispose()
        Ds = Nothing
        lblConfig.Text = "Technicians use the Control Center to connect and use EvvaLin.  On the technicians workstation, map the " & objConfig.Main("ElnoLin").ToString & " drive to the EvvaLin server’s ElnoLin.  To install the Control Center for the technician, run the setup.exe in the ElnoLin\WksInstall Folder."
        ' The share path uses the local machine name, and the drive letter comes from the config
        ' Main("ElnoLin") entry.
        lblMapped.Text = "Share        \\" & System.Environment.MachineName & "\ElnoLin" & vbCrLf & "Drive         " & objConfig.Main("ElnoLin").ToString
        ' Only the server IP comes from config; the port and database name are fixed text.
        lblConn.Text = "Server       " & objConfig.IP & vbCrLf & "Port      3306" & vbCrLf & "Database    Evvalin"

        txtUEmail.Text = ""
        txtUserName.Text = ""
        txtPassword.Text = ""
        txtConfirm.Text = ""
    End Sub
    ''' <summary>
    ''' MailServer is stored either as a bare host or as host:port. For example, "mailhost:587"
    ''' fills server "mailhost" and port "587", while "mailhost" alone fills port "25". The POP
    ''' fields come from saved properties and fall back to the SMTP values, or to port 110. Nothing
    ''' is loaded if the server, SMTP port or POP user field already has text.
    ''' </summary>
    Public Sub FillMail()
        If txtMailServer.Text.Length > 0 Or txtSMTPPort.Text.Length > 0 Or txtPOPMailUser.Text.Length > 0 Then Return
        objdb.SQLString = "Select MailServer,MailUser,MailPass,SubjectFilter,SupportEmail,SupportMessage,SiteName,FinishMessage,MessageFooter,RedirHostname,RedirPort,RedirPasscode,ElnoLin,LocalElnoLin From Config"
        Dim ds As DataSet = objdb.ExecuteDataTable(objdb.SQLString)
        If ds IsNot Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                For Each dr As DataRow In ds.Tables(0).Rows
                    With Me
                        If Not dr.IsNull(0) Then
                            If dr.Item(0).ToString.IndexOf(":") > -1 Then
                                ' Only the first two parts of the split are used, so any text
                                ' after a second colon is dropped.
                                Dim serverParts() As String = dr.Item(0).ToString.Split(":"c)
                                .txtMailServer.Text = serverParts(0)
                                .txtSMTPPort.Text = serverParts(1)
                            Else
                                .txtMailServer.Text = dr.Item(0).ToString
                                .txtSMTPPort.Text = "25"
                            End If
                        End If
                        If Not dr.IsNull(1) Then .txtMailUser.Text = dr.Item(1).ToString
                        If Not dr.IsNull(2) Then .txtMailPass.Text = dr.Item(2).ToString
                        If Not dr.IsNull(4) Then .txtMailEmail.Text = dr.Item(4).ToString
                    End With

                Next dr
            End If

        End If
        Try
            ds.Dispose()
        Catch
        End Try
        ds = Nothing
        ' This runs after the SMTP fields are filled, so their values can serve as POP defaults.
        txtPOPMailServer.Text = objConfig.Prop("POPMailServer", txtMailServer.Text).ToString()
        txtPOPMailPort.Text = objConfig.Prop("POPMailPort", "110").ToString()
        txtPOPMailUser.Text = objConfig.Prop("POPMailUser", txtMailUser.Text).ToString()
        txtPOPMailPass.Text = objConfig.Prop("POPMailPass", txtMailPass.Text).ToString()
    End Sub
    ''' <summary>
    ''' Mirrors FillMail's parsing. Port "25" is not stored, and any other port is appended, so
    ''' "mailhost" with port "587" is saved as "mailhost:587". The UPDATE has no WHERE clause, so
    ''' every Config row is written. There is no Try here; after a confirmed save the function
    ''' returns True unless an exception reaches the caller.
    ''' </summary>
    Public Function SaveMail() As Boolean

        If MsgBox("Apply Mail Changes?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Return True

        Dim SQLString As String
        SQLString = "Update Config Set "

        ' The comparison is an exact string match, so any text other than "25" is appended as a
        ' port.
        If txtSMTPPort.Text = "25" Then
            SQLString &= "MailServer=" & CheckString(txtMailServer.Text, ",", True)
        Else
            SQLString &= "MailServer=" & CheckString(txtMailServer.Text & ":" & txtSMTPPort.Text, ",", True)
        End If
        SQLString &= "MailUser=" & CheckString(txtMailUser.Text, ",", True)
        SQLString &= "MailPass=" & CheckString(txtMailPass.Text, ",", True)

        SQLString &= "SupportEmail=" & CheckString(txtMailEmail.Text, " ", True)

        objdb.Execute(SQLString)

        ' The POP settings are kept as config properties through SaveProp, not as Config columns.
        objConfig.SaveProp("POPMailServer", txtPOPMailServer.Text, objdb)
        objConfig.SaveProp("POPMailPort", txtPOPMailPort.Text, objdb)
        objConfig.SaveProp("POPMailPass", txtPOPMailPass.Text, objdb)
        objConfig.SaveProp("POPMailUser", txtPOPMailUser.Text, objdb)
        Return True

    End Function

    ''' <summary>
    ''' Loads template 1's tray icon, tray text, help URL and add/remove description. pbxTray.Tag
    ''' holds a newly chosen icon file path, so a pending choice also stops the reload from
    ''' overwriting it.
    ''' </summary>
    Public Sub FillBranding()
        If txtHelp.Text.Length > 0 Or txtTrayText.Text.Length > 0 Or pbxTray.Tag IsNot Nothing Then Return
        objdb.SQLString = "Select  `TrayIcon`, `TrayText`, `HelpURL`,  `AddRemDesc` from Templates where TemplateID = 1"
        Dim ds As DataSet = objdb.ExecuteDataTable(objdb.SQLString)


        If ds IsNot Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                For Each dr As DataRow In ds.Tables(0).Rows
                    With Me
                        If Not dr.IsNull("TrayIcon") Then
                            Dim Test As Byte()
                            ' TrayIcon holds icon bytes. An empty blob is skipped; otherwise the
                            ' bytes are decoded as an Icon and shown in the picture box as a
                            ' bitmap.
                            Test = CType(dr.Item("TrayIcon"), Byte())
                            If Test.Length > 0 Then
                                Dim ms As New MemoryStream(Test)
                                Dim img As System.Drawing.Icon
                                img = New System.Drawing.Icon(ms)
                                .pbxTray.Image = img.ToBitmap
                                img.Dispose()
                                ms.Dispose()
                                .pbxTray.Enabled = True
                            End If
                        End If

                        If Not dr.IsNull("TrayText") Then
                            .pbxTray.Enabled = True
                            .txtTrayText.Enabled = True
                            .txtTrayText.Text = dr.Item("TrayText").ToString
                        End If
                        If Not dr.IsNull("HelpURL") Then
                            .txtHelp.Enabled = True
                            .txtHelp.Text = dr.Item("HelpURL").ToString

                        End If
                        If Not dr.IsNull("AddRemDesc") Then
                            .txtAddRem.Enabled = True
                            .txtAddRem.Text = dr.Item("AddRemDesc").ToString

                        End If

                    End With
                Next dr
            End If

        End If
        Try
            ds.Dispose()
        Catch
        End Try
        ds = Nothing
    End Sub

    ''' <summary>
    ''' Writes template 1 and every ControlCenterConfig row. When an icon file has been chosen, its
    ''' bytes are bound to the ?alfa parameter through CommandExecute. Otherwise plain Execute is
    ''' used and the stored icon is left unchanged. Any exception returns False.
    ''' </summary>
    Public Function SaveBranding() As Boolean
        Try

            If MsgBox("Apply Branding Changes?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Return True

            objdb.SQLString = "UPDATE `Templates` SET "
            objdb.SQLString &= "TrayText=" & CheckString(txtTrayText.Text, ",", True)
            ' The same Tag test adds the ?alfa placeholder here and selects CommandExecute below,
            ' so the placeholder and its bound value always go together.
            If pbxTray.Tag IsNot Nothing Then objdb.SQLString &= "TrayIcon=?alfa,"
            objdb.SQLString &= "HelpURL=" & CheckString(txtHelp.Text, ",", True)
            objdb.SQLString &= "ShowHelp=True,"
            ' AddRemDesc is the last assignment, so its separator is spaces before the Where
            ' clause.
            objdb.SQLString &= "AddRemDesc=" & CheckString(txtAddRem.Text, "  ", True)
            objdb.SQLString &= " Where TemplateID=1"

            If pbxTray.Tag IsNot Nothing Then
                objdb.CommandExecute(objdb.SQLString, "?alfa", GetFileasByte(pbxTray.Tag.ToString))
            Else
                objdb.Execute(objdb.SQLString)
            End If


            Dim SQLString As String
            ' There is no WHERE clause, so every ControlCenterConfig row gets the title and the
            ' fixed flag values. The title's separator is a space because each following
            ' assignment starts with its own comma.
            SQLString = "Update ControlCenterConfig set "
            SQLString &= "Title=" & CheckString(txtTrayText.Text, " ", True)
            If pbxTray.Tag IsNot Nothing Then SQLString &= ",ICON=?alfa"
            SQLString &= ",NoWebCheck=0"
            SQLString &= ",NoUpdate=0"
            SQLString &= ",ShowFastTalk=0"
            SQLString &= ",OpenTicket=1"
            SQLString &= ",LoadWord=0"
            SQLString &= ",AutoFastTalk=1"
            SQLString &= ",SaveWarning=1 "

            If pbxTray.Tag IsNot Nothing Then
                objdb.CommandExecute(SQLString, "?alfa", GetFileasByte(pbxTray.Tag.ToString))
            Else
                objdb.Execute(SQLString)
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function
    Public Sub FillAgentInstall()


        ' Builds the agent link from the first Config row's RedirHostName. "-9999" is passed as
        ' GetValue's default value.
        lblAgentLink.Text = "http://" & objdb.GetValue("Select RedirHostName from Config Limit 1", "-9999").ToString() & "/WCC2/"



    End Sub

    ''' <summary>
    ''' Checks the inputs in order and stops at the first failure. It rejects a duplicate name, then
    ''' inserts the user with fixed default values and an empty password, and reads back the new
    ''' UserID. The password is set in a second statement because AES_ENCRYPT takes the new UserID
    ''' as its key argument. Finally LoadUsers refreshes the list and clears the inputs.
    ''' </summary>
    Private Sub btnAddUser_Click(sender As Object, e As EventArgs) Handles btnAddUser.Click
        Try
            If txtPassword.Text <> txtConfirm.Text Then
                MsgBox("The Passwords entered do not match.", MsgBoxStyle.Exclamation)
                Exit Sub
            ElseIf txtUEmail.Text = "" Then
                MsgBox("The email address cannot be blank.", MsgBoxStyle.Exclamation)
                Exit Sub
            ElseIf txtUserName.Text = "" Then
                MsgBox("The Username cannot be blank.", MsgBoxStyle.Exclamation)
                Exit Sub
            ElseIf txtPassword.Text = "" Then
                MsgBox("The Password cannot be blank.", MsgBoxStyle.Exclamation)
                Exit Sub
            ElseIf txtPassword.Text.Length < 5 Then
                ' At least 5 characters are required: "abcd" is rejected and "abcde" is accepted.
                MsgBox("The Password must be more than 4 characters.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            ' The name is escaped with MySqlHelper.EscapeString because it is placed inside a
            ' quoted literal. The "-9999" default converts to -9999, which is not above 0, so an
            ' unknown name passes.
            If CInt(objdb.GetValue("Select UserID from Users Where Name='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(txtUserName.Text) & "';", "-9999")) > 0 Then
                MsgBox("The Username already exists.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            Dim SQLString = "Insert into users (ClientID,Name,Password,Email,Flags,Permissions,TicketLevel,OpenTickets,NewTickets,Secondary,MapiProfile,CommandLevel,Manager,LoginReport,LogoutReport,AuditLevel,TicketRouter,RegionID,GroupSecurity) Values("
            SQLString &= CheckString("1,2,4,9", ",", True)
            SQLString &= CheckString(txtUserName.Text, ",", True)
            SQLString &= "'',"
            SQLString &= CheckString(txtUEmail.Text, ",", True)
            SQLString &= "1,"
            SQLString &= "'',"
            SQLString &= CheckString("1", ",", True)
            SQLString &= CheckString("0", ",", True)
            SQLString &= CheckString("0", ",", True)
            SQLString &= CheckString("1,", ",", True)
            SQLString &= CheckString("Default", ",", True)
            SQLString &= CheckString("4", ",", True)
            SQLString &= "0,"
            SQLString &= "0,"
            SQLString &= "0,"
            SQLString &= CheckString("5", ",", True)
            SQLString &= "0,"
            SQLString &= "0,"
            SQLString &= "0);"
            ' ExecuteSQLL's result is used as the new row's UserID in the password update.
            Dim UserID As Integer = objdb.ExecuteSQLL(SQLString)

            SQLString = "Update users Set "
            ' The separator passed is ",<UserID>) ", so for UserID 42 the text becomes
            ' AES_ENCRYPT(<quoted password>,42).
            SQLString &= "Password=AES_ENCRYPT(" & CheckString(txtPassword.Text, "," & UserID & ") ", True)
            SQLString &= " Where UserID=" & UserID
            objdb.Execute(SQLString)

            LoadUsers()

        Catch ex As Exception
            MsgBox("The user could not be added. " & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub frmGetStarted_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is handed to the shared g_OpenWindows tracker.
        modMain.g_OpenWindows.Close(sender, e)
    End Sub

    Private Sub frmGetStarted_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' objdb must be set before any other method in this form runs, because all of them use it.
        ' The next call restores the form's saved bounds, and cbxPlugin is hidden when the
        ' objPlugin value is -1.
        objdb = modMain.objdbfrm
        Call Settings.getObjectBounds(Me)
        If modMain.objPlugin.ConnectwisePlugin = -1 Then cbxPlugin.Visible = False
        cbxPlugin.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' If IPAddress.Parse succeeds, the text is a literal IP, which is refused. A hostname makes
    ''' Parse throw, and that exception is swallowed so the test can go on.
    ''' </summary>
    Private Sub btnTestH_Click(sender As Object, e As EventArgs) Handles btnTestH.Click
        Cursor = Cursors.WaitCursor
        Try
            Dim address As System.Net.IPAddress = System.Net.IPAddress.Parse(txtFQDN.Text)
            MsgBox("The Redirector cannot be an IP Address.", MsgBoxStyle.Information, "HTTP Test Failed")
            btnTestH.Tag = 0
            Cursor = Cursors.Default
            Exit Sub
        Catch ex As Exception

        End Try
        Dim wc As New Net.WebClient
        Try
            ' scantype=3 requests the HTTP check. The hostname is appended to the query string
            ' without encoding.
            Dim results = System.Text.Encoding.ASCII.GetString(wc.DownloadData("http://license.portcheck.example/license/porttest.aspx?scantype=3&hostname=" & txtFQDN.Text))
            ' Only the text before "Checking SSL" is searched for ERROR, so an SSL failure does
            ' not fail the HTTP test. If that marker is missing, IndexOf returns -1, Substring
            ' throws, and the outer Catch reports a connection failure.
            Dim checkingSSL = results.Substring(0, results.IndexOf("Checking SSL"))
            If checkingSSL.IndexOf("ERROR") = -1 Then
                MsgBox("The HTTP Forwarding is configured correctly.", MsgBoxStyle.Information, "Redirector Test Success")
                btnTestH.Tag = 1
            Else
                MsgBox("The HTTP Forwarding is Not configured correctly. ", MsgBoxStyle.Critical, "Redirector Test Failed")
                btnTestH.Tag = 0
            End If
        Catch
            MsgBox("Unsuccessful connect to EvvaLin Test Page at www.portcheck.example ", MsgBoxStyle.Critical, "Redirector Test Failed")
            btnTestH.Tag = 0
        End Try
        wc.Dispose()
        Cursor = Cursors.Default

        ' Next is enabled only when both test tags are 1. A Tag that was never set is Nothing, and
        ' CInt(Nothing) is 0. Nothing in this handler disables Next again.
        If CInt(btnTestH.Tag) = 1 And CInt(btnTestR.Tag) = 1 Then btnNext.Enabled = True
    End Sub

    ''' <summary>
    ''' Same flow as btnTestH_Click, but it requests scantype=1 on port 70 and searches the whole
    ''' response for ERROR.
    ''' </summary>
    Private Sub btnTestR_Click(sender As Object, e As EventArgs) Handles btnTestR.Click
        Cursor = Cursors.WaitCursor
        Try
            Dim address As System.Net.IPAddress = System.Net.IPAddress.Parse(txtFQDN.Text)
            MsgBox("The Redirector cannot be an IP Address.", MsgBoxStyle.Information, "HTTP Test Failed")
            btnTestR.Tag = 0
            Cursor = Cursors.Default
            Exit Sub
        Catch
        End Try
        Dim wc As New Net.WebClient
        Try
            Dim results = System.Text.Encoding.ASCII.GetString(wc.DownloadData("http://license.portcheck.example/license/porttest.aspx?scantype=1&hostname=" & txtFQDN.Text & "&port=70"))
            If results.IndexOf("ERROR") = -1 Then
                MsgBox("The Redirector is configured correctly.", MsgBoxStyle.Information, "HTTP Test Success")
                btnTestR.Tag = 1
            Else
                MsgBox("The Redirector is Not configured correctly.", MsgBoxStyle.Critical, "HTTP Test Failed")
                btnTestR.Tag = 0
            End If
        Catch
            MsgBox("Unsuccessful connect to EvvaLin Test Page at www.portcheck.example ", MsgBoxStyle.Critical, "HTTP Test Failed")
            btnTestR.Tag = 0
        End Try
        wc.Dispose()
        Cursor = Cursors.Default

        If CInt(btnTestH.Tag) = 1 And CInt(btnTestR.Tag) = 1 Then btnNext.Enabled = True

    End Sub


End Class
