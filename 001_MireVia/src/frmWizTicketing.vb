''' <summary>
''' A three-page wizard that loads mail and site settings from the Config table, checks them page by
''' page, and then saves and tests them. The tab control moves the user through the pages. The first
''' page needs a support email and a site name. The second page only moves on if the mail server
''' name resolves in DNS. On the third page, btnSave3's caption decides what a click does. "Save
''' &amp;&amp; Test" writes the settings, restarts the MireVik service on NT platforms and probes
''' SMTP and POP3 on the server. It then changes the caption to "Close", so the next click closes
''' the form.
''' </summary>
Public Class frmWizTicketing
#Region "Buttons"

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        'Flag to indicate cancel
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

    Private Sub frmWizTicketing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Of the fourteen columns selected, only columns 0, 1, 2, 4 and 6 (server, user, password,
        ' support email and site name) are read into fields below.
        objdbfrm.SQLString = "Select MailServer,MailUser,MailPass,SubjectFilter,SupportEmail,SupportMessage,SiteName,FinishMessage,MessageFooter,RedirHostname,RedirPort,RedirPasscode,ElnoLin,LocalElnoLin From Config"
        Dim objdsMailQ As DataSet = objdbfrm.ExecuteDataTable(objdbfrm.SQLString)
        If Not objdsMailQ Is Nothing AndAlso objdsMailQ.Tables(0).Rows.Count > 0 Then
            '' Process Config Table get mail info first
            Dim r As DataRow
            Dim t() As String
            ' Each row overwrites the same textboxes, so if Config has several rows the last one
            ' read wins.
            For Each r In objdsMailQ.Tables(0).Rows
                With Me
                    If Not r.IsNull(0) Then  'Mail Server and Port SMTP Address
                        ' The stored value may hold a port after a colon. For example,
                        ' "mail.host:587" gives server "mail.host" and port "587", while a bare
                        ' "mail.host" gives port "25".
                        If r(0).ToString.IndexOf(":") > -1 Then
                            t = r(0).ToString.Split(CType(":", Char))
                            .txtMailServer.Text = t(0)
                            .txtSNMPPort.Text = t(1)
                            t = Nothing
                        Else
                            .txtMailServer.Text = r(0).ToString
                            .txtSNMPPort.Text = "25"
                        End If
                    End If
                    If Not r.IsNull(1) Then  'Mail User
                        .txtMailUser.Text = r(1).ToString
                    End If
                    If Not r.IsNull(2) Then  'Mail Password
                        .txtMailPass.Text = r(2).ToString
                    End If
                    If Not r.IsNull(4) Then  'Support Admin Email
                        .txtMailEmail.Text = r(4).ToString
                    End If
                    If Not r.IsNull(6) Then  'Sitename
                        .txtSitename.Text = r(6).ToString
                    End If

                End With
            Next
        End If
        ' If the query returned Nothing, Dispose throws, and the empty Catch swallows that.
        Try
            objdsMailQ.Dispose()
        Catch
        End Try
        objdsMailQ = Nothing
    End Sub

    Private Sub btnSave3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave3.Click
        Dim strSMTP As String
        Dim strPOP As String
        Dim strSQL As String

        Try
            ' The button caption acts as the wizard's state: any caption other than "Close" means
            ' save and test.
            If btnSave3.Text <> "Close" Then
                Me.Cursor = Cursors.WaitCursor
                strSQL = "Update Config Set "
                ' Port 25 is stored as the bare host. This matches the load logic, which treats a
                ' value with no colon as port 25, so the setting round-trips.
                If txtSNMPPort.Text = "25" Then
                    strSQL = strSQL & "MailServer=" & CheckString(txtMailServer.Text, ",", True)
                Else
                    strSQL = strSQL & "MailServer=" & CheckString(txtMailServer.Text & ":" & txtSNMPPort.Text, ",", True)
                End If
                strSQL = strSQL & "MailUser=" & CheckString(txtMailUser.Text, ",", True)
                strSQL = strSQL & "MailPass=" & CheckString(txtMailPass.Text, ",", True)
                strSQL = strSQL & "SupportEmail=" & CheckString(txtMailEmail.Text, ",", True)
                ' SiteName is the last column in the SET list, and it alone is passed ";" rather
                ' than "," as CheckString's second argument.
                strSQL = strSQL & "SiteName=" & CheckString(txtSitename.Text, ";", True)
                objdbfrm.Execute(strSQL)
                ' Shell is called with Wait set to True, so the connection tests below run only
                ' after the service restart command finishes.
                If Environment.OSVersion.Platform = PlatformID.Win32NT Then Shell("cmd /c Net Stop MireVik /Y & Net Start MireVik", vbHide, True)
                '' Test Mail Server
                txtResults.Text = ""
                ' The host is resolved again and its first address is used. A GetTCPString result
                ' of "Timeout" or "Closed" counts as down, and any other result counts as up and
                ' is shown as is.
                strSMTP = GetTCPString(CInt(txtSNMPPort.Text), System.Net.Dns.GetHostEntry(txtMailServer.Text).AddressList(0), "quit\n", 10, 60, False)
                If strSMTP = "Timeout" Or strSMTP = "Closed" Then
                    txtResults.Text = txtResults.Text & "SMTP Mail Server is Down." & vbCrLf
                Else
                    txtResults.Text = txtResults.Text & "SMTP Mail Server is UP." & vbCrLf
                End If
                txtResults.Text = txtResults.Text & "SMTP Results:" & strSMTP & vbCrLf & vbCrLf
                ' POP3 is always probed on port 110 of the same host as SMTP, which is why
                ' txtPopServer just mirrors txtMailServer.
                strPOP = GetTCPString(110, System.Net.Dns.GetHostEntry(txtMailServer.Text).AddressList(0), "quit\n", 10, 60, False)
                If strPOP = "Timeout" Or strPOP = "Closed" Then
                    txtResults.Text = txtResults.Text & "POP3 Mail Server is Down." & vbCrLf
                Else
                    txtResults.Text = txtResults.Text & "POP3 Mail Server is UP." & vbCrLf
                End If
                txtResults.Text = txtResults.Text & "POP3 Results:" & strPOP & vbCrLf & vbCrLf
                Me.Cursor = Cursors.Default
                btnSave3.Text = "Close"
                strPOP = Nothing
                strSMTP = Nothing
                strSQL = Nothing
            Else
                '' Close =============================================================================
                Me.Close()
            End If
        Catch ex As Exception
            ' A failure here, such as a database error, a DNS failure or a non-numeric port in
            ' CInt, leaves the caption unchanged, so a second click retries the save and test.
            Me.Cursor = Cursors.Default
            MsgBox("Save and test failed: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub btnNext1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext1.Click
        'Jump to next page if valid
        Try
            If txtMailEmail.Text.IndexOf("@") > -1 And txtMailEmail.Text.IndexOf(".") > -1 And txtSitename.Text.Length > 1 Then
                tcmain.SelectedTab = tpSecond
            Else
                MsgBox("Must have valid email address and Sitename cannot be blank.", MsgBoxStyle.Exclamation)
            End If
        Catch
        End Try
    End Sub

    Private Sub btnBack2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack2.Click
        'Back Button
        Try
            tcmain.SelectedTab = tpFirst
        Catch
        End Try
    End Sub

    Private Sub btnNext2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext2.Click
        Try
            ' The lookup result is not used: resolving is only the check that the next page needs.
            ' The caption is reset so the third page always starts in save mode, even after an
            ' earlier test set it to "Close".
            Dim strip As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(txtMailServer.Text)
            btnSave3.Text = "Save && Test"
            tcmain.SelectedTab = tpThird
        Catch ex As Exception
            MsgBox("Could not Resolve Mail Server address.", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub btnBack3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack3.Click
        'Back Button
        Try
            tcmain.SelectedTab = tpSecond
        Catch
        End Try
    End Sub

    Private Sub txtMailServer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMailServer.TextChanged
        Try
            ' The POP server field copies the SMTP server on every edit.
            txtPopServer.Text = txtMailServer.Text
        Catch
        End Try
    End Sub

    Private Sub pnlTpFirst_Top_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlTpFirst_Top.Paint

    End Sub

    Private Sub tpSecond_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tpSecond.Click

    End Sub

    Private Sub pnlgbxTpSecond_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlgbxTpSecond.Paint

    End Sub
End Class
