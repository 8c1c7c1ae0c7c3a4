''' <summary>
''' Window helpers of modUtil: the open-window registry (g_OpenWindows), help, quick search and the
''' main tree refresh.
''' </summary>
Partial Module modUtil

    ''' <summary>
    ''' Sets up a window that its caller lists in g_OpenWindows under key (the key goes into Tag,
    ''' and the entry is removed when the window closes), gives it the branded icon, puts it
    ''' inside the main window when inMultiView and shows it.
    ''' </summary>
    Public Sub SetupWindow(frm As Form, key As String, Optional inMultiView As Boolean = False, Optional show As Boolean = True, Optional modal As Boolean = False)
        If frm Is Nothing Then Return
        Try
            frm.Tag = key
            AddHandler frm.FormClosed, AddressOf WindowClosed
            If objConfig IsNot Nothing AndAlso objConfig.Branding.ContainsKey(BrandingKeys.Icon) AndAlso TypeOf objConfig.Branding(BrandingKeys.Icon) Is Icon Then
                frm.Icon = DirectCast(objConfig.Branding(BrandingKeys.Icon), Icon)
            End If
            If inMultiView AndAlso objFrmMain IsNot Nothing AndAlso objFrmMain.IsMdiContainer AndAlso Not modal Then
                frm.MdiParent = objFrmMain
            End If
            If show Then
                If modal Then
                    frm.ShowDialog(objFrmMain)
                Else
                    frm.Show()
                    BringFormToFront(frm)
                End If
            End If
        Catch ex As Exception
            LogEvent("SetupWindow error (" & key & "): " & ex.Message)
        End Try
    End Sub

    Private Sub WindowClosed(sender As Object, e As FormClosedEventArgs)
        Dim frm As Form = TryCast(sender, Form)
        If frm Is Nothing OrElse frm.Tag Is Nothing OrElse g_OpenWindows Is Nothing Then Return
        Dim key As String = frm.Tag.ToString()
        If g_OpenWindows.List.ContainsKey(key) AndAlso g_OpenWindows.List(key) Is frm Then g_OpenWindows.List.Remove(key)
    End Sub

    ''' <summary>
    ''' Shows a window that is already open: restored if minimized, in front and active.
    ''' </summary>
    Public Sub BringFormToFront(frm As Form)
        If frm Is Nothing OrElse frm.IsDisposed Then Return
        If frm.WindowState = FormWindowState.Minimized Then frm.WindowState = FormWindowState.Normal
        If Not frm.Visible Then frm.Show()
        frm.BringToFront()
        frm.Activate()
    End Sub

    ''' <summary>
    ''' Rebuilds the whole navigation tree of the main window.
    ''' </summary>
    Public Sub FullTreeRefresh(Optional sender As Object = Nothing)
        If objFrmMain Is Nothing OrElse objFrmMain.IsDisposed Then Return
        If objFrmMain.InvokeRequired Then
            objFrmMain.BeginInvoke(New Action(Sub() objFrmMain.fullrefreshNodes()))
        Else
            objFrmMain.fullrefreshNodes()
        End If
    End Sub

    ''' <summary>
    ''' Opens the help page of a window (HelpURL property, else the server's help folder).
    ''' </summary>
    Public Sub OpenHelp(windowName As String)
        Dim baseUrl As String = CStr(objConfig.Prop("HelpURL", objConfig.WebServerAddress & "/Evvalin/Help/"))
        If Not baseUrl.EndsWith("/") Then baseUrl &= "/"
        RunProcess(baseUrl & Uri.EscapeDataString(If(windowName, "index")) & ".htm", "")
    End Sub

    ''' <summary>
    ''' Quick search of a window: asks for a text and selects the matching rows of its lists and
    ''' the first matching node of its trees.
    ''' </summary>
    Public Sub Search(frm As Form)
        If frm Is Nothing Then Return
        Using sm As New frmSearchBox()
            If sm.ShowDialog(frm) <> DialogResult.OK Then Return
            Dim text As String = sm.txtSearch.Text.Trim().ToLower()
            If text = "" Then Return
            SearchControls(frm, text)
        End Using
    End Sub

    Private Sub SearchControls(parent As Control, text As String)
        For Each c As Control In parent.Controls
            If TypeOf c Is ListView Then
                Dim lv As ListView = DirectCast(c, ListView)
                For Each item As ListViewItem In lv.Items
                    item.Selected = item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Any(Function(s) s.Text.ToLower().Contains(text))
                    If item.Selected Then item.EnsureVisible()
                Next
            ElseIf TypeOf c Is TreeView Then
                Dim found As TreeNode = FindNode(DirectCast(c, TreeView).Nodes, text)
                If found IsNot Nothing Then
                    DirectCast(c, TreeView).SelectedNode = found
                    found.EnsureVisible()
                End If
            End If
            If c.HasChildren Then SearchControls(c, text)
        Next
    End Sub

    Private Function FindNode(nodes As TreeNodeCollection, text As String) As TreeNode
        For Each n As TreeNode In nodes
            If n.Text.ToLower().Contains(text) Then Return n
            Dim child As TreeNode = FindNode(n.Nodes, text)
            If child IsNot Nothing Then Return child
        Next
        Return Nothing
    End Function
End Module
