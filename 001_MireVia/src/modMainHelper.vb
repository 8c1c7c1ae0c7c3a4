''' <summary>
''' Helpers of the main window and its tree: input prompts, the database agent queue, list
''' icons and columns, tree depth, and deleting clients and contacts.
''' </summary>
Module modMainHelper

    ''' <summary>
    ''' Tag of search folder nodes in the navigation tree.
    ''' </summary>
    Public Class SearchFolderTag
    End Class

    ''' <summary>
    ''' Asks for one line of text; passwordChar hides it when not a space. Returns "" on Cancel.
    ''' </summary>
    Public Function InputBox(prompt As String, title As String, defaultResponse As String, Optional passwordChar As Char = " "c, Optional owner As IWin32Window = Nothing) As String
        Using dlg As New frmInputBox()
            dlg.Text = title
            dlg.lblTextLabel.Text = prompt
            dlg.txtInput.Text = defaultResponse
            If passwordChar <> " "c AndAlso passwordChar <> ControlChars.NullChar Then dlg.txtInput.PasswordChar = passwordChar
            If dlg.ShowDialog(owner) = DialogResult.OK Then Return dlg.txtInput.Text
        End Using
        Return ""
    End Function

    ''' <summary>
    ''' Queues a command for the server's database agent (dbaseagentcontrol), e.g. 16 to rebuild
    ''' the group memberships.
    ''' </summary>
    Public Sub SendDBAgentCommand(command As Integer, Optional parameters As String = "")
        Dim target As db = If(objdbCMD, objdbfrm)
        Dim q As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (@command,@parameters);"}
        q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@command", command.ToString()))
        q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@parameters", If(parameters, "")))
        target.ParameterizedNonQuery(q)
    End Sub

    ''' <summary>
    ''' The same with its parameters as a list (written comma-separated).
    ''' </summary>
    Public Sub SendDBAgentCommand(command As Integer, parameters As String())
        SendDBAgentCommand(command, String.Join(",", If(parameters, New String() {})))
    End Sub

    ''' <summary>
    ''' An image of an image list as an icon (status bar panels, window icons). The icon is a copy,
    ''' so the handle made for it is freed here.
    ''' </summary>
    Public Function GetListIcon(images As ImageList, index As Integer) As Icon
        If images Is Nothing OrElse index < 0 OrElse index >= images.Images.Count Then Return Nothing
        Using bmp As New Bitmap(images.Images(index))
            Dim hIcon As IntPtr = bmp.GetHicon()
            Using tmpIcon As Icon = Icon.FromHandle(hIcon)
                GetListIcon = CType(tmpIcon.Clone, Icon)
            End Using
            LibWrap.DestroyIcon(hIcon)
        End Using
    End Function

    ''' <summary>
    ''' Gives the last column of a list view the width the others leave (at least minWidth).
    ''' </summary>
    Public Sub setColumnWidth(lv As ListView, minWidth As Integer)
        If lv Is Nothing OrElse lv.Columns.Count = 0 Then Return
        Dim used As Integer = 0
        For i As Integer = 0 To lv.Columns.Count - 2
            used += lv.Columns(i).Width
        Next
        lv.Columns(lv.Columns.Count - 1).Width = Math.Max(minWidth, lv.ClientSize.Width - used - 4)
    End Sub

    ''' <summary>
    ''' The depth of a tree node from its full path ("Clients\Acme\Main office" is 3).
    ''' </summary>
    Public Function NodeDepth(fullPath As String) As Integer
        If String.IsNullOrEmpty(fullPath) Then Return 0
        Return fullPath.Split("\"c).Length
    End Function

    ''' <summary>
    ''' The text on the clipboard ("" when it holds no text or cannot be read).
    ''' </summary>
    Public Function GetClipboardText() As String
        Try
            If Clipboard.ContainsText() Then Return Clipboard.GetText()
        Catch ex As Exception
            LogEvent("GetClipboardText: " & ex.Message)
        End Try
        Return ""
    End Function


    ''' <summary>
    ''' The text of the top node of a tree node's full path ("Clients\Acme\Main office" gives
    ''' "Clients").
    ''' </summary>
    Public Function TopNode(fullPath As String) As String
        If String.IsNullOrEmpty(fullPath) Then Return ""
        Return fullPath.Split("\"c)(0)
    End Function

    ''' <summary>
    ''' The nodes above a tree node, the top node first and its parent last (empty for a top
    ''' node).
    ''' </summary>
    Public Function GetBranch_TopFirst(node As TreeNode) As TreeNode()
        Dim branch As New List(Of TreeNode)
        Dim current As TreeNode = If(node Is Nothing, Nothing, node.Parent)
        Do While current IsNot Nothing
            branch.Insert(0, current)
            current = current.Parent
        Loop
        Return branch.ToArray()
    End Function


    ''' <summary>
    ''' Draws the eye to a node of the main tree: frmMain.pFlashNode, on the main window's thread.
    ''' </summary>
    Public Sub FlashNode(node As TreeNode)
        If objFrmMain Is Nothing OrElse node Is Nothing Then Exit Sub
        If objFrmMain.InvokeRequired Then
            objFrmMain.BeginInvoke(New Action(Of TreeNode)(AddressOf objFrmMain.pFlashNode), node)
        Else
            objFrmMain.pFlashNode(node)
        End If
    End Sub

    ''' <summary>
    ''' The text of the top menu a (sub)menu item belongs to.
    ''' </summary>
    Public Function TopMenu(item As MenuItem) As String
        Dim current As MenuItem = item
        Do While current IsNot Nothing AndAlso TypeOf current.Parent Is MenuItem
            current = DirectCast(current.Parent, MenuItem)
        Loop
        Return If(current Is Nothing, "", current.Text)
    End Function

    ''' <summary>
    ''' Deletes the contact of a tree node (Tag = ContactID) after asking, and removes the node.
    ''' </summary>
    ''' <summary>
    ''' Runs a statement whose @id is id on objdbfrm; the rows it changed, -1 when it failed.
    ''' </summary>
    Private Function ExecuteById(sql As String, id As Integer) As Integer
        Dim q As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = sql & "; SELECT ROW_COUNT();"}
        q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", id.ToString()))
        Return CInt(Val(objdbfrm.ParameterizedScalar(q, "-1")))
    End Function

    Public Sub DeleteContact(node As TreeNode)
        Dim contactId As Integer = CInt(node.Tag)
        If MsgBox("Delete the contact " & node.Text & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Delete Contact") <> MsgBoxResult.Yes Then Return
        Dim backup As String = modUtil.GenerateUpdateBackup("contacts", contactId, "ContactID", objdbfrm)
        ExecuteById("DELETE FROM contactcomputers WHERE ContactID=@id", contactId)
        If ExecuteById("DELETE FROM contacts WHERE ContactID=@id", contactId) > 0 Then
            If g_Audit IsNot Nothing Then g_Audit.AuditAction("Deleted contact " & node.Text, AuditActions.Delete, contactId, objdbfrm, backup)
            If node.TreeView IsNot Nothing Then node.Remove()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the client of a tree node (Tag = ClientID) with its locations, after asking. A
    ''' client that still has computers is kept.
    ''' </summary>
    Public Sub DeleteClient(node As TreeNode)
        Dim clientId As Integer = CInt(node.Tag)
        Dim computers As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "SELECT COUNT(*) FROM computers WHERE ClientID=@id"}
        computers.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", clientId.ToString()))
        If CInt(objdbfrm.ParameterizedScalar(computers, "0")) > 0 Then
            MsgBox("The client " & node.Text & " still has computers; move or retire them first.", MsgBoxStyle.Exclamation, "Delete Client")
            Return
        End If
        If MsgBox("Delete the client " & node.Text & " and its locations?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Delete Client") <> MsgBoxResult.Yes Then Return
        Dim backup As String = modUtil.GenerateUpdateBackup("clients", clientId, "ClientID", objdbfrm)
        ExecuteById("DELETE FROM locations WHERE ClientID=@id", clientId)
        ExecuteById("DELETE FROM usersec WHERE ClientID=@id AND ComputerID=0", clientId)
        If ExecuteById("DELETE FROM clients WHERE ClientID=@id", clientId) > 0 Then
            If g_Audit IsNot Nothing Then g_Audit.AuditAction("Deleted client " & node.Text, AuditActions.Delete, clientId, objdbfrm, backup)
            If node.TreeView IsNot Nothing Then node.Remove()
        End If
    End Sub

    ''' <summary>
    ''' True when text holds a character other than a letter or digit (or a space, when allowSpace).
    ''' </summary>
    Public Function hasSpecialCharacters(text As String, allowSpace As Boolean) As Boolean
        For Each c As Char In If(text, "")
            If Not (Char.IsLetterOrDigit(c) OrElse (allowSpace AndAlso c = " "c)) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' The state of a key (negative while it is held down), see LibWrap.GetAsyncKeyState.
    ''' </summary>
    Public Function GetAsyncKeyState(vKey As Integer) As Short
        Return LibWrap.GetAsyncKeyState(vKey)
    End Function

    ''' <summary>
    ''' Unhandled exceptions of the WPF dispatcher (App.OnStartup): logged, and the console goes on.
    ''' </summary>
    Public Sub DispatcherExceptionHandler(sender As Object, e As System.Windows.Threading.DispatcherUnhandledExceptionEventArgs)
        g_Logger.LogEventHandler("DispatcherUnhandledException", e.Exception)
        e.Handled = True
    End Sub

End Module
