' Shows one tip at a time in a text box, picking each at random from a list that getTips fills
' once when the form loads. The list comes from a text file, one tip per line, when Branding entry
' 7 names a file that exists under the WksInstall\Branding folder of the Main "ElnoLin" path.
' Otherwise a built-in set of 35 tips is used. Load copies the ShowTips and AskAboutTips settings
' from RegTech into the two check boxes, and the check box handlers write them back when a mouse
' button or the Space key is released. Function keys on the form show another tip, close the form
' or open help.
Imports System.IO
Public Class frmTips
    ''' <summary>
    ''' Holds the tips as strings in the order they were read or added. Load calls getTips before
    ''' getRandomTip, so the list is filled before the first tip is picked.
    ''' </summary>
    Private m_Tips As New ArrayList
    ''' <summary>
    ''' Counter that getRandomTip advances on each call and wraps back to 0 after the last index.
    ''' </summary>
    Private TipNumber As Integer = 0

    Private Sub frmTips_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With KeyPreview on, frmTips_KeyUp receives the function keys even when a child control
        ' such as the text box or a check box has focus.
        Me.KeyPreview = True
        getTips()
        ' Both check boxes are set before the first tip is shown. CType turns the stored values
        ' into Booleans.
        chkShowTips.Checked = CType(RegTech.GetValue("ShowTips", True), Boolean)
        chkAskAboutTips.Checked = CType(RegTech.GetValue("AskAboutTips", True), Boolean)
        txtOutput.Text = getRandomTip()
    End Sub
    Private Sub frmTips_FormClosing(ByVal sender As System.Object,
                                ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                Handles Me.FormClosing

        ' Drops the list reference and resets the counter to 0 (Nothing for an Integer) as the
        ' form closes.
        m_Tips = Nothing
        TipNumber = Nothing
    End Sub

    ''' <summary>
    ''' Appends to m_Tips without clearing it first. Only the Load handler calls it, so the list is
    ''' filled once for each form instance.
    ''' </summary>
    Private Sub getTips()
        ' AndAlso stops at the first false test, so entry 7 is only read after ContainsKey finds
        ' it, and the file is only checked when the name has at least two characters. A
        ' one-character name such as "a" falls back to the default tips.
        If objConfig.Branding.ContainsKey(7) AndAlso _
                CType(objConfig.Branding(7), String).Length > 1 AndAlso _
                File.Exists(objConfig.Main.Item("ElnoLin").ToString & "\WksInstall\Branding\" & CType(objConfig.Branding(7), String)) Then
            ' Load Custom Tips
            Using strReader As StreamReader = New StreamReader(objConfig.Main.Item("ElnoLin").ToString & "\WksInstall\Branding\" & CType(objConfig.Branding(7), String), True)
            ' The reader was opened with byte-order-mark detection, so the file's encoding is
            ' taken from its BOM when it has one. ReadLine returns Nothing only at the end of the
            ' stream, and that ends the loop.
            Dim strBuff As String = strReader.ReadLine

            Do While Not strBuff Is Nothing
                ' Every line becomes one tip, blank lines included, since they come back as empty
                ' strings. An empty file leaves the list empty, and no default tips are added in
                ' that case.
                m_Tips.Add(strBuff)
                strBuff = strReader.ReadLine()
            Loop
            ' Closed here on the normal path. The Using block also closes the reader if an
            ' exception occurs while reading.
            strReader.Close()
            End Using
        Else
            ' Load default tips
            m_Tips.Add("Increase computer response time by grouping computers that are on the same LAN into one location and enable MASTER on the server(s). This will use the master computer to tell the remote agent to check in when you issue a FasTalk to it. This will reduce the time until FasTalk, to 30 seconds. You may further reduce this time by having 20+ agents in the location or several master computers.")
            m_Tips.Add("When a computer is opened it will automatically issue a FasTalk command to speed up the communications between the agent and the Control Center. FasTalk enabled machines will be listed in yellow on the Navigation Tree and will have spinning arrows on the toolbar of the computer screen.")
            m_Tips.Add("The remote computer may be accessed via the Remote File Explorer. You may browse the disk drives and perform most tasks. The Remote File Explorer is accessed from the Commands menu under System Tools.")
            m_Tips.Add("A remote Registry Editor is available from the Commands menu under System Tools, allowing the ability to browse, edit or delete keys and values.")
            m_Tips.Add("Any command under Users Desktop will run on the currently selected user. This also applies to the screenshots.")
            m_Tips.Add("If the ElnoLin drive is missing the reports, screenshots and some redirectors will not function.")
            m_Tips.Add("Reports can be copied to the Program Files\Evvalin Client\Reports directory and they will run locally. If the report exists in the reports directory it will be used in preference over the report in the ElnoLin. This works great for testing and creating custom reports.")
            m_Tips.Add("Reports can be edited and changed with Crystal Reports 2008. Crystal Reports is not included with the EvvaLin system and is required in order to edit the reports. Current and previous reports can still be run and viewed without Crystal Reports 2008.")
            m_Tips.Add("New Reports may be added to the system from the Control Center and will be available in the context menus. The easiest way to create a new report is to copy, then modify an existing report, leaving all references to the computers, clients and locations table in place.")
            m_Tips.Add("Custom reports that will not work in the menus can be copied to your local reports directory and run from the Tools menu under Local Reports.")
            m_Tips.Add("When network sniffing is done, the log files are saved to the ElnoLin\Sniffer folder for viewing and analysis.")
            m_Tips.Add("When sending files from the client's computer via the File Explorer, the files are copied to the ElnoLin\Uploads folder.")
            m_Tips.Add("Set an Administrator password in the Locations Password List and select it on the Deployments & Defaults Tab. This will allow script and command prompt administrator functions. In the Command Prompt window, prepend a # to run the command as Administrator.")
            m_Tips.Add("The Control Center can be branded by opening the Dashboard ->  Config Tab -> Control Center tab and modifying the Branding Options section.")
            m_Tips.Add("The remote client may be branded with Templates. To brand all computers, open the default template and change the User Experience Area. Icons MUST be 16x16, 256 color.")
            m_Tips.Add("Support tickets can be sent in from the remote tray or via email (using the support email address.)")
            m_Tips.Add("If the remote computer has VNC server installed, the built in redirector might not work. You may use RDP to access the desktop in this situation.")
            m_Tips.Add("You can redirect any TCP connection through the remote computer; just use the redirectors menu to connect to your favorite service on the remote computer or behind it.")
            m_Tips.Add("From the Computer screen, double-click on the data in the list views to search the Internet. For example, the logs will search eventid.net and the process list will search winprocess.com.")
            m_Tips.Add("From the Computer screen, double-click the router address to open a browser to the address and port specified under the location.")
            m_Tips.Add("Add new locations for each IP address block of computers, laptops that go home should be marked Never Master by graying the Master Check box.")
            m_Tips.Add("The Master checkbox in the Computer screen controls the random selection of computers when scanning. It also forces the System Monitor to  report in every 30 seconds.")
            m_Tips.Add("The Master checkbox can be grayed out to indicate that the computer will never be randomly picked to perform a task.")
            m_Tips.Add("Store all of  your clients passwords from the client and locations screen. Access these from your PDA with EvvaLin Mobile.")
            m_Tips.Add("The Additional Information boxes in Client, Location and Computers are user programmable fields. These custom fields can be added from the Config Tree under Extra Fields.")
            m_Tips.Add("The In-House Support option on the Client screen allows the clients' technicians to handle level 0 support tickets from the Web Reporting screen. They may elevate them to your technicians when necessary.")
            m_Tips.Add("From the Computer screen, [Shift]-click any command to a create script.")
            m_Tips.Add("If a computer icon has a splash of yellow then the remote is working fine, but the user is not logged in.")
            m_Tips.Add("The EvvaLin symbol on the computer icon under Clients in the Navigation Panel denotes that the user is logged in and the tray is loaded.")
            m_Tips.Add("If a computer name under Clients in the Navigation Panel  is gray; it indicates that the PC is OFFLINE.")
            m_Tips.Add("If a computer icon has a red circle over the icon, the remote agent has not reported in to the server for over  4 days.")
            m_Tips.Add("The EvvaLin Monitor Tray needs to be running on the remote PC for certain commands to work. For example, the Logoff, Screenshot and Vista VNC commands will not function if the LTTray.exe process is not currently running on the remote machine when the command was issued.")
            m_Tips.Add("Press F7 to check the spelling within the ticket and timeslip data boxes. Spell check must be enabled from the Options before this works.")
            m_Tips.Add("View the scan of devices at the location’s network by enabling them in the Options.")
            m_Tips.Add("Hide clients from everybody by enabling Disabled Clients in the Options.")
        End If
    End Sub

    Private Sub btnNextTip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNextTip.Click
        ' Each pick is independent of the last one, so the same tip can appear twice in a row.
        txtOutput.Text = getRandomTip()
    End Sub

    Private Function getRandomTip() As String
        ' The counter starts at 0, so the call from Load makes it 1. With 35 tips it climbs to 34,
        ' and the next call resets it to 0. With an empty list Count - 1 is -1, so it is reset to
        ' 0 on every call.
        TipNumber = TipNumber + 1
        If TipNumber > m_Tips.Count - 1 Then TipNumber = 0

        ' A new Random is created on each call. The parameterless constructor seeds it from the
        ' system clock.
        Dim rndm As New Random
        ' The upper bound of Next is exclusive, so 35 tips give 0 to 34. An empty list returns an
        ' empty string, because Next(0, 0) returns 0 and Item(0) on an empty list throws.
        If m_Tips.Count = 0 Then Return String.Empty
        ' Picks an index with equal chance across the whole list, independent of TipNumber.
        Dim num As Integer = rndm.Next(0, m_Tips.Count)
        Return m_Tips.Item(num).ToString

    End Function

    Private Sub chkAskAboutTips_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkAskAboutTips.MouseUp
        ' This handler is wired only to chkAskAboutTips, so the cast always succeeds. The saved
        ' value is the Checked state at the moment the mouse button is released.
        Dim cb As CheckBox = CType(sender, CheckBox)
        RegTech.SetValue("AskAboutTips", cb.Checked)
        cb = Nothing
    End Sub

    ''' <summary>
    ''' Same pattern as chkAskAboutTips_MouseUp. A mouse release or a space key release saves the setting.
    ''' </summary>
    Private Sub chkShowTips_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkShowTips.MouseUp
        ' This handler is wired only to chkShowTips, so the cast holds. The setting is saved on
        ' every mouse release over the box.
        Dim cb As CheckBox = CType(sender, CheckBox)
        RegTech.SetValue("ShowTips", cb.Checked)
        cb = Nothing
    End Sub

    ''' <summary>
    ''' Both check boxes share this handler. The sender is compared by reference to choose which
    ''' setting to write.
    ''' </summary>
    Private Sub chkTips_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkAskAboutTips.KeyUp, chkShowTips.KeyUp
        ' Only a Space release saves a setting. Other keys return at once.
        If e.KeyCode <> Keys.Space Then Exit Sub
        If sender Is chkAskAboutTips Then
            RegTech.SetValue("AskAboutTips", chkAskAboutTips.Checked)
        Else
            RegTech.SetValue("ShowTips", chkShowTips.Checked)
        End If
    End Sub
    Private Sub frmTips_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        ' The empty Catch discards any exception raised by the actions below, so a key press never
        ' lets an error escape this handler.
        Try
            Select Case e.KeyCode
                Case Keys.F5
                    ' Passes Nothing for both arguments. btnNextTip_Click does not read them, so
                    ' it shows a new random tip as a button click would.
                    btnNextTip_Click(Nothing, Nothing)
                Case Keys.F8, Keys.F6
                    ' F8 and F6 both close the form, which raises FormClosing and clears the tip
                    ' list.
                    Me.Close()
                Case Keys.F1
                    ' Passes the form's Name to OpenHelp for F1.
                    OpenHelp(Me.Name)
            End Select
        Catch
        End Try
    End Sub
End Class
