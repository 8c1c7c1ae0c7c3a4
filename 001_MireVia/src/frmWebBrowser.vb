''' <summary>
''' An embedded browser window that sends custom request headers, shows the current address, and
''' offers to open the page in the system default browser when its scripts fail. All typed, reload
''' and initial navigation goes through BrowseToUrl, which records the URL and clears the
''' script-error flag. DocumentCompleted attaches Window_Error to each top-level document, and the
''' flag limits the prompt to once per page. Load must run before the first navigation, because it
''' computes the hash that BrowseToUrl sends as a header.
''' </summary>
Public Class frmWebBrowser

    Private mURL As String
    Private mNewWindow As Boolean
    Private mLTID As String
    ''' <summary>
    ''' Set by the first script error on a page and cleared by each navigation, so the user is asked
    ''' at most once per page.
    ''' </summary>
    Private scriptErrored As Boolean = False

    Public Sub New(ByVal URL As String, ByVal NewWindow As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        mURL = URL
        mNewWindow = NewWindow
    End Sub

    Private Sub frmWebBrowser_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        g_OpenWindows.Close(sender, e)
    End Sub

    Private Sub frmWebBrowser_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The bitmap is turned into an icon handle and the icon is cloned, so it stays usable
        ' after DestroyIcon frees the handle.
        Dim hIcon As IntPtr = CType(objfrmMain.imgListNav.Images.Item(118), Bitmap).GetHicon
        Me.Icon = CType(Drawing.Icon.FromHandle(hIcon).Clone(), Drawing.Icon)
        LibWrap.DestroyIcon(hIcon)
        ' The user ID, server name and configured username are joined with fixed digit separators
        ' and hashed. The result is sent as the LTHash header on every BrowseToUrl call.
        mLTID = MD5hashStr("67" & g_Permissions.User.UserID.ToString() & "22" & objConfig.ServerName & "11" & objConfig.Username & "33")
        WebBrowser1.AllowNavigation = True
        WebBrowser1.AllowWebBrowserDrop = True
        WebBrowser1.ScrollBarsEnabled = True
        WebBrowser1.IsWebBrowserContextMenuEnabled = True
        BrowseToUrl(mURL, False)
        defaultBrowserButton.Image = GetDefaultBrowserImage()
    End Sub

    Private Function GetDefaultBrowserImage() As Bitmap
        Try
            ' This value usually holds a quoted exe path followed by arguments. For
            ' "\"C:\B\b.exe\" -url %1", the cut after ".exe" and the quote trim give C:\B\b.exe. A
            ' missing key throws, and the Catch logs it and falls through to the default image.
            Dim browser As String = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("http\shell\open\command").GetValue("")
            If browser <> "" Then
                browser = browser.Substring(0, browser.IndexOf(".exe") + 4)
                browser = browser.TrimStart(""""c)
                If browser <> "" Then
                    Return System.Drawing.Icon.ExtractAssociatedIcon(browser).ToBitmap
                End If
            End If
        Catch ex As Exception
            LogEvent("Failure getting bitmap from frmWebBrowser")
        End Try
        Return My.Resources.world
    End Function

    Public Sub BrowseToUrl(ByVal URL As String, ByVal NewWindow As Boolean)
        mURL = URL
        scriptErrored = False
        ' The headers are separated by line breaks. The user agent carries the executing
        ' assembly's major.minor version, so version 5.2 yields "EvvaLin 5.2".
        WebBrowser1.Navigate(mURL, Nothing, Nothing, "User-Agent: Mozilla/4.0 (compatible; MSIE 7.0; Windows NT 6.1; EvvaLin " & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.Major & "." & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.Minor & ")" & vbNewLine & "Accept: text/html, application/xhtml+xml, */*" & vbNewLine & "LTHash:" & mLTID & "")
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        ' This event also fires for frames. Matching the browser's own Url limits the handler
        ' hookup to the top-level document.
        If e.Url.Equals(WebBrowser1.Url) Then
            AddHandler WebBrowser1.Document.Window.Error, AddressOf Me.Window_Error
            txtAddress.Text = WebBrowser1.Url.ToString
            scriptErrored = False
        End If
    End Sub

    Private Sub Window_Error(ByVal sender As Object, ByVal e As HtmlElementErrorEventArgs)
        ' Marking the error handled and suppressing script errors stops the control from showing
        ' its own error dialog.
        e.Handled = True
        WebBrowser1.ScriptErrorsSuppressed = True
        If Not scriptErrored Then
            scriptErrored = True
            Dim result = MessageBox.Show("Error running scripts on this webpage." & vbNewLine & "Open webpage in default browser?", "Script Error: Open in default browser?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If result = Windows.Forms.DialogResult.Yes Then
                OpenInRealBrowser()
            End If
        End If
    End Sub

    Private Sub OpenInRealBrowser()
        Dim oldcursor As Cursor = Me.Cursor
        Try
            Me.Cursor = Cursors.AppStarting

            ' Process.Start with a URL opens it through the shell's associated handler.
            System.Diagnostics.Process.Start(WebBrowser1.Url.ToString)
        Catch ex As Exception
            MessageBox.Show("An error occurred when trying to open this webpage in the default browser.", "Error opening in default browser.", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogEvent(String.Format("frmWebBrowser.OpenInRealBrowser: Error trying to open '{0}' in the default browser. Error: {1}", WebBrowser1.Url, ex.Message))
        End Try
        ' Placed after the Try so the cursor is restored whether or not the launch failed.
        Me.Cursor = oldcursor
    End Sub

    Private Sub WebBrowser1_Navigated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles WebBrowser1.Navigated
        txtAddress.Text = WebBrowser1.Url.ToString
        ' Clearing the flag here lets a page reached by a link or by history prompt again.
        scriptErrored = False
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        If WebBrowser1.CanGoBack Then
            WebBrowser1.GoBack()
        End If
    End Sub

    ' Move forward in this object's browse history list.
    Private Sub btnNext_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles btnNext.Click
        If WebBrowser1.CanGoForward Then
            WebBrowser1.GoForward()
        End If
    End Sub

    Private Sub txtAddress_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAddress.KeyUp
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            Try
                BrowseToUrl(txtAddress.Text, False)
            Catch ex As Exception
                MessageBox.Show("An error occurred when trying to open the webpage.", "Error opening in default browser.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                LogEvent(String.Format("frmWebBrowser.txtAddress_KeyUp: Error trying to open '{0}' in built in browser. Error: {1}", txtAddress.Text, ex.Message))
            End Try
        End If
    End Sub

    Private Sub btnReload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReload.Click
        ' Reload uses mURL, which only BrowseToUrl updates. After following links or history, it
        ' returns to the last typed or initial address.
        BrowseToUrl(mURL, False)
    End Sub

    Private Sub defaultBrowserButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles defaultBrowserButton.Click
        OpenInRealBrowser()
    End Sub
End Class
