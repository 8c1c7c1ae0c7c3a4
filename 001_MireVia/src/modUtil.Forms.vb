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

End Module
