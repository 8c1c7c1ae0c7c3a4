' Runs the first-run setup wizard's page flow by tab index. Next and Skip share one handler: it
' saves the current page's values when Next was pressed, loads the target page's values, then
' selects that tab. Back mostly steps the index down by one. Pages are not visited in order: page
' 2 jumps to 4, page 4 picks 5 or 6 depending on the plugin choice, and a plugin configuration
' page is appended as index 10 and leads back to 3. The last page records that the wizard has run
' and closes the form.
Imports EvvaLin.Interfaces

Partial Public Class frmGetStarted
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shown only while the appended plugin page (index 10) is in use; both handlers below show it
    ''' on entering that page and hide it on leaving.
    ''' </summary>
    Friend WithEvents llConnectwiseHelp As System.Windows.Forms.LinkLabel

    ''' <summary>
    ''' Skip runs the same Case as Next but bypasses every save call, because each save is guarded
    ''' by the sender test. Each Case both fills the target page and selects it, so any change to
    ''' the page order has to be matched in btnBack_Click.
    ''' </summary>
    Private Sub btnNext_Click(sender As System.Object, e As System.EventArgs) Handles btnSkip.Click, btnNext.Click
        Try
            ' Both buttons are re-enabled on every click. Pages 5 and 6 disable Next again after
            ' selecting their target, so Next is disabled on arrival at tabs 6 and 7.
            btnNext.Enabled = True
            btnSkip.Enabled = True

            Select Case TabControl1.SelectedIndex
                Case 0 'Connectwise setup.
                    ' All three conditions must hold: the second choice is selected, at least one
                    ' tab plugin is loaded, and the first tab plugin's name contains the text
                    ' regardless of case. Otherwise control falls to Else, even with the second
                    ' choice selected.
                    If cbxPlugin.SelectedIndex = 1 AndAlso (objPlugin.TabPlugin.Count > 0) AndAlso (CType(objPlugin.TabPlugin(0), ITabs).Name).ToLower.Contains("connectwise") Then
                        btnSkip.Visible = False
                        Me.llConnectwiseHelp.Visible = True
                        ' The page is appended only while exactly 10 tabs exist, so returning to
                        ' page 0 and pressing Next again reuses index 10 instead of adding another
                        ' page.
                        If TabControl1.TabPages.Count = 10 Then
                            TabControl1.TabPages.Add(CType(objPlugin.TabPlugin(0), ITabs).ConfigInit())
                            TabControl1.TabPages(10).AutoScroll = True
                        End If
                        ' With the 10 built-in pages plus the appended one, the last tab is index
                        ' 10.
                        TabControl1.SelectedIndex = TabControl1.TabPages.Count - 1
                    Else
                        ' Any other non-zero choice has no wizard page. The user is told so, a
                        ' help page matching the choice is opened, and the handler exits with page
                        ' 0 still selected and the chooser still visible.
                        If cbxPlugin.SelectedIndex > 0 Then
                            btnSkip.Visible = False
                            MsgBox("Wizard setup for " & cbxPlugin.Text & " is unavailable in this version. Please see the WIKI for instructions.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Plugin Wizard")
                            Select Case cbxPlugin.SelectedIndex
                                Case 1
                                    objFrmMain.OpenWindow_Link("http://www.evvalinsoft.com/wiki/index.php?title=Plugins/ConnectWise", Nothing, False)
                                Case 2
                                    objFrmMain.OpenWindow_Link("http://www.evvalinsoft.com/wiki/index.php?title=Plugins/Autotask", Nothing, False)
                                Case 3
                                    objFrmMain.OpenWindow_Link("http://www.evvalinsoft.com/wiki/index.php?title=Plugins/Tigerpaw", Nothing, False)
                                Case 4
                                    objFrmMain.OpenWindow_Link("http://www.evvalinsoft.com/wiki/index.php?title=Plugins/Commit_CRM", Nothing, False)
                                Case 5
                                    objFrmMain.OpenWindow_Link("http://www.evvalinsoft.com/wiki/index.php?title=Plugins/Microsoft_CRM", Nothing, False)
                            End Select
                            Exit Sub
                        End If
                        ' No plugin was chosen, so the flow continues with the built-in client
                        ' page.
                        btnSkip.Visible = True
                        FillClient()
                        TabControl1.SelectedIndex = 1
                    End If

                    ' Reached only by the two branches that leave page 0, so the chooser is hidden
                    ' only once the user moves on.
                    cbxPlugin.Visible = False
                    Label67.Visible = False

                Case 1
                    ' A failed save returns early and keeps the user on this page.
                    If sender Is btnNext Then
                        If (SaveClient() = False) Then Exit Sub
                    End If
                    FillContact()
                    TabControl1.SelectedIndex = 2
                Case 2
                    If sender Is btnNext Then
                        If (Savecontact() = False) Then Exit Sub
                    End If
                    ' Index 3 is passed over on the way forward; it is reached from the plugin
                    ' page instead. Back from 4 returns to 2 to match.
                    LoadUsers()
                    TabControl1.SelectedIndex = 4
                Case 3
                    ' Only SetMonitors runs here; this Case does not change the selected tab.
                    If sender Is btnNext Then
                        SetMonitors()
                    End If
                Case 4
                    ' With the second plugin choice, page 5 and its host name prefill are skipped.
                    If cbxPlugin.SelectedIndex = 1 Then 'Connectwise plugin
                        TabControl1.SelectedIndex = 6
                    Else
                        TabControl1.SelectedIndex = 5
                    End If
                Case 5
                    Try
                        ' The box is prefilled only when empty: the stored redirect host name is
                        ' resolved through DNS and the resolved entry's HostName is shown. Any
                        ' lookup or database failure is swallowed and the box is left as it was.
                        If txtFQDN.Text.Length = 0 Then
                            Dim objIPHostEntry As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(objdb.GetValue("Select RedirHostName from Config Limit 1", "-9999").ToString())
                            txtFQDN.Text = objIPHostEntry.HostName
                        End If
                    Catch
                    End Try
                    btnNext.Enabled = False
                    TabControl1.SelectedIndex = 6
                Case 6
                    If sender Is btnNext Then
                        ' Only Next writes the box back to Config; Skip leaves the stored value
                        ' unchanged.
                        objdb.Execute("Update Config Set redirhostname=" & CheckString(txtFQDN.Text, ";", True))
                    End If
                    FillMail()
                    btnNext.Enabled = False
                    TabControl1.SelectedIndex = 7
                Case 7
                    ' Re-enables Next, which was left disabled when page 6 moved to this page.
                    btnNext.Enabled = True
                    If sender Is btnNext Then
                        If SaveMail() = False Then Exit Sub
                    End If
                    FillBranding()
                    TabControl1.SelectedIndex = 8
                Case 8
                    If sender Is btnNext Then
                        If SaveBranding() = False Then Exit Sub
                    End If
                    FillAgentInstall()
                    ' The next click on page 9 completes the wizard, so Skip is disabled and Next
                    ' reads Finish. btnBack_Click resets both.
                    btnSkip.Enabled = False
                    btnNext.Text = "Finish"
                    TabControl1.SelectedIndex = 9
                Case 9
                    ' Marks the wizard as run, refreshes the tree, adds a row with Command 1 to
                    ' dbaseagentcontrol and closes the form. INSERT IGNORE keeps a duplicate row
                    ' from raising an error.
                    objConfig.SaveProp("RanGettingStarted", "1", objdb)
                    FullTreeRefresh()
                    objdb.Execute("INSERT IGNORE INTO `dbaseagentcontrol` (`Command`) VALUES (1);")
                    Close()
                Case 10 'Connectwise, Step 1. Plugins & logic.
                    ' This page does work only for the second plugin choice; with any other choice
                    ' the tab is left unchanged.
                    If cbxPlugin.SelectedIndex = 1 Then
                        Try
                            ' Plugins are torn down and initialized again so that clients are
                            ' fetched from a fresh plugin state. A failure here ends the step and
                            ' stays on this page.
                            objPlugin.DecommissionPlugins()
                            objPlugin.Initialize()
                        Catch ex As Exception
                            MsgBox("An Plugin Refresh Error Occurred, Please check your settings and try again.", MsgBoxStyle.Exclamation, "Plugin Error")
                            LogEvent("Update Client From Connectwise Getting Started " & ex.Message)
                            Exit Sub
                        End Try
                        Try
                            Dim Clients() As EvvaLin.Interfaces.ClientInfo
                            Try
                                ' A failure here stops on the configuration page and tells the
                                ' user to save the configuration first.
                                Clients = CType(objPlugin.ClientPlugin(objPlugin.ConnectwisePlugin), IClient).GetClients
                            Catch exCW As Exception
                                MsgBox("Error occurred getting Clients from Plugin, make sure you saved the Configuration and it said it was successfull.", MsgBoxStyle.Critical)
                                Exit Sub
                            End Try

                            ' Builds a picker listing every client the plugin returned. Each item
                            ' keeps its ClientInfo in Tag for reading after the dialog closes.
                            Dim frmCSV As New frmImporter
                            Dim dStateImp As ListViewState = PrepareListView(frmCSV.lst)
                            frmCSV.lst.Columns.Clear()
                            frmCSV.lst.Columns.Add("Name")
                            frmCSV.lst.Columns.Add("Action")
                            frmCSV.lst.Columns.Add("FullName")
                            frmCSV.lst.Columns.Add("Address")
                            frmCSV.lst.Columns.Add("City")
                            frmCSV.lst.Columns.Add("State")
                            frmCSV.lst.Columns.Add("Zip")
                            frmCSV.lst.Columns.Add("Phone")
                            Try
                                For Each cl As EvvaLin.Interfaces.ClientInfo In Clients
                                    ' A failure on one client is logged and that client skipped,
                                    ' so the rest still appear in the list.
                                    Try
                                        With frmCSV.lst.Items.Add(cl.Company)
                                            .UseItemStyleForSubItems = False
                                            ' A positive ClientID marks the row as Update in
                                            ' green; zero or negative marks it as Import in blue.
                                            ' UseItemStyleForSubItems is off so these colours
                                            ' show.
                                            If cl.ClientID > 0 Then
                                                .SubItems.Add("Update").ForeColor = Drawing.Color.Green
                                            Else
                                                .SubItems.Add("Import").ForeColor = Drawing.Color.Blue
                                            End If
                                            ' The full-name cell is filled only when both names
                                            ' are present. For example, FirstName set with
                                            ' LastName Nothing gives an empty cell.
                                            If cl.FirstName Is Nothing Then
                                                .SubItems.Add("")
                                            Else
                                                If cl.LastName IsNot Nothing Then
                                                    .SubItems.Add(cl.FirstName & " " & cl.LastName)
                                                Else
                                                    .SubItems.Add("")
                                                End If
                                            End If
                                            .SubItems.Add(cl.Address1)
                                            .SubItems.Add(cl.City)
                                            .SubItems.Add(cl.State)
                                            .SubItems.Add(cl.Zipcode)
                                            .SubItems.Add(cl.Phone)


                                            .Tag = cl
                                        End With
                                    Catch exCSV2 As Exception
                                        LogEvent("CRM2 " & exCSV2.Message)
                                    End Try
                                Next
                            Catch exCSV As Exception
                                LogEvent("CRM1 " & exCSV.Message)
                            End Try

                            ' FinishListView is paired with the PrepareListView call that produced
                            ' dStateImp, after the columns and rows are filled.
                            FinishListView(dStateImp, True)
                            frmCSV.SingleCheck = True
                            frmCSV.chkLocation.Visible = False
                            frmCSV.chkAll.Visible = False
                            frmCSV.Text = "Select Your Company"
                            frmCSV.StartPosition = FormStartPosition.CenterParent
                            Try
                            ' Data is written only when the dialog returns OK with at least one
                            ' checked item. The first checked item's ClientInfo then overwrites
                            ' client 1, locations 2 and 1, and contact 2.
                            If frmCSV.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                                If frmCSV.lst.CheckedItems.Count > 0 Then
                                    Dim clt As EvvaLin.Interfaces.ClientInfo = CType(frmCSV.lst.CheckedItems(0).Tag, EvvaLin.Interfaces.ClientInfo)
                                    ' A missing Tag ends the handler with no writes and no tab
                                    ' change.
                                    If clt Is Nothing Then Exit Sub

                                    'SQL statement to update first client
                                    Dim strSql As String = "Update clients SET Address2='',"
                                    ' Each CheckString call is given the text that follows its
                                    ' value, normally a comma. The Fax value carries " WHERE " so
                                    ' the ClientID condition can be appended after it.
                                    strSql += "FirstName=" & CheckString(clt.FirstName, ",", True)
                                    strSql += "Name=" & CheckString(clt.Name, ",", True)
                                    strSql += "LastName=" & CheckString(clt.LastName, ",", True)
                                    strSql += "Company=" & CheckString(clt.Company, ",", True)
                                    strSql += "Address1=" & CheckString(clt.Address1, ",", True)
                                    strSql += "Address2=" & CheckString(clt.Address2, ",", True)
                                    strSql += "City=" & CheckString(clt.City, ",", True)
                                    strSql += "State=" & CheckString(clt.State, ",", True)
                                    strSql += "Zip=" & CheckString(clt.Zipcode, ",", True)
                                    strSql += "Country=" & CheckString(clt.Country, ",", True)
                                    strSql += "Phone=" & CheckString(clt.Phone, ",", True)
                                    strSql += "ExternalID=" & CheckString(CStr(clt.ExternalID), ",", True)
                                    strSql += "Fax=" & CheckString(clt.Fax, " WHERE ", True)
                                    strSql += " ClientID=1"
                                    objdb.Execute(strSql)

                                    'SQL to update Main Office
                                    strSql = "Update locations SET "
                                    ' Location 2 receives the company address and the name Main
                                    ' Office. Location 1 below gets the same address without a
                                    ' name change, and both are linked to ContactID 1.
                                    strSql += "Address=" & CheckString(clt.Address1, ",", True)
                                    strSql += "Address2=" & CheckString(clt.Address2, ",", True)
                                    strSql += "Name='Main Office',"
                                    strSql += "City=" & CheckString(clt.City, ",", True)
                                    strSql += "State=" & CheckString(clt.State, ",", True)
                                    strSql += "Zip=" & CheckString(clt.Zipcode, ",", True)
                                    strSql += "Country=" & CheckString(clt.Country, ",", True)
                                    strSql += "Phone=" & CheckString(clt.Phone, ",", True)
                                    strSql += "Fax=" & CheckString(clt.Fax, ",", True)
                                    strSql += "ContactID=1 "
                                    strSql += " WHERE LocationID=2"
                                    objdb.Execute(strSql)

                                    strSql = "Update locations SET "
                                    strSql += "Address=" & CheckString(clt.Address1, ",", True)
                                    strSql += "Address2=" & CheckString(clt.Address2, ",", True)
                                    strSql += "City=" & CheckString(clt.City, ",", True)
                                    strSql += "State=" & CheckString(clt.State, ",", True)
                                    strSql += "Zip=" & CheckString(clt.Zipcode, ",", True)
                                    strSql += "Country=" & CheckString(clt.Country, ",", True)
                                    strSql += "Phone=" & CheckString(clt.Phone, ",", True)
                                    strSql += "Fax=" & CheckString(clt.Fax, ",", True)
                                    strSql += "ContactID=1 "
                                    strSql += " WHERE LocationID=1"
                                    objdb.Execute(strSql)

                                    strSql = "Update Contacts SET "
                                    strSql += "ClientID=1,"
                                    strSql += "LocationID=0,address2='',msn='',icq='',aim='',"
                                    ' Contact 2 is moved to client 1 with LocationID 0 and its
                                    ' messenger fields are cleared. The email value gets a single
                                    ' space as its separator, so WHERE stays separated from it.
                                    strSql += "firstname=" & CheckString(clt.FirstName, ",", True)
                                    strSql += "lastname=" & CheckString(clt.LastName, ",", True)
                                    strSql += "address1=" & CheckString(clt.Address1, ",", True)
                                    strSql += "city=" & CheckString(clt.City, ",", True)
                                    strSql += "state=" & CheckString(clt.State, ",", True)
                                    strSql += "zip=" & CheckString(clt.Zipcode, ",", True)
                                    strSql += "phone=" & CheckString(clt.Phone, ",", True)
                                    strSql += "fax=" & CheckString(clt.Fax, ",", True)
                                    strSql += "email=" & CheckString(" ", " ", True)
                                    strSql += "WHERE ContactID=2"
                                    objdb.Execute(strSql)
                                End If
                            End If
                            Finally
                                ' Disposed in Finally so the picker is released even when a write
                                ' fails; the outer Catch then reports the error and ends the step.
                                frmCSV.Dispose()
                            End Try
                            frmCSV = Nothing
                        Catch ex As Exception
                            MsgBox("A Plugin Startup Error Occurred, Please check your settings and try again.", MsgBoxStyle.Exclamation, "Plugin Error")
                            LogEvent("Update Client From Connectwise Getting Started " & ex.Message)
                            Exit Sub
                        End Try
                        'Update Client Info
                        Try
                            ' Runs after the picker closes whether or not a company was chosen,
                            ' including when the dialog was cancelled. It imports the plugin's
                            ' clients, passing this form.
                            objPlugin.ImportClients(objPlugin.ClientPlugin(objPlugin.ConnectwisePlugin), Nothing, CType(Me, Form))
                        Catch ex As Exception
                            MsgBox("An Import Error Occurred, Please check your settings and try again.", MsgBoxStyle.Exclamation, "Plugin Error")
                            LogEvent("Import Clients From Connectwise Getting Started " & ex.Message)
                            Exit Sub
                        End Try

                        Me.llConnectwiseHelp.Visible = False
                        btnSkip.Visible = True
                        ' Success continues to page 3, which the built-in path never reaches going
                        ' forward.
                        TabControl1.SelectedIndex = 3
                    End If
            End Select

            ' Back reads Cancel only on page 0, where btnBack_Click closes the form.
            If TabControl1.SelectedIndex = 0 Then btnBack.Text = "Cancel" Else btnBack.Text = "Back"
        Catch exNext As Exception
            ' An unhandled failure leaves the current page selected and logs its tab index with
            ' the message.
            MsgBox("An error occurred on this step, please check your settings and try again.", MsgBoxStyle.Exclamation, "Getting Started")
            LogEvent("Getting Started step " & TabControl1.SelectedIndex & " " & exNext.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the forward jumps: 4 goes back to 2, 10 to 0, and 3 to 10 when the second plugin
    ''' choice is selected; other pages step down by one. Branches that exit early skip the label
    ''' updates at the end, so the 10-to-0 branch sets Cancel itself.
    ''' </summary>
    Private Sub btnBack_Click(sender As System.Object, e As System.EventArgs) Handles btnBack.Click
        Try
            ' Undoes the disabled buttons and the Finish label set on the forward path.
            btnSkip.Enabled = True
            btnNext.Enabled = True
            btnNext.Text = "Next"
            If TabControl1.SelectedIndex = 4 Then
                TabControl1.SelectedIndex = 2
                Exit Sub
            ElseIf TabControl1.SelectedIndex = 0 Then
                Me.Close()
            ElseIf TabControl1.SelectedIndex = 10 Then
                btnBack.Text = "Cancel"
                TabControl1.SelectedIndex = 0
                Me.llConnectwiseHelp.Visible = False
                Exit Sub
            ElseIf TabControl1.SelectedIndex = 3 And cbxPlugin.SelectedIndex = 1 Then
                TabControl1.SelectedIndex = 10
                Me.llConnectwiseHelp.Visible = True
                Exit Sub
            Else
                If (TabControl1.SelectedIndex > 0) Then
                    ' Other pages step down by one, so Back from 6 reaches 5 even when Next had
                    ' jumped from 4 straight to 6.
                    TabControl1.SelectedIndex -= 1
                End If
            End If
            If TabControl1.SelectedIndex = 0 Then
                btnBack.Text = "Cancel"
                btnSkip.Visible = False
            Else
                btnBack.Text = "Back"
            End If
            ' When ConnectwisePlugin is -1, the chooser and its label stay hidden, even on page 0.
            If objPlugin.ConnectwisePlugin = -1 Then
                Me.cbxPlugin.Visible = False
                Me.Label67.Visible = False
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Loads client 1 and contact 2's email into the client page. It returns at once if the first
    ''' name, email or company box already has text, so coming back to the page keeps the user's
    ''' edits.
    ''' </summary>
    Private Sub FillClient()
        If txtFirstName.Text.Length > 0 Or txtCEmail.Text.Length > 0 Or txtCCompany.Text.Length > 0 Then Exit Sub
        ' Fields are read by ordinal from clients.*, so a change in the clients table's column
        ' order would change which value lands in which box. Only Email is read by name.
        Dim ds As DataSet = objdb.ExecuteDataTable("select clients.*,Contacts.Email From clients,contacts where clients.ClientID= 1 and contacts.contactid =2 Limit 1")
        ' With no row returned, for example when client 1 or contact 2 is absent, the boxes stay
        ' as they are; null columns are skipped one by one.
        If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
            For Each r As DataRow In ds.Tables(0).Rows
                If Not r.IsNull(2) Then txtFirstName.Text = r.Item(2).ToString()
                If Not r.IsNull(3) Then txtLastName.Text = r.Item(3).ToString()
                If Not r.IsNull(4) Then txtCCompany.Text = r.Item(4).ToString()
                If Not r.IsNull(5) Then txtCAddress1.Text = r.Item(5).ToString()
                If Not r.IsNull(7) Then txtCCity.Text = r.Item(7).ToString()
                If Not r.IsNull(8) Then txtCState.Text = r.Item(8).ToString()
                If Not r.IsNull(9) Then txtCZip.Text = r.Item(9).ToString()
                If Not r.IsNull(10) Then txtPhone.Text = r.Item(10).ToString()
                If Not r.IsNull(11) Then txtFax.Text = r.Item(11).ToString()
                If Not r.IsNull(15) Then txtCCountry.Text = r.Item(15).ToString()
                If Not r.IsNull("Email") Then txtCEmail.Text = r.Item("Email").ToString()
            Next
        End If
        If ds IsNot Nothing Then ds.Dispose()
        ds = Nothing
    End Sub


End Class
