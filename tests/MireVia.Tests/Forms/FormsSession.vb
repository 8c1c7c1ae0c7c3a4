Imports MireVia
Imports System.Windows.Forms

''' <summary>
''' The session the console's windows read after sign-in, set up as StartMe does it: the
''' connections, the permissions of admin, the configuration, the cache and the open-window list.
''' The windows need a display (the tests run under xvfb-run); dialogs they raise are closed.
''' </summary>
Friend Module FormsSession
    Private m_CacheLoaded As Boolean

    Friend Sub SignInForForms()
        SignIn()
        modMain.g_bLoggedIn = True
        If modMain.g_OpenWindows Is Nothing Then modMain.g_OpenWindows = New clsWinControl
        If modMain.g_ActiveUsers Is Nothing Then modMain.g_ActiveUsers = New Hashtable
        If modMain.g_SelectedComputers Is Nothing Then modMain.g_SelectedComputers = New ArrayList()
        ' Fresh connections each time: other tests close the ones they set.
        modMain.objdbfrm = New db : modMain.objdbMain = New db : modMain.objdbCMD = New db
        modMain.objdbtmr = New db : modMain.objdbConsole = New db : modMain.objdbTik = New db
        modMain.objdbfrmauto = modMain.objdbfrm
        ' The windows' rights: those of the configuration's user (admin, a super admin), as StartMe
        ' and every cache reload sign in with it.
        Dim context As New Global.EvvaLinCommon.ManagedSqlContext(New ManagedSQLConnection(modMain.objConfig))
        modMain.g_Permissions = New PermissionsManager(modMain.objConfig.Username, New Global.EvvaLinCommon.PermissionRepository(modMain.objConfig, New EvvaLinConnection.EvvaLinConnectionFactory, context))
        modMain.objConfig.LoadConfig(modMain.objdbfrm, False)
        If Not m_CacheLoaded OrElse modMain.objCache Is Nothing Then
            modMain.objCache = New clsCache
            modMain.objCache.LoadCache(modMain.objdbfrm)
            modMain.objCache.ReloadCache(modMain.objdbfrm)
            m_CacheLoaded = True
        End If
        ' Windows take shared parts (image lists) from the main window, as StartMe builds it first.
        If modMain.objFrmMain Is Nothing OrElse modMain.objFrmMain.IsDisposed Then modMain.objFrmMain = New frmMain()
    End Sub

    ''' <summary>
    ''' An add-on loader without add-ons (empty lists), for the windows that list the add-ons:
    ''' clsPlugin's own start needs WPF, which Mono lacks.
    ''' </summary>
    Friend Function LoaderWithoutAddOns() As clsPlugin
        Dim loader = DirectCast(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(clsPlugin)), clsPlugin)
        For Each f In GetType(clsPlugin).GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
            If f.FieldType Is GetType(ArrayList) OrElse f.FieldType Is GetType(Hashtable) Then f.SetValue(loader, Activator.CreateInstance(f.FieldType))
        Next
        Return loader
    End Function

    ''' <summary>
    ''' Closes every message box the code under test opens (they are modal) and keeps their count.
    ''' </summary>
    Friend Class DialogCloser
        Implements IDisposable
        Private ReadOnly m_Timer As New Timer With {.Interval = 100}
        Public Closed As Integer

        ''' <summary>answer, when given, is the button the message boxes are closed with.</summary>
        Public Sub New(Optional answer As DialogResult = DialogResult.None)
            AddHandler m_Timer.Tick, Sub()
                                         For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                             If f.Modal AndAlso f.GetType().Name.Contains("MessageBox") Then
                                                 Closed += 1
                                                 If answer <> DialogResult.None Then f.DialogResult = answer
                                                 f.Close()
                                             End If
                                         Next
                                     End Sub
            m_Timer.Start()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            m_Timer.Dispose()
        End Sub
    End Class

    ''' <summary>Lets the windows work until the condition holds, 8 s at most.</summary>
    Friend Sub WaitFor(condition As Func(Of Boolean))
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until condition() OrElse sw.ElapsedMilliseconds > 8000
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' Raises a control's Click as a click of the user does (also on a wizard page not shown yet).
    ''' </summary>
    Friend Sub RaiseClick(ctl As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ctl, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Clicks the tool bar's button with the caption, as a click of the user does.
    ''' </summary>
    Friend Sub ToolBarClick(tb As ToolBar, caption As String)
        Dim button = tb.Buttons.Cast(Of ToolBarButton)().First(Function(b) b.Text = caption)
        GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(tb, {New ToolBarButtonClickEventArgs(button)})
    End Sub

    ''' <summary>
    ''' Makes the control the menu's SourceControl, as showing the menu on it does (the handlers of
    ''' its items read it).
    ''' </summary>
    Friend Sub ShownOn(menu As ContextMenu, ctl As Control)
        For Each fi In GetType(ContextMenu).GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            If fi.FieldType Is GetType(Control) Then fi.SetValue(menu, ctl)
        Next
    End Sub

    ''' <summary>
    ''' The menu a right click on the main tree's node shows (the tree builds it for the node).
    ''' </summary>
    Friend Function TreeMenuOf(node As TreeNode) As ContextMenu
        Dim main As frmMain = modMain.objFrmMain
        GetType(frmMain).GetMethod("treeMain_buildMenu", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(main, {main.treeMain, node})
        ShownOn(main.treeMain.ContextMenu, main.treeMain)
        Return main.treeMain.ContextMenu
    End Function

    ''' <summary>
    ''' Shows the window (its Load runs) and lets it process its pending messages.
    ''' </summary>
    Friend Sub ShowWindow(frm As Form)
        frm.Show()
        Application.DoEvents()
    End Sub
End Module
