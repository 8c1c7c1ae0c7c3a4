Imports System.Data.Odbc

''' <summary>
''' Handlers of the getting-started wizard: choosing the data source of the
''' client import, the tray icon, the mail server tests and the mail / host name options.
''' </summary>
Partial Public Class frmGetStarted
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The combo boxes that map the import source's columns to client fields.
    ''' </summary>
    Private Function ImportFieldCombos() As ComboBox()
        Return {cbxAddress1, cbxAddress2, cbxCity, cbxCompany, cbxCountry, cbxEmail, cbxFax, cbxFirstName, cbxLastName, cbxPhone, cbxState, cbxZip}
    End Function

    ''' <summary>
    ''' Picks the import source (a CSV or Excel file, or an ODBC connection string typed as
    ''' "ODBC: ...") and offers its columns in the field combos (item 0 = not imported).
    ''' </summary>
    Private Sub btnDatasource_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDatasource.Click
        Dim source As String
        Using dlg As New OpenFileDialog With {.Filter = "CSV (*.csv)|*.csv|Excel (*.xls;*.xlsx)|*.xls;*.xlsx|ODBC connection|*.dsn"}
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            source = dlg.FileName
        End Using
        Dim columns As New List(Of String)
        Try
            If IO.Path.GetExtension(source).ToLower() = ".csv" Then
                Dim sep As String = If(txtFSep.Text.Trim().Length > 0, txtFSep.Text.Trim(), ",")
                Using reader As New IO.StreamReader(source)
                    Dim header As String = reader.ReadLine()
                    If header IsNot Nothing Then columns.AddRange(header.Split({sep}, StringSplitOptions.None).Select(Function(c) c.Trim().Trim(""""c)))
                End Using
                lblRecords.Text = "Number of records: " & Math.Max(0, IO.File.ReadAllLines(source).Count(Function(l) l.Trim() <> "") - 1)
            ElseIf IO.Path.GetExtension(source).ToLower() = ".dsn" Then
                source = "ODBC: FILEDSN=" & source
                Using connection As New OdbcConnection(source.Substring(6))
                    connection.Open()
                    For Each row As DataRow In connection.GetSchema("Columns").Rows
                        columns.Add(row("COLUMN_NAME").ToString())
                    Next
                End Using
            End If
        Catch ex As Exception
            MessageBox.Show("The columns of the source could not be read: " & ex.Message, Me.Text)
        End Try
        btnImport.Tag = source
        lblDatasource.Text = source
        For Each combo As ComboBox In ImportFieldCombos()
            combo.Items.Clear()
            combo.Items.Add("")
            combo.Items.AddRange(columns.ToArray())
            combo.SelectedIndex = 0
        Next
    End Sub

    ''' <summary>
    ''' Picks the tray icon; its file (pbxTray.Tag) is stored when the branding is saved.
    ''' </summary>
    Private Sub btnLoadIcon_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLoadIcon.Click
        Using dlg As New OpenFileDialog With {.Filter = "Icon (*.ico)|*.ico"}
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            Try
                Using ico As New Icon(dlg.FileName)
                    pbxTray.Image = ico.ToBitmap()
                End Using
                pbxTray.Tag = dlg.FileName
                pbxTray.Enabled = True
            Catch ex As Exception
                MessageBox.Show("The file is not an icon: " & ex.Message, Me.Text)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Connects to the server and returns its first answer line (and, for POP, the answers to the
    ''' log-in).
    ''' </summary>
    Friend Shared Function MailServerDialog(ByVal server As String, ByVal port As Integer, ByVal commands As String()) As List(Of String)
        Dim answers As New List(Of String)
        Using client As New Net.Sockets.TcpClient()
            Dim connecting = client.BeginConnect(server, port, Nothing, Nothing)
            If Not connecting.AsyncWaitHandle.WaitOne(10000) Then Throw New TimeoutException("No answer from " & server & ":" & port)
            client.EndConnect(connecting)
            client.ReceiveTimeout = 10000
            Using stream = client.GetStream(), reader As New IO.StreamReader(stream), writer As New IO.StreamWriter(stream) With {.NewLine = vbCrLf, .AutoFlush = True}
                answers.Add(reader.ReadLine())
                For Each command As String In commands
                    writer.WriteLine(command)
                    answers.Add(reader.ReadLine())
                Next
            End Using
        End Using
        Return answers
    End Function

    Private Sub btnSMTPTest_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSMTPTest.Click
        Try
            Cursor = Cursors.WaitCursor
            Dim answers = MailServerDialog(txtMailServer.Text.Trim(), CInt(If(Val(txtSMTPPort.Text) > 0, Val(txtSMTPPort.Text), 25)), {"EHLO " & Net.Dns.GetHostName(), "QUIT"})
            If answers(0) IsNot Nothing AndAlso answers(0).StartsWith("220") Then
                MessageBox.Show("The mail server answered: " & answers(0), "SMTP Test", MessageBoxButtons.OK, MessageBoxIcon.Information)
                btnNext.Enabled = True
            Else
                MessageBox.Show("The server did not answer as a mail server: " & answers(0), "SMTP Test", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            MessageBox.Show("The mail server could not be reached: " & ex.Message, "SMTP Test", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnPOPTest_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPOPTest.Click
        Try
            Cursor = Cursors.WaitCursor
            Dim answers = MailServerDialog(txtPOPMailServer.Text.Trim(), CInt(If(Val(txtPOPMailPort.Text) > 0, Val(txtPOPMailPort.Text), 110)), {"USER " & txtPOPMailUser.Text, "PASS " & txtPOPMailPass.Text, "QUIT"})
            If answers.Count >= 3 AndAlso answers.Take(3).All(Function(a) a IsNot Nothing AndAlso a.StartsWith("+OK")) Then
                MessageBox.Show("Signed in to the POP server.", "POP Test", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("The POP server refused the sign-in: " & answers.LastOrDefault(Function(a) a IsNot Nothing AndAlso a.StartsWith("-ERR")), "POP Test", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            MessageBox.Show("The POP server could not be reached: " & ex.Message, "POP Test", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Disabling incoming mail blanks the POP server, which stops the server reading mail.
    ''' </summary>
    Private Sub chkDisableEmail_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDisableEmail.CheckedChanged
        If chkDisableEmail.Checked Then txtPOPMailServer.Text = ""
        For Each box As TextBox In {txtPOPMailServer, txtPOPMailPort, txtPOPMailUser, txtPOPMailPass}
            box.Enabled = Not chkDisableEmail.Checked
        Next
        btnPOPTest.Enabled = Not chkDisableEmail.Checked
    End Sub

    ''' <summary>
    ''' The port tests need the host name or address.
    ''' </summary>
    Private Sub txtFQDN_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtFQDN.TextChanged
        btnTestH.Enabled = txtFQDN.Text.Trim().Length > 0
        btnTestR.Enabled = btnTestH.Enabled
    End Sub

End Class
