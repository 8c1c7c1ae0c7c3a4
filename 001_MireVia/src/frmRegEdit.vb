''' <summary>
''' A Windows Forms registry editor for one remote computer, which works by queuing numbered
''' commands in a database table and polling for their output. LoadRegistryEditor starts after the
''' form is shown and fills the key tree from a stored compressed cache or from a fresh command 206.
''' Selecting a key fetches its contents with command 208 if it has none yet, and AddValues draws
''' the node's Tag in the value list. The menus send commands 23, 24 and 25 through SendCommand and
''' WaitForResponse, then patch the node's Tag in place and redraw it. On close, the tree below the
''' root is serialised back into the cache table, so the next open can load it without waiting on
''' the remote.
''' </summary>
Public Class frmRegEdit

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every query and command in the form goes through this one instance, and Form1_Closing closes
    ''' it.
    ''' </summary>
    Private odb As New db
    Private WaitingForCmdID As Integer
    ''' <summary>
    ''' The computer that every query and command targets. It is set once in the constructor.
    ''' </summary>
    Private mComputerID As Integer
    ''' <summary>
    ''' Holds the command ID of a background tree refresh queued for a stale cache. A value of 0
    ''' means none is pending, and tvRegHive_AfterSelect polls it while it is positive.
    ''' </summary>
    Private CacheCommand As Integer
    ''' <summary>
    ''' Checked by the polling loop in WaitForResponse. The cancel menu item and a double-click on
    ''' the status bar set it, and both can run during the wait because that loop pumps messages.
    ''' </summary>
    Private bCancel As Boolean

    Sub New(ByVal computerID As Integer)
        MyBase.New()

        InitializeComponent()

        mComputerID = computerID
    End Sub
    Private tTip As ToolTip
    ''' <summary>
    ''' Builds a fresh ToolTip on each call and disposes of the old one first. The new instance is
    ''' created before the ShowToolTips check, so tTip is never Nothing after the first call, and
    ''' Form1_Closing relies on that when it disposes of it.
    ''' </summary>
    Private Sub refreshToolTips()
        With Me
            If tTip IsNot Nothing Then
                tTip.RemoveAll()
                tTip.Dispose()
            End If

            tTip = New ToolTip

            If CBool(objConfig.Windows("ShowToolTips")) = False Then Exit Sub

            SetupToolTip(tTip, Me.Text, ToolTipType.Default)

            tTip.SetToolTip(.tvRegHive, modUtil.Justify("Each Users Registry is listed seperately.", 30))
            tTip.SetToolTip(.barStatus, modUtil.Justify("Yellow is a Cached copy and Green is Fresh one. The date shown is when the last cache was fetched.", 30))
            tTip.SetToolTip(.lvRegData, modUtil.Justify("There is no UNDO command so be careful.", 30))
        End With
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Settings.getObjectBounds(Me)
        refreshToolTips()

        Try
            ' In QA mode the title keeps its designer text instead of showing the computer name.
            If CBool(objConfig.Prop("QAMode", "False")) = False Then
                Me.Text = "Registry Editor for " & odb.GetSQL("Select Name from Computers where computerid=" & mComputerID, "-9999")
            End If

            ' Posts the load to run after the Load handler returns, so the form is drawn before
            ' the database and remote-command waits begin.
            Me.BeginInvoke(New MethodInvoker(AddressOf LoadRegistryEditor))
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Fills the tree either from the stored cache (yellow icon, or a refresh icon plus a
    ''' background command 206 when older than 7 days) or, with no usable cache, from a blocking
    ''' command 206 whose output is shown as fresh (green). Any exception is swallowed, which can
    ''' leave the wait cursor showing.
    ''' </summary>
    Sub LoadRegistryEditor()
        Try
            Dim regCache As String
            Dim hbActive As String

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            regCache = "-9999"
            ' A RegEditMode of "3" skips reading the stored cache, so regCache stays "-9999" and
            ' the fresh path below is always taken.
            If odb.GetValue("Select RegEditMode From ComputerConfig Where ComputerID=" & mComputerID, "-9999") <> "3" Then
                regCache = odb.GetSQL("SELECT UnCompress(Data) From DataCache Where CacheType=1 and computerID=" & mComputerID, "-9999")
            End If

            hbActive = odb.GetValue("SELECT HeartbeatEnable FROM computerconfig WHERE ComputerID = " & mComputerID, "0")
            If CInt(hbActive) <> 1 OrElse objConfig.HBForceFasTalk Then
                'If heartbeat is not active or is set to niceity then enable it 35 for enable and the 1 means force fastalk
                SendCommand(mComputerID, 35, "1")
            End If

            ' The 100-character minimum matches the check in Form1_Closing, which only writes a
            ' cache longer than 100 characters. "ERR" and "-9999" are the sentinel results the
            ' code treats as no data.
            If regCache <> "-9999" AndAlso regCache <> "ERR" AndAlso regCache <> "" AndAlso regCache.Length > 100 Then
                'load the cache
                Dim cachedDate As Date
                cachedDate = CDate(odb.GetSQL("SELECT DateAdded From DataCache Where CacheType=1 and computerID=" & mComputerID, "-9999"))
                barStatus.Panels(0).Text = "Cache Date: " & cachedDate
                barStatus.Panels(0).Icon = modMainHelper.GetListIcon(Me.imgList, 6)

                ' For a cache older than 7 days the stale cache is still shown, and command 206 is
                ' queued without waiting. Its result is picked up later in tvRegHive_AfterSelect
                ' through CacheCommand.
                If DateDiff(DateInterval.Day, cachedDate, Now()) > 7 Then
                    'need to re-store the cache
                    barStatus.Panels(0).Icon = modMainHelper.GetListIcon(Me.imgList, 5)
                    CacheCommand = SendCommand(mComputerID, 206, "")
                End If

                ' Form1_Closing saves only the children of the root node, so the "My Computer"
                ' root wrapper ("k" name, ":+:" open, ":-:" close) is added back here before
                ' LoadCache parses it.
                LoadCache(tvRegHive, "k", "v", "kMy Computer:+:" & regCache & ":-:", Nothing)
                ' Only the top-level nodes get image 2, and their children keep whatever LoadCache
                ' assigned.
                For Each objTreeNode As TreeNode In tvRegHive.Nodes
                    objTreeNode.ImageIndex = 2
                    objTreeNode.SelectedImageIndex = 2
                Next
                tvRegHive.Nodes(0).Expand()
            Else
                'no cache, get the data
                Dim LastContact As Date
                Dim ComputerFlags As Int32
                'need to re-store the cache

                LastContact = CDate(odb.GetValue("Select LastContact From computers where computerid=" & mComputerID, "-9999"))

                ' The estimate counts down from LastContact plus 5 minutes, or plus 30 seconds for
                ' a computer in MasterPCs. For example, a last contact 2 minutes 10 seconds ago
                ' gives "2 minute(s)" and "50" seconds. Once the window has passed, both parts go
                ' negative.
                If objCache.MasterPCs.Contains(mComputerID) = False Then
                    barStatus.Panels(1).Text = "Estimated load time " & LastContact.AddMinutes(5).Subtract(Now).Minutes.ToString() & " minute(s) : " & addZero(LastContact.AddMinutes(5).Subtract(Now).Seconds.ToString()) & " seconds..."
                Else
                    barStatus.Panels(1).Text = "Estimated load time " & LastContact.AddSeconds(30).Subtract(Now).Minutes.ToString() & " minute(s) : " & addZero(LastContact.AddSeconds(30).Subtract(Now).Seconds.ToString()) & " seconds..."
                End If

                Dim Premises, WaitCount As Integer, PpySecs As Integer

                Premises = 0
                WaitCount = 0
                PpySecs = 0
                ComputerFlags = CInt((odb.GetValue("Select Flags From computers where computerid=" & mComputerID, "-9999")))
                ' Bit 0 of Flags is compared with False, which is 0 here, so the heartbeat check
                ' runs only when that bit is clear.
                If (ComputerFlags And 1) = False Then
                    If CInt(hbActive) <> 1 OrElse objConfig.HBForceFasTalk Then
                        'If heartbeat is not active or is set to force fasttalk, enable it
                        SendCommand(mComputerID, 35, "1")
                    End If
                End If

                Dim Cache As String = ""
                ' Blocks in the polling loop until command 206 finishes. If the user cancels, or
                ' the command ends in status 4, Cache is "-9999", and that string is still wrapped
                ' and loaded below.
                Cache = WaitForResponse(SendCommand(mComputerID, 206, ""))


                LoadCache(tvRegHive, "k", "v", "kMy Computer:+:" & Cache & ":-:", Nothing)
                For Each objTreeNode As TreeNode In tvRegHive.Nodes
                    objTreeNode.ImageIndex = 2
                    objTreeNode.SelectedImageIndex = 2
                Next

                barStatus.Panels(0).Icon = modMainHelper.GetListIcon(Me.imgList, 7)
                barStatus.Panels(0).Text = "Cache Date: " & Now()
                tvRegHive.Nodes(0).Expand()
            End If
            DeselectText()

            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DeselectText()
        Try
            ' The short sleep lets the tree finish repainting before the form is brought to the
            ' front and focused.
            System.Threading.Thread.Sleep(100)
            Me.BringToFront()
            Me.Focus()
            Me.Activate()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Serialises each child of the root with SaveCache and replaces this computer's type-1 cache
    ''' row, deleting before inserting so only one row remains. It then closes the database
    ''' instance, saves the window bounds and unregisters the window.
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            Dim Cache As String = ""

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Try
                barStatus.Panels(0).Text = "Saving Cache"
            Catch
            End Try

            For Each objTreeNode As TreeNode In tvRegHive.Nodes(0).Nodes
                Cache = Cache & SaveCache(objTreeNode, "k", "v")
            Next

            Try
                barStatus.Panels(0).Text = "Saved Cache"

                ' A cache of 100 characters or fewer is not written, so a tree that never loaded
                ' leaves the previous cache in place.
                If Cache.Length > 100 Then
                    odb.Execute("Delete from datacache where cachetype=1 and computerid=" & mComputerID)
                    ' The data is stored through COMPRESS, and LoadRegistryEditor reads it back
                    ' through UnCompress.
                    odb.Execute("Insert Into datacache (ComputerID,CacheType,Data) Values(" & mComputerID & ",1,COMPRESS(" & CheckString(Cache, "));", True))
                End If
            Catch
            End Try
            odb.Close()
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ' tTip is non-null here because refreshToolTips creates an instance even when tooltips
            ' are switched off.
            tTip.Dispose()

            Settings.setObjectBounds(Me)

            g_OpenWindows.Close(sender, e)
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Returns the ID of a pending command row. If the command level check fails it shows a message
    ''' and returns -9999, and if an exception occurs it logs it and returns 0, the default of
    ''' cmdID. The FastTalk argument is not read.
    ''' </summary>
    Friend Function SendCommand(ByVal ComputerID As Integer, ByVal CmdNumber As Integer, ByVal Params As String, Optional ByVal FastTalk As Boolean = False) As Integer
        Dim cmdID As Integer

        Try
            If g_CommandSec.CheckCommand(CmdNumber) = False Then
                MessageBox.Show(String.Format("Command Level too low to execute this command. Needed level is {0}.", g_CommandSec.GetCommandLevel(CmdNumber)), "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return -9999
            Else
                Dim Cmd As String


                ' When the command is 35 with "1", a second command 35 is also queued for the
                ' master computer found by GetMasterComputer. Its parameter is the target's
                ' LocalAddress, and it is queued only when the master ID is positive.
                If CmdNumber = 35 And Params = "1" Then
                    'If the commnad is enable logger the find master computer
                    Dim MasterPC As Integer
                    MasterPC = GetMasterComputer(0, objdbCMD, ComputerID)
                    Cmd = MasterPC.ToString()
                    If CInt(Cmd) > 0 Then
                        odb.Execute("Insert Into commands (ComputerID, Command, Parameters, FastTalk) values ('" & Cmd & "', '" & 35 & "', '" & CheckString(odb.GetSQL("Select LocalAddress From Computers Where ComputerID=" & ComputerID, "-9999"), "", True) & "','1')")
                    End If
                End If
                ' Reuses the newest row with status 0 for the same computer, command and
                ' parameters instead of inserting a duplicate. Repeated clicks while a request is
                ' still queued therefore wait on the same command.
                cmdID = CInt(odb.GetSQL("select CmdID from commands where commands.ComputerID='" & ComputerID & "' and commands.command= '" & CmdNumber & "' and commands.`status`=0 and commands.parameters=" & CheckString(Params, " ", True) & " order by cmdid desc", "-9999"))
                ' A -9999 from the lookup means no pending row matched, so a new row is inserted
                ' with fasttalk 0 and its new ID is returned.
                If cmdID = -9999 Then cmdID = odb.ExecuteSQLL("Insert Into commands (ComputerID,Command,Parameters,fasttalk) Values(" & ComputerID & "," & CmdNumber & "," & CheckString(Params, ",0)", True))
            End If
        Catch ex As Exception
            LogEvent("SendCommand: " & ex.Message)
        End Try
        Return cmdID
    End Function

    ''' <summary>
    ''' Polls the command row until its status is 3 (it returns the output) or 4 (it returns
    ''' "-9999"), or until bCancel is set (it also returns "-9999"). A cmdid of -9999 returns
    ''' "-9999" at once. The original text of status panel 1 is restored when the wait ends.
    ''' </summary>
    Public Function WaitForResponse(ByVal cmdid As Integer) As String
        Dim lastStatus As String, status As Boolean, WasOffline As Boolean
        Try
            If cmdid = -9999 Then
                Return "-9999"
            Else
                WasOffline = False
                bCancel = False

                Dim tmp As String
                tmp = barStatus.Panels(1).Text

                barStatus.Panels(1).Text = tmp & ". Waiting on Remote"
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                WaitForResponse = "-9999"
                Dim retries As Integer = 0
                ' status is set to True on every pass and never changed, so the loop ends only
                ' through Exit Do or a cancel.
                Do
                    status = True
                    ' The database is read only once retries exceeds 10, that is about every 11
                    ' sleeps of 100 ms, roughly once a second, while DoEvents keeps the UI
                    ' responsive in between.
                    If retries > 10 Then
                        retries = 0

                        Dim returnStatus As Integer


                        returnStatus = CInt(odb.GetValue("Select status from commands where cmdid=" & cmdid, "-9999"))
                        Select Case returnStatus
                            Case 3
                                WaitForResponse = odb.GetValue("Select output from commands where cmdid=" & cmdid, "-9999")
                                Exit Do
                            ' Status 4 ends the wait without output. The message box appears only
                            ' when that output contains "Permission Denied".
                            Case 4
                                If odb.GetValue("Select output from commands where cmdid=" & cmdid, "-9999").Contains("Permission Denied") = True Then
                                    MsgBox("Registry Editor Permission Denied by User", MsgBoxStyle.Exclamation, "Permission Denied")
                                End If
                                Exit Do
                        End Select

                    End If
                    retries = retries + 1
                    System.Threading.Thread.Sleep(100)
                    Application.DoEvents()
                    If bCancel = True Then Exit Do
                Loop Until status = False

                Me.Cursor = System.Windows.Forms.Cursors.Default
                barStatus.Panels(1).Text = tmp

                Return WaitForResponse
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' A single non-blocking check, used for the background refresh. It returns the output only for
    ''' status 3 and an empty string otherwise, including on any error.
    ''' </summary>
    Public Function CheckForResponse(ByVal cmdid As Integer) As String
        Dim cmdStatus As Integer

        Try
            cmdStatus = CInt(odb.GetValue("Select status from commands where cmdid=" & cmdid, "-9999"))
            Select Case cmdStatus
                Case 3
                    Return odb.GetValue("Select output from commands where cmdid=" & cmdid, "-9999")
            End Select
            Return ""
        Catch
        End Try

        Return ""
    End Function

    Private Sub tvRegHive_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvRegHive.AfterSelect

        Try
            ' While a background refresh is pending, every selection first checks whether it has
            ' finished.
            If CacheCommand > 0 Then
                Dim NewCache As String
                NewCache = CheckForResponse(CacheCommand)
                ' An empty result, meaning not finished, fails the length test. A finished result
                ' clears CacheCommand whichever answer is given, so the prompt appears only once,
                ' and the selection is then not processed further.
                If NewCache.Length > 2 Then
                    CacheCommand = 0
                    If MsgBox("Reload with current data?", MsgBoxStyle.YesNo, "Newer Cache Detected") = MsgBoxResult.Yes Then
                        LoadCache(tvRegHive, "k", "v", "kMy Computer:+:" & NewCache & ":-:", Nothing)
                        For Each objTreeNode As TreeNode In tvRegHive.Nodes
                            objTreeNode.ImageIndex = 2
                            objTreeNode.SelectedImageIndex = 2
                        Next

                        barStatus.Panels(0).Icon = modMainHelper.GetListIcon(Me.imgList, 7)
                        barStatus.Panels(0).Text = "Cache Date: " & Now()

                        tvRegHive.Nodes(0).Expand()
                    End If
                    Exit Sub
                End If
            End If

            Dim selectedTree As TreeView = CType(sender, TreeView)
            Dim selectedNode As TreeNode = selectedTree.SelectedNode
            Dim Cache As String

            ' A node with no children and no Tag has never been fetched, so its contents are
            ' requested with command 208. Keys created or loaded with a Tag, even an empty one,
            ' are not fetched again.
            If selectedNode.GetNodeCount(True) = 0 And selectedNode.Tag Is Nothing Then
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                ' The path passed drops everything up to the first backslash. For example, "My
                ' Computer\HKLM\Software" becomes "HKLM\Software".
                barStatus.Panels(1).Text = "Loading Key " & selectedNode.FullPath.Substring(selectedNode.FullPath.IndexOf("\") + 1)
                Cache = WaitForResponse(SendCommand(mComputerID, 208, selectedNode.FullPath.Substring(selectedNode.FullPath.IndexOf("\") + 1)))
                barStatus.Text = ""
                Me.Cursor = System.Windows.Forms.Cursors.Default
                ' The key's output is parsed directly into the selected node, without the root
                ' wrapper used for the whole tree.
                LoadCache(tvRegHive, "k", "v", Cache, selectedNode)
                If selectedNode.GetNodeCount(False) > 0 Then
                    selectedNode.Expand()
                End If
            End If

            ' The value list is always rebuilt from the node's Tag, whether or not a fetch took
            ' place.
            AddValues(selectedNode.Tag.ToString())
        Catch
        End Try

    End Sub

#Region "Misc Functions"
    ''' <summary>
    ''' Values holds ":"-separated entries of the form "name,type,data", with the name and data
    ''' URL-encoded. Type 1 is shown as REG_SZ, 2 as REG_BINARY, 3 as REG_DWORD, 4 as REG_MULTI_SZ
    ''' and 5 as REG_QWORD. Empty entries, such as those left by a deleted value, are skipped.
    ''' </summary>
    Public Sub AddValues(ByVal Values As String)
        Dim ThisListView As ListViewState
        Dim Value As String(), NameValue As String, lvi As ListViewItem, TValues As String()

        lvRegData.Items.Clear()
        ThisListView = PrepareListView(Me.lvRegData)

        Dim GotFirst As Boolean
        GotFirst = True

        If Values <> "" And Values <> " " And Values <> "-9999" Then

            Value = Split(Values, ":")
            ' The entries are sorted as whole strings, so the list order follows the encoded
            ' names.
            Array.Sort(Value)
            For Each NameValue In Value
                If NameValue = "" Then Continue For
                TValues = Split(NameValue, ",")

                ' A "(Default)" placeholder row is added only when the first usable entry has a
                ' real name. For example, "Path,1,C%3a" yields a "(Default)" row and then "Path".
                ' An entry with a blank name is itself shown as "(Default)", so no placeholder is
                ' added.
                If GotFirst And TValues(0) <> "" Then
                    'No real value look at the next ugly hack
                    lvi = lvRegData.Items.Add("(Default)")
                    lvi.SubItems.Add("REG_SZ") 'Type
                    lvi.SubItems.Add("(value not set)") 'Data
                    lvi.ImageIndex = 3
                End If

                GotFirst = False

                lvi = lvRegData.Items.Add(System.Web.HttpUtility.UrlDecode(CStr(IIf(TValues(0).Trim = "", "(Default)", TValues(0)))))

                Select Case CInt(TValues(1))
                    Case 1 'SZ
                        lvi.SubItems.Add("REG_SZ") 'Type
                        lvi.SubItems.Add(System.Web.HttpUtility.UrlDecode(TValues(2))) 'Data
                        lvi.ImageIndex = 3
                    Case 2 'BINARY
                        lvi.SubItems.Add("REG_BINARY") 'Type
                        ' Binary data is kept in the Tag with "%" between the bytes and shown with
                        ' spaces. For example, "01%ff" is shown as "01 ff".
                        lvi.SubItems.Add(TValues(2).Replace("%", " ").ToLower()) 'Data
                        lvi.ImageIndex = 4

                    Case 3 ' DWORD 
                        Dim x As UInteger
                        ' The data is decoded and then converted with CUInt, so a value that is
                        ' not numeric throws and ends the whole listing at the caller's empty
                        ' Catch.
                        x = CUInt(System.Web.HttpUtility.UrlDecode(TValues(2)))
                        lvi.SubItems.Add("REG_DWORD") 'Type

                        lvi.SubItems.Add(DispNumericFormat(x, 3))
                        lvi.ImageIndex = 4
                    Case 5 'Int64
                        Dim x As ULong
                        x = CULng(System.Web.HttpUtility.UrlDecode(TValues(2)))
                        lvi.SubItems.Add("REG_QWORD") 'Type

                        lvi.SubItems.Add(DispNumericFormat(x, 5))
                        lvi.ImageIndex = 4

                    Case 4 'Multi_SZ
                        lvi.SubItems.Add("REG_MULTI_SZ") 'Type
                        lvi.SubItems.Add(System.Web.HttpUtility.UrlDecode(TValues(2))) 'Data
                        lvi.ImageIndex = 3

                End Select
            Next NameValue

        End If
        ' GotFirst is still True when there were no usable entries, including Values of "", " " or
        ' "-9999", so the list always has at least a "(Default)" row.
        If GotFirst = True Then
            lvi = lvRegData.Items.Add("(Default)")
            lvi.SubItems.Add("REG_SZ") 'Type
            lvi.SubItems.Add("(value not set)") 'Data
            lvi.ImageIndex = 3
        End If

        FinishListView(ThisListView, True)
        If lvRegData.Columns(0).Width < 200 Then lvRegData.Columns(0).Width = 200
    End Sub

    ''' <summary>
    ''' Formats a number as fixed-width hex followed by its decimal value. For example, 255 with
    ''' type 3 gives "0x000000FF (255)", and with type 5 it gives "0x00000000000000FF (255)". Any
    ''' other type gives an empty string.
    ''' </summary>
    Private Function DispNumericFormat(ByVal Value As ULong, ByVal Type As Integer) As String
        Select Case Type
            Case 3
                Return "0x" & Format(Value, "X8") & " (" & Value & ")"
            Case 5
                Return "0x" & Format(Value, "X16") & " (" & Value & ")"
            Case Else
                Return ""
        End Select
    End Function
#End Region

    ''' <summary>
    ''' Handles the key context menu by matching on the item's Text, so renaming a menu caption
    ''' disconnects its case here.
    ''' </summary>
    Private Sub KeyMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDeleteKey.Click, mnuRefresh.Click, mnuRefreshCache.Click, MenuItem3.Click, mnuNewKey.Click
        Try
            Dim Path As String
            Dim MI As MenuItem


            MI = CType(sender, MenuItem)

            Path = tvRegHive.SelectedNode.FullPath.Substring(tvRegHive.SelectedNode.FullPath.IndexOf("\") + 1)

            Dim Key As String, Cmd As String, Result As String

            Select Case MI.Text
                Case "Key"
                    Key = InputBox("Key Name:", "New Key", "", " "c, Nothing)
                    If Key <> "" Then
                        If Path.EndsWith("\") = False Then Path &= "\"
                        ' The new key's parameter is the encoded full path with a trailing
                        ' backslash, followed by "::". For example, the key "New" under
                        ' "HKCU\Software" sends the encoded "HKCU\Software\New\" and then "::".
                        Result = WaitForResponse(SendCommand(mComputerID, 24, System.Web.HttpUtility.UrlEncode(Path & Key & "\") & "::"))
                        If Result = "OK" Then
                            ' The new node's Tag is set to ":" so that tvRegHive_AfterSelect
                            ' treats it as already loaded. AddValues on ":" shows only the
                            ' "(Default)" row.
                            tvRegHive.SelectedNode.Nodes.Add(Key).Tag = ":"
                            AddValues(tvRegHive.SelectedNode.Tag)
                            barStatus.Panels(1).Text = "Created Key " & Key
                        Else
                            barStatus.Panels(1).Text = "Failed to Create Key"
                        End If
                    End If
                    barStatus.Panels(1).Text = ""
                Case "Delete"
                    If MsgBox("Delete Key " & tvRegHive.SelectedNode.FullPath & "." & vbCrLf & "This cannot be undone, please be careful.", MsgBoxStyle.YesNo, "Delete Key") = MsgBoxResult.Yes Then
                        ' The parent path is cut at the same position as the selected path, which
                        ' works because both start with "My Computer\". The parameter is the
                        ' encoded parent path, ":", the encoded key name and a backslash.
                        Path = System.Web.HttpUtility.UrlEncode(tvRegHive.SelectedNode.Parent.FullPath.Substring(tvRegHive.SelectedNode.FullPath.IndexOf("\") + 1)) &
                               ":" & System.Web.HttpUtility.UrlEncode(tvRegHive.SelectedNode.Text) & "\"
                        Result = WaitForResponse(SendCommand(mComputerID, 25, Path))
                        If Result.StartsWith("OK") Then
                            barStatus.Panels(1).Text = "Deleted Key " & tvRegHive.SelectedNode.FullPath
                            ' The node is removed only after the remote reports a result that
                            ' starts with "OK".
                            tvRegHive.SelectedNode.Remove()
                        Else
                            barStatus.Panels(1).Text = "The Operation Failed with error of " & Result
                        End If
                    End If
                    barStatus.Panels(1).Text = ""
                Case "Refresh"
                    btnRefresh.PerformClick()
                Case "Refresh Cache"
                    btnRefreshCache.PerformClick()
            End Select
        Catch
        End Try
    End Sub


    ''' <summary>
    ''' Handles the value context menu by matching on the item's Text. The selected row's name, type
    ''' and displayed data are read first, in raw and URL-encoded form, for use by the cases below.
    ''' </summary>
    Private Sub DataMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRefreshCache.Click, mnuModifyItem.Click, mnuDeleteItem.Click, mnuNewString.Click, mnuNewBinary.Click, mnuNewDWORD.Click, mnuNewMultiString.Click, mnuNewQWORD.Click, mnuCopyLabRegSyntax.Click

        Try
            Dim MI As MenuItem, Key As String, Result As String, Path As String, Value As String

            MI = CType(sender, MenuItem)

            Path = tvRegHive.SelectedNode.FullPath.Substring(tvRegHive.SelectedNode.FullPath.IndexOf("\") + 1)
            Dim CPath As String
            CPath = System.Web.HttpUtility.UrlEncode(Path)
            Dim CKey As String = ""
            Key = ""
            Dim Type As String = ""
            Dim CValue As String = ""
            Dim Value2 As String = ""
            If lvRegData.SelectedItems.Count > 0 Then
                Key = lvRegData.SelectedItems(0).SubItems(0).Text
                CKey = System.Web.HttpUtility.UrlEncode(Key)
                Type = lvRegData.SelectedItems(0).SubItems(1).Text
                Value2 = lvRegData.SelectedItems(0).SubItems(2).Text
                CValue = System.Web.HttpUtility.UrlEncode(Value2)
            End If

            Select Case MI.Text
                Case "Copy LabReg Syntax"
                    Clipboard.Clear()
                    ' UrlEncode turns "\" into "%5c", and this turns it back. For example,
                    ' "HKLM\Software" is encoded as "HKLM%5cSoftware" and then restored before
                    ' being wrapped in the "{%-" ... "-%}" syntax.
                    Clipboard.SetText("{%-" & CPath.Replace("%5c", "\") & ":" & CKey & "-%}")
                Case "Rename"
                    ' Command 23 reads the current value from the remote so the dialog starts with
                    ' live data rather than the cached display text.
                    Result = WaitForResponse(SendCommand(mComputerID, 23, CPath & ":" & CKey))
                    If Result <> "ERR" And Result <> "-9999" Then
                        Dim RegEdit As New frmRegEditDialog(Key, Result, Type, 1, GetKeys(), False)
                        If RegEdit.ShowDialog(Me) = DialogResult.OK Then
                            Result = WaitForResponse(SendCommand(mComputerID, 24, CPath & ":" & CKey & ":" & System.Web.HttpUtility.UrlEncode(RegEdit.txtValue.Text)))
                            If Result = "OK" Then
                                ' Rewrites the node's Tag in place and redraws the list from it,
                                ' so the change shows without fetching the key again.
                                tvRegHive.SelectedNode.Tag = CStr(tvRegHive.SelectedNode.Tag).Replace(CKey & "," & Type, System.Web.HttpUtility.UrlEncode(RegEdit.txtValue.Text) & "," & Type)
                                AddValues(tvRegHive.SelectedNode.Tag.ToString())
                            End If
                        End If
                        RegEdit.Dispose()
                        barStatus.Panels(1).Text = "Rename Key Success"
                    Else
                        barStatus.Panels(1).Text = "Failed to Rename Key"
                    End If
                Case "Modify"
                    If lvRegData.SelectedItems.Count > 0 Then
                        Result = WaitForResponse(SendCommand(mComputerID, 23, CPath & ":" & CKey))
                        If Result <> "ERR" And Result <> "-9999" Then
                            Dim RegEdit As New frmRegEditDialog(Key, Result, Type, 2, GetKeys(), False)
                            If RegEdit.ShowDialog(Me) = DialogResult.OK Then

                                'get the current type and modify the VALUE of the output string

                                'retrieve the type data
                                Dim sendValue As String = ""
                                Dim sendLTPrefix As String = ""
                                Dim sendRegValue As String = ""
                                ' Each registry type gets its own "-lt-" prefix on the value and
                                ' its numeric type code for the Tag. REG_SZ and any unrecognised
                                ' type send the value with no prefix.
                                Select Case Type
                                    Case "REG_DWORD"
                                        sendLTPrefix = "-lt-i"
                                        sendValue = RegEdit.txtValue.Text
                                        sendRegValue = 3
                                    Case "REG_QWORD"
                                        sendLTPrefix = "-lt-q"
                                        sendValue = RegEdit.txtValue.Text
                                        sendRegValue = 5
                                    Case "REG_MULTI_SZ"
                                        sendLTPrefix = "-lt-m"
                                        ' Multi-string lines are joined with commas, with trailing
                                        ' commas trimmed. For example, "a", line break, "b", line
                                        ' break becomes "a,b".
                                        sendValue = CType(RegEdit.txtValue.Text.Replace(vbCrLf, ",").Trim, String).TrimEnd(","c)
                                        sendRegValue = 4
                                    Case "REG_BINARY"
                                        sendLTPrefix = "-lt-b"
                                        sendRegValue = 2
                                        sendValue = RegEdit.txtValue.Text
                                    Case Else
                                        sendRegValue = 1
                                        sendLTPrefix = ""
                                        sendValue = RegEdit.txtValue.Text
                                End Select

                                Result = WaitForResponse(SendCommand(mComputerID, 24, String.Format("{0}:{1}:{2}", CPath, CKey, System.Web.HttpUtility.UrlEncode(sendLTPrefix & sendValue))))

                                If Result = "OK" Then
                                    Dim value4 As String = CValue

                                    If Type = "REG_DWORD" OrElse Type = "REG_QWORD" Then
                                        ' DWORD and QWORD rows are displayed as "0x... (n)", but
                                        ' the Tag holds only the decimal number. The text between
                                        ' the parentheses is taken instead. For example,
                                        ' "0x000000FF (255)" gives start 12 and length 15, which
                                        ' yields "255".
                                        Dim start As Integer = Value2.IndexOf("("c) + 1, length As Integer = Value2.IndexOf(")"c)

                                        value4 = System.Web.HttpUtility.UrlEncode(Value2.Substring(start, length - start))
                                    End If

                                    ' The old "name,type,data" entry is swapped for the new one.
                                    ' If the Tag text does not match exactly, nothing changes and
                                    ' the list keeps showing the old data.
                                    tvRegHive.SelectedNode.Tag = CStr(tvRegHive.SelectedNode.Tag).Replace(String.Concat(CKey, ",", sendRegValue, ",", value4), String.Concat(CKey, ",", sendRegValue, ",", System.Web.HttpUtility.UrlEncode(sendValue)))
                                    AddValues(tvRegHive.SelectedNode.Tag.ToString)
                                End If
                            End If
                            RegEdit.Dispose()
                            barStatus.Panels(1).Text = "Modify Key Success"
                        Else
                            barStatus.Panels(1).Text = "Failed to Modify Key"
                        End If
                    End If
                Case "Delete"
                    If MsgBox("Delete Values " & Key & "." & vbCrLf & "This cannot be undone, please be careful.", MsgBoxStyle.YesNo, "Delete Key") = MsgBoxResult.Yes Then
                        Result = WaitForResponse(SendCommand(mComputerID, 25, CPath & ":" & CKey))
                        If Result.StartsWith("OK") Then
                            Dim newValue As String = ""
                            Dim Kind As String = ""
                            Select Case Type
                                Case "REG_DWORD", "REG_QWORD"
                                    ' Rebuilds the Tag entry exactly as AddValues read it, with
                                    ' the numeric type and the stored data, so the Replace below
                                    ' can find it.
                                    Kind = 3
                                    If Type = "REG_QWORD" Then Kind = 5

                                    Dim start As Integer = Value2.IndexOf("("c) + 1, length As Integer = Value2.IndexOf(")"c)

                                    newValue = System.Web.HttpUtility.UrlEncode(Value2.Substring(start, length - start))
                                Case "REG_MULTI_SZ"
                                    Kind = 4
                                    newValue = CValue
                                Case "REG_BINARY"
                                    Kind = 2
                                    newValue = CValue
                                Case Else
                                    Kind = 1
                                    newValue = CValue
                            End Select

                            ' Replacing the entry with "" leaves an empty segment between colons,
                            ' which AddValues skips.
                            tvRegHive.SelectedNode.Tag = CStr(tvRegHive.SelectedNode.Tag).Replace(String.Concat(CKey, ",", Kind, ",", newValue), "")
                            AddValues(tvRegHive.SelectedNode.Tag.ToString())
                            barStatus.Panels(1).Text = "Delete Value Success"
                        Else
                            barStatus.Panels(1).Text = "The Operation Failed with error of " & Result
                        End If
                    End If
                Case "String Value"
                    Dim RegEdit As New frmRegEditDialog("", "", MI.Text, 3, GetKeys(), True)

                    If RegEdit.ShowDialog(Me) = DialogResult.OK Then
                        ' The value is created only when both the name and the value are
                        ' non-empty. Otherwise the dialog result is silently ignored.
                        If RegEdit.txtName.Text <> "" And RegEdit.txtValue.Text <> "" Then
                            Result = WaitForResponse(SendCommand(mComputerID, 24, CPath & ":" & System.Web.HttpUtility.UrlEncode(RegEdit.txtName.Text) & ":" & System.Web.HttpUtility.UrlEncode(RegEdit.txtValue.Text)))
                            If Result = "OK" Then
                                tvRegHive.SelectedNode.Tag = String.Format("{0}:{1},{2},{3}", CStr(tvRegHive.SelectedNode.Tag), System.Web.HttpUtility.UrlEncode(RegEdit.txtName.Text), CStr(1), System.Web.HttpUtility.UrlEncode(RegEdit.txtValue.Text))
                                AddValues(tvRegHive.SelectedNode.Tag.ToString())
                            End If
                        End If
                    End If
                Case "Binary Value"
                    Dim RegEdit As New frmRegEditDialog("", "", MI.Text, 3, GetKeys(), True)
                    If RegEdit.ShowDialog(Me) = DialogResult.OK Then
                        If RegEdit.txtName.Text <> "" And RegEdit.txtValue.Text <> "" Then
                            Result = WaitForResponse(SendCommand(mComputerID, 24, CPath & ":" & System.Web.HttpUtility.UrlEncode(RegEdit.txtName.Text) & ":" & System.Web.HttpUtility.UrlEncode("-lt-b" & RegEdit.txtValue.Text)))
                            If Result = "OK" Then
                                ' The Tag stores the binary text with commas changed to "%", the
                                ' same form AddValues expects for type 2.
                                tvRegHive.SelectedNode.Tag = String.Format("{0}:{1},{2},{3}", CStr(tvRegHive.SelectedNode.Tag), System.Web.HttpUtility.UrlEncode(RegEdit.txtName.Text), CStr(2), RegEdit.txtValue.Text.Replace(","c, "%"c))
                                AddValues(tvRegHive.SelectedNode.Tag.ToString())
                            End If
                        End If
                    End If
                Case "DWORD Value", "QWORD Value"
                    Dim RegEdit As New frmRegEditDialog("", "", MI.Text, 3, GetKeys(), True)
                    Dim selectedRegType As Integer = If(MI.Text = "DWORD Value", 3, 5)
                    If RegEdit.ShowDialog(Me) = DialogResult.OK Then
                        If RegEdit.txtName.Text <> "" And RegEdit.txtValue.Text <> "" Then
                            ' StoreIntegerValue sends the command itself and returns the type
                            ' actually stored, or 0 on any failure. The Tag uses that returned
                            ' type, which can differ from the menu choice.
                            Dim regType As Integer = StoreIntegerValue(Path, RegEdit.txtName.Text, RegEdit.txtValue.Text, selectedRegType)
                            If regType <> 0 Then
                                tvRegHive.SelectedNode.Tag = String.Format("{0}:{1},{2},{3}", CStr(tvRegHive.SelectedNode.Tag), System.Web.HttpUtility.UrlEncode(RegEdit.txtName.Text), CStr(regType), System.Web.HttpUtility.UrlEncode(RegEdit.txtValue.Text))
                                AddValues(tvRegHive.SelectedNode.Tag.ToString())
                            End If
                        End If
                    End If
                Case "Multi-String Value"
                    Dim RegEdit As New frmRegEditDialog("", "", "REG_MULTI_SZ", 3, GetKeys(), True)
                    If RegEdit.ShowDialog(Me) = DialogResult.OK AndAlso (RegEdit.txtName.Text <> "" And RegEdit.txtValue.Text <> "") Then
                        Dim tSend As String
                        tSend = CType(RegEdit.txtValue.Text.Replace(vbCrLf, ",").Trim, String).TrimEnd(","c)
                        Result = WaitForResponse(SendCommand(mComputerID, 24, String.Format("{0}:{1}:{2}", CPath, System.Web.HttpUtility.UrlEncode(RegEdit.txtName.Text), System.Web.HttpUtility.UrlEncode("-lt-m" & tSend))))
                        If Result = "OK" Then
                            tvRegHive.SelectedNode.Tag = String.Format("{0}:{1},{2},{3}", CStr(tvRegHive.SelectedNode.Tag), System.Web.HttpUtility.UrlEncode(RegEdit.txtName.Text), CStr(4), System.Web.HttpUtility.UrlEncode(tSend))
                            AddValues(tvRegHive.SelectedNode.Tag.ToString())
                        End If
                    End If
            End Select
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Validates an integer value, picks DWORD or QWORD, sends command 24 and returns 3 or 5 on an
    ''' "OK" result, or 0 otherwise. For example, "10" as a QWORD returns 5, "5000000000" as a DWORD
    ''' is promoted to 5, and "-1" fails the conversion and returns 0.
    ''' </summary>
    Private Function StoreIntegerValue(ByVal Path As String, ByVal Key As String, ByVal Value As String, ByVal RegType As Integer) As Integer
        Dim result As String
        Dim iVal As ULong

        Dim storedType As Integer = 3 ' REG_DWORD

        If IsNumeric(Value) = True Then
            Try
                iVal = CULng(Value)

                ' Any number above UInteger.MaxValue (4294967295) is forced to QWORD, whatever
                ' type was requested.
                If iVal > UInteger.MaxValue OrElse iVal < 0 Then
                    storedType = 5 ' REG_QWORD
                End If
            Catch ex As OverflowException
                MsgBox("The value you entered is not a valid REG_QWORD.", MsgBoxStyle.Critical)
                storedType = 0
            End Try
        Else
            ' A non-numeric value is accepted only if a "{" appears before a "}". It is then sent
            ' as text with the requested type.
            If Value.Contains("{") = True And Value.Contains("}") = True Then
                If Value.IndexOf("{"c) < Value.IndexOf("}"c) Then
                    'EvvaLin Replacement expression
                Else
                    'Non numeric data w/o EvvaLin prefix stuff
                    MsgBox("The value you entered is not numeric and not a EvvaLin Replacement expression.  I can't store that in a DWORD/QWORD.", MsgBoxStyle.Critical)

                    storedType = 0
                End If
            Else
                MsgBox("The value you entered is not numeric and not a EvvaLin Replacement expression.  I can't store that in a DWORD/QWORD.", MsgBoxStyle.Critical)

                storedType = 0
            End If
        End If

        ' A forced QWORD stays 5. Otherwise the requested RegType replaces the default of 3.
        Select Case storedType
            Case 0 ' failure detected
                Return 0
            Case 5 ' REG_QWORD
            Case Else ' default: preserve input value
                storedType = RegType
        End Select

        Dim ltPrefix As String = If(storedType = 3, "-lt-i", "-lt-q")

        result = WaitForResponse(SendCommand(mComputerID, 24, String.Format("{0}:{1}:{2}", System.Web.HttpUtility.UrlEncode(Path), System.Web.HttpUtility.UrlEncode(Key), System.Web.HttpUtility.UrlEncode(ltPrefix & Value))))

        ' Any remote result other than exactly "OK" is reported as a failure of 0, so the caller
        ' leaves the Tag unchanged.
        If result <> "OK" Then
            Return 0
        End If

        Return storedType
    End Function

    Private Sub lvRegData_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvRegData.ColumnClick
        SetListViewSorter(sender, e)
    End Sub

    Private Sub frmRegEdit_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Dim ShortcutKey As System.Windows.Forms.Keys
        Try
            ShortcutKey = e.KeyCode
            ' F1 opens help for this form and F6 and F7 close it. F2 to F5 are caught but do
            ' nothing.
            Select Case ShortcutKey
                Case Keys.F1
                    OpenHelp(Me.Name)
                Case Keys.F2
                Case Keys.F3
                Case Keys.F4
                Case Keys.F5
                Case Keys.F6
                    Me.Close()
                Case Keys.F7
                    Me.Close()
            End Select
        Catch
        End Try
    End Sub

    Private Sub CreateMonitor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCreateMonitor.Click
        Try
            Dim AgentID As Int32
            Dim What As String
            With Me
                ' Substring(12) removes "My Computer\", which is 11 characters plus the backslash,
                ' leaving the key path, followed by ":" and the selected value name.
                What = Me.tvRegHive.SelectedNode.FullPath.Substring(12) & ":" & .lvRegData.SelectedItems(0).Text
                ' Inserts an agent row built from the selected value. Its name is "REG-" plus the
                ' value name, What is the key path and name, and DataIn is the row's displayed
                ' data. ExecuteSQLL's result is used as the new agent's ID for the audit entry and
                ' the window that opens next.
                AgentID = objdbCMD.ExecuteSQLL("Insert INTO agents (Name,ComputerID,DriveID,CheckAction,AlertAction,AlertMessage,ContactID,`interval`,`Where`,`What`,DataOut,Comparor,DataIn,AlertStyle) (SELECT " & CheckString("REG-" & .lvRegData.SelectedItems(0).Text, ",", True) & "Computers.ComputerID,0,6,1,'%NAME% %STATUS% on %CLIENTNAME%\%COMPUTERNAME% at %LOCATIONNAME% for %NAME% result %RESULT%.',1,60,'127.0.0.1','4'," & CheckString(What, ",", True) & "1," & CheckString(.lvRegData.SelectedItems(0).SubItems(2).Text, ",", True) & "1 FROM computers WHERE computers.computerid=" & mComputerID & ");")
                g_Audit.AuditAction(What, 20, AgentID, objdbCMD, "")
                objFrmMain.OpenWindow_Agent(Nothing, Nothing, AgentID)
            End With
        Catch
        End Try
    End Sub

    Private Sub Splitter1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Splitter1.MouseEnter
        ' Highlights the splitter while the pointer is over it. MouseLeave restores the parent's
        ' colour, or the system control colour if that fails.
        DirectCast(sender, Splitter).BackColor = SystemColors.Highlight
    End Sub

    Private Sub Splitter1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Splitter1.MouseLeave
        Try
            DirectCast(sender, Splitter).BackColor = Parent.BackColor
        Catch ex As Exception
            DirectCast(sender, Splitter).BackColor = SystemColors.Control
        End Try
    End Sub

    Private Sub CancelRequestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelRequestToolStripMenuItem.Click
        bCancel = True
    End Sub

    Private Sub barStatus_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles barStatus.DoubleClick
        bCancel = True
    End Sub

    ''' <summary>
    ''' Reloads only the selected key with command 208. If the root is selected, meaning the path
    ''' has no backslash, it reloads the whole tree with command 206 and marks it as fresh.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Try
            If tvRegHive.SelectedNode Is Nothing = False Then
                Dim Cache As String = ""
                Dim Path As Integer
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                Path = tvRegHive.SelectedNode.FullPath.IndexOf("\")
                If Path > -1 Then
                    barStatus.Panels(1).Text = "Reloading Key" & tvRegHive.SelectedNode.FullPath.Substring(Path + 1)
                    Cache = WaitForResponse(SendCommand(mComputerID, 208, tvRegHive.SelectedNode.FullPath.Substring(Path + 1)))
                    barStatus.Text = ""
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    ' The old children are cleared before LoadCache, so subkeys deleted remotely
                    ' do not linger in the tree.
                    tvRegHive.SelectedNode.Nodes.Clear()
                    LoadCache(tvRegHive, "k", "v", Cache, tvRegHive.SelectedNode)
                    If tvRegHive.SelectedNode.GetNodeCount(False) > 0 Then
                        tvRegHive.SelectedNode.Expand()
                    End If
                    AddValues(tvRegHive.SelectedNode.Tag)
                    barStatus.Panels(1).Text = ""
                Else
                    barStatus.Panels(1).Text = "Reloading Keys @ My Computer"
                    Cache = WaitForResponse(SendCommand(mComputerID, 206, ""))
                    LoadCache(tvRegHive, "k", "v", "kMy Computer:+:" & Cache & ":-:", Nothing)
                    For Each objTreeNode As TreeNode In tvRegHive.Nodes
                        objTreeNode.ImageIndex = 2
                        objTreeNode.SelectedImageIndex = 2
                    Next
                    tvRegHive.Nodes(0).Expand()
                    barStatus.Panels(1).Text = ""

                    barStatus.Panels(0).Icon = modMainHelper.GetListIcon(Me.imgList, 7)
                    barStatus.Panels(0).Text = Now()
                End If
            End If
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            barStatus.Panels(1).Text = "Error Reloading Keys"
        End Try
    End Sub

    ''' <summary>
    ''' Returns the names of the values currently listed, which every frmRegEditDialog receives.
    ''' </summary>
    Private Function GetKeys() As List(Of String)
        Dim list As New List(Of String)
        For Each item As ListViewItem In lvRegData.Items
            list.Add(item.SubItems(0).Text)
        Next
        Return list
    End Function

    ''' <summary>
    ''' Reloads the whole tree with a blocking command 206, the same as the root case of
    ''' btnRefresh_Click. The fresh icon and current time are shown even if the wait was cancelled.
    ''' </summary>
    Private Sub btnRefreshCache_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshCache.Click
        Try
            barStatus.Panels(1).Text = "Loading Cache.... "
            Dim Cache As String
            Cache = WaitForResponse(SendCommand(mComputerID, 206, ""))
            LoadCache(tvRegHive, "k", "v", "kMy Computer:+:" & Cache & ":-:", Nothing)
            For Each objTreeNode As TreeNode In tvRegHive.Nodes
                objTreeNode.ImageIndex = 2
                objTreeNode.SelectedImageIndex = 2
            Next
            tvRegHive.Nodes(0).Expand()
            barStatus.Panels(1).Text = ""

            barStatus.Panels(0).Icon = modMainHelper.GetListIcon(Me.imgList, 7)
            barStatus.Panels(0).Text = Now()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' With no value selected, the items that need a row are disabled, and "New" is also disabled
    ''' on the root. With a row selected, every item in the menu is enabled again.
    ''' </summary>
    Private Sub DataMenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataMenu.Popup
        If lvRegData.SelectedItems.Count = 0 Then
            mnuDeleteItem.Enabled = False
            mnuModifyItem.Enabled = False

            For Each menuITM As MenuItem In DataMenu.MenuItems
                If menuITM.Text = "Create Monitor" Then
                    menuITM.Enabled = False
                ElseIf menuITM.Text = "Copy Text" Then
                    menuITM.Enabled = False
                ElseIf menuITM.Text = "Copy LabReg Syntax" Then
                    menuITM.Enabled = False
                End If
            Next
            If tvRegHive.SelectedNode.Text = "My Computer" Then
                mnuItemDataNew.Enabled = False
            Else
                mnuItemDataNew.Enabled = True
            End If
        Else
            For Each menuITM As MenuItem In DataMenu.MenuItems
                menuITM.Enabled = True
            Next
        End If
    End Sub


    Private Sub KeyMenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles KeyMenu.Popup
        Dim NodeAt As TreeNode = tvRegHive.GetNodeAt(tvRegHive.PointToClient(MousePosition))
        ' Selects the node under the mouse before the menu opens, so the key commands act on the
        ' right-clicked key rather than the previous selection.
        If NodeAt IsNot Nothing AndAlso NodeAt IsNot tvRegHive.SelectedNode Then tvRegHive.SelectedNode = NodeAt
        If tvRegHive.SelectedNode IsNot Nothing Then
            Select Case tvRegHive.SelectedNode.Text
                ' The root and these hive nodes cannot be deleted from the menu.
                Case "My Computer", "HKCU", "HKLM", "HKUU"
                    mnuDeleteKey.Enabled = False
                Case Else
                    mnuDeleteKey.Enabled = True
            End Select
        End If
    End Sub
End Class
