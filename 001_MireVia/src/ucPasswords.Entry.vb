Imports EvvaLin.Interfaces

''' <summary>
''' Adding and editing a stored password of a client (the Passwords table; the password is kept
''' AES-encrypted with the client's key, SHA(' ' &amp; (ClientID + 1)), as the lists read it), and
''' copying list values to the clipboard.
''' </summary>
Partial Public Class ucPasswords

    ''' <summary>
    ''' Asks for a new entry and stores it for the client (and location, 0 for none).
    ''' </summary>
    Private Shared Sub AddPasswordEntry(ByVal clientID As Integer, ByVal owner As Form, ByVal objdb As db, Optional ByVal locationID As Integer = 0)
        Dim entry As New Dictionary(Of String, String) From {{"Title", ""}, {"UserName", ""}, {"Password", ""}, {"URL", ""}, {"Notes", ""}}
        If Not ShowPasswordEntryDialog(owner, "Add Password", entry) Then Exit Sub
        Dim query As New ParameterizedQuery With {.Query = "INSERT INTO Passwords (ClientID, LocationID, Title, UserName, Password, URL, Notes, Last_User, Last_Date) " &
            "VALUES (@client, @location, @title, @user, AES_ENCRYPT(@password, SHA(@key)), @url, @notes, @lastuser, NOW()); SELECT LAST_INSERT_ID();"}
        AddEntryParameters(query, clientID, entry)
        query.Parameters.Add(New QueryParameter("@location", locationID.ToString()))
        Dim passwordID As Integer = CInt(Val(objdb.ParameterizedScalar(query, "0")))
        If passwordID > 0 Then g_Audit.AuditAction(entry("Title"), 50, passwordID, objdb, "")
    End Sub

    ''' <summary>
    ''' Shows the stored entry for editing and saves the changes.
    ''' </summary>
    Private Shared Sub EditPasswordEntry(ByVal clientID As Integer, ByVal passwordID As Integer, ByVal owner As Form, ByVal objdb As db)
        Dim read As New ParameterizedQuery With {.Query = "SELECT Title, UserName, CONVERT(AES_DECRYPT(Password, SHA(@key)) USING utf8) AS Password, URL, Notes FROM Passwords WHERE PasswordID = @id"}
        read.Parameters.Add(New QueryParameter("@key", " " & CStr(clientID + 1)))
        read.Parameters.Add(New QueryParameter("@id", passwordID.ToString()))
        Dim ds As DataSet = objdb.ParameterizedQuery(read)
        If ds Is Nothing OrElse ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then Exit Sub
        Dim row As DataRow = ds.Tables(0).Rows(0)
        Dim entry As New Dictionary(Of String, String)
        For Each field As String In {"Title", "UserName", "Password", "URL", "Notes"}
            entry(field) = If(IsDBNull(row(field)), "", row(field).ToString())
        Next
        If Not ShowPasswordEntryDialog(owner, "Edit Password", entry) Then Exit Sub
        Dim query As New ParameterizedQuery With {.Query = "UPDATE Passwords SET Title = @title, UserName = @user, Password = AES_ENCRYPT(@password, SHA(@key)), URL = @url, Notes = @notes, " &
            "Last_User = @lastuser, Last_Date = NOW() WHERE PasswordID = @id AND ClientID = @client"}
        AddEntryParameters(query, clientID, entry)
        query.Parameters.Add(New QueryParameter("@id", passwordID.ToString()))
        If objdb.ParameterizedNonQuery(query) Then g_Audit.AuditAction(entry("Title"), 50, passwordID, objdb, "")
    End Sub

    Private Shared Sub AddEntryParameters(ByVal query As ParameterizedQuery, ByVal clientID As Integer, ByVal entry As Dictionary(Of String, String))
        query.Parameters.Add(New QueryParameter("@client", clientID.ToString()))
        query.Parameters.Add(New QueryParameter("@key", " " & CStr(clientID + 1)))
        query.Parameters.Add(New QueryParameter("@title", entry("Title")))
        query.Parameters.Add(New QueryParameter("@user", entry("UserName")))
        query.Parameters.Add(New QueryParameter("@password", entry("Password")))
        query.Parameters.Add(New QueryParameter("@url", entry("URL")))
        query.Parameters.Add(New QueryParameter("@notes", entry("Notes")))
        query.Parameters.Add(New QueryParameter("@lastuser", objConfig.Username))
    End Sub

    ''' <summary>
    ''' A plain dialog with one box per field of entry; True (and entry updated) on OK. A title is
    ''' required.
    ''' </summary>
    Private Shared Function ShowPasswordEntryDialog(ByVal owner As Form, ByVal caption As String, ByVal entry As Dictionary(Of String, String)) As Boolean
        Using dlg As New Form
            dlg.Text = caption
            dlg.FormBorderStyle = FormBorderStyle.FixedDialog
            dlg.StartPosition = FormStartPosition.CenterParent
            dlg.MinimizeBox = False
            dlg.MaximizeBox = False
            dlg.ShowInTaskbar = False
            dlg.ClientSize = New Size(380, 260)
            Dim layout As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .Padding = New Padding(8)}
            layout.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 90))
            layout.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            Dim boxes As New Dictionary(Of String, TextBox)
            For Each field As String In entry.Keys
                Dim box As New TextBox With {.Dock = DockStyle.Fill, .Text = entry(field)}
                If field = "Password" Then box.UseSystemPasswordChar = True
                If field = "Notes" Then
                    box.Multiline = True
                    box.Height = 60
                    box.ScrollBars = ScrollBars.Vertical
                End If
                layout.Controls.Add(New Label With {.Text = If(field = "UserName", "User Name", field), .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft})
                layout.Controls.Add(box)
                boxes(field) = box
            Next
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36, .Padding = New Padding(4)}
            Dim btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
            Dim btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
            buttons.Controls.Add(btnCancel)
            buttons.Controls.Add(btnOK)
            dlg.Controls.Add(layout)
            dlg.Controls.Add(buttons)
            dlg.AcceptButton = btnOK
            dlg.CancelButton = btnCancel
            Do
                If dlg.ShowDialog(owner) <> DialogResult.OK Then Return False
                If boxes("Title").Text.Trim <> "" Then Exit Do
                MessageBox.Show("Please enter a title for this password.", caption, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Loop
            For Each field As String In boxes.Keys
                entry(field) = boxes(field).Text
            Next
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Puts text on the clipboard (empty text clears it).
    ''' </summary>
    Private Shared Sub SetClipboardText(ByVal text As String)
        If String.IsNullOrEmpty(text) Then
            Clipboard.Clear()
        Else
            Clipboard.SetText(text)
        End If
    End Sub

End Class
