''' <summary>
''' Form helpers of modUtil that many windows call bare: the unsaved-changes question, row colours,
''' time stamps, finding a record in the navigation tree, the replacement-variable picker,
''' extension icons and the WPF window set-up.
''' </summary>
Partial Module modUtil

    ''' <summary>
    ''' Image indexes of objFrmMain.imgListExtensions that the report buttons show (and
    ''' modReports.ButtonHandler switches on).
    ''' </summary>
    Public Enum ExportFormat
        Print = 1
        Email = 2
        Excel = 3
        Word = 4
        PDF = 5
    End Enum

    ''' <summary>
    ''' Asks whether pending edits of the window may be thrown away. True when the user wants to
    ''' keep them (the caller then stays where it is); False when they may be discarded, or when
    ''' the user turned the save warning off.
    ''' </summary>
    Public Function SaveMessage() As Boolean
        If objConfig IsNot Nothing AndAlso objConfig.Windows.ContainsKey("SaveWarning") AndAlso Not CBool(objConfig.Windows("SaveWarning")) Then Return False
        Return MessageBox.Show("You have unsaved changes. Do you want to discard them?", "Unsaved Changes", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) <> DialogResult.Yes
    End Function

    ''' <summary>
    ''' Background colour of a list row: white, and a light grey on every second row.
    ''' </summary>
    Public Function GetRowColor(index As Integer) As Color
        If index Mod 2 = 0 Then Return Color.White
        Return Color.FromArgb(240, 240, 240)
    End Function

    ''' <summary>
    ''' The time stamp that starts a console line, e.g. "[14:05:09] ".
    ''' </summary>
    Public Function getTimeStamp() As String
        Return "[" & Date.Now.ToString("HH:mm:ss") & "] "
    End Function

    ''' <summary>
    ''' Writes an exception with the caller's note to the log.
    ''' </summary>
    Public Sub LogException(ex As Exception, Optional message As String = "")
        If ex Is Nothing Then Return
        If g_Logger IsNot Nothing Then
            g_Logger.LogException(ex, message)
        Else
            LogEvent(message & ex.Message, EventLogEntryType.Error)
        End If
    End Sub

    ''' <summary>
    ''' The server's current time (LTNow).
    ''' </summary>
    Public Function AldaNia(serverTime As Boolean) As Date
        Return LTNow(serverTime)
    End Function

    ''' <summary>
    ''' Shows a computer's last contact on its window: the server time as text, and in the Tag the
    ''' same moment in local time (the countdown to the next check-in reads it).
    ''' </summary>
    Public Sub ComputerSetDate(lastContact As String, frm As frmOutput)
        If frm Is Nothing Then Return
        Dim serverDate As Date
        If Date.TryParse(lastContact, serverDate) Then
            frm.txtLastContact.Text = serverDate.ToString()
            frm.txtLastContact.Tag = FromServerDate(serverDate).ToString()
        Else
            frm.txtLastContact.Text = lastContact
            frm.txtLastContact.Tag = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Index in objFrmMain.imgListExtensions of the icon for a file, by its extension.
    ''' </summary>
    Public Function GetExtensionImage(fileName As String) As Integer
        Select Case IO.Path.GetExtension(If(fileName, "")).ToLowerInvariant()
            Case ".xls", ".xlsx", ".csv" : Return ExportFormat.Excel
            Case ".doc", ".docx", ".rtf" : Return ExportFormat.Word
            Case ".pdf" : Return ExportFormat.PDF
            Case ".eml", ".msg" : Return ExportFormat.Email
            Case ".txt", ".log", ".ini", ".xml" : Return 6
            Case ".bmp", ".jpg", ".jpeg", ".gif", ".png", ".ico" : Return 7
            Case ".zip", ".rar", ".7z", ".cab", ".gz" : Return 8
            Case ".exe", ".msi", ".bat", ".cmd", ".vbs", ".ps1" : Return 9
            Case ".htm", ".html" : Return 10
            Case Else : Return 0
        End Select
    End Function

    ''' <summary>
    ''' Selects the navigation tree node of a record: the window name says which branch and depth
    ''' (frmClients a client, frmLocation a location, frmOutput a computer), the id is the node's Tag.
    ''' Only the branches already loaded are searched.
    ''' </summary>
    Public Sub FindInTree(id As Integer, windowName As String)
        If objFrmMain Is Nothing OrElse objFrmMain.IsDisposed OrElse id <= 0 Then Return
        Dim depth As Integer = 0
        Select Case windowName
            Case "frmClients" : depth = 2
            Case "frmLocation" : depth = 3
            Case "frmOutput" : depth = 5
        End Select
        Dim node As TreeNode = FindNodeByTag(objFrmMain.treeMain.Nodes, id.ToString(), depth)
        If node IsNot Nothing Then
            objFrmMain.treeMain.SelectedNode = node
            node.EnsureVisible()
        End If
    End Sub

    Private Function FindNodeByTag(nodes As TreeNodeCollection, tag As String, depth As Integer) As TreeNode
        For Each n As TreeNode In nodes
            If n.Tag IsNot Nothing AndAlso n.Tag.ToString() = tag AndAlso (depth = 0 OrElse NodeDepth(n.FullPath) = depth) Then Return n
            Dim found As TreeNode = FindNodeByTag(n.Nodes, tag, depth)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The replacement variables (F2) that alert texts, commands and scripts may hold; the agent
    ''' and the server put the values in when they run them.
    ''' </summary>
    Private ReadOnly ReplacementVariables() As String = {"%NAME%", "%STATUS%", "%RESULT%", "%FIELDNAME%", "%VALUE%", "%ITEM%",
        "%CLIENTNAME%", "%clientid%", "%LOCATIONNAME%", "%locationid%", "%locationcontactid%", "%COMPUTERNAME%", "%computerid%",
        "%computerdomain%", "%computercontactid%", "%DEVICENAME%", "%localaddress%", "%server%", "%ltsvcdir%"}

    ''' <summary>
    ''' Shows the replacement variables at the mouse; the one picked goes into target (or, when
    ''' target is Nothing, the form's active text box) at the caret. filter limits the list to the
    ''' variables that contain it.
    ''' </summary>
    Public Sub ShowReplacements(frm As Form, filter As String, type As Integer, id As Integer, target As Control)
        If target Is Nothing AndAlso frm IsNot Nothing Then target = TryCast(frm.ActiveControl, TextBoxBase)
        Dim box As TextBoxBase = TryCast(target, TextBoxBase)
        If box Is Nothing Then Return
        Dim menu As New ContextMenuStrip
        For Each v As String In ReplacementVariables
            If String.IsNullOrEmpty(filter) OrElse v.IndexOf(filter, StringComparison.OrdinalIgnoreCase) >= 0 Then
                menu.Items.Add(v, Nothing, Sub(s, e) box.SelectedText = DirectCast(s, ToolStripItem).Text)
            End If
        Next
        menu.Show(Control.MousePosition)
    End Sub

    ''' <summary>
    ''' The id of the selected "name" &amp; Chr(0) &amp; "id" item of a tool-strip combo box.
    ''' </summary>
    Public Function GetIDFromCombo(combo As ToolStripComboBox) As Integer
        If combo Is Nothing Then Return 0
        Return GetIDFromCombo(combo.ComboBox)
    End Function

    ''' <summary>
    ''' Registers a WPF window under its key in g_OpenWindows (removed again when it closes) and
    ''' shows it.
    ''' </summary>
    Public Sub SetupWindow(wnd As System.Windows.Window, key As String, Optional inMultiView As Boolean = False, Optional show As Boolean = True, Optional modal As Boolean = False)
        If wnd Is Nothing Then Return
        Try
            wnd.Tag = key
            If key IsNot Nothing AndAlso g_OpenWindows IsNot Nothing AndAlso Not g_OpenWindows.List.ContainsKey(key) Then g_OpenWindows.List.Add(key, wnd)
            AddHandler wnd.Closed, Sub(s, e)
                                       If key IsNot Nothing AndAlso g_OpenWindows IsNot Nothing AndAlso g_OpenWindows.List(key) Is wnd Then g_OpenWindows.List.Remove(key)
                                   End Sub
            If show Then
                If modal Then
                    wnd.ShowDialog()
                Else
                    wnd.Show()
                    wnd.Activate()
                End If
            End If
        Catch ex As Exception
            LogEvent("SetupWindow error (" & key & "): " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Downloads an image (message and question pictures); Nothing when it cannot be read.
    ''' </summary>
    Public Function LoadImageFromUrl(url As String) As Image
        If String.IsNullOrWhiteSpace(url) Then Return Nothing
        Try
            Using client As New Net.WebClient()
                Using ms As New IO.MemoryStream(client.DownloadData(url))
                    Return New Bitmap(Image.FromStream(ms))
                End Using
            End Using
        Catch ex As Exception
            LogEvent("LoadImageFromUrl " & url & ": " & ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Gives new web portal passwords to one contact (contactId), the contacts of a location
    ''' (locationId) or of a client (clientId) that have an email address, and queues an email with
    ''' each password (outgoingemails, which the server sends). The number of contacts done.
    ''' </summary>
    Public Function SetWebPasswords(objdb As db, contactId As Integer, locationId As Integer, clientId As Integer) As Integer
        If objdb Is Nothing Then objdb = objdbfrm
        Dim q As New EvvaLin.Interfaces.ParameterizedQuery3
        If contactId > 0 Then
            q.Query = "SELECT ContactID, FirstName, LastName, Email FROM contacts WHERE ContactID=@id AND Email<>''"
            q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", contactId.ToString()))
        ElseIf locationId > 0 Then
            q.Query = "SELECT ContactID, FirstName, LastName, Email FROM contacts WHERE LocationID=@id AND Email<>''"
            q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", locationId.ToString()))
        ElseIf clientId > 0 Then
            q.Query = "SELECT ContactID, FirstName, LastName, Email FROM contacts WHERE ClientID=@id AND Email<>''"
            q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", clientId.ToString()))
        Else
            Return 0
        End If
        Dim ds As DataSet = objdb.ParameterizedQuery(q)
        If ds Is Nothing OrElse ds.Tables.Count = 0 Then Return 0
        Dim fromEmail As String = ""
        If g_Permissions IsNot Nothing AndAlso g_Permissions.User IsNot Nothing Then fromEmail = If(g_Permissions.User.Email, "")
        Dim done As Integer = 0
        Const chars As String = "abcdefghjkmnpqrstuvwxyzABCDEFGHJKLMNPQRSTUVWXYZ23456789"
        Using rng As New Security.Cryptography.RNGCryptoServiceProvider()
            For Each r As DataRow In ds.Tables(0).Rows
                Dim bytes(9) As Byte
                rng.GetBytes(bytes)
                Dim password As New System.Text.StringBuilder
                For Each b As Byte In bytes
                    password.Append(chars(b Mod chars.Length))
                Next
                Dim u As New EvvaLin.Interfaces.ParameterizedQuery3 With {
                    .Query = "UPDATE contacts SET Password=@pw WHERE ContactID=@id; INSERT INTO outgoingemails (`From`, `To`, CC, Subject, Body, DateAdded) VALUES (@from, @to, '', @subject, @body, NOW());"}
                u.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@pw", password.ToString()))
                u.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", r("ContactID").ToString()))
                u.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@from", fromEmail))
                u.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@to", r("Email").ToString()))
                u.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@subject", "Your web portal password"))
                u.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@body", String.Format("Hello {0} {1},{2}{2}your web portal login is {3} with the password {4}", r("FirstName"), r("LastName"), vbCrLf, r("Email"), password)))
                If objdb.ParameterizedNonQuery(u) Then done += 1
            Next
        End Using
        LogEvent(String.Format("Web passwords set for {0} contact(s).", done))
        Return done
    End Function

    ''' <summary>
    ''' Asks for a .sql file and runs its statements against the database, one after the other
    ''' (DELIMITER lines change the statement end as in the mysql client). Shows how many ran and
    ''' failed; the number that ran.
    ''' </summary>
    Public Function ImportSQL() As Integer
        Dim fileName As String = getFile("SQL Files (*.sql)|*.sql|All files (*.*)|*.*")
        If fileName.Length = 0 OrElse objdbfrm Is Nothing Then Return 0
        Dim ran As Integer = 0, failed As Integer = 0
        For Each statement As String In SplitSqlScript(IO.File.ReadAllText(fileName))
            Try
                objdbfrm.Connection.ExecuteNonQuery(New EvvaLin.Interfaces.ParameterizedQuery3 With {.Query = statement})
                ran += 1
            Catch ex As Exception
                failed += 1
                LogEvent("SQL import error: " & ex.Message & " in " & statement, EventLogEntryType.Error)
            End Try
        Next
        LogEvent(String.Format("SQL import {0}: {1} statement(s) run, {2} failed.", fileName, ran, failed))
        MessageBox.Show(String.Format("{0} statement(s) run, {1} failed.", ran, failed), "Import SQL File", MessageBoxButtons.OK, If(failed > 0, MessageBoxIcon.Warning, MessageBoxIcon.Information))
        Return ran
    End Function

    ''' <summary>
    ''' The statements of a SQL script: split at the delimiter (";" or the one a DELIMITER line
    ''' sets) outside quotes and comments.
    ''' </summary>
    Friend Function SplitSqlScript(script As String) As List(Of String)
        Dim result As New List(Of String)
        Dim delimiter As String = ";"
        Dim current As New System.Text.StringBuilder
        Dim quote As Char = Nothing
        For Each rawLine As String In script.Replace(vbCrLf, vbLf).Split(CChar(vbLf))
            If quote = Nothing AndAlso current.ToString().Trim().Length = 0 AndAlso rawLine.Trim().StartsWith("DELIMITER ", StringComparison.OrdinalIgnoreCase) Then
                delimiter = rawLine.Trim().Substring(10).Trim()
                Continue For
            End If
            Dim i As Integer = 0
            While i < rawLine.Length
                Dim c As Char = rawLine(i)
                If quote <> Nothing Then
                    current.Append(c)
                    If c = "\"c AndAlso i + 1 < rawLine.Length Then
                        current.Append(rawLine(i + 1)) : i += 1
                    ElseIf c = quote Then
                        quote = Nothing
                    End If
                ElseIf c = "'"c OrElse c = """"c OrElse c = "`"c Then
                    quote = c : current.Append(c)
                ElseIf c = "#"c OrElse (c = "-"c AndAlso i + 2 < rawLine.Length AndAlso rawLine(i + 1) = "-"c AndAlso Char.IsWhiteSpace(rawLine(i + 2))) Then
                    Exit While
                ElseIf String.CompareOrdinal(rawLine, i, delimiter, 0, delimiter.Length) = 0 Then
                    If current.ToString().Trim().Length > 0 Then result.Add(current.ToString().Trim())
                    current.Clear()
                    i += delimiter.Length - 1
                Else
                    current.Append(c)
                End If
                i += 1
            End While
            current.Append(vbLf)
        Next
        If current.ToString().Trim().Length > 0 Then result.Add(current.ToString().Trim())
        Return result
    End Function

    ''' <summary>
    ''' A message box shown by the main window on its own thread (frmMain.PopUpMessage), for the
    ''' windows and workers that run elsewhere; without the main window a plain message box.
    ''' </summary>
    Public Function PopUpMessage(message As String, title As String, buttons As MessageBoxButtons) As DialogResult
        If objFrmMain Is Nothing OrElse objFrmMain.IsDisposed Then Return MessageBox.Show(message, title, buttons)
        If objFrmMain.InvokeRequired Then
            Return CType(objFrmMain.Invoke(New frmMain.PopUpMessageDelegate(AddressOf objFrmMain.PopUpMessage), message, title, buttons), DialogResult)
        End If
        Return objFrmMain.PopUpMessage(message, title, buttons)
    End Function

    ''' <summary>
    ''' The name of an agent command: its row of remotecommands (cached), else its name in
    ''' RemoteCommandIDs, else "Command " and the number.
    ''' </summary>
    Public Function getCommandName(commandId As Integer) As String
        Try
            If objCache IsNot Nothing AndAlso objCache.RSRemoteCommands IsNot Nothing AndAlso objCache.RSRemoteCommands.Tables.Count > 0 Then
                Dim rows As DataRow() = objCache.RSRemoteCommands.Tables(0).Select("ID=" & commandId.ToString())
                If rows.Length > 0 AndAlso Not IsDBNull(rows(0)("Name")) Then Return rows(0)("Name").ToString()
            End If
        Catch ex As Exception
            LogEvent("getCommandName: " & ex.Message)
        End Try
        Dim name As String = [Enum].GetName(GetType(EvvaLinCommon.ManagedEnums.RemoteCommandIDs), commandId)
        Return If(name, "Command " & commandId.ToString())
    End Function

    ''' <summary>
    ''' A console link (LT_webConsole) that opens a window: "ltc://form/&lt;form&gt;/&lt;args&gt;/"
    ''' with args as name=value pairs joined by ";" (frmConsole.Link_Click reads them). The text is
    ''' shown HTML-encoded.
    ''' </summary>
    Public Function getFormLink(text As String, formName As String, args As String) As String
        Return "<a target=_blank href=""ltc://form/" & formName & "/" & args & "/"">" & Net.WebUtility.HtmlEncode(If(text, "")) & "</a>"
    End Function

End Module
